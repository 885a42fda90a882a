' Menu handlers for the query and study modes of the main form: antonym and look-alike lookups for
' the selected list entry, typing practice, three study games shown in a modal ForBc dialog,
' wallpaper-layout adjustment, wallpaper preview, and a grid for editing the text layers. Queries
' pass through shared state: strSql holds the SQL and strCQ is set to "QT" before funDataJoin
' runs, and results are read back from myTableQt through funGetListArray or setListBoxData.
' strDoType names the current mode, and several handlers first copy the previous mode into
' Label1.Text. Before a mode takes over the picture area, subThreCancel and bolShowPictureStop =
' True stop the background display.
Imports System.IO
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

    '------------------界面控制代码-------------------
#Region "界面控制"

#End Region
    ''' <summary>
    ''' Finds the selected entry in hyck0 by its CM value. It then lists entries with the same ZT
    ''' value at the mirrored JB level: 1 maps to 5, 2 to 4, 4 to 2 and 5 to 1.
    ''' </summary>
    Private Sub 反义Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 反义Menu.Click
        Dim strCi As String
        Dim boolGetGrid As Boolean
        ' A selected item is required; with none the click does nothing.
        If ListBoxLb.SelectedIndex < 0 Then Exit Sub
        strCi = ListBoxLb.Items(ListBoxLb.SelectedIndex)
        strCi = funStringJm(1, strCi)
        ' Single quotes are doubled so the word can sit inside the SQL string literal.
        strSql = "select * from hyck0 where (CM= '" & Replace(strCi, "'", "''") & "')"
        strCQ = "QT"
        ' When this returns False, no list update happens; only the search box is disabled and the
        ' button is cancelled.
        boolGetGrid = funDataJoin("hyck0.mdb", "hyck0", "PASSWORD_PLACEHOLDERhyck0", 0, strCQ)
        Dim strText1 As String = ""
        Dim intNum As Integer
        Dim myError1 As Exception
        If boolGetGrid = True Then
            myRowCm = myTableQt.Rows(0)
            ' Column 6 of the found row serves as the ZT value for the next query, quote-doubled.
            ' Column 7 serves as its JB level.
            strText1 = Replace(myRowQt(6), "'", "''")
            ' If column 7 cannot be converted to Integer, intNum stays 0.
            Try
                intNum = myRowQt(7)
            Catch myError1
                '---错误处理---
            End Try
            ' A level of 3, or the 0 left by a failed conversion, matches no Case. strSql then
            ' still holds the CM query above, and setListBoxData runs with that query.
            Select Case intNum
                Case 1 '第1难度
                    strSql = "select * from hyck0 where (ZT= '" & strText1 & "' and JB=5 )"
                Case 2 '第2难度
                    strSql = "select * from hyck0 where (ZT= '" & strText1 & "' and JB=4 )"
                Case 4 '第3难度
                    strSql = "select * from hyck0 where (ZT= '" & strText1 & "' and JB=2 )"
                Case 5 '第4难度
                    strSql = "select * from hyck0 where (ZT= '" & strText1 & "' and JB=1 )"
            End Select
            setListBoxData()
        End If
        搜索Text.Enabled = False
        subCancelButton(",搜索,")
    End Sub

    ''' <summary>
    ''' Collects dictionary words that differ from the selected word in one position and shows them
    ''' in TextBox1. Only words of 3 to 5 characters are searched.
    ''' </summary>
    Private Sub 形似Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 形似Menu.Click
        '-----列出相似的词意----
        Dim strCi As String
        strCi = ListBoxLb.Items(ListBoxLb.SelectedIndex)
        If Len(strCi) <= 2 Or Len(strCi) >= 6 Then
            提示Status.Text = "较短或较长的单词不必找!"
            intCdlTime = 0
            Exit Sub
        End If
        Dim boolGetGrid As Boolean
        Dim i, k As Byte
        Dim objCl As New Collection
        Dim strNum, strText1 As String
        Dim strHead() As String
        Dim strTail(), strHeadless() As String
        strText1 = ""
        ' A 3-character word runs three queries, each limited to 3-character words. For "cat" they
        ' match "ca_", "_at" and "c_t": the same first two characters, the same last two, and the
        ' same first and last characters.
        Select Case Len(strCi)
            Case 3  '生成头组或尾组
                strNum = Mid(strCi, 1, 2) '生成尾组
                strSql = "select * from " + strDictBook + " where (Left(CM,2) = '" & Replace(strNum, "'", "''") & "') " & _
                    " and len(CM)= 3"
                strCQ = "QT"
                ' Each query goes through funDataJoin with strCQ = "QT". The rows are then pulled
                ' into an array by funGetListArray and added to objCl.
                boolGetGrid = funDataJoin(strDictBook + ".mdb", strDictBook, "PASSWORD_PLACEHOLDER" + strDictBook, 0, strCQ)
                If boolGetGrid Then
                    Dim tempSum As Byte
                    strTail = Nothing
                    boolGetGrid = funGetListArray(strTail)
                    If boolGetGrid Then
                        ' tempSum is a Byte, so UBound must be between 0 and 255. Every item is
                        ' added, from index 0.
                        tempSum = UBound(strTail, 1)
                        For i = 0 To tempSum
                            objCl.Add(Trim(strTail(i)))
                        Next i
                    End If
                End If
                strNum = Mid(strCi, 2, 2) '生成头组
                strSql = "select * from " + strDictBook + " where (Right(CM,2) = '" & Replace(strNum, "'", "''") & "') " & _
                    "and len(CM)= 3"
                strCQ = "QT"
                boolGetGrid = funDataJoin(strDictBook + ".mdb", strDictBook, "PASSWORD_PLACEHOLDER" + strDictBook, 0, strCQ)
                If boolGetGrid Then
                    Dim tempSum As Byte
                    strHead = Nothing
                    boolGetGrid = funGetListArray(strHead)
                    If boolGetGrid Then
                        tempSum = UBound(strHead, 1)
                        For i = 0 To tempSum
                            objCl.Add(Trim(strHead(i)))
                        Next i
                    End If
                End If
                ' The first and third characters are kept; only the middle one may differ.
                strNum = Mid(strCi, 1, 1)
                strText1 = Mid(strCi, 3, 1)
                strSql = "select * from " + strDictBook + " where (Right(CM,1) = '" & Replace(strText1, "'", "''") & "') " & _
                    "and mid(CM,1,1) = '" & Replace(strNum, "'", "''") & "' " & _
                    "and len(CM)= 3"
                strCQ = "QT"
                boolGetGrid = funDataJoin(strDictBook + ".mdb", strDictBook, "PASSWORD_PLACEHOLDER" + strDictBook, 0, strCQ)
                If boolGetGrid Then
                    Dim tempSum As Byte
                    strHeadless = Nothing
                    boolGetGrid = funGetListArray(strHeadless)
                    If boolGetGrid Then
                        tempSum = UBound(strHeadless, 1)
                        For i = 0 To tempSum
                            objCl.Add(Trim(strHeadless(i)))
                        Next i
                    End If
                End If
            ' For a 4-letter word such as "word", strText1 becomes ",_ord,wor_". Those are the two
            ' LIKE patterns, with the first or the last letter free. i = 2 picks the second
            ' pattern later.
            Case 4 '生成尾组
                strText1 = ",_" & Mid(strCi, 2, 3) & "," & Mid(strCi, 1, 3) & "_"
                i = 2
            Case 5
                ' For 5 letters the same scheme gives, for "house", ",_ouse,hous_".
                strText1 = ",_" & Mid(strCi, 2, 4) & "," & Mid(strCi, 1, 4) & "_"
                i = 2
        End Select
        If Len(strCi) > 3 Then '按头组、尾组两个模式查找（_ 代表一个字母）
            Dim myDataSet As New DataSet
            ' Both patterns go into one query through parameters, so the word needs no quote
            ' doubling here.
            Dim myDataComm As New OleDb.OleDbDataAdapter("select * from " + strDictBook + " where (CM like @t or CM like @h)", New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = PASSWORD_PLACEHOLDER" & strDictBook & ";Data Source = " & strDicTemp & "\data\" & strDictBook & ".mdb"))
            ' OLE DB parameters are bound by position, not by name. @t and @h must therefore be
            ' added in the order they appear in the SQL.
            myDataComm.SelectCommand.Parameters.Add("@t", OleDb.OleDbType.Char).Value = funGetString(strText1 & ",", ",", 1)
            myDataComm.SelectCommand.Parameters.Add("@h", OleDb.OleDbType.Char).Value = funGetString(strText1 & ",", ",", i)
            ' Fill opens and closes the connection by itself. The result is put into myTableQt
            ' with strCQ = "QT", the same shared state funGetListArray reads after funDataJoin.
            myDataComm.Fill(myDataSet, strDictBook) : myTableQt = myDataSet.Tables(0) : strCQ = "QT" : strTail = Nothing
            If funGetListArray(strTail) Then
                For k = 0 To UBound(strTail, 1) : objCl.Add(Trim(strTail(k))) : Next k
            End If
        End If

        ' i is reused here as the number of collected items. Collection indexes start at 1, hence
        ' the loop from 1.
        i = objCl.Count
        If i >= 1 Then '显示查找项目
            strText1 = ""
            For k = 1 To i
                ' The word itself comes back from every query, so it is listed only once. A
                ' substring test is enough here because every entry is one word with its meaning
                ' and each line ends in CrLf.
                If InStr(strText1, objCl(k)) = 0 Then
                    strText1 = strText1 & objCl(k) + vbCrLf
                End If
            Next k
            '----显示对话框
            strText1 = strText1 & vbCrLf & vbCrLf & vbCrLf & "(双击关闭此窗口)"
            ' TextBox1 is turned into a multiline pop-up that covers the whole picture area and
            ' lists the matches.
            With TextBox1
                .Location = New Point(0, 0)
                .Size = PictureBoxBj1.Size
                .TextAlign = HorizontalAlignment.Left
                .Multiline = True
                .Text = strText1
                .Font = New Font("宋体", 16, FontStyle.Regular)
                .Visible = True
            End With
        Else
            '没有找到
            提示Status.Text = "没有找到相似单词!"
            intCdlTime = 0
        End If

    End Sub

    '----------------打字识记-----开始----------
    Private Sub 打字识记MenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打字识记Menu.Click

        ' Saves the previous mode in Label1 before strDoType changes, so the mode can be recovered
        ' later.
        Label1.Text = strDoType
        strDoType = "学习-打字识记"
        Timer状态栏.Enabled = False
        intStart = 0 '开始时间
        intMcTime = 60 '每词间隔时间（秒）

        ' A non-null image on 汉语词句Menu marks Chinese mode; the 词句联播 handler reads it the same way.
        ' Only Chinese mode needs the wbmb0.txt code table.
        If 汉语词句Menu.Image IsNot Nothing Then
            提示Status.Text = "按F1键查询五笔编码，句子中的标点要照打！"
            intCdlTime = -40000
            Dim fileExist As Boolean
            Dim strFileName, strUrl As String
            strFileName = strDicTemp + "\data\wbmb0.txt"
            fileExist = File.Exists(strFileName)
            ' Without the file, it is downloaded when bolNet is set. Without a network, the
            ' handler stops with an error sound and a message before any mode change.
            If fileExist = False Then
DownFile:
                strUrl = strDicWeb + "/data/wbmb0.txt"
                If bolNet Then
                    myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                    intCdlTime = 0
                    subDownFile(strUrl, strFileName)
                Else
                    LabTpts.Image = Image.FromFile(strDicAppl + "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误020，因网络不能不能下载数据，请检查！"
                    intCdlTime = 0
                    Exit Sub
                End If
            Else
                Dim fi As New FileInfo(strFileName)
                ' A file shorter than 10 bytes counts as broken. The GoTo jumps back into the
                ' download branch above.
                If fi.Length < 10 Then GoTo DownFile
            End If
        End If
        ' The background display is stopped and data saved before menus are disabled and the
        ' layout is rebuilt for typing.
        subThreCancel()
        bolShowPictureStop = True
        subSaveData()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)

        TreeView1.Enabled = False
        ListBoxLb.Enabled = False
        ' Practice starts from the first list entry, and the list is locked so the user cannot
        ' switch entries.
        ListBoxLb.SelectedIndex = 0

        With Label1
            .AutoSize = False
            .Location = New Point(PictureBoxBj1.Left + 5, PictureBoxBj1.Top + 30)
            .Size = New Size(PictureBoxBj1.Width - 10, 100)
            .TextAlign = ContentAlignment.MiddleCenter
            .Font = New Font("宋体", 25, FontStyle.Bold)
            .ForeColor = Color.Blue
            .BackgroundImage = Image.FromFile(strDicAppl + "/image/Icon/常用图片/CW黄底花纹.jpg")
            .Visible = True
        End With
        '开始显示
        Dim bitmapCg As Graphics
        Dim i As Short
        Dim pictureBm As Image
        Dim strWord, strWord1 As String
        Dim strWord0 As String
        strWord = ListBoxLb.Items(ListBoxLb.SelectedIndex)
        ' A full-width comma splits a sentence over two lines, with the comma kept on the first
        ' line: "甲，乙" shows as "甲，" then "乙".
        i = InStr(strWord, "，")
        If i > 0 Then
            strWord1 = Mid(strWord, 1, i)
            strWord0 = Trim(Mid(strWord, i + 1))
            strWord = strWord1 + vbCr + vbLf + strWord0
        End If
        Label1.Text = strWord
        ' The shared drawing bitmap is cleared to fully transparent and painted once onto the
        ' picture box, so nothing from the previous mode stays visible.
        drawBack.bitmapGraphics.Clear(Color.FromArgb(0, 0, 0, 0))
        '-----开始写入-----
        ReDim arrFronPz(2)
        bitmapCg = PictureBoxBj1.CreateGraphics
        bitmapCg.DrawImage(drawBack.myBitmap, 0, 0)
        PictureBoxBj1.BackgroundImage = New Bitmap(strDicAppl & "/image/Icon/常用图片/CD蓝色云团.jpg")
        arrBackPz(0).image = New Bitmap(strDicAppl & "/image/Icon/常用图片/CD蓝色云团.jpg")
        ' pictureBm is used only to size picCtrl; the control gets its own copy of the same image.
        pictureBm = New Bitmap(strDicAppl & "/image/Icon/常用图片/XD游戏高手.gif")
        With picCtrl
            .Location = New Point(200, 250)
            .Size = New Size(pictureBm.Width, pictureBm.Height)
            .Image = New Bitmap(strDicAppl & "/image/Icon/常用图片/XD游戏高手.gif")
            .BorderStyle = BorderStyle.None
            .Visible = True
        End With

        ' TextBox1 becomes the centred input line for typing and takes the focus.
        With TextBox1
            .Size = New Size(WIDTH0 - 10, 50)
            .Location = New Point(5, 200)
            .TextAlign = HorizontalAlignment.Center
            .Font = New Font("黑体", 20, FontStyle.Regular)
            .ForeColor = Color.White
            .Visible = True
            .Text = ""
            .Focus()
        End With

        With Label2
            ' Parenting Label2 to the picture box lets its transparent background show the picture
            ' instead of the form.
            .Parent = PictureBoxBj1
            .BackColor = Color.Transparent
            .Font = New Font("宋体", 14, FontStyle.Bold)
            .ForeColor = Color.Yellow
            .AutoSize = True
            .Location = New Point(100, 170)
            .Text = "平均打字速度（字/分)："
            .Visible = True
            .Enabled = True
        End With

        subShowButton(",返回,")

    End Sub
    '----------------打字识记-----结束----------

    Private Sub 词句联播ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词句联播Menu.Click

        Dim intItemsCount As Integer
        intItemsCount = ListBoxLb.Items.Count
        ' Eight entries or fewer are rejected before any state changes.
        If intItemsCount <= 8 Then
            MsgBox("词目列表数目太少，联播无多大意义！", MsgBoxStyle.Information, "友情提示")
            Exit Sub
        End If

        strDoType = "学习-词句联播"
        subSaveData()
        ' The player is stopped only while it is playing; the two handlers below call stop
        ' unconditionally.
        If myQcmd.AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            myQcmd.AWMP.Ctlcontrols.stop()
        End If
        subThreCancel()
        bolShowPictureStop = True '停止开关
        ' The background image is cleared and arrWordPz resized to three elements before ForBc
        ' opens.
        arrBackPz(0).image = Nothing
        ReDim arrWordPz(2)
        '打开窗体
        Dim myForBc As ForBc
        myForBc = New ForBc
        ' ShowDialog blocks until ForBc closes; everything below runs only after the dialog is
        ' closed.
        myForBc.ShowDialog()
        '强行清理内存
        GC.Collect()
        ' A fresh bitmap of WIDTH0 by HEIGHT0 and its Graphics replace the drawing surface before
        ' the background display restarts.
        drawBack.myBitmap = New Bitmap(WIDTH0, HEIGHT0)
        drawBack.bitmapGraphics = Graphics.FromImage(drawBack.myBitmap)
        '-----
        bolShowPictureStop = False
        myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        subUnData()
        '恢复
        If 汉语词句Menu.Image IsNot Nothing Then
            strDoType = "文件-汉语词句"
        Else
            strDoType = "文件-英语词句"
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as 词句联播, but arrSoundPz is reset instead, and on return the mode is always set
    ''' to the Chinese file mode.
    ''' </summary>
    Private Sub 词语接龙ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词语接龙Menu.Click
        strDoType = "学习-词语接龙"
        subSaveData()
        AWMP.Ctlcontrols.stop()
        subThreCancel()
        bolShowPictureStop = True   '停止开关
        ReDim arrSoundPz(0)
        '打开窗体
        Dim myForBc As ForBc
        myForBc = New ForBc
        myForBc.ShowDialog()
        '强行清理内存
        GC.Collect()
        drawBack.myBitmap = New Bitmap(WIDTH0, HEIGHT0)
        drawBack.bitmapGraphics = Graphics.FromImage(drawBack.myBitmap)
        '-----
        bolShowPictureStop = False
        myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        subUnData()
        '恢复
        strDoType = "文件-汉语词句"
    End Sub

    ''' <summary>
    ''' Same dialog sequence again; on return the mode is always set to the English file mode.
    ''' </summary>
    Private Sub 单词配对ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 单词配对Menu.Click

        提示Status.Text = "正在加载数据，请稍候！"
        intCdlTime = 0

        strDoType = "学习-单词配对"
        subSaveData()
        AWMP.Ctlcontrols.stop()
        subThreCancel()
        bolShowPictureStop = True   '停止开关
        ReDim arrSoundPz(0)
        '打开窗体
        Dim myForBc As ForBc
        myForBc = New ForBc
        myForBc.ShowDialog()
        '强行清理内存
        GC.Collect()
        drawBack.myBitmap = New Bitmap(WIDTH0, HEIGHT0)
        drawBack.bitmapGraphics = Graphics.FromImage(drawBack.myBitmap)
        '-----
        bolShowPictureStop = False
        myQcmd.BackgroundWorkerShow.RunWorkerAsync()
        subUnData()
        '恢复
        strDoType = "文件-英语词句"
    End Sub

    ''' <summary>
    ''' Enters wallpaper-layout mode. The tree offers three wallpaper sources, and picCtrl shows a
    ''' small tree image at the saved root position for the user to move.
    ''' </summary>
    Private Sub 调整壁纸布局Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 调整壁纸布局Menu.Click
        Dim strPicName As String
        Dim picZs As Image
        subSaveData()
        subCancelButton("All")
        Label1.Text = strDoType
        strDoType = "学习-调整壁纸布局"
        subEnabledMenu(False, strDoType)
        Dim arrStr() As String
        arrStr = New String() {"预设墙纸，", "远程墙纸，", "用户墙纸，"}
        subShowTreeview(arrStr)
        arrStr = Nothing
        ReDim arrFronPz(1)
        ' The data source must be detached first, because Items cannot be cleared while the list
        ' is bound.
        ListBoxLb.DataSource = Nothing
        ListBoxLb.Items.Clear()
        subThreCancel()
        bolShowPictureStop = True   '停止开关
        '-----读取配置文件-----
        Dim strFile As String
        strFile = strDicAppl + "\data\config.ini"
        Dim myStream As New StreamReader(strFile)
        Dim strText, strPicUserName As String
        Dim intRow As Integer
        strText = Nothing
        strPicUserName = Nothing
        intRow = 1
        Do
            strPicUserName = myStream.ReadLine
            If intRow = 5 Then '壁纸玲珑
                strText = "," + strPicUserName + ","
            End If
            intRow = intRow + 1
        Loop While intRow <= 6
        myStream.Close()
        myStream = Nothing
        '----------
        If File.Exists(strPicUserName) = True Then
            arrBackPz(0).image = Image.FromFile(strPicUserName)
        End If
        PictureBoxBj1.Refresh()
        '----调整壁纸布局--- 
        strPicName = strDicAppl + "/image/Icon/常用图片/ZS简笔小树.gif"
        '显示植物生长树根
        picZs = New Bitmap(strPicName)
        '----位置----
        With picCtrl
            .Size = New Size(picZs.Width, picZs.Height)
            .Image = picZs
            .Visible = True
            If strText = Nothing Then
                .Location = New Point(WIDTH0 / 2, HEIGHT0 / 2)
            Else
                Dim aRectScreen As Rectangle
                Dim intX, inty As Integer
                '----存取x、y值(位置)----
                aRectScreen = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
                ' The saved position is in screen working-area pixels and is scaled to the WIDTH0
                ' by HEIGHT0 drawing area. For example, x = 960 on a 1920-wide work area with
                ' WIDTH0 = 800 gives 400. Val of an empty field gives 0.
                intX = Val(funGetString(strText, ",", 1)) * WIDTH0 / aRectScreen.Width
                inty = Val(funGetString(strText, ",", 2)) * HEIGHT0 / aRectScreen.Height
                .Location = New Point(intX, inty)
            End If
        End With
        subShowButton(",保存,返回,")
        提示Status.Text = "提示：可以重新选择墙纸或移动小树所指示的接龙树根生长位置"
        intCdlTime = -200
    End Sub
    '--------------壁纸识记预览----开始------------
    Private Sub 壁纸识记预览Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 壁纸识记预览Menu.Click

        ' subWallImageShow runs synchronously here, so the wait cursor covers the whole preview.
        Me.Cursor = Cursors.WaitCursor
        subWallImageShow()
        Me.Cursor = Cursors.Arrow
    End Sub
    '--------------壁纸识记预览----结束------------
#Region "选择编辑内容"
    Private Sub 文字Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 文字Menu.Click
        ' Text editing exists only in Chinese mode. In English mode the menu item is disabled and
        ' nothing else changes.
        If 汉语词句Menu.Image Is Nothing Then
            文字Menu.Enabled = False
            Exit Sub
        End If

        Label1.Text = strDoType
        strDoType = "编辑-文字"

        myQcmd.Timer状态栏.Enabled = False
        ' The picture box gets the current wallpaper, and playback is stopped before the grid is
        ' built.
        myQcmd.PictureBoxBj1.BackgroundImage = arrBackPz(0).image
        myQcmd.AWMP.Ctlcontrols.stop()
        subSetDoTypeStatus(strDoType)
        subEnabledMenu(False, strDoType)
        '必须说明，60最好。因为有隐藏的
        subGridInitialization(65)
        '----增加下拉列表----
        Dim inWayComBoxCol, speedInComBoxCol, effectComBoxCol, wzfxComBoxCol As DataGridViewComboBoxColumn
        inWayComBoxCol = New DataGridViewComboBoxColumn
        effectComBoxCol = New DataGridViewComboBoxColumn
        speedInComBoxCol = New DataGridViewComboBoxColumn
        wzfxComBoxCol = New DataGridViewComboBoxColumn
        '----进出方式----
        Dim strInWay As String
        strInWay = ",瞬间进出,自左飞入,自右飞入,自上飞入,自下飞入,由小放大,文字淡入,"
        ' CreateComboBoxColumn returns the columns actually used, replacing the objects created
        ' above. Its first argument becomes the column name that cells are addressed by below.
        inWayComBoxCol = CreateComboBoxColumn("inWay", "进出方式", strInWay)
        '----字体效果样式ComBox----
        Dim strStyle As String
        strStyle = ",普通,浮雕,三维,渐变-水平,渐变-上下,渐变-对角,纹理-绿叶,纹理-水膜,纹理-春天,分色,"
        effectComBoxCol = CreateComboBoxColumn("wordEffect", "文字效果", strStyle)
        '----速度----
        Dim strSpeedIn As String
        strSpeedIn = ",特快,快速,中速,慢速,特慢,"
        speedInComBoxCol = CreateComboBoxColumn("speedIn", "速度", strSpeedIn)
        '----文字方向----
        Dim strWzfx As String
        strWzfx = ",横向,纵向,"
        wzfxComBoxCol = CreateComboBoxColumn("wzfx", "文字方向", strWzfx)
        '---设置边界----
        Dim intNum, intRound As Integer
        Dim strCon, strEnd As String
        Dim i, intj As Integer
        With DataGridView1

            .BorderStyle = BorderStyle.FixedSingle
            '----新的单元格----
            .Columns.Add("text", "文本内容")
            .Columns(0).Width = 125
            .Columns.Add("font", "字体字号")
            .Columns(1).Width = 70
            .Columns.Add("colorBack", "背景色")
            .Columns(2).Width = 47
            .Columns.Add("colorFron", "前景色")
            .Columns(3).Width = 47
            .Columns.Add("location", "位置")
            .Columns(4).Width = 50
            '进出方式ComBox
            .Columns.Insert(5, inWayComBoxCol)
            .Columns(5).Width = 60
            '进出速度ComBox
            .Columns.Insert(6, speedInComBoxCol)
            .Columns(6).Width = 40
            '文字效果ComBox
            .Columns.Insert(7, effectComBoxCol)
            .Columns(7).Width = 70
            '文字方向ComBox
            .Columns.Insert(8, wzfxComBoxCol)
            .Columns(8).Width = 60
            .Columns.Add("size", "文字区域")
            .Columns(9).Width = 60
            ' One grid row per arrWordPz element. Rows 0 to 2 hold the entry word, its pinyin and
            ' its meaning; any further rows are auxiliary texts.
            intRound = UBound(arrWordPz, 1)
            For i = 0 To intRound
                .Rows.Add()
                .Rows(i).Height = 18
                ' Only the auxiliary rows from 3 on get editable text. The text cells are locked one
                ' by one: Mono keeps a cell of a read-only column from editing, whatever the cell says.
                .Rows(i).Cells("text").ReadOnly = (i <= 2)

                Select Case i
                    Case 0
                        .Rows(0).HeaderCell.Value = "词目"
                    Case 1
                        .Rows(1).HeaderCell.Value = "拼音"
                    Case 2
                        .Rows(2).HeaderCell.Value = "词意"
                    Case Else
                        .Rows(i).HeaderCell.Value = "辅助"
                End Select
                ' Gives each cell its background colour. In the first three rows the text and
                ' direction columns show the read-only colour, and the direction cells are also
                ' locked.
                For intj = 0 To 9
                    Select Case intj
                        Case 0
                            If i <= 2 Then
                                .Rows(i).Cells(intj).Style.BackColor = colorReadOnly
                            Else
                                .Rows(i).Cells(intj).Style.BackColor = colorReadCan
                            End If
                        Case 8
                            If i <= 2 Then
                                .Rows(i).Cells(intj).ReadOnly = True
                                .Rows(i).Cells(intj).Style.BackColor = colorReadOnly
                            Else
                                .Rows(i).Cells(intj).Style.BackColor = colorReadCan
                            End If
                        Case 9
                            .Rows(i).Cells(intj).Style.BackColor = colorReadCan
                        Case Else
                            .Rows(i).Cells(intj).Style.BackColor = colorReadCan
                    End Select
                Next
                .Rows(i).Cells("text").Value = Trim(arrWordPz(i).word)
                ' Font shows as "name,size" and location as "x,y", the same comma form the size
                ' column uses.
                .Rows(i).Cells("font").Value = arrWordPz(i).font.Name + "," + arrWordPz(i).font.Size.ToString
                .Rows(i).Cells("colorBack").Style.BackColor = arrWordPz(i).backColor
                .Rows(i).Cells("colorFron").Style.BackColor = arrWordPz(i).fronColor
                .Rows(i).Cells("location").Value = arrWordPz(i).location.X & "," & arrWordPz(i).location.Y
                ''------文字进出方式----
                strCon = Mid(arrWordPz(i).inway, 1, 4)
                intNum = inWayComBoxCol.Items.IndexOf(strCon)
                If intNum >= 0 Then
                    strEnd = inWayComBoxCol.Items(intNum)
                    .Rows(i).Cells("inWay").Value = strEnd
                End If
                '-----显示进出速度-----
                strCon = Mid(arrWordPz(i).inway, 6, 2)
                intNum = speedInComBoxCol.Items.IndexOf(strCon)
                ' A value not in its list leaves its cell empty.
                If intNum >= 0 Then strEnd = speedInComBoxCol.Items(intNum) Else strEnd = Nothing
                .Rows(i).Cells("speedIn").Value = strEnd
                '显示文字样式：
                intNum = effectComBoxCol.Items.IndexOf(arrWordPz(i).style)
                If intNum >= 0 Then strEnd = effectComBoxCol.Items(intNum) Else strEnd = Nothing
                .Rows(i).Cells("wordEffect").Value = strEnd
                ' A texture style makes subGridColumnEditCancel take the colour columns and jbfs.
                ' When the style is unmatched, strEnd is Nothing and Mid returns "", so the test
                ' fails.
                If Mid(strEnd, 1, 2) = "纹理" Then
                    subGridColumnEditCancel(0, ",colorBack,colorFron,jbfs,")
                End If
                '显示文字方向：
                intNum = wzfxComBoxCol.Items.IndexOf(arrWordPz(i).wzfx)
                If intNum >= 0 Then strEnd = wzfxComBoxCol.Items(intNum) Else strEnd = Nothing
                .Rows(i).Cells("wzfx").Value = strEnd
                '----显示文字区域----
                .Rows(i).Cells("size").Value = arrWordPz(i).size.Width & "," & arrWordPz(i).size.Height
            Next
            ' No cell is selected at first, so editing begins only when the user picks a cell.
            .CurrentCell = Nothing
            ' The delete button is offered only when auxiliary rows exist, so the three fixed rows
            ' cannot be removed.
            If intRound <= 2 Then
                subShowButton(",保存,返回,添加,")
            Else
                subShowButton(",保存,返回,添加,删除,")
            End If
        End With
        提示Status.Text = "您可以从表格中选择单元格内容进行编辑！"
        intCdlTime = 0

    End Sub

#End Region

End Class
