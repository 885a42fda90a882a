''' <summary>
''' Holds the program's shared global state as public module fields, with no methods: id and count
''' values, timing values, page and layer indexes, path and SQL strings, status flags, data tables
''' and rows, collections and arrays of settings, images and drawing surfaces. Any code in the
''' project can read and change these fields directly, so they are shared state among the callers.
''' Structures below describe background and foreground pictures, text, sounds, particles, rain
''' lines and fireballs, and the arrays built from them hold the current configuration.
''' </summary>
Module ModSm
    Public intCmId As Integer
    ''' <summary>
    ''' These two are Short despite the int prefix, and the three time values on the next line are
    ''' Single, so they hold fractions.
    ''' </summary>
    Public intCmTotalF, intCmTotalC As Short
    Public intCdlTime, intMcTime, intAllTime As Single
    ''' <summary>
    ''' Starts at -1 rather than 0, so an unset value can be told apart from index 0.
    ''' </summary>
    Public intStart As Integer = -1
    ''' <summary>
    ''' Byte fields only hold 0 to 255; assigning a larger value raises an overflow error.
    ''' </summary>
    Public intPageNo As Byte
    Public intQjLayer, intBjLayer As Byte

    ''' <summary>
    ''' Truncated to eight decimals, so angles computed with it differ slightly from Math.PI.
    ''' </summary>
    Public Const PI As Double = 3.14159265
    Public bolLrc As Boolean
    Public strDictBook As String
    Public strDicAppl As String
    Public strDicTemp As String
    ''' <summary>
    ''' Computed once, when the module is first used, by passing 2 and a literal built with Chr
    ''' calls to funStringJm.
    ''' </summary>
    Public strDicWeb As String = funStringJm(2, "T``\&" & Chr(27) & Chr(27) & "ccc" & Chr(26) & Chr(30) & Chr(29) & "%_We" & Chr(26) & "OZ" & Chr(27) & "PocZPM`M")
    Public strSql As String
    Public strDoType As String
    Public strJqm As String
    Public strCQ As String
    Public booReg As Boolean
    Public bolNet As Boolean
    Public bolNewCreatFolder As Boolean
    Public myTableCm As DataTable
    Public myTableQt As DataTable
    Public myRowCm As DataRow
    Public myRowQt As DataRow
    ''' <summary>
    ''' Each of these flags starts True, so readers see the cancelled or stopped state until code
    ''' sets one to False.
    ''' </summary>
    Public bolWzthreCancel As Boolean = True
    Public bolBjthreCancel As Boolean = True
    Public bolCjthreCancel As Boolean = True
    Public bolQjthreCancel As Boolean = True
    Public bolGifthreCancel As Boolean = True
    Public bolShowPictureStop As Boolean = True

    Public arrListSave() As String
    Public arrTreeSave() As String
    ''' <summary>
    ''' New gives these collections a value at load, so they are never Nothing;
    ''' Microsoft.VisualBasic.Collection indexes from 1.
    ''' </summary>
    Public colYycg As New Microsoft.VisualBasic.Collection
    Public colYyqz As New Microsoft.VisualBasic.Collection
    Public colYyhz As New Microsoft.VisualBasic.Collection
    Public colYyck0 As New Microsoft.VisualBasic.Collection
    Public colFourKey As New Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until code gives them a size with ReDim.
    ''' </summary>
    Public arrHyzj() As String
    Public arrYyjz() As String
    Public arrSLT(,) As String
    Public arrFourCm() As String
    Public collPicture As New Microsoft.VisualBasic.Collection

    Public imgSlt As Image
    Public imgPicture As Image
    Public imgParticle As Image
    Public imgColorMusic As Image

    ''' <summary>
    ''' These are mutable fields rather than constants, so the base size can be changed at run time.
    ''' </summary>
    Public WIDTH0 As Integer = 476
    Public HEIGHT0 As Integer = 350
    Public SLTDX As Short = 60
    ''' <summary>
    ''' Members are numbered from 0 in the order declared, so MouseSizeNone is 0 and MouseDrag is 9.
    ''' </summary>
    Enum EnumMousePointPosition
        MouseSizeNone    '// 鼠标的位置在不能改变窗体大小的地方
        MouseSizeRight   '// 鼠标的位置在窗体的右边缘，可以改变窗体的宽度
        MouseSizeLeft   '// 鼠标的位置在窗体的左边缘
        MouseSizeBottom  '// 鼠标的位置在窗体的下边缘，可以改变窗体的高度
        MouseSizeTop
        MouseSizeTopLeft
        MouseSizeTopRight
        MouseSizeBottomLeft
        MouseSizeBottomRight
        MouseDrag
    End Enum

    '背景图片
    Structure backPicStruc
        Dim name As String
        Dim inWay As String
        Dim Effect As String
        Dim jbWay As String
        Dim tcWay As String
        Dim color1 As Color
        Dim color2 As Color
        Dim image As Image
    End Structure
    Structure bitmapWork
        Dim myBitmap As Bitmap
        Dim bitmapGraphics As Graphics
    End Structure
    Structure particle
        Dim x As Single
        Dim y As Single
        Dim speed As Single
        Dim life As Boolean
        Dim scale As Single
        Dim image As Bitmap
    End Structure
    Structure rainLine
        Dim x As Integer
        Dim y As Integer
        Dim life As Boolean
        Dim length As Single
        Dim color As Color
    End Structure
    Structure fireball
        Dim x As Single
        Dim y As Single
        Dim vx As Single
        Dim vy As Single
        Dim lasted As Single
        Dim scale As Single
        Dim image As Bitmap
        Dim exist As Boolean
    End Structure
    Structure colorStruc
        Dim alpha As Integer
        Dim color As Color
    End Structure
    '前景图片类型结构
    Structure fronPicStruc
        Dim name As String
        Dim inWay As String        'none淡入 vbfold折叠显示
        Dim rotAngle As String          '顺时针旋转角度
        Dim transparency As String     '透明度%
        Dim inTime As Short '显示时间  智能等于音乐时间 图片缩放
        Dim gifShow As Boolean
        Dim location As Point
        Dim souRect As RectangleF  '源图象图像中要绘制的矩形对象
        Dim size As Size
        Dim image As Bitmap '一个图片及对象包含第一个点到最后一个点生成的所有位图对象
        Dim move As Boolean
        Dim show As Boolean
    End Structure
    Public arrFronPz() As fronPicStruc
    '文本类型结构
    Structure wordStruc
        Dim word As String
        Dim inway As String
        Dim style As String
        Dim fronColor As Color
        Dim backColor As Color
        Dim location As Point
        Dim size As SizeF
        Dim wzfx As String
        Dim font As Font
        Dim image As Bitmap
        Dim move As Boolean
        Dim show As Boolean
    End Structure
    Public arrWordPz() As wordStruc
    ''' <summary>
    ''' Combines one start time with one text entry, one background entry and one foreground entry.
    ''' </summary>
    Structure bookStruc
        Dim startTime As Integer
        Dim word As wordStruc
        Dim bImage As backPicStruc
        Dim fImage As fronPicStruc
    End Structure
    Structure soundStruc
        Dim name As String
        ''' <summary>
        ''' Times and number are held as strings, so callers must convert them before doing
        ''' arithmetic.
        ''' </summary>
        Dim WordTime As String
        Dim startTime As String
        Dim number As String
        Dim start As Boolean
    End Structure
    Public arrSoundPz() As soundStruc
    ''' <summary>
    ''' Unlike the other configuration arrays, this one has a single element at index 0 from load.
    ''' </summary>
    Public arrBackPz(0) As backPicStruc
    Public drawCtrl As bitmapWork
    Public drawParticle As bitmapWork
    Public drawBack As bitmapWork
    Public myQcmd As ForQcmd = ForQcmd.Itself   '与ForQcmd.Itself为同一窗口
    ''' <summary>
    ''' The four Byte fields mirror the Win32 BLENDFUNCTION layout in order, so reordering them
    ''' would change what a Win32 call receives.
    ''' </summary>
    Public Structure BLENDFUNCTION
        Public BlendOP As Byte
        Public BlendFlags As Byte
        Public SourceConstantAlpha As Byte
        Public AlphaFormat As Byte
    End Structure
End Module
