' Renders a full-screen study wallpaper and installs it as the Windows desktop background.
' subWallImageShow paints onto one off-screen bitmap the size of the primary screen. It adds up to
' four optional layers, chosen by the form's menu check marks: a bubble chain of idiom characters
' with side branches, a class timetable grid, a list of upcoming schedule items, and a panel of
' similar English words with an example sentence. funGetXsDc supplies the word panel's text from
' the English word database. After the layers are drawn, the bitmap is saved as a BMP and passed
' to SystemParametersInfo, today's date is written back through subModifConfig, and the form's
' progress bar advances between stages.
Option Explicit On

Imports System.Drawing.Imaging
Imports System.IO
Friend Module ModWallImage
    ''' <summary>
    ''' Win32 call used once, at the end of subWallImageShow, to set the desktop wallpaper; lpvParam
    ''' carries the saved BMP path as a string.
    ''' </summary>
    Private Declare Auto Function SystemParametersInfo Lib "user32.dll" ( _
    ByVal uAction As Integer, _
    ByVal uParam As Integer, _
    ByVal lpvParam As String, _
    ByVal fuWinIni As Integer) As Integer
    ''' <summary>
    ''' Action code for setting the wallpaper; the two flags below are combined with Or so the
    ''' choice is written to the user profile and broadcast to running windows.
    ''' </summary>
    Private Const SPI_SETDESKWALLPAPER = 20
    Private Const SPIF_UPDATEINIFILE = &H1
    Private Const SPIF_SENDWININICHANGE = &H2

    Friend Sub subWallImageLayout()

    End Sub

    '生成壁纸图片
    Friend Sub subWallImageShow()
        Dim bolQs As Boolean
        Dim myBitmapWork As bitmapWork
        Dim myImage As Bitmap, strFile As String, strFilePath As String
        Dim myRectangleImage As Rectangle, DateTimeNow As DateTime
        Dim myBrush As Brush
        Dim myGraphics As Graphics, sz As SizeF
        Dim i As Integer, j As Integer, intWindowsWidth As Integer, intWindowsHeight As Integer
        Dim myFont As Font
        Dim myPoint As Point, myPoint1 As Point
        Dim myRectangleEllipse As Rectangle, strEllipseTitle As String, strThesaurus As String
        Dim strLine As String, str As String, str2 As String, str3 As String
        Dim bolSuccess As Boolean
        Dim arrString() As String, myCollection As Microsoft.VisualBasic.Collection, aryFloat(,) As Single
        Dim intNp As Integer, intEllipseNum As Integer, intEllipseIndex As Integer
        Dim sngK1 As Single, sngK2 As Single, intTemp As Integer, intBubbleCount As Integer
        Dim intNp2 As Integer, objReader As IO.StreamReader
        Dim myStringFormat As StringFormat
        Dim strSchedule As String, strWord As String, strConfigLine As String, strLine2 As String, strL As String
        Dim sngX1 As Single, sngY1 As Single, sngX2 As Single, sngY2 As Single, sngX3 As Single, sngY3 As Single, sngR As Single
        Dim strFX As String
        Dim intMaxLen As Integer    '最大长度
        Dim FileName As String, myFileInfo As IO.FileInfo
        Dim intTemp2 As Integer
        Dim strMonthDay As String
        Dim intUpper As Integer

        If Not myQcmd.Timer状态栏.Enabled Then myQcmd.Timer状态栏.Enabled = True

        '随机显示一个成语
        Try
            ' UBound throws when arrFourCm has not been loaded yet; the empty Catch then leaves
            ' intUpper at 0, so the load branch below runs.
            intUpper = UBound(arrFourCm)
        Catch ex As Exception

        End Try
        ' Fewer than 100 idioms counts as not loaded, so funGetFourCm(4, 3) is asked to fill
        ' arrFourCm; if that fails, the user is told to load basic data first and no wallpaper is
        ' made.
        If intUpper < 100 Then
            bolSuccess = funGetFourCm(4, 3)
            If bolSuccess Then
                intUpper = UBound(arrFourCm)
            Else
                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                subSoundPlay("SZ咚的一声.wav")
                myQcmd.提示Status.Text = "错误056，还没有加载基本数据，请先使用'汉语词句'或'英语词句'菜单项！"
                intCdlTime = 0
                Exit Sub
            End If
        End If

        strEllipseTitle = vbNullString
        ' The canvas matches the primary screen's full bounds, so every later coordinate is
        ' measured from that screen's top-left corner.
        intWindowsWidth = Screen.PrimaryScreen.Bounds.Width
        intWindowsHeight = Screen.PrimaryScreen.Bounds.Height
        '建立自定义的BitMap，提速关键！
        myBitmapWork.myBitMap = New Bitmap(intWindowsWidth, intWindowsHeight)
        '基于一个Bitmap创建Graphics
        myBitmapWork.bitmapGraphics = Graphics.FromImage(myBitmapWork.myBitMap)
        myQcmd.ToolStripProgressBar1.Value = 5

        If myQcmd.显示成语树Menu.Checked Then
            myCollection = New Microsoft.VisualBasic.Collection
            Randomize()
            Do
                ' Int(Rnd * (intUpper - 1) + 1) lies in 1 to intUpper - 1, so the first and last
                ' entries of arrFourCm are never chosen; with intUpper 500, for example, the index
                ' is 1 to 499.
                intNp = CInt(Int(Rnd() * (intUpper - 1) + 1))
                str = arrFourCm(intNp)
                str2 = Right(str, 1)
                ' The chosen idiom's final character seeds funGetJlc, and the dash-separated
                ' result is appended after the idiom; the loop keeps drawing random idioms until
                ' the chain has at least ten dash-delimited segments, which sets the trunk length.
                str3 = funGetJlc(str2, 10000)
                strLine = "-" & str & str3
                '查找尾字最多
                i = funCountString(strLine, "-") - 1
                If i >= 10 Then Exit Do
                strLine = Nothing
            Loop
            myQcmd.ToolStripProgressBar1.Value = 10
            strLine2 = vbNullString
            ' Every segment except the last loses its final character before joining, and the last
            ' is kept whole; segments ABCD, DEFG, GHIJ become ABCDEFGHIJ, one character per
            ' bubble.
            For j = 1 To i
                str = funGetString(strLine, "-", j)
                If j < i Then
                    strLine2 = strLine2 & Mid(str, 1, Len(str) - 1)
                Else
                    strLine2 = strLine2 & str
                End If
            Next
            '满文化数据结构    model,size,color-
            strL = "-"
            i = Len(strLine2)
            intNp = 3
            Randomize()
            Do
                ' Each branch point lies 4 to 6 characters after the previous one, starting from
                ' 3, and the loop ends once position minus 3 reaches the trunk length. A
                ' 12-character trunk could give positions 7 and 12; the next candidate, 17, stops
                ' the loop because 14 >= 12.
                intNp2 = CInt(Int(Rnd() * 3 + 4))   '待选
                intNp2 = intNp2 + intNp    '序号以上一个序号为基准
                If (intNp2 - 3) >= i Then Exit Do
                strL = strL & intNp2.ToString & "," & Mid(strLine2, intNp2, 1) & "-"
                intNp = intNp2
            Loop
            myQcmd.ToolStripProgressBar1.Value = 15
            '把最后一个清除
            i = funCountString(strL, "-") - 1
            ReDim arrString(i - 1)
            '以尾字多少为依据分离
            intTemp = CInt(Int((funCountString(strLine, "-") - 1) / 3))
            For j = 0 To i - 1
                ' Val reads only the leading number of "position,character", and Mid(str2, 2)
                ' keeps funGetJlc's result without its first character, giving entries of the form
                ' "-7,…" for the branch pass.
                strFX = funGetString(strL, "-", j + 1)  '方向
                str = Right(strFX, 1)
                str2 = funGetJlc(str, intTemp)
                arrString(j) = "-" & Val(strFX).ToString & "," & Mid(str2, 2)
            Next
            myQcmd.ToolStripProgressBar1.Value = 20
            str = strDicAppl & "\data\config.ini"
            '以配置文件为标准加载基本数据同时检查文件是否存在
            If Not IO.File.Exists(str) Then
                MsgBox("文件损坏!", MsgBoxStyle.Information, "友情提示")
                myQcmd.ToolStripProgressBar1.Value = 100
                Exit Sub
            End If

            objReader = New IO.StreamReader(str)
            strConfigLine = vbNullString
            For j = 1 To 6
                strEllipseTitle = objReader.ReadLine      '至少有2行
                If j = 5 Then strConfigLine = strEllipseTitle
            Next j
            objReader.Close()
            '******简单更改了壁纸文件的选用*************
            objReader = Nothing
            ' A missing picture falls back to the bundled image; whichever is used is stretched to
            ' cover the whole screen.
            If IO.File.Exists(strEllipseTitle) Then
                myImage = New Bitmap(strEllipseTitle)
            Else
                strEllipseTitle = strDicAppl & "/image/Icon/常用图片/CW光影之三.jpg"
                If Not IO.File.Exists(strEllipseTitle) Then     '文件不存在或文件名不是字符串类型
                    MsgBox("文件损坏!", MsgBoxStyle.Information, "友情提示")
                    myQcmd.ToolStripProgressBar1.Value = 100
                    Exit Sub
                End If
                myImage = New Bitmap(strEllipseTitle)
            End If

            myBitmapWork.bitmapGraphics.DrawImage(myImage, 0, 0, intWindowsWidth, intWindowsHeight)

            strEllipseTitle = strDicAppl & "/image/Icon/常用图片/TF蓝圆背景.gif"
            If Not IO.File.Exists(strEllipseTitle) Then     '文件不存在或文件名不是字符串类型
                MsgBox("文件损坏!", MsgBoxStyle.Information, "友情提示")
                myQcmd.ToolStripProgressBar1.Value = 100
                Exit Sub
            End If
            myImage = New Bitmap(strEllipseTitle)

            i = Len(strLine2)
            ' The bubble radius is a quarter of the average of the bubble image's width and
            ' height. A 40 by 40 image gives 10, so each bubble is drawn 20 pixels across, scaled
            ' from the source rectangle.
            sngR = CSng((myImage.Width + myImage.Height) / 8)    '半径
            j = InStr(strConfigLine, ",", CompareMethod.Binary)
            sngX1 = CSng(Val(Mid(strConfigLine, 1, j - 1)) + 75)
            sngY1 = intWindowsHeight - sngR * 4
            sngX2 = sngX1
            sngY2 = sngY1
            myRectangleImage = New Rectangle(0, 0, myImage.Width, myImage.Height)
            myRectangleEllipse = New Rectangle(sngX1, sngY1, sngR * 2, sngR * 2)
            '以下是圆心坐标
            sngX3 = sngX1
            sngY3 = sngY2
            '设置字体
            myFont = New Font("宋体", 12, FontStyle.Regular, GraphicsUnit.Point)
            myBrush = New SolidBrush(Color.White)
            myStringFormat = New StringFormat
            myStringFormat.LineAlignment = StringAlignment.Center
            strFX = vbNullString
            intBubbleCount = 10
            ' aryFloat keeps the top-left corner of every trunk bubble, indexed from 0 by
            ' character, so the branch pass can find the bubbles around a branch point.
            ReDim aryFloat(i - 1, 1)
            myQcmd.ToolStripProgressBar1.Value = 25
            Randomize()
            For j = 0 To i - 1
                myBitmapWork.bitmapGraphics.DrawImage(myImage, myRectangleEllipse, myRectangleImage, GraphicsUnit.Pixel)
                aryFloat(j, 0) = sngX1
                aryFloat(j, 1) = sngY1
                ' The character is drawn in a rectangle shifted 8 right and 3 down from its
                ' bubble, centred vertically by myStringFormat.
                str = Mid(strLine2, j + 1, 1)
                myRectangleEllipse = New Rectangle(sngX3 + 8, sngY3 + 3, sngR * 2, sngR * 2)
                '........绘制文字
                myBitmapWork.bitmapGraphics.DrawString(str, myFont, myBrush, _
                    myRectangleEllipse, myStringFormat)
                ' intBubbleCount starts at 10, so the first bubble picks a direction, then a new one
                ' every five bubbles. Int(Rnd * 10) above 5 (6 to 9) gives "Y", right, four times
                ' in ten; otherwise "Z", left.
                If intBubbleCount >= 5 Then
                    intBubbleCount = 0
                    intTemp = CInt(Int(Rnd() * 10))
                    strFX = IIf(intTemp > 5, "Y", "Z")
                End If
                intBubbleCount = intBubbleCount + 1
                If strFX = "Y" Then
                    ' The sideways step is 0 to √3 radii, and the vertical step below is chosen so
                    ' consecutive corners are one diameter (two radii) apart before the 5-pixel
                    ' offset. With radius 10, a sideways step of 0 rises 20 and a step of 17.32
                    ' rises 10, each then less 5.
                    sngX3 = sngX1 + Rnd() * 1.732 * sngR
                Else
                    sngX3 = sngX1 - Rnd() * 1.732 * sngR
                End If
                sngY3 = sngY1 - Math.Sqrt(4 * sngR * sngR - ((sngX3 - sngX1) * (sngX3 - sngX1))) + 5
                If sngY3 <= 0 Then
                    Debug.Print("Error")
                End If
                myRectangleEllipse = New Rectangle(sngX3, sngY3, sngR * 2, sngR * 2)
                sngX1 = sngX3
                sngY1 = sngY3
            Next j
            myQcmd.ToolStripProgressBar1.Value = 30
            ' One fewer entry than arrString holds is processed, so the last branch point is not
            ' drawn.
            i = funCountString(strL, "-") - 2     '防止检索不到引起的Collection溢出错误
            For j = 0 To i - 1
                strThesaurus = arrString(j)
                ' Entries shorter than 6 characters hold too little after the "-position," prefix
                ' and are skipped.
                If Len(strThesaurus) >= 6 Then
                    intEllipseNum = CInt(Val(Mid(strThesaurus, 2)))
                    intEllipseIndex = InStr(strThesaurus, ",", CompareMethod.Binary)
                    ' The position, the comma and the character after it are dropped, and a
                    ' leading dash is restored so the branch text can be joined segment by segment
                    ' like the trunk.
                    strThesaurus = "-" & Mid(strThesaurus, intEllipseIndex + 2)
                    ' Position n is 1-based, so aryFloat(n - 1) is the branch character's own
                    ' bubble, and n - 2 and n are its trunk neighbours.
                    sngX1 = aryFloat(intEllipseNum - 2, 0)
                    sngY1 = aryFloat(intEllipseNum - 2, 1)
                    sngX2 = aryFloat(intEllipseNum - 1, 0)
                    sngY2 = aryFloat(intEllipseNum - 1, 1)
                    sngX3 = aryFloat(intEllipseNum, 0)
                    sngY3 = aryFloat(intEllipseNum, 1)
                    ' Screen Y grows downward and trunk steps rise when the radius exceeds 5, so
                    ' these slopes are positive where the trunk moves right and negative where it
                    ' moves left. In all four cases below the branch goes against K2: a trunk
                    ' continuing right sends the branch left, and a trunk continuing left sends it
                    ' right.
                    sngK1 = (sngY1 - sngY2) / (sngX2 - sngX1)
                    sngK2 = (sngY2 - sngY3) / (sngX3 - sngX2)
                    sngX1 = sngX2
                    sngY1 = sngY2
                    If sngK1 * sngK2 > 0 Then
                        If sngK1 > 0 Then
                            strFX = "Z"
                            ' Branch steps move between 1 and √3 radii sideways, so the vertical
                            ' step is between √3 and 1 radius; with radius 10, a sideways step of
                            ' 10 rises about 17.3 before the 5-pixel offset.
                            sngX2 = sngX1 - sngR - Rnd() * 0.732 * sngR
                        Else
                            strFX = "Y"
                            sngX2 = sngX1 + sngR + Rnd() * 0.732 * sngR
                        End If
                    Else
                        If sngK1 > 0 Then
                            strFX = "Y"
                            sngX2 = sngX1 + sngR + Rnd() * 0.732 * sngR
                        Else
                            strFX = "Z"
                            sngX2 = sngX1 - sngR - Rnd() * 0.732 * sngR
                        End If
                    End If
                    sngY2 = sngY1 - Math.Sqrt(4 * sngR * sngR - ((sngX2 - sngX1) * (sngX2 - sngX1))) + 5
                    myRectangleEllipse = New Rectangle(sngX2, sngY2, sngR * 2, sngR * 2)
                    sngX1 = sngX2
                    sngY1 = sngY2
                    strWord = vbNullString
                    ' Joined the same way as the trunk: each segment except the last loses its
                    ' final character.
                    intTemp = funCountString(strThesaurus, "-") - 1
                    For intTemp2 = 1 To intTemp
                        str = funGetString(strThesaurus, "-", intTemp2)
                        If intTemp2 < intTemp Then
                            strWord = strWord & Mid(str, 1, Len(str) - 1)
                        Else
                            strWord = strWord & str
                        End If
                    Next
                    intTemp = Len(strWord)
                    intNp = UBound(aryFloat, 1)
                    ' Each branch character gets its own bubble, and strFX stays fixed for the
                    ' whole branch, so the branch keeps drifting one way as it climbs.
                    For intEllipseIndex = 1 To intTemp
                        myBitmapWork.bitmapGraphics.DrawImage(myImage, myRectangleEllipse, myRectangleImage, GraphicsUnit.Pixel)
                        str = Mid(strWord, intEllipseIndex, 1)
                        myRectangleEllipse = New Rectangle(sngX2 + 8, sngY2 + 3, sngR * 2, sngR * 2)
                        '........绘制文字
                        myBitmapWork.bitmapGraphics.DrawString(str, myFont, myBrush, _
                            myRectangleEllipse, myStringFormat)
                        If strFX = "Y" Then
                            sngX2 = sngX1 + sngR + Rnd() * 0.732 * sngR
                        Else
                            sngX2 = sngX1 - sngR - Rnd() * 0.732 * sngR
                        End If
                        sngY2 = sngY1 - Math.Sqrt(4 * sngR * sngR - ((sngX2 - sngX1) * (sngX2 - sngX1))) + 5
                        If sngY2 <= 2 * sngR Then
                            Debug.Print("Error")
                        End If
                        myRectangleEllipse = New Rectangle(sngX2, sngY2, sngR * 2, sngR * 2)
                        sngX1 = sngX2
                        sngY1 = sngY2
                    Next intEllipseIndex
                End If
            Next j
            arrString = Nothing     '释放内存
            aryFloat = Nothing      '释放内存
        End If

        myQcmd.ToolStripProgressBar1.Value = 45
        myPoint = Nothing
        myPoint1 = Nothing
        If myQcmd.显示课程表Menu.Checked Then
            ' strArrSub holds 6 rows by 8 columns; subReadClasTable fills it and sets bolQs when
            ' there is a table to show.
            Dim strArrSub(5, 7) As String
            Call subReadClasTable(bolQs, strArrSub)
            If bolQs Then
                ' The panel is drawn with alpha 70 so the wallpaper shows through. Its 400 by 120
                ' area is 8 columns of 50 pixels by 6 rows of 20, placed two pixels in from the
                ' right edge.
                myBrush = New SolidBrush(Color.FromArgb(70, 25, 80, 255))
                myBitmapWork.bitmapGraphics.FillRectangle(myBrush, intWindowsWidth - 402, 20, 400, 120)
                Dim myPen As Pen
                myPen = New Pen(Color.Black, 2)

                ' Seven horizontal rules at y 20 to 140 and nine vertical rules 50 apart bound the
                ' 6 by 8 cells.
                For i = 0 To 6
                    myPoint = New Point(intWindowsWidth - 402, (1 + i) * 20)
                    myPoint1 = New Point(intWindowsWidth - 3, (1 + i) * 20)
                    myBitmapWork.bitmapGraphics.DrawLine(myPen, myPoint, myPoint1)
                Next
                For i = 0 To 8
                    myPoint = New Point(intWindowsWidth - 402 + 50 * i, 19)
                    myPoint1 = New Point(intWindowsWidth - 402 + 50 * i, 141)
                    myBitmapWork.bitmapGraphics.DrawLine(myPen, myPoint, myPoint1)
                Next
                myFont = New Font("宋体", 10, FontStyle.Regular, GraphicsUnit.Point)
                myBrush = New SolidBrush(Color.Cyan)
                myPoint = New Point(intWindowsWidth - 402 + 190, 4)
                myBitmapWork.bitmapGraphics.DrawString("课程表", myFont, myBrush, myPoint)

                ' Row 0 and column 0 are headings in yellow, with row 0 indented 15 instead of 2;
                ' all other cells are white. Cell text starts at x = width - 402 + 50j + 2 and y =
                ' 20i + 24, so row 2, column 3 starts at width - 250, 64.
                For i = 0 To 5
                    For j = 0 To 7
                        If i = 0 Then
                            myBrush = New SolidBrush(Color.Yellow)
                            myPoint = New Point(intWindowsWidth - 402 + 50 * j + 15, (1 + i) * 20 + 4)
                        ElseIf j = 0 Then
                            myBrush = New SolidBrush(Color.Yellow)
                            myPoint = New Point(intWindowsWidth - 402 + 50 * j + 2, (1 + i) * 20 + 4)
                        Else
                            myBrush = New SolidBrush(Color.White)
                            myPoint = New Point(intWindowsWidth - 402 + 50 * j + 2, (1 + i) * 20 + 4)
                        End If
                        myBitmapWork.bitmapGraphics.DrawString(strArrSub(i, j), myFont, myBrush, myPoint)
                    Next
                Next
            End If
            Erase strArrSub
            myQcmd.ToolStripProgressBar1.Value = 50
        End If

        If myQcmd.显示日程表Menu.Checked Then
            myFont = New Font("宋体", 12, FontStyle.Regular, GraphicsUnit.Point)
            bolQs = False
            str2 = vbNullString
            ' subReadDataTable returns the entries in str2 separated by "#", and sets bolQs when
            ' there is something to show.
            Call subReadDataTable(bolQs, str2)
            If bolQs Then
                strSchedule = "+"
                i = funCountString(str2, "#") - 1
                For j = 1 To i
                    str = funGetString(str2, "#", j)
                    ' Each entry splits at its first full-width colon. The part up to and
                    ' including the colon is drawn on one line and the trimmed rest on the next,
                    ' so "A：B" becomes "A：" then "B"; without a colon the first line is empty.
                    intTemp2 = InStr(str, "：", CompareMethod.Binary)
                    strMonthDay = Mid(str, 1, intTemp2)
                    str3 = Trim(Mid(str, intTemp2 + 1))
                    ' intMaxLen records the longest item text, which is used to measure the column
                    ' width.
                    If Len(str3) > intMaxLen Then
                        intMaxLen = Len(str3)
                    End If
                    strSchedule = strSchedule & strMonthDay & "+" & str3 & "+"
                Next j
                myBrush = New SolidBrush(Color.Cyan)
                ' The width is measured on a string of intMaxLen full-width characters with the
                ' form's Graphics, so the list is placed just far enough from the right edge to
                ' fit the longest item in this font.
                strFX = StrDup(intMaxLen, "中")
                myGraphics = myQcmd.CreateGraphics
                sz = myGraphics.MeasureString(strFX, myFont)
                myGraphics.Dispose()
                myPoint = New Point(intWindowsWidth - sz.Width, 160)
                myBitmapWork.bitmapGraphics.DrawString("近期日程安排：", myFont, myBrush, myPoint)
                myBrush = New SolidBrush(Color.Blue)
                ' strSchedule holds two "+"-separated fields per entry, so 2i lines are drawn, 20
                ' pixels apart from y 180.
                For intTemp2 = 0 To i * 2 - 1
                    myPoint = New Point(CInt(intWindowsWidth - sz.Width), 180 + intTemp2 * 20)
                    myBitmapWork.bitmapGraphics.DrawString(funGetString(strSchedule, "+", intTemp2 + 1), myFont, myBrush, myPoint)
                Next
            End If
            myQcmd.ToolStripProgressBar1.Value = 55
        End If
        '显示单词表
        If myQcmd.显示单词表Menu.Checked Then
            ' The word database must be in the temp data folder and be at least 10 bytes.
            ' Otherwise it is downloaded when bolNet allows, and a file that is too short jumps
            ' back to the download step.
            strFilePath = strDicTemp & "\data\yyck0.mdb"
            If Not IO.File.Exists(strFilePath) Then
