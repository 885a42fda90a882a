' Click handlers for four labels on the ForQcmd form: one paints the current entry's example
' sentence onto PictureBoxBj1, one fills arrWordPz for word drawing, one opens a web lookup for
' the selected entry, and one shows where the current pictures and sound came from. Each of the
' first three does nothing while its label shows the No cursor, and otherwise first calls
' subAnDtxg with that label. The width of drawCtrl.myBitmap doubles as the toggle for the sentence
' view: a full WIDTH0 bitmap means the sentence is up, and a 1×1 bitmap means it is not. While the
' sentence is up, bolShowPictureStop is set and ListBoxLb is disabled; hiding it clears both and
' restarts BackgroundWorkerShow. The lookup handler relies on ListBoxLb's SelectedIndex matching
' the row order of myTableCm.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Diagnostics
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

#Region "加载汉字句子,即造句"
    Private Sub labelShowZj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelShowZj.Click
        If labelShowZj.Cursor = Cursors.No Then Exit Sub
        Call subAnDtxg(myQcmd.labelShowZj)
        Dim nn As Integer
        Dim strZj As String = funGetHyzj()
        ' A VB comparison with Nothing is also true for an empty string, so both a missing and an
        ' empty sentence stop here with a status message.
        If strZj = Nothing Then
            提示Status.Text = "本词目还未提供造句内容！"
            intCdlTime = 0
            Exit Sub
        End If
        TextBox1.Text = "造句：" & strZj
        '指定文字出现区域，即PictureBoxBj1.Size
        Try
            ' If the bitmap has never been created the exception is swallowed and nn stays 0,
            ' which sends the first click into the drawing branch.
            nn = drawCtrl.myBitmap.Width
        Catch ex As Exception
            '有可能是第一次运行，未定义drawCtrl.myBitmap
        End Try
        ' Acts as a toggle: a bitmap narrower than WIDTH0 (never created, or the 1×1 one left by
        ' the Else branch) means the sentence is hidden, so it is drawn; a full-width bitmap means
        ' it is showing, so the Else branch hides it.
        If nn < WIDTH0 Then
            ' These stay set until a later click takes the Else branch, which clears them and
            ' restarts BackgroundWorkerShow.
            bolShowPictureStop = True
            ListBoxLb.Enabled = False
            drawCtrl.myBitmap = New Drawing.Bitmap(WIDTH0, HEIGHT0) '产生画布，宽度WIDTH0，高度HEIGHT0
            drawCtrl.bitmapGraphics = Drawing.Graphics.FromImage(drawCtrl.myBitmap)  '产生画纸
            ' Frames go straight onto the picture box's screen graphics, so the control does not
            ' keep them; the finished image lives only in drawCtrl.myBitmap.
            Dim myPictureBoxBj1 As Graphics = PictureBoxBj1.CreateGraphics 'pictureBox的画图
            Dim mySolidBrushChar As New SolidBrush(Color.Black) '对字
            Dim mySolidBrushBg As New SolidBrush(Color.DarkOrange) '对底色
            Dim myFont As New Font("宋体", 16, FontStyle.Regular, GraphicsUnit.Point) '建立字体格式
            Dim mySizeF As Drawing.SizeF = myPictureBoxBj1.MeasureString("好", myFont) '每个字的大小
            Dim myFormat As New Drawing.StringFormat
            Dim n, i, j As Integer
            ' The count of full-width semicolons picks the layout: exactly one gives two vertical
            ' clause panels, more than one gives a centred horizontal block at the bottom, and
            ' none draws nothing yet still enables the copy menu and leaves the bitmap full width,
            ' so the next click hides it.
            n = funCountString(strZj, "；") '分号个数
            i = InStr(strZj, "；") '第一个分号的位置
            Dim Left1 As Integer = 5
            Select Case n
                Case 1
                    ' k is characters per column; for example, with HEIGHT0 = 300 and a font
                    ' height of 22, k = 1 + Int(13.6) = 14.
                    Dim k As Integer = 1 + Int(HEIGHT0 / myFont.Height)
                    ' Each clause is drawn into a box one character wide, which wraps it into a column
                    ' of characters one under another (Mono draws no DirectionVertical text).
                    Dim strZj1 As String = Mid(strZj, 1, i)
                    ' strZj1 keeps the semicolon as its last character, and strZj2 holds
                    ' everything after it.
                    Dim strZj2 As String = Mid(strZj, i + 1)
                    ' Num is the number of columns per clause, sized from the first clause plus 2:
                    ' with k = 14 and a 7-character strZj1, Num = 1 + Int(9 / 14) = 1; with 13
                    ' characters, Num = 1 + Int(15 / 14) = 2.
                    Dim Num As Integer = 1 + Int((Len(strZj1) + 2) / k) '幅数
                    Dim Width1 As Integer = mySizeF.Width + Left1 '宽度
                    For j = 1 To Num
                        ' Column j of the second clause goes on the left side and grows rightward
                        ' at x = Width1·(j−1); the matching column of the first clause goes on the
                        ' right side and grows leftward from WIDTH0.
                        Dim strLCharZj As String = Trim(Mid(strZj2, (j - 1) * k + 1, k)) '总幅数----前一个字
                        ' The loop stops early once both clauses have run out of characters for
                        ' column j.
                        If Len(Trim(strLCharZj)) = 0 And Len(Trim(Mid(strZj1, (j - 1) * k + 1, k))) = 0 Then Exit For
                        If j = 1 Then
                            drawCtrl.bitmapGraphics.FillRectangle(mySolidBrushBg, Left1, Left1, Width1, HEIGHT0 - Left1 * 2)  '画背景
                            drawCtrl.bitmapGraphics.DrawString(strLCharZj, myFont, mySolidBrushChar, New Drawing.RectangleF(Left1 * 2, Left1 * 2, mySizeF.Width, HEIGHT0), myFormat) '画字
                        Else
                            drawCtrl.bitmapGraphics.FillRectangle(mySolidBrushBg, Width1 * (j - 1), Left1, Width1, HEIGHT0 - Left1 * 2)  '画背景
                            ' On the last of several columns the text is pushed down so its final
                            ' character sits near the bottom edge: the top is HEIGHT0 − Left1
                            ' minus one font height per character.
                            If j = Num Then
                                Dim N1 As Integer = Len(Trim(strLCharZj)) * myFont.Height
                                drawCtrl.bitmapGraphics.DrawString(strLCharZj, myFont, mySolidBrushChar, New Drawing.RectangleF(Width1 * (j - 1), HEIGHT0 - Left1 - N1, mySizeF.Width, HEIGHT0), myFormat) '画字
                            Else
                                drawCtrl.bitmapGraphics.DrawString(strLCharZj, myFont, mySolidBrushChar, New Drawing.RectangleF(Width1 * (j - 1), Left1 * 2, mySizeF.Width, HEIGHT0), myFormat)  '画字
                            End If
                        End If
                        Dim strChar As String = Trim(Mid(strZj1, (j - 1) * k + 1, k)) '总幅数----后一个字
                        If j = 1 Then
                            drawCtrl.bitmapGraphics.FillRectangle(mySolidBrushBg, WIDTH0 - Left1 - Width1, Left1, Width1, HEIGHT0 - Left1 * 2)  '画背景
                            drawCtrl.bitmapGraphics.DrawString(strChar, myFont, mySolidBrushChar, New Drawing.RectangleF(WIDTH0 - Width1 - 7, Left1 * 2, mySizeF.Width, HEIGHT0), myFormat) '画字
                        Else
                            drawCtrl.bitmapGraphics.FillRectangle(mySolidBrushBg, WIDTH0 - Width1 * j - Left1, Left1, Width1, HEIGHT0 - Left1 * 2)  '画背景
                            If j = Num Then
                                Dim N2 As Integer = Len(Trim(strChar)) * myFont.Height
                                drawCtrl.bitmapGraphics.DrawString(strChar, myFont, mySolidBrushChar, New Drawing.RectangleF(WIDTH0 - Width1 * j, HEIGHT0 - Left1 - N2, mySizeF.Width, HEIGHT0), myFormat) '画字
                            Else
                                drawCtrl.bitmapGraphics.DrawString(strChar, myFont, mySolidBrushChar, New Drawing.RectangleF(WIDTH0 - Width1 * j, Left1 * 2, mySizeF.Width, HEIGHT0), myFormat)  '画字
                            End If
                        End If
                    Next
                    Dim myHatchBrush1 As New Drawing.Drawing2D.HatchBrush(Drawing.Drawing2D.HatchStyle.Sphere, Color.Yellow, Color.Orange)
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, 0, 0, Left1, HEIGHT0) ' 边圈----左1
                    ' After the loop, j is one past the last column drawn (Num + 1 on a full run,
                    ' or the column where Exit For fired), so (j − 1)·Width1 is the width each
                    ' side's columns cover and the hatched frame hugs them.
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, (j - 1) * Width1, 0, Left1, HEIGHT0) ' 边圈----左2
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, WIDTH0 - Left1 * 2 - (j - 1) * Width1, 0, Left1, HEIGHT0) ' 边圈----右1
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, WIDTH0 - Left1 - 2, 0, Left1, HEIGHT0) ' 边圈----右2
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, 0, 0, (j - 1) * Width1, Left1) ' 边圈----上1
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, WIDTH0 - Left1 - (j - 1) * Width1, 0, (j - 1) * Width1, Left1) ' 边圈----上2
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, 0, HEIGHT0 - Left1 - 3, (j - 1) * Width1, Left1) ' 边圈----下1
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush1, WIDTH0 - Left1 - (j - 1) * Width1, HEIGHT0 - Left1 - 3, (j - 1) * Width1, Left1) ' 边圈----下2
                    ' Redrawing the bitmap at a y that falls from HEIGHT0 in steps of 4, with a 3
                    ' ms pause between frames, slides the panel up from below the box until its
                    ' top reaches about the box's top edge.
                    For j = HEIGHT0 To -2 Step -4
                        myPictureBoxBj1.DrawImage(drawCtrl.myBitmap, 0, j)
                        System.Threading.Thread.Sleep(3)
                    Next
                Case Is > 1
                    ' The result of funGetFhWord is read as a two-character number, which Val
                    ' turns into a line multiplier, followed by the text to draw.
                    Dim strNr As String = funGetFhWord(strZj, "；")
                    ' CharRowNum estimates characters per text line from WIDTH0 and twice the font
                    ' size; CharColNum is the first clause's length including its semicolon, so
                    ' CharNum is the number of lines one clause may need.
                    Dim CharRowNum As Integer = 1 + Int(WIDTH0 / (myFont.Size * 2))
                    Dim CharColNum As Integer = Len(Mid(strZj, 1, i))
                    Dim CharNum As Integer = 1 + Int(CharColNum / CharRowNum)
                    myFormat.Alignment = Drawing.StringAlignment.Center
                    ' RowNum is the pixel height of the block, font height × CharNum × the leading
                    ' number; for example, 22 × 2 × 3 = 132.
                    Dim RowNum As Integer = myFont.Height * CharNum * Val(Mid(strNr, 1, 2)) '字的总行数
                    strNr = Mid(strNr, 3)
                    ' The block is anchored to the bottom of the bitmap, and the text rectangle
                    ' starts 10 pixels above the filled area.
                    Dim Top11 As Integer = HEIGHT0 - RowNum
                    Dim myRectangleF As System.Drawing.RectangleF = New Drawing.RectangleF(0, Top11 - 10, WIDTH0, RowNum) '设置一个区域
                    drawCtrl.bitmapGraphics.FillRectangle(mySolidBrushBg, 0, Top11, WIDTH0, RowNum)  '画底圈
                    drawCtrl.bitmapGraphics.DrawString(strNr, myFont, mySolidBrushChar, myRectangleF, myFormat) '画字
                    Dim myHatchBrush As New Drawing.Drawing2D.HatchBrush(Drawing.Drawing2D.HatchStyle.Sphere, Color.Yellow, Color.Orange)
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush, 0, Top11 - Left1, Left1, RowNum) ' 边圈----左
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush, 0, Top11 - Left1, WIDTH0, Left1) '边圈----上
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush, WIDTH0 - Left1, Top11 - Left1, Left1, RowNum) '边圈----右
                    drawCtrl.bitmapGraphics.FillRectangle(myHatchBrush, 0, Top11 + RowNum - Left1 - 3, WIDTH0, Left1) ' 边圈----下
                    ' Slides the image up in steps of 5 from y = HEIGHT0 − RowNum to 0; if RowNum
                    ' exceeds HEIGHT0 the start is already below 0 and no frame is painted.
                    For j = HEIGHT0 - RowNum To 0 Step -5
                        myPictureBoxBj1.DrawImage(drawCtrl.myBitmap, 0, j)
                        System.Threading.Thread.Sleep(4)
                    Next
            End Select
            复制例句Menu.Enabled = True
        Else
            ' Replacing the bitmap with a 1×1 one marks the sentence as hidden for the next
            ' click's width test.
            drawCtrl.myBitmap = New Drawing.Bitmap(1, 1)
            drawCtrl.bitmapGraphics = Drawing.Graphics.FromImage(drawCtrl.myBitmap)  '产生画纸
            ' Undoes the drawing branch: the list is enabled again, the copy menu is turned off,
            ' the stop flag is cleared and BackgroundWorkerShow is restarted.
            ListBoxLb.Enabled = True
            复制例句Menu.Enabled = False
            bolShowPictureStop = False
            myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        End If
    End Sub
