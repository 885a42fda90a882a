''' <summary>
''' Renders each text layer in arrWordPz into its own bitmap and prepares how it is laid out and
''' previewed. subWordDefault sets each layer's font, colours and style, then has subGetWordSize
''' measure it and stacks the layers downward from the top, storing size and location. subDrawWord
''' then splits a Chinese headword into lines, draws the layer's text in its style into a bitmap
''' built from that stored size, and saves a copy as the layer's image. thrWordMove reads that image
''' and location, changes them frame by frame, then restores them, so the sizing must run before
''' drawing and drawing before the preview.
''' </summary>
Module ModDrawWord

    Private intCtrlWidth, intCtrlHeight As Int32
    ''' <summary>
    ''' Both Graphics objects are created when the module is first touched, so myQcmd.PictureBoxBj1
    ''' must already exist by then; graWordPicture is used only by subWordChangeColor.
    ''' </summary>
    Private graWordPicture As Graphics = myQcmd.PictureBoxBj1.CreateGraphics
    Private graWordCtrl As Graphics = myQcmd.PictureBoxBj1.CreateGraphics
    ''' <summary>
    ''' Builds arrWordPz(intLayerNo).image, using the layer's stored size, font, colours, style
    ''' (wzfx), inway and the module-wide strDoType mode.
    ''' </summary>
    Friend Sub subDrawWord(ByVal intLayerNo As Int32)

        Dim bitmapWork As bitmapWork
        Dim mybrushgra As Drawing2D.LinearGradientBrush

        '原始数据整理
        If myQcmd.汉语词句Menu.Image IsNot Nothing And intLayerNo = 0 Then
            ' Only layer 0 is split, and only when the menu image is set, the same test
            ' subWordDefault uses for Chinese text. The result is written back with line breaks in
            ' place of the marks, so calling this again finds no marks and leaves the text
            ' unchanged.
            Dim strWord As String = arrWordPz(0).word

            ' Positions are held as Byte, so the marks must fall within the first 255 characters.
            Dim bytFiPosi, bytDouH, bytPeriod, bytExShu As Byte
            bytFiPosi = InStr(strWord, "；")
            bytDouH = InStr(strWord, "，")
            bytExShu = funIndexString(strWord, "，", 2)
            ' This branch expects the order comma, semicolon, second comma. For "ab，cd；ef，gh":
            ' comma 3, semicolon 6, second comma 9, giving "ab", "cd" (Mid 4, length 2), "ef" (Mid
            ' 7, length 2) and "gh" on four lines. Marks in another order take the branches below.
            If bytDouH > 0 And bytFiPosi > bytDouH And bytExShu > bytFiPosi Then
                Dim strLeft, strMid1, strMid2, strRight As String
                Dim lenLeft, lenMid1, lenMid2, lenRight As Byte
                '有三个分号
                strLeft = Mid(strWord, 1, bytDouH - 1)
                lenLeft = Len(strLeft)
                strMid1 = Mid(strWord, bytDouH + 1, bytFiPosi - bytDouH - 1)
                lenMid1 = Len(strMid1)
                strMid2 = Mid(strWord, bytFiPosi + 1, bytExShu - bytFiPosi - 1)
                lenMid2 = Len(strMid2)
                strRight = Mid(strWord, bytExShu + 1)
                lenRight = Len(strRight)
                arrWordPz(0).word = strLeft + vbCrLf + strMid1 + vbCrLf + strMid2 + vbCrLf + strRight
            Else
                ' Reached when a second comma exists but the order test failed. For "ab，cd，ef":
                ' comma 3, second comma 6, giving "ab", "cd" (Mid 4, length 2) and "ef"; any
                ' semicolon stays inside its part.
                If bytExShu > 0 Then
                    '只有两个分号
                    Dim strLeft, strMid1, strRight As String
                    Dim lenLeft, lenMid1, lenRight As Byte
                    strLeft = Mid(strWord, 1, bytDouH - 1)
                    lenLeft = Len(strLeft)
                    strMid1 = Mid(strWord, bytDouH + 1, bytExShu - bytDouH - 1)
                    lenMid1 = Len(strMid1)
                    strRight = Mid(strWord, bytExShu + 1)
                    lenRight = Len(strRight)
                    arrWordPz(0).word = strLeft + vbCrLf + strMid1 + vbCrLf + strRight
                Else
                    ' With one comma, "ab，cd" becomes "ab" and "cd". Text with semicolons but no
                    ' comma falls through unsplit.
                    If bytDouH > 0 Then
                        '只有一个逗号
                        Dim strLeft, strRight As String
                        Dim lenLeft, lenRight As Byte
                        strLeft = Mid(strWord, 1, bytDouH - 1)
                        lenLeft = Len(strLeft)
                        strRight = Mid(strWord, bytDouH + 1)
                        lenRight = Len(strRight)
                        arrWordPz(0).word = strLeft + vbCrLf + strRight
                    Else
                        '诗句，不拆分
                    End If
                End If
            End If
        End If


        ' Screen Graphics used both for measuring the 分色 segments and for drawing straight to the
        ' screen in 学习-打字识记 mode.
        Dim graBox As Graphics = myQcmd.PictureBoxBj1.CreateGraphics
        bitmapWork.myBitmap = New Bitmap(1, 1)
        bitmapWork.bitmapGraphics = Graphics.FromImage(bitmapWork.myBitmap)

        ' Alpha is forced to 255, so the layer's colours always draw opaque. brushY (back colour)
        ' is the 浮雕 shadow; brushX (front colour) is the main text brush.
        Dim brushY As SolidBrush = New System.Drawing.SolidBrush(Color.FromArgb(255, arrWordPz(intLayerNo).backColor.R, arrWordPz(intLayerNo).backColor.G, arrWordPz(intLayerNo).backColor.B))
        Dim brushX As SolidBrush = New SolidBrush(Color.FromArgb(255, arrWordPz(intLayerNo).fronColor.R, arrWordPz(intLayerNo).fronColor.G, arrWordPz(intLayerNo).fronColor.B))
        ' Filled only outside 文件-汉语词句 mode, and read only by the 普通 branch for layers 4 and up and
        ' by 分色 there; indexes run 0 to 7.
        Dim brushK(7) As SolidBrush       '主针图层颜色数组
        Dim StrFmt As New System.Drawing.StringFormat

        '1.判断词句类型，主针图层为文件-汉语词句（屏幕）时
        If strDoType = "文件-汉语词句" Then
            ' In 文件-汉语词句 mode layer 2 is right-aligned and the others are centred in the layer
            ' rectangle.
            If intLayerNo = 2 Then
                StrFmt.Alignment = StringAlignment.Far
            Else
                StrFmt.Alignment = StringAlignment.Center
            End If
        Else
            '主针图层为文件学习的主页测试
            brushK(0) = New SolidBrush(Color.Yellow)
            brushK(1) = New SolidBrush(Color.Cyan)
            brushK(2) = New SolidBrush(Color.DarkOrange)
            brushK(3) = New SolidBrush(Color.SpringGreen)
            brushK(4) = New SolidBrush(Color.Fuchsia)
            brushK(5) = New SolidBrush(Color.LightGray)
            brushK(6) = New SolidBrush(Color.DarkViolet)
            brushK(7) = New SolidBrush(Color.Pink)
            StrFmt.Alignment = StringAlignment.Far

        End If
        ' Mono draws no DirectionVertical text, so a vertical layer puts one character to a line.
        Dim strDrawWord As String = arrWordPz(intLayerNo).word
        If arrWordPz(intLayerNo).wzfx = "纵向" Then
            ' A line break goes between every two adjacent characters that are not themselves line
            ' breaks: "天地\r\n人" becomes "天\r\n地\r\n人", and existing breaks get no extra one.
            strDrawWord = Text.RegularExpressions.Regex.Replace(strDrawWord, "(?<=[^\r\n])(?=[^\r\n])", vbCrLf)
        End If

        ' rect is rect1 moved one pixel right and down, so the 浮雕 back-colour copy shows as a
        ' one-pixel edge; the bitmap below is one pixel larger in each direction to hold it.
        Dim rect1 As Rectangle = New Rectangle(0, 0, arrWordPz(intLayerNo).size.Width, arrWordPz(intLayerNo).size.Height)
        Dim rect As Rectangle = New Rectangle(1, 1, arrWordPz(intLayerNo).size.Width, arrWordPz(intLayerNo).size.Height)
        Dim drawimageW As Int32 = arrWordPz(intLayerNo).size.Width
        Dim drawimageH As Int32 = arrWordPz(intLayerNo).size.Height
        bitmapWork.bitmapGraphics.Dispose()
        bitmapWork.myBitmap.Dispose()
        ' If the bitmap cannot be made from the stored size, the sub returns and the layer keeps
        ' its previous image.
        Try
            bitmapWork.myBitmap = New Bitmap(drawimageW + 1, drawimageH + 1) '按文字区域大小新建保存文字图像的位图
        Catch myExcep As Exception
            Exit Sub
        End Try
        bitmapWork.bitmapGraphics = Graphics.FromImage(bitmapWork.myBitmap)    '对位图创建绘图对象
        ' The first two characters pick the style family; the gradient and texture variants carry
        ' their detail after the hyphen, as in "渐变-水平" or "纹理-绿叶".
        Select Case Mid(arrWordPz(intLayerNo).style, 1, 2)
            Case "普通"
                If strDoType = "文件-汉语词句" Then
                    bitmapWork.bitmapGraphics.DrawString(strDrawWord, arrWordPz(intLayerNo).font, brushX, rect1, StrFmt)
                Else
                    ' Layers 4 to 11 take brushK colours in order: layer 4 is yellow and layer 11
                    ' is pink. The text is also trimmed in this mode.
                    If intLayerNo >= 4 Then
                        brushX = brushK(intLayerNo - 4)
                    End If
                    bitmapWork.bitmapGraphics.DrawString(Trim(strDrawWord), arrWordPz(intLayerNo).font, brushX, rect1, StrFmt)
                End If

            Case "浮雕"
                bitmapWork.bitmapGraphics.DrawString(strDrawWord, arrWordPz(intLayerNo).font, brushY, rect, StrFmt)
                bitmapWork.bitmapGraphics.DrawString(strDrawWord, arrWordPz(intLayerNo).font, brushX, rect1, StrFmt)
            Case "渐变"
                Dim upBrushColor As Color = Color.FromArgb(255, arrWordPz(intLayerNo).backColor.R, arrWordPz(intLayerNo).backColor.G, arrWordPz(intLayerNo).backColor.B)
                Dim dnBrushColor As Color = Color.FromArgb(255, arrWordPz(intLayerNo).fronColor.R, arrWordPz(intLayerNo).fronColor.G, arrWordPz(intLayerNo).fronColor.B)
                ' The variant is matched on the full style string; the gradient runs from the back
                ' colour to the front colour across rect1.
                Select Case arrWordPz(intLayerNo).style
                    Case "渐变-水平"
                        mybrushgra = New Drawing2D.LinearGradientBrush(rect1, upBrushColor, dnBrushColor, Drawing2D.LinearGradientMode.Horizontal)
                    Case "渐变-上下"
                        mybrushgra = New Drawing2D.LinearGradientBrush(rect1, upBrushColor, dnBrushColor, Drawing2D.LinearGradientMode.Vertical)
                    Case "渐变-对角"
                        mybrushgra = New Drawing2D.LinearGradientBrush(rect1, upBrushColor, dnBrushColor, Drawing2D.LinearGradientMode.ForwardDiagonal)
                End Select
                bitmapWork.bitmapGraphics.DrawString(strDrawWord, arrWordPz(intLayerNo).font, mybrushgra, rect1, StrFmt)
            Case "纹理"
                ' Characters 4 and 5 of "纹理-绿叶" give "绿叶". A name Switch does not match yields
                ' Nothing, so the path names only the folder, the existence test fails and the sub
                ' shows the message and returns without storing an image.
                Dim strPicName As String = Mid(arrWordPz(intLayerNo).style, 4, 2)
                strPicName = Switch(strPicName = "绿叶", "TH绿叶图案.gif",
                                    strPicName = "水膜", "TH水膜图案.gif",
                                    strPicName = "春天", "ZH繁花似锦.jpg")
                strPicName = strDicAppl + "/image/Icon/常用图片/" + strPicName
                '打开一个静态文件时
                If IO.File.Exists(strPicName) Then
                    Dim _texturebrush As TextureBrush = New TextureBrush(Image.FromFile(strPicName))
                    bitmapWork.bitmapGraphics.DrawString(strDrawWord, arrWordPz(intLayerNo).font, _texturebrush, rect1, StrFmt)
                Else
                    MsgBox("文件损坏!", vbInformation, "友情提示")
                    Exit Sub
                End If
            Case "三维"
                ' Five copies in the back colour at alpha 80, offset 1 to 5 pixels diagonally, lie
                ' under the front-colour copy at the origin and build up the depth. These calls
                ' draw the stored word at points, so StrFmt and the vertical conversion do not
                ' apply.
                Dim brushRR As New SolidBrush(Color.FromArgb(80, arrWordPz(intLayerNo).backColor))
                For icounts As Byte = 1 To 5 Step 1
                    bitmapWork.bitmapGraphics.DrawString(arrWordPz(intLayerNo).word, arrWordPz(intLayerNo).font, brushRR, 0 + icounts, 0 + icounts)
                Next icounts
                bitmapWork.bitmapGraphics.DrawString(arrWordPz(intLayerNo).word, arrWordPz(intLayerNo).font, brushX, 0, 0)
            Case "分色"
                ' Always reads layer 0's word and font, whichever layer is being drawn. The
                ' segment count is funCountString's result minus one, raised to 1 only when
                ' negative: a result of 0 gives 1 segment, but a result of 1 gives 0 and nothing
                ' is drawn.
                Dim mystr As String = arrWordPz(0).word
                Dim longr As Int32 = funCountString(mystr, "+") - 1
                longr = IIf(longr < 0, 1, longr)
                Dim rectArr(longr - 1) As RectangleF
                ' Each segment starts at bh, which begins at 5 and advances by the segment's
                ' measured width less 15, so segments sit closer than MeasureString's padded
                ' widths; segment i takes brushK(i).
                Dim bh As Single = 5
                For i As Int32 = 0 To longr - 1
                    Dim str As String = funGetString(mystr, "+", i + 1)
                    Dim mysize As SizeF = graBox.MeasureString(str, arrWordPz(0).font)
                    rectArr(i) = New Rectangle(bh, 0, mysize.Width + 1, mysize.Height)
                    bitmapWork.bitmapGraphics.DrawString(str, arrWordPz(0).font, brushK(i), bh, 0)
                    bh += mysize.Width - 15
                Next i
        End Select
        ' Fade-in layers start hidden; thrWordMove sets show back to True when it runs.
        If arrWordPz(intLayerNo).inway = "文字淡入" Then
            arrWordPz(intLayerNo).show = False
        End If
        ' A clone is stored so the work bitmap can be disposed below while the layer keeps its
        ' image.
        arrWordPz(intLayerNo).image = CType(bitmapWork.myBitmap.Clone, Bitmap)
        ' Only in this mode is the image drawn to the screen here, at the layer's stored location.
        If strDoType = "学习-打字识记" Then
            graBox.DrawImage(arrWordPz(intLayerNo).image, arrWordPz(intLayerNo).location.X, arrWordPz(intLayerNo).location.Y)
        End If
        bitmapWork.myBitmap.Dispose()
        bitmapWork.bitmapGraphics.Dispose()
        graBox.Dispose()
        Exit Sub


    End Sub
    ''' <summary>
    ''' Draws layer 0's word in a fixed 40-point font centred on WIDTH0: a white copy one pixel
    ''' right at y 4, then a copy at the layer's Y. Each pass sleeps 200 ms, and the loop leaves
    ''' after its first pass when intLayerNo is above 1.
    ''' </summary>
    Private Sub subWordChangeColor(ByVal intLayerNo As Int32)
        Dim myfont As New Font("隶书", 40, FontStyle.Regular)
        Dim mysize As SizeF = graWordPicture.MeasureString(arrWordPz(0).word, myfont)
        ' For WIDTH0 800 and a measured width of 300, myX is (800 − 300) / 2 = 250.
        Dim myX As Single = (WIDTH0 - Convert.ToInt16(mysize.Width)) / 2

        Dim mybrush1 As New SolidBrush(Color.FromArgb(255, 255, 255, 255))
        graWordPicture.DrawString(arrWordPz(0).word, myfont, mybrush1, myX + 1, 4)
        Dim mycolor As Color

        Do While True
            Randomize()
            Dim mybrush As New SolidBrush(Color.FromArgb(255, mycolor.R, mycolor.G, mycolor.B))
            graWordPicture.DrawString(arrWordPz(0).word, myfont, mybrush, myX, arrWordPz(intLayerNo).location.Y)
            System.Threading.Thread.Sleep(200)
            If intLayerNo > 1 Then Exit Do
        Loop

    End Sub
    ''' <summary>
    ''' 预览文字图层的进出方式：每50毫秒一帧，速度（特快…特慢）为每帧推进的百分比（5…1）。
    ''' 显示循环按arrWordPz的location和image绘制，这里只改这两项；结束时恢复原值。
    ''' </summary>
    Friend Sub thrWordMove(ByVal objLayer As Object)
        ' The layer number arrives as an Object and is converted with CInt.
        Dim intLayerNo As Int32 = CInt(objLayer)
        ' The end point is the layer's current location; the start equals it unless a fly-in
        ' direction moves it off one edge.
        Dim pointEnd As Point = arrWordPz(intLayerNo).location
        Dim pointStart As Point = pointEnd
        Dim imgWord As Bitmap = arrWordPz(intLayerNo).image
        Dim intSpeed, intStep As Int32
        Dim sngF As Single
        ' 同一图层已在预览时不再重复启动
        If arrWordPz(intLayerNo).move Then Exit Sub
        ' Characters 6 and 7 of "瞬间进出-中速" give "中速", which takes the default speed 3: steps 3, 6 …
        ' 99, 33 frames of 50 ms, about 1.65 s. The last frame is at 99 %, and the final state is
        ' set after the loop.
        Select Case Mid(arrWordPz(intLayerNo).inway, 6, 2)
            Case Is = "特快" : intSpeed = 5
            Case Is = "快速" : intSpeed = 4
            Case Is = "慢速" : intSpeed = 2
            Case Is = "特慢" : intSpeed = 1
            Case Else : intSpeed = 3
        End Select
        Select Case Mid(arrWordPz(intLayerNo).inway, 1, 4)
            ' Only one coordinate changes: left starts one image width off the left edge, right at
            ' WIDTH0, top one height above, bottom at HEIGHT0.
            Case Is = "自左飞入" : pointStart.X = -CInt(arrWordPz(intLayerNo).size.Width)
            Case Is = "自右飞入" : pointStart.X = WIDTH0
            Case Is = "自上飞入" : pointStart.Y = -CInt(arrWordPz(intLayerNo).size.Height)
            Case Is = "自下飞入" : pointStart.Y = HEIGHT0
        End Select
        ' Setting move before the loop lets a second call exit at once. Clearing move, or setting
        ' bolWzthreCancel, from elsewhere stops the loop at the next frame.
        arrWordPz(intLayerNo).move = True
        arrWordPz(intLayerNo).show = True
        ' With no image, or with 瞬间进出, no frames run and the layer goes straight to its final
        ' state.
        If imgWord IsNot Nothing And Mid(arrWordPz(intLayerNo).inway, 1, 4) <> "瞬间进出" Then
            For intStep = intSpeed To 100 Step intSpeed
                If bolWzthreCancel Or arrWordPz(intLayerNo).move = False Then Exit For
                sngF = intStep / 100
                Select Case Mid(arrWordPz(intLayerNo).inway, 1, 4)
                    Case Is = "由小放大"
                        ' 以文字区域中心为准放大
                        arrWordPz(intLayerNo).image = New Bitmap(imgWord, Math.Max(1, CInt(imgWord.Width * sngF)), Math.Max(1, CInt(imgWord.Height * sngF)))
                        arrWordPz(intLayerNo).location = New Point(pointEnd.X + CInt(imgWord.Width * (1 - sngF) / 2), pointEnd.Y + CInt(imgWord.Height * (1 - sngF) / 2))
                    Case Is = "文字淡入"
                        ' The value 255 × fraction goes to funTransImage as text: step 50 gives
                        ' CInt(127.5) = "128".
                        arrWordPz(intLayerNo).image = funTransImage(imgWord, CStr(CInt(255 * sngF)))
                    Case Else
                        ' Linear move: start −200, end 300, fraction 0.5 gives −200 + 500 × 0.5 =
                        ' 50.
                        arrWordPz(intLayerNo).location = New Point(pointStart.X + CInt((pointEnd.X - pointStart.X) * sngF), pointStart.Y + CInt((pointEnd.Y - pointStart.Y) * sngF))
                End Select
                System.Threading.Thread.Sleep(50)
            Next
        End If
        ' The original image and location come back whether the loop finished or was cancelled.
        arrWordPz(intLayerNo).image = imgWord
        arrWordPz(intLayerNo).location = pointEnd
        arrWordPz(intLayerNo).show = True
        arrWordPz(intLayerNo).move = False
        ' The shared flag is left set, so a later preview stops at its first frame unless
        ' something clears it first.
        bolWzthreCancel = True
    End Sub
    '----------------------------------------------------------------------------------------------------------------------
    '子程序名称：subWordDefault
    '子程序目的：预设各文字层：字体、颜色、样式、方向、进出方式，由 subGetWordSize 量出的大小和位置（自上而下排列）
    Friend Sub subWordDefault()
        ' Slots: 0 left X, 1 width, 2 height, 3 font size; subGetWordSize reads and overwrites
        ' them.
        Dim arrWordSize(3) As Integer
        Dim strWord As String
        Dim intTop As Integer = 0
        Dim bolChinese As Boolean = (myQcmd.汉语词句Menu.Image IsNot Nothing)
        For i As Integer = 0 To UBound(arrWordPz)
            With arrWordPz(i)
                Select Case i
                    Case 0  '词目
                        If bolChinese Then
                            .font = New Font("隶书", 36, FontStyle.Regular)
                        Else
                            .font = New Font("Arial", 36, FontStyle.Bold)
                        End If
                        .fronColor = Color.Yellow
                    Case 1  '拼音或音标
                        If bolChinese Then
                            .font = New Font("Arial", 14, FontStyle.Regular)
                        Else
                            .font = New Font("Kingsoft Phonetic Plain", 16, FontStyle.Regular)
                        End If
                        .fronColor = Color.White
                    Case 2  '词意
                        .font = New Font("宋体", 14, FontStyle.Regular)
                        .fronColor = Color.White
                    Case Else  '辅助
                        .font = New Font("宋体", 11, FontStyle.Regular)
                        .fronColor = Color.White
                End Select
                .backColor = Color.Black
                ' "+词头+词根+" 形式的单词（出处）用分色，各段分别上色
                .style = IIf(i = 0 And InStr(.word, "+") > 0, "分色", "普通")
                .wzfx = "横向"
                .inway = "瞬间进出-中速"
                strWord = .word
                ' In VB both Nothing and "" equal Nothing, so an empty layer is measured as one
                ' space and still takes a line's height.
                If strWord = Nothing Then strWord = " "
                ' 汉语词目在 subDrawWord 中按"，""；"分行，按分行后的样子量
                If i = 0 And bolChinese Then strWord = Replace(Replace(strWord, "，", vbCrLf), "；", vbCrLf)
                ' 缩到最小字号仍放不下时，保留这里的预设：整宽，余下的高度
                arrWordSize(0) = 0
                arrWordSize(1) = WIDTH0
                arrWordSize(2) = HEIGHT0 - intTop
                subGetWordSize(.font, strWord, arrWordSize)
                ' subGetWordSize may have lowered the size in slot 3; the font is rebuilt at that
                ' size and keeps its original style.
                .font = New Font(.font.Name, arrWordSize(3), .font.Style)
                .size = New SizeF(arrWordSize(1), arrWordSize(2))
                .location = New Point(arrWordSize(0), intTop)
                ' Layers stack downward: heights of 60 and 25 put layer 1 at 60 and layer 2 at 85.
                intTop = intTop + arrWordSize(2)
                .show = True
                .move = False
            End With
        Next
    End Sub
    ''' <summary>
    ''' arrWordSize is read as preset by the caller and receives X, width, height and font size.
    ''' </summary>
    Friend Sub subGetWordSize(ByVal forFont As Font, ByVal strWord As String, ByRef arrWordSize As Array)
        'subGetWordSize的主要功能是求出文字的占用面积，同时求出汉语句需要显示的行数。计算方法是，将文字填入宽度为窗体宽度的区域中，求出区域的大小。
        '如果区域宽度大于窗体的宽度时，对本层的文字增加分行数或缩小字号，将文字填入宽度为窗体宽度的区域中，求出区域的大小。

        Dim myDevice As Graphics = myQcmd.CreateGraphics
        Dim forFontSize As SizeF
        Dim forFontXsize As Int32
        forFontSize = myDevice.MeasureString(strWord, forFont)
        ' Font.Size is a Single; assigning it to Int32 rounds it to a whole point size.
        forFontXsize = forFont.Size                      '初次计算文字大小，将之存入数组3号单元格中


        arrWordSize(3) = forFontXsize

        Dim hangshu As Int32
        Dim chName As String
        Dim chFontName As String
        Dim chFontSize As Int32
        '1.宽度大于窗体的宽度时
        If forFontSize.Width > WIDTH0 Then    '文字宽度大于窗体的宽度
            '1.1若末尾为句号或者问号，按窗体宽度计算行数
            chName = Right(strWord, 1)
            If chName = "。" Or chName = "？" Then
                ' A sentence ending in "。" or "？" keeps its size and wraps instead: width 1700
                ' with WIDTH0 800 gives Int(2.125) + 1 = 3 rows, full width, three line heights
                ' tall.
                hangshu = Int(forFontSize.Width / WIDTH0) + 1
                arrWordSize(0) = 0
                arrWordSize(1) = WIDTH0
                arrWordSize(2) = hangshu * forFontSize.Height
                arrWordPz(2).word = arrWordPz(2).word

            Else
                chFontName = forFont.Name
                chFontSize = forFontXsize
                ' Tries sizes from the current one down to 7 points in Regular style and keeps the
                ' first that fits WIDTH0, centred. If none fits, slots 0, 1 and 3 keep their
                ' preset values.
                For i As Int32 = chFontSize To 7 Step -1
                    Dim forFontNew As New Font(chFontName, i, FontStyle.Regular, Drawing.GraphicsUnit.Point)
                    forFontSize = myDevice.MeasureString(strWord, forFontNew)
                    If forFontSize.Width <= WIDTH0 Then
                        '将字写入保存文字的结构中,首先收集文字的信息
                        arrWordSize(0) = Int((WIDTH0 - forFontSize.Width) / 2)
                        arrWordSize(1) = forFontSize.Width
                        arrWordSize(2) = forFontSize.Height
                        arrWordSize(3) = i
                        Exit For
                    End If
                Next i
            End If
        Else
            ' Fits as is: centred, one pixel wider than measured, font size unchanged.
            arrWordSize(0) = Int((WIDTH0 - forFontSize.Width) / 2)
            arrWordSize(1) = forFontSize.Width + 1
            arrWordSize(2) = forFontSize.Height
        End If
        ' A lowercase first character adds 8 pixels to the last measured height. In the no-fit
        ' case that is the 7-point measurement, which replaces the preset height.
        If strWord <> "" AndAlso Char.IsLower(strWord(0)) = True Then
            arrWordSize(2) = forFontSize.Height + 8
        End If
        myDevice.Dispose()
    End Sub
End Module