ESTL0:
                FileName = strDicWeb & "/data/yyck0.mdb"
                If bolNet Then
                    myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                    intCdlTime = 0
                    Call subDownFile(FileName, strFilePath)
                Else
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误057，因网络问题不能下载英语词库数据，请检查！"
                    intCdlTime = 0
                End If
            Else
                Dim dataFileInfo As New FileInfo(strFilePath)
                If dataFileInfo.Length < 10 Then
                    GoTo ESTL0
                End If
            End If
            ' funGetXsDc supplies the lines of similar words that head the panel.
            strWord = funGetXsDc()
            myQcmd.ToolStripProgressBar1.Value = 60
            strFilePath = strDicTemp & "\data\yyyqj.txt"
            If Not IO.File.Exists(strFilePath) Then
ESTL1:
                FileName = strDicWeb & "/data/yyyqj.txt"
                If bolNet Then
                    myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                    intCdlTime = 0
                    Call subDownFile(FileName, strFilePath)
                Else
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误058，因网络问题不能下载英语句子数据，请检查！"
                    intCdlTime = 0
                End If
            Else
                myFileInfo = New FileInfo(strFilePath)
                If myFileInfo.Length < 10 Then     '10字节
                    GoTo ESTL1
                End If
            End If
            ' arrYyjz is read from the sentence file only once and reused by later calls.
            If arrYyjz Is Nothing Then  '防止重复加载英语句子
                If IO.File.Exists(strFilePath) Then
                    arrYyjz = funReadFileToArray(strFilePath, arrYyjz)
                End If
            End If
            If Not arrYyjz Is Nothing Then
                intUpper = UBound(arrYyjz)
            Else
                intUpper = 0
            End If

            If intUpper > 1 Then
                Randomize()
                ' The index runs from 0 to intUpper - 1, so the last sentence is never picked. The
                ' sentence splits at its first period: str2 keeps everything through the character
                ' after it, and str3 the trimmed remainder.
                intNp = CInt(Int(Rnd() * intUpper))
                str = arrYyjz(intNp)    'UBound(arrYyjz)已经声明过
                intTemp = InStr(str, ".", CompareMethod.Binary)
                str2 = Mid(str, 1, intTemp + 1)
                str3 = Trim(Mid(str, intTemp + 1))
                strWord = strWord & StrDup(37, "-") & vbCrLf & str2 & vbCrLf
                strWord = strWord & str3 & vbCrLf
            End If
            strWord = strWord & vbCrLf & Space(15) & "http://www.studysite.example"
            myQcmd.ToolStripProgressBar1.Value = 70
            If str <> vbNullString Then
                strEllipseTitle = strDicAppl & "/image/Icon/常用图片/TF单词背景.jpg"
                If Not IO.File.Exists(strEllipseTitle) Then     '文件不存在
                    MsgBox("文件损坏!", MsgBoxStyle.Information, "友情提示")
                    Exit Sub
                End If
                myImage = New Bitmap(strEllipseTitle)
                myRectangleImage = New Rectangle(0, 0, myImage.Width, myImage.Height)
                myFont = New Font("宋体", 10, FontStyle.Regular, GraphicsUnit.Point)
                ' The panel sits flush with the right edge and 32 pixels above the screen bottom,
                ' and its text is inset 20 pixels from the panel's left.
                myRectangleEllipse = New Rectangle(intWindowsWidth - myImage.Width, _
                    intWindowsHeight - myImage.Height - 32, myImage.Width, myImage.Height)
                myBitmapWork.bitmapGraphics.DrawImage(myImage, myRectangleEllipse, myRectangleImage, GraphicsUnit.Pixel)
                myBrush = New SolidBrush(Color.Blue)
                myRectangleEllipse = New Rectangle(intWindowsWidth - myImage.Width + 20, _
                    intWindowsHeight - myImage.Height - 10, myImage.Width - 10, myImage.Height)
                myBitmapWork.bitmapGraphics.DrawString(strWord, myFont, myBrush, myRectangleEllipse)
            End If
        End If

        myQcmd.ToolStripProgressBar1.Value = 80
        ' The BMP goes to the Windows wallpaper folder on C:, or on D: when C: has none. If saving
        ' there throws, the application's image folder is used instead, so strFile always holds
        ' the path actually written.
        strEllipseTitle = "C:/WINDOWS/Web/Wallpaper"
        If Not IO.Directory.Exists(strEllipseTitle) Then
            strEllipseTitle = "D:/WINDOWS/Web/Wallpaper"
        End If
        Try
            strFile = strEllipseTitle & "/mybj.bmp"
            myBitmapWork.myBitMap.Save(strFile, ImageFormat.Bmp)
        Catch ex As Exception
            strFile = strDicAppl & "/image/Icon/mybj.bmp"
            myBitmapWork.myBitMap.Save(strFile, ImageFormat.Bmp)
        End Try
        ' The Graphics is disposed before its bitmap, and both are released before the wallpaper
        ' call, since only the saved file is used from here on.
        myBitmapWork.bitmapGraphics.Dispose()
        myBitmapWork.myBitMap.Dispose()
        '自己的作法实现更换壁纸
        SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, strFile, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE)
        myQcmd.ToolStripProgressBar1.Value = 90
        DateTimeNow = DateTime.Now
        ' Today's date, as text, is stored through subModifConfig with index 7.
        strEllipseTitle = CStr(DateTimeNow.Date)
        Call subModifConfig(strEllipseTitle, 7)
        '关闭菜单标志
        myQcmd.壁纸识记预览Menu.Checked = False
        myQcmd.提示Status.Text = "提示：壁纸效果图片已在桌面生成!"
        intCdlTime = 0
        myQcmd.ToolStripProgressBar1.Value = 100
    End Sub

    '功能:随机继续生成需要的小写单词,一个得数对应几个单词
    '创建日期:2007年3月8日
    Public Function funGetXsDc() As String
        Dim strWords() As String, strMeanings() As String
        Randomize()
        Dim intNum As Short, shi As Short, intNums As Short, intA As Short, intB As Short
        Dim strPicked As String
        Dim strBlank As String
        Dim strC As String, strJFS As String
        Dim strZr As String
        Dim bolSuccess As Boolean
        Dim colWords As Microsoft.VisualBasic.Collection
        ' The word length is 3, 4 or 5, and the query takes words (CM) and meanings (CY) of
        ' exactly that length that contain no space.
        intNum = Int(Rnd() * 3 + 3)
        strBlank = " "
        strSql = "select CM,CY from yyck0 where (len(CM)= " & CStr(intNum) & " and instr(CM,'" & strBlank & "' ) = 0 )"
        strCQ = "QT"
        ' The query text is left in strSql and strCQ is set to "QT" before the call; on success
        ' the rows are read from the shared myTableQt, and on failure the function returns
        ' Nothing.
        bolSuccess = funDataJoin("yyck0.mdb", "yyck0", "YOUR_DB_PASSWORD", 0, strCQ)
        If bolSuccess Then
            intNums = CShort(myTableQt.Rows.Count())
            ReDim strWords(intNums - 1), strMeanings(intNums - 1)
            For shi = 0 To intNums - 1
                myRowQt = myTableQt.Rows(shi)
                strWords(shi) = myRowQt(0)
                strMeanings(shi) = myRowQt(1)
            Next shi
            myTableQt.Dispose()
            myRowQt.Delete()
            ' Array.Sort with two arrays reorders the meanings along with the words, keeping each
            ' pair aligned.
            Array.Sort(strWords, strMeanings)
        Else
            Return Nothing
        End If
        colWords = New Microsoft.VisualBasic.Collection
        Do
            Randomize()
            ' A random word starts the group and is listed first, with its meaning passed through
            ' funStringJm(2, …).
            intA = CShort(Int(Rnd() * intNums))
            strPicked = strWords(intA)
            colWords.Add(strPicked & Space(2) & funStringJm(2, strMeanings(intA)), Nothing, Nothing, Nothing)

            ' intA picks one 1-based letter position. Another word joins the group when putting
            ' the picked word's letter at that position makes it equal to the picked word,
            ' ignoring case, so the two differ only there. With "cat" and position 1, "bat" and
            ' "hat" qualify but "cot" does not.
            intA = CShort(Int(Rnd() * intNum) + 1)
            For shi = 0 To intNums - 1
                strZr = strWords(shi)     '做比较
                strC = ""
                If StrComp(strZr, strPicked, CompareMethod.Binary) <> 0 Then
                    For intB = 1 To intNum
                        If intB <> intA Then
                            strC = strC & Mid(strZr, intB, 1)
                        Else
                            strC = strC & Mid(strPicked, intA, 1)
                        End If
                    Next intB
                    If StrComp(strC, strPicked, CompareMethod.Text) = 0 Then
                        colWords.Add(strZr & Space(2) & funStringJm(2, strMeanings(shi)), Nothing, Nothing, Nothing)
                    End If
                End If
                ' A group is complete at six lines, the picked word plus five others; a word with
                ' fewer matches is cleared and a new word and position are tried.
                If colWords.Count() >= 6 Then Exit For
            Next shi
            If colWords.Count() >= 6 Then Exit Do
            colWords.Clear()
        Loop
        strWords = Nothing
        strMeanings = Nothing

        strJFS = ""
        ' The lines are joined into one string, each ending with CrLf.
        For shi = 1 To colWords.Count()
            strJFS = strJFS & colWords(shi) & vbCrLf
        Next shi
        colWords.Clear()
        funGetXsDc = strJFS
    End Function
End Module