#End Region
#Region "加载词根"
    Private Sub labelShowCc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelShowCc.Click
        If labelShowCc.Cursor = Cursors.No Then Exit Sub
        Call subAnDtxg(myQcmd.labelShowCc)
        ' Runs only while 汉语词句Menu has no image.
        If 汉语词句Menu.Image Is Nothing Then
            Dim strWord1 As String = Trim(搜索Text.Text)
            ' arrWordPz gets three entries (the trimmed search text, a blank, and a hint about
            ' searching) before subGetEnglishCg and subWordDefault run.
            ReDim arrWordPz(2)
            arrWordPz(0).word = strWord1 '设置单词
            arrWordPz(1).word = " " '设置单词
            arrWordPz(2).word = "词意可用'谷哥搜索'查询" '设置单词
            Call subGetEnglishCg() '从英文词典中搜索词根
            subWordDefault() '一个单词
            ' UBound is read after those calls, so every entry the array holds at that point is
            ' passed to subDrawWord.
            For n1 As Byte = 0 To UBound(arrWordPz)
                subDrawWord(n1)   '画单词
            Next
        End If
    End Sub
#End Region
#Region "加载例句"
    Private Sub labelShowPx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelShowPx.Click
        If labelShowPx.Cursor = Cursors.No Then Exit Sub
        Call subAnDtxg(myQcmd.labelShowPx)
        Dim strCurrentWord As String = ""
        ' In this mode the lookup word is the selected list item, or the search box text when
        ' nothing is selected (Items(-1) throws and is ignored); xdg-open then hands the
        ' dictionary address to the desktop's default handler.
        If strDoType = "文件-英语词句" Then
            Try
                strCurrentWord = ListBoxLb.Items(ListBoxLb.SelectedIndex)
            Catch ex As Exception
            End Try
            If strCurrentWord = "" Then
                strCurrentWord = 搜索Text.Text
                ' With neither a selection nor search text the handler returns without opening
                ' anything.
                If strCurrentWord = "" Then Exit Sub
            End If
            '访问谷歌字典的网站
            System.Diagnostics.Process.Start("xdg-open", "http://www.google.com/dictionary?q=" & strCurrentWord & "&hl=zh-CN&langpair=en|zh-CN")
            ' Return keeps the English lookup from also running the Chinese branch below.
            Return
        End If
        If strDoType = "文件-汉语词句" Then
            Try
                strCurrentWord = ListBoxLb.Items(ListBoxLb.SelectedIndex)
                ' Column 10 of the matching myTableCm row chooses the target: an absolute http or
                ' https address is opened as is, any other text starting with "http" falls back to
                ' a web search on the item, other non-empty text is used as a page id on an
                ' encyclopedia site, and an empty value gives a web search.
                myRowCm = myTableCm.Rows(ListBoxLb.SelectedIndex) '定位到表中的某一行
                Dim strurl As String = Trim(myRowCm(10))
                If Len(strurl) > 0 Then
                    If Mid(strurl, 1, 4) = "http" Then
                        Dim uriLink As Uri = Nothing
                        If Uri.TryCreate(strurl, UriKind.Absolute, uriLink) AndAlso (uriLink.Scheme = Uri.UriSchemeHttp OrElse uriLink.Scheme = Uri.UriSchemeHttps) Then
                            System.Diagnostics.Process.Start("xdg-open", uriLink.AbsoluteUri)
                        Else
                            Process.Start("xdg-open", "http://www.baidu.com/s?tn=sitehao123&word=" & ListBoxLb.Items(ListBoxLb.SelectedIndex))
                        End If
                    Else
                        System.Diagnostics.Process.Start("xdg-open", "http://baike.baidu.com/view/" & strurl & ".htm")
                    End If
                Else
                    Process.Start("xdg-open", "http://www.baidu.com/s?tn=sitehao123&word=" & ListBoxLb.Items(ListBoxLb.SelectedIndex))
                End If
            Catch ex As Exception
                ' Any failure above, including having no selection, ends in a web search on
                ' strCurrentWord, which stays empty if reading the selected item itself threw.
                Process.Start("xdg-open", "http://www.baidu.com/s?tn=sitehao123&word=" & strCurrentWord)
            End Try
        End If
    End Sub
