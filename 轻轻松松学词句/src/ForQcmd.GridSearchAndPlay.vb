' Handles the form's grid clicks, search box, input box, volume slider, search button and play
' button, and the mode string strDoType decides what each handler does. A grid click in an edit
' mode stores the cell as ",row,col," in TextBox1 and passes the cell to the edit routine for that
' mode. In typing practice, TextBox1 is checked against the selected ListBoxLb item and the list
' moves forward when they match. The search button builds a SQL string in strSql from 搜索Text and
' the mode from funGetCxfsName, then calls setListBoxData. The play button either speaks the
' selected word, starts the entries in arrSoundPz (downloading missing files first), or pauses and
' resumes AWMP.
Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form


    '*****鼠标单击DataGridView1事件（过程）2008年07月15日
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        '取单元格行和列序号
        Dim intRow As Integer = e.RowIndex
        Dim intCol As Integer = e.ColumnIndex
        ' RowIndex is -1 for a column-header click, so nothing below runs for it.
        If intRow = -1 Then Exit Sub
        '取列名和行内容
        Dim strColName, strType As String
        strType = strDoType
        ' This runs before the column check, so in the two music lyric modes a row-header click
        ' (column -1) still updates the nearby image.
        Select Case strType
            Case "编辑-歌词-音乐背景"
                subShowNearImage("B", intRow)
            Case "编辑-歌词-音乐前景"
                subShowNearImage("FB", intRow)
        End Select
        If intCol = -1 Then Exit Sub
        ' A read-only cell is deselected and ignored, so it is never recorded as the pending cell.
        If DataGridView1.CurrentCell.ReadOnly Then '只读
            DataGridView1.CurrentCell = Nothing
            Exit Sub
        End If
        ' Example: row 3, column 1 gives ",3,1,". The leading and trailing commas make the string
        ' unique for each cell, so it can be compared with the stored one.
        Dim strRowCol As String = "," & intRow.ToString & "," & intCol.ToString & ","
        Dim strBefor As String = myQcmd.TextBox1.Text
        ' A click on a different cell while labelOk has the Arrow cursor means the earlier input
        ' is still unconfirmed. The user is told to confirm first, and the earlier cell is
        ' selected again.
        If strRowCol <> strBefor Then
            If myQcmd.labelOk.Cursor = Cursors.Arrow Then
                MsgBox("请先单击'确认'按钮。", MsgBoxStyle.Information, "友情提示")
                '选定先前输入的单元格
                Dim intOldRow, intOldCol As Integer
                ' The earlier row and column are read back with funGetString as fields 1 and 2 of
                ' the stored ",row,col," string.
                intOldRow = Val(funGetString(strBefor, ",", 1))
                intOldCol = Val(funGetString(strBefor, ",", 2))
                ' The earlier cell may no longer exist, for example after rows were removed; any
                ' error from selecting it is swallowed.
                Try
                    myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(intOldCol, intOldRow)
                Catch ex As Exception
                End Try
                Exit Sub
            End If
        End If
        ' Stores this cell for the next click's comparison. TextChanged fires as well, but it
        ' returns at once outside "学习-打字识记".
        TextBox1.Text = strRowCol
        strColName = DataGridView1.Columns(e.ColumnIndex).Name
        Select Case strType
            Case Is = "编辑-文字"
                subEditWord(strColName, intRow)
            Case Is = "编辑-声音"
                DataGridView1.BeginEdit(True)
                ' Column 0 holds the sound type, which is chosen in TreeView1 with edit-on-enter.
                ' The other columns use the cell's drop-down list and the 确认 button.
                If intCol = 0 Then
                    DataGridView1.BeginEdit(True)
                    DataGridView1.EditMode = DataGridViewEditMode.EditOnEnter
                    myQcmd.提示Status.Text = "提示：先中选择声音类型，再选择声音名。"
                    intCdlTime = 0
                    myQcmd.TreeView1.Enabled = True
                Else
                    myQcmd.提示Status.Text = "提示：单击单元格右侧的下拉按钮，从列表中选择。"
                    intCdlTime = 0
                    subShowButton(",确认,")
                End If
            Case Is = "编辑-背景"
                subEditBack(strColName, intRow)
            Case Is = "编辑-前景"
                subEditFron(strColName, intRow)
            Case Is = "编辑-歌词-行序"
                If strColName = "lineTime" Then
                    Dim intRowCnt = DataGridView1.Rows.Count
                    ' A click on the current cell opens its editor under Mono, whose old text
                    ' would be written back over the time when the current cell moves on.
                    DataGridView1.EndEdit()
                    ' Writes the time shown in 文件Status, after three spaces, into the lineTime
                    ' cell, and colours the cell to mark it as timed.
                    DataGridView1.CurrentCell.Style.BackColor = Color.BlueViolet
                    DataGridView1.CurrentCell.Value = Space(3) & 文件Status.Text.ToString
                    ' Example: with 5 rows, a click on row 3 gives 5 > 5, which is false, so row 4
                    ' becomes current. A click on row 4 gives 6 > 5 and stays put, because there
                    ' is no next row.
                    If intRow + 2 > intRowCnt Then Exit Sub
                    DataGridView1.CurrentCell = DataGridView1(0, intRow + 1)
                End If

            Case Is = "编辑-歌词-字序"
                Exit Sub
            Case Is = "编辑-歌词-音乐背景"
                subEditBack(strColName, intRow)
            Case Is = "编辑-歌词-音乐前景"
                ' The clicked row is saved in intQjLayer before subEditFron is called.
                intQjLayer = intRow
                subEditFron(strColName, intRow)
            Case Else
        End Select
    End Sub

    '单击DataGridView1事件（过程）2008年07月11日
    Private Sub DataGridView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        ' A row-header click makes a cell of that row current, as Windows does and Mono doesn't;
        ' 添加, 删除 and the picture window read the current row.
        Dim ptClick As Point = DataGridView1.PointToClient(MousePosition)
        Dim hitInfo As DataGridView.HitTestInfo = DataGridView1.HitTest(ptClick.X, ptClick.Y)
        If hitInfo.Type = DataGridViewHitTestType.RowHeader Then DataGridView1.CurrentCell = DataGridView1(0, hitInfo.RowIndex)
    End Sub

    '文本框搜索Text.Text的TextChanged事件（过程）2011年05月10日
    Private Sub 搜索Text_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles 搜索Text.TextChanged
        If 汉语词句Menu.Image Is Nothing Then
            subShowButton(",出处,")
        End If
    End Sub
    '文本框搜索Text.Text的单击事件（过程）2008年07月23日
    Private Sub 搜索Text_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 搜索Text.Click
        '选择内容
        搜索Text.SelectAll()
        If 搜索Text.Enabled Then subShowButton(",搜索,")
    End Sub
    '文本框搜索Text.Text的键事件（过程）2008年11月09日
    Private Sub 搜索Text_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles 搜索Text.KeyDown
        ' Enter runs the same search as the search button; the KeyEventArgs is passed through as
        ' the EventArgs.
        If e.KeyData = Keys.Enter Then
            labelSeek_Click(sender, e)
            搜索Text.SelectionStart = 1
        End If
    End Sub
    '原码输入框input的KeyDown事件（过程）2008年08月31日
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim strWord As String = Trim(TextBox1.Text)
        If e.KeyCode = Keys.F1 Then
            ' Takes the character just past what has been typed. Example: typed "学习" with the
            ' selected item "学习方法" gives "方". A comma or the end of the item means there is
            ' nothing to look up.
            Dim strWordResult As String = Mid(ListBoxLb.Items(ListBoxLb.SelectedIndex), Len(strWord) + 1, 1)
            If strWordResult = "，" Or strWordResult = "。" Or strWordResult = "" Then Exit Sub
            Dim objReq As New Net.WebClient()
            Dim strFileWeb As String = strDicTemp & "\data\wbmb0.txt"
            ' wbmb0.txt is read line by line. The first character of a line is the entry and the
            ' rest is its code; the first line whose entry matches is shown.
            Dim objStream As IO.Stream = objReq.OpenRead(strFileWeb)
            Dim result As IO.StreamReader = New IO.StreamReader(objStream)
            Do Until result Is Nothing
                strWord = result.ReadLine
                If strWord Is Nothing Then Exit Do
                If Mid(strWord, 1, 1) = strWordResult Then
                    Dim strWordRight As String = Mid(strWord, 2)
                    提示Status.Text = "F1查询五笔编码   刚才的查询结果为： " & strWordResult & "-" & strWordRight
                    ' Uses -30000 instead of the 0 used elsewhere, so the status text is timed
                    ' differently.
                    intCdlTime = -30000
                    Exit Do
                End If
            Loop
            result.Close()
        End If
        ' Keeps the input text in strOleWord on every key press, whether or not F1 was pressed.
        strOleWord = TextBox1.Text
    End Sub
    '原码输入框input的DoubleClick事件（过程）2009年03月19日
    Private Sub TextBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.DoubleClick
        If Mid(strDoType, 1, 2) = "文件" Then TextBox1.Visible = False '关闭形似单词窗口
    End Sub
    '原码输入框input的KeyUp事件（过程）2009年03月19日
    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp
    End Sub
    '词句原码输入框TextChanged事件（过程）2011年05月10日
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If strDoType <> "学习-打字识记" Then
            Exit Sub
        Else
            ' Typing practice starts the status-bar timer on the first change.
            If Timer状态栏.Enabled = False Then
                Timer状态栏.Enabled = True
            End If
        End If
        Dim strMi As String '输入栏
        strMi = TextBox1.Text
        ' Clearing the box at the end of a match fires this handler again with an empty string,
        ' and it stops here.
        If strMi = "" Then Return
        Dim intIndex As Integer = ListBoxLb.SelectedIndex
        Dim strCi As String '原码对象
        strCi = ListBoxLb.Items(intIndex)
        strOleWord = strMi
        ' Only an exact match with the whole selected item counts; partial input just waits.
        If strMi = strCi Then '相符
            '计算行数乘以字数
            intStart += Len(strMi)
            '取当前行
            myRowCm = myTableCm.Rows(intIndex)
            Dim strShow As String
            ' With the 汉语词句 menu image set, column 8 of the matching myTableCm row is shown.
            ' Otherwise column 3 is shown after funStringJm(2, …).
            If 汉语词句Menu.Image IsNot Nothing Then '显示注释
                strShow = myRowCm(8)
            Else    '表达
                strShow = funStringJm(2, myRowCm(3))
            End If
            提示Status.Text = strCi & "：" & strShow
            intCdlTime = 0 '立时不消失
            If intIndex >= ListBoxLb.Items.Count Then
                ListBoxLb.SelectedIndex = 0
            Else
                ' Moves to the next item and wraps to the first after the last, so practice loops
                ' through the list.
                If ListBoxLb.SelectedIndex >= ListBoxLb.Items.Count - 1 Then
                    ListBoxLb.SelectedIndex = 0
                Else
                    ListBoxLb.SelectedIndex += 1
                End If
            End If
            strCi = ListBoxLb.Items(ListBoxLb.SelectedIndex)
            ' Splits the next item after its first full-width comma. Example: "春眠不觉晓，处处闻啼鸟"
            ' becomes "春眠不觉晓，" on one line and "处处闻啼鸟" on the next.
            Dim intLoc As Int16 = InStr(strCi, "，")
            If intLoc > 0 Then
                Dim s1, s2 As String
                s1 = Mid(strCi, 1, intLoc) '上句
                s2 = Trim(Mid(strCi, intLoc + 1)) '空格后的句子
                strCi = s1 & vbCrLf & s2
            End If
            Label1.Text = strCi '单行校正
            TextBox1.Text = Nothing
        End If

    End Sub
    '原码输入框input的Click事件（过程）2008年08月26日
    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Click
    End Sub
    '卷滚条（音量大小调节Scroll事件（过程）
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        AWMP.settings.volume = TrackBar1.Value
    End Sub
    '查询资源按钮Seek.Click事件（过程）2008年04月17日
    Private Sub labelSeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelSeek.Click
        ' A No cursor marks the button as disabled.
        If labelSeek.Cursor = Cursors.No Then Exit Sub
        subAnDtxg(myQcmd.labelSeek)
        ' In edit modes with 搜索Text enabled, no query is run. Instead, the picture worker starts
        ' if it was stopped, and subEffectView runs.
        If Mid(strDoType, 1, 2) = "编辑" And 搜索Text.Enabled Then
            If bolShowPictureStop Then
                bolShowPictureStop = False
                myQcmd.BackgroundWorkerShow.RunWorkerAsync()
            End If
            subEffectView()
            Exit Sub
        Else
        End If

        Dim strWordJm As String = 搜索Text.Text
        ' For Chinese words, empty input stops here, and the 原始词库 menu chooses between table hyck0
        ' and hyck1. In other modes strDictBook keeps its earlier value.
        If strDoType = "文件-汉语词句" Then
            If Len(strWordJm) = 0 Then Exit Sub
            If 原始词库Menu.Checked Then
                strDictBook = "hyck0"
            Else
                strDictBook = "hyck1"
            End If
        Else
            '其它

        End If

        '开始查询
        Dim fs As String = funGetCxfsName()
        Select Case fs
            Case "方式-音码" '检查输入内容
                If strDoType = "文件-汉语词句" Then
                    ' The sound code is cut to 4 characters and upper-cased, and matched as a
                    ' prefix. Example: "zhongw" becomes YM like 'ZHON%'.
                    If Len(strWordJm) > 4 Then strWordJm = Mid(strWordJm, 1, 4)
                    strWordJm = UCase(strWordJm)
                    ' In every branch, single quotes are doubled so the input stays inside the SQL
                    ' string literal.
                    strSql = "select * from " & strDictBook & " where (YM like '" & Replace(strWordJm, "'", "''") & "%')"
                Else
                    strSql = "select * from " & strDictBook & " where (CM like '" & Replace(strWordJm, "'", "''") & "%')"
                End If
            Case "方式-词义"
                If strDoType = "文件-汉语词句" Then
                    strSql = "select * from " & strDictBook & " where (instr(CY,'" & Replace(strWordJm, "'", "''") & "') > 0)"
                Else
                    ' Outside Chinese mode, the meaning text goes through funStringJm(1, …) before
                    ' CY is searched.
                    strWordJm = funStringJm(1, strWordJm)
                    strSql = "select * from " & strDictBook & " where (instr(CY,'" & Replace(strWordJm, "'", "''") & "') > 0)"
                End If
            Case "方式-词目" '检查输入内容
                Dim nodeValue As TreeNode = New TreeNode
                Dim strNodeText As String
                nodeValue = TreeView1.SelectedNode
                If nodeValue Is Nothing Then
                    strNodeText = ""
                Else
                    nodeValue.Text = TreeView1.SelectedNode.Text
                    strNodeText = nodeValue.Text
                End If
                Dim arr(,) As String = {{"第一个字", "1"}, {"第二个字", "2"}, {"第三个字", "3"}, {"第四个字", "4"}, {"最后一字", "0"},
                                        {"包含某字", "-1"}, {"第一二字", "12"}, {"第一三字", "13"}, {"第一四字", "14"}, {"第二三字", "23"},
                                        {"第二四字", "24"}, {"第三四字", "34"}}
                ' If the selected node's text is not in the table, flag stays 0 and the search
                ' works like "最后一字".
                Dim flag As Single
                Dim i As Integer
                For i = 0 To 11
                    If strNodeText = arr(i, 0) Then
                        flag = Val(arr(i, 1))
                        Exit For
                    End If
                Next i
                ' Single positions and the values 0 and -1 use one input character; the
                ' two-position choices (12 to 34) use two.
                If flag <= 4 Then
                    strWordJm = Mid(strWordJm, 1, 1)
                Else
                    strWordJm = Mid(strWordJm, 1, 2)
                End If
                strWordJm = funStringJm(1, strWordJm)
                Select Case flag
                    Case 1, 2, 3, 4 'Is <= 4
                        strSql = "select * from " & strDictBook & " where ( mid(CM," & flag & ",1)= '" & Replace(strWordJm, "'", "''") & "')"
                    Case 0 '末尾位字
                        strSql = "select * from " & strDictBook & " where ( right(CM,1)= '" & Replace(strWordJm, "'", "''") & "')"
                    Case -1 '包含某字
                        strSql = "select * from " & strDictBook & " where (instr(CM,'" & Replace(strWordJm, "'", "''") & "') > 0)"
                    Case 12, 23, 34 '连续二字
                        ' The tens digit gives the start position. Example: flag 23 gives "2", so
                        ' CM is matched with mid(CM,2,2).
                        Dim intStart As Integer = Val(Mid(flag, 1, 1))
                        strSql = "select * from " & strDictBook & " where ( mid(CM," & intStart & ",2)= '" & Replace(strWordJm, "'", "''") & "')"
                    Case 13    '第一三字
                        ' Here the first input character is matched at one position and the second
                        ' at the other, because the two positions are not next to each other.
                        strSql = "select * from " & strDictBook & " where ( mid(CM,1,1)= '" & Replace(Mid(strWordJm, 1, 1), "'", "''") & "'  and mid(CM,3,1)= '" & Replace(Mid(strWordJm, 2, 1), "'", "''") & "')"
                    Case 14    '第一四字
                        strSql = "select * from " & strDictBook & " where ( mid(CM,1,1)= '" & Replace(Mid(strWordJm, 1, 1), "'", "''") & "'  and mid(CM,4,1)= '" & Replace(Mid(strWordJm, 2, 1), "'", "''") & "')"
                    Case 24    '第二四字
                        strSql = "select * from " & strDictBook & " where ( mid(CM,2,1)= '" & Replace(Mid(strWordJm, 1, 1), "'", "''") & "'  and mid(CM,4,1)= '" & Replace(Mid(strWordJm, 2, 1), "'", "''") & "')"
                    Case Else
                End Select
            Case "方式-前缀" '检查输入内容
                Dim strMvpChar As String
                strMvpChar = Trim(strWordJm)
                ' No wildcard is added, so the trimmed input is the whole LIKE pattern; without
                ' wildcards it must equal CM.
                strSql = "select * from " & strDictBook & " where (CM  like '" & Replace(strMvpChar, "'", "''") & "')"
            Case "方式-后缀" '检查输入内容
                Dim strWordHou As String
                Dim byteLength As Byte
                strWordHou = Trim(strWordJm)
                ' The suffix length comes from the trimmed input. Example: "ing" gives
                ' Right(trim(CM),3) = 'ing'.
                byteLength = Len(strWordHou)
                strSql = "select * from " & strDictBook & " where (Right(trim(CM)," & byteLength & ") = '" & Replace(strWordHou, "'", "''") & "')"
            Case "方式-词根" '检查输入内容
                Dim strWordGen As String
                strWordGen = Trim(strWordJm)
                strSql = "select * from " & strDictBook & " where (instr(CM,'" & Replace(strWordGen, "'", "''") & "') > 0)"
            ' An unknown mode leaves strSql as it was.
            Case Else
        End Select
        ' The query is shown in myQcmd.TextBox1 before setListBoxData runs.
        myQcmd.TextBox1.Text = strSql
        setListBoxData()
    End Sub
    '播放资源按钮 labelPlay.Click事件（过程）
    Private Sub labelPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labelPlay.Click
        If labelPlay.Cursor = Cursors.No Then Exit Sub
        subAnDtxg(myQcmd.labelPlay)
        If strDoType = "文件-英语词句" Then
            ' The selected English item is spoken at speed 1, then arrWordPz(2).word in Chinese at
            ' speed 5. The shared strSpeach fields must be set before each subSpeakWord call.
            If myQcmd.音效效果Menu.Checked Then
                strSpeachText = myQcmd.ListBoxLb.Items(myQcmd.ListBoxLb.SelectedIndex)
                strSpeachLanguage = "English"
                strSpeachSpeed = 1
                subSpeakWord()
                Dim strWordSpeach As String = arrWordPz(2).word
                strSpeachSpeed = 5
                strSpeachText = strWordSpeach
                strSpeachLanguage = "Chinese"
                subSpeakWord()
            End If
        End If
        If Not arrSoundPz Is Nothing And strDoType = "文件-汉语词句" Then
            Dim strMusicPath As String = arrSoundPz(0).name
            Dim intLoc As Int16 = InStrRev(strMusicPath, "\")
            ' Only a bare file name, not the "nosound" marker of an entry without sound, is looked
            ' for in the local music folder and downloaded; a full path is used as it stands.
            If intLoc = 0 And strMusicPath <> "nosound" Then
                ' Example: "a123.mp3" is looked for in the local music folder. If it is missing
                ' and bolNet is set, it is downloaded from "/music/a_music/a123.mp3" under
                ' strDicWeb.
                Dim strLocalFileName As String = strDicTemp & "\music\" & strMusicPath
                If Not IO.File.Exists(strLocalFileName) Then
                    If bolNet Then '有联网
                        myQcmd.提示Status.Text = "正在搜索资源，请稍候！"
                        intCdlTime = 0
                        Dim dir As String = Mid(strMusicPath, 1, 1)
                        Dim strWebFileName As String = strDicWeb & "/music/" & dir & "_music/" & strMusicPath
                        subDownFile(strWebFileName, strLocalFileName)
                    End If
                End If
            End If
            ' The play button's image key holds the player state: "play.gif" means idle or paused,
            ' and "pause.gif" means playing.
            If myQcmd.labelPlay.ImageKey = "play.gif" Then
                ' A URL that is already set means playback was paused, so it is resumed.
                If Not AWMP.URL = Nothing Then
                    AWMP.Ctlcontrols.play()
                    myQcmd.labelPlay.ImageKey = "pause.gif"
                    myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "暂停")
                    myQcmd.labelStop.ImageKey = "stop.gif"
                    myQcmd.labelStop.Cursor = Cursors.Arrow
                Else
                    ' Entries are walked in order until the first one that is "nosound" or empty.
                    Dim intCnt As Int16 = UBound(arrSoundPz)
                    Dim i As Integer
                    For i = 0 To intCnt
                        If arrSoundPz(i).name = "nosound" Or arrSoundPz(i).name = Nothing Then Exit For
                        ' An entry starts once intMcTime reaches its start time. Its start flag
                        ' stops it from being started again. If more than one entry qualifies,
                        ' each is marked started, and the URL of the last one stays set.
                        If intMcTime >= Val(arrSoundPz(i).startTime) And Not arrSoundPz(i).start Then
                            arrSoundPz(i).start = True
                            ' The entry's number field sets how many times AWMP repeats it.
                            AWMP.settings.playCount = Val(arrSoundPz(i).number)
                            If InStrRev(arrSoundPz(i).name, "\") = 0 Then
                                AWMP.URL = strDicTemp & "\music\" & arrSoundPz(i).name
                            Else
                                AWMP.URL = arrSoundPz(i).name
                            End If
                            myQcmd.labelPlay.ImageKey = "pause.gif"
                            myQcmd.labelPlay.Cursor = Cursors.Arrow
                            myQcmd.labelStop.ImageKey = "stop.gif"
                            myQcmd.labelStop.Cursor = Cursors.Arrow
                            myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "暂停")
                            myQcmd.ToolTip1.SetToolTip(myQcmd.labelStop, "停止")
                        End If
                    Next i
                End If
            ElseIf myQcmd.labelPlay.ImageKey = "pause.gif" Then
                AWMP.Ctlcontrols.pause()
                myQcmd.labelPlay.ImageKey = "play.gif"
                myQcmd.ToolTip1.SetToolTip(myQcmd.labelPlay, "播放")
            End If
        Else
            ' Outside Chinese-word playback, or when there are no sound entries, the button pauses
            ' the player if it is playing.
            If AWMP.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                AWMP.Ctlcontrols.pause()
                subShowButton(",暂停,")
                subCancelButton(",停止,")
            ElseIf strDoType = "编辑-歌词-行序" Or strDoType = "编辑-歌词-字序" Or strDoType = "工具-音乐播放" Then
                Timer状态栏.Enabled = True
                intPageNo = 0
                AWMP.Ctlcontrols.play()
                subShowButton(",暂停播放,")
            ElseIf strDoType = "文件-汉语词句" Or strDoType = "编辑-声音" Then

            End If
        End If
    End Sub
End Class
