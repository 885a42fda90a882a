' Partial declaration of a Windows Forms window that sets up its Win32 imports, drag-tracking
' fields and word-list controls. The GDI, shell and Msimg32 imports give it brush creation,
' program launching, runtime font registration and alpha blending. Its menu items, tree view, list
' box and picture box are held as WithEvents fields, so handler methods can attach to them through
' Handles clauses. A shared field can hold a single instance of the form.
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CreateSolidBrush expects a Win32 COLORREF laid out as 0x00BBGGRR, not a .NET ARGB value, and
    ''' the returned GDI handle must be released with DeleteObject.
    ''' </summary>
    Declare Function CreateSolidBrush Lib "gdi32" (ByVal crColor As Integer) As IntPtr
    ''' <summary>
    ''' The ANSI alias marshals every string argument as ANSI, so characters outside the system code
    ''' page may not survive; a return value of 32 or less means failure.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As IntPtr
    ''' <summary>
    ''' Returns the number of fonts added, with zero meaning failure; a font added this way lasts
    ''' only for the session or until it is removed.
    ''' </summary>
    Private Declare Function AddFontResource Lib "gdi32" Alias "AddFontResourceA" (ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Ends with a slash, so a file name can be appended with no separator.
    ''' </summary>
    Const Str_FtpServer As String = "http://www.downloads.example/downdata/data/"
    ''' <summary>
    ''' The BLENDFUNCTION value is passed by value; the source and destination rectangles may differ
    ''' in size, so the image is stretched.
    ''' </summary>
    Private Declare Function AlphaBlend Lib "Msimg32.dll" (ByVal hdcDest As IntPtr, ByVal nXoriginDest As Integer, ByVal nYOriginDest As Integer, _
     ByVal nWidthDest As Integer, ByVal nHeight As Integer, ByVal hdcSrc As Integer, ByVal nXOriginSrc As Integer, _
     ByVal nYOriginSrc As Integer, ByVal nWidthSrc As Integer, ByVal nHeightSrc As Integer, ByVal blendFunction As BLENDFUNCTION) As Boolean
    Dim recDrawRect As Rectangle 'Rectangle 结构与 Region 及其他 GDI+ 对象结合使用,以表示窗体上一个矩形区域的内部。矩形由位置（表示为其左上角）及其大小确定
    Dim mouseLeftKey As Boolean '鼠标左键如是否按下的布尔值
    Dim m_MousePointPosition As EnumMousePointPosition  '鼠标指针的位置
    ''' <summary>
    ''' Subtracting point1 from point0 gives the drag offset; for example, a press at (10,10) and a
    ''' move to (25,40) gives (15,30).
    ''' </summary>
    Dim point0, point1, pointMouseStart As Point   'Point 结构 表示在二维平面上定义一个点 用于传递鼠标当前位置坐标,point1保存每一次点击鼠标时,point0保存移动后坐标
    Dim intGclong As Integer '允许更改长度37个汉字
    Dim intGcStep As Single
    Dim arrSoundZx() As Single 'arrSoundZx(20,1)中心（0值）+20单侧左右各挑选20个躁音点
    Dim arrMusicTree() As String '音乐树
    Private strWordString As wordStruc '分离后的单音节汉字Wi和分离汉字Wi词义
    Private bolWritReg As Boolean '安装已经写注册表时用
    Private bolBackKey As Boolean '入栈出栈移动时用
    Private strOleWord As String
    Dim CallInProgress As Boolean '呼叫标识状态 True--正在呼叫 False--准备就绪


    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new object moves any Handles-clause
    ''' handlers onto it.
    ''' </summary>
    Friend WithEvents 高一上Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高一下Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高二上Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高二下Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高三上Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高三下Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高考词汇Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 四级词汇Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 考研词汇Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRE词汇Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 综合词汇Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 英语词组ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 英语口语ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 英语句子Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 七年级上Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 八年级上Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 九年级上Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 考研词组Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 形似Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 显示成语树Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents 壁纸自动变化Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabTpts As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 升级Menu As System.Windows.Forms.ToolStripMenuItem
#Region "单实例子窗体定义"
    ''' <summary>
    ''' Being Shared, this one reference belongs to the class, not to each form object.
    ''' </summary>
    Private Shared _Itself As ForQcmd
#End Region
    Dim components As System.ComponentModel.IContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ListBoxLb As System.Windows.Forms.ListBox
    Friend WithEvents PictureBoxBj1 As System.Windows.Forms.PictureBox

End Class