#End Region
#Region "素材来源"
    Private Sub labelSpeaker_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labelSpeaker.Click
        ' Only the file name after the last directory separator is matched against the source
        ' list.
        Dim yysk_sll As String = arrBackPz(0).name
        ' InStrRev gives 0 when there is no separator, so the whole string is used as the name.
        Dim i As Byte = InStrRev(yysk_sll, Path.DirectorySeparatorChar)
        Dim strBack As String = Mid(yysk_sll, i + 1) '图片名
        Dim strBakHy As String = "暂未知，敬请原作者告知。"
        ' Each foreground picture gets its own name and default source text, kept in parallel
        ' arrays indexed like arrFronPz.
        Dim M As Byte = UBound(arrFronPz)
        Dim strFronArrName(M), strFronArrHz(M) As String
        For j As Byte = 0 To M
            yysk_sll = arrFronPz(j).name
            i = InStrRev(yysk_sll, Path.DirectorySeparatorChar)
            strFronArrName(j) = Mid(yysk_sll, i + 1) '图片名
            strFronArrHz(j) = "暂未知，敬请原作者告知。"
        Next
        yysk_sll = arrSoundPz(0).name
        i = InStrRev(yysk_sll, Path.DirectorySeparatorChar)
        Dim strSoundName As String = Mid(yysk_sll, i + 1) '声音名
        Dim strSoundHy As String = "暂未知，敬请原作者告知。"
        Dim strUrl As String = strDicWeb & "\data\素材来源.txt"
        ' When bolNet is False no download happens and every source keeps the default text.
        If bolNet = True Then
            Try
                Dim WebClient As New System.Net.WebClient
                ' The source list is read line by line as name, '<', source; a match on the
                ' background, any foreground or the sound name replaces that default, and a later
                ' matching line overrides an earlier one.
                Dim M1 As Stream = WebClient.OpenRead(strUrl)
                Dim stmReader1 As New StreamReader(M1)
                Dim b As Byte
                Do
                    Dim s As String = stmReader1.ReadLine() '一行的文字
                    ' Reading stops at the end of the stream or at the first blank line, so
                    ' entries after a blank line are ignored.
                    If s Is Nothing Or s = "" Then Exit Do
                    b = InStr(s, "<")
                    ' A non-blank line without '<' gives b = 0 and a length of −1 here, which
                    ' raises and is reported through the catch as a network fault.
                    Dim strValue As String = Mid(s, 1, b - 1)
                    If strValue = strBack Then strBakHy = Mid(s, b + 1)
                    For j5 As Byte = 0 To M
                        If strValue = strFronArrName(j5) Then strFronArrHz(j5) = Mid(s, b + 1)
                    Next
                    If strValue = strSoundName Then strSoundHy = Mid(s, b + 1)
                Loop
                M1.Close() '关闭文件
                stmReader1.Close()
            Catch ex As Exception
                提示Status.Text = "网络搜索故障！"
                intCdlTime = 0
                Exit Sub
            End Try
        End If
        ' The summary message box appears only while a list entry is selected.
        If ListBoxLb.SelectedIndex >= 0 Then
            strUrl = "背景图来源：" & strBakHy & vbCr & "前景图来源：" & vbCrLf
            For j As Byte = 0 To M
                strUrl = strUrl & strFronArrHz(j) & vbCrLf
            Next
            strUrl = strUrl & "声音素材来源：" & strSoundHy & vbCrLf & "向原作者致敬！"
            MsgBox(strUrl, MsgBoxStyle.Information, "当前图片和声音来源")
        End If
    End Sub
#End Region
End Class
