' Reacts to a selection in the main form's tree view by doing whatever the current mode, held in
' the shared string strDoType, calls for. Dictionary modes turn the selected node into an SQL
' WHERE clause over the chosen word table, store it in strSql and then call setListBoxData. Music,
' photo and wallpaper modes fill ListBoxLb with file entries. Picture-editing modes collect image
' paths in collPicture and draw the first thumbnail page into the ForPic window. Several branches
' first fetch an index file from strDicWeb into the strDicTemp cache, download each picture it
' lists, and use funInFolder to keep those downloads inside the cache folder; editing modes also
' need a current DataGridView1 cell, whose row picks the entry of arrBackPz, arrFronPz or
' arrSoundPz to change.
Option Explicit On
Option Strict On
Imports WMPLib
Imports System.IO
Imports System.Data.OleDb
Imports System.Management
''' <summary>
''' Holds the tree-view handler and the path check it uses for downloaded index entries. The state
''' both work on is held in shared fields and form controls such as myQcmd, ForPic.Itself,
''' strDoType, strSql and collPicture.
''' </summary>
Module ModTreeView
    '最后修改时间：2009-12-23
    Friend Sub treeViewSelect()
        '------------------------------定义变量-----------------------------------
        Dim pen0 As Pen = New Pen(Color.Red, 1) '定义矩形边框的属性
        '-------获取点击的树状节点---系统信息[树状图已经全部展开]-----------------
        Dim nodeParent As TreeNode = New TreeNode '父结点
        Dim nodeChildren As TreeNode = New TreeNode '子结点
        Dim nodeCount As Integer '结点数目
        Dim picCount As Integer '图片数目
        Try
            ' If nothing is selected, SelectedNode is Nothing, reading its Parent throws, and the
            ' handler returns without any message. A top-level node simply yields a Nothing
            ' parent, with no exception.
            nodeParent = myQcmd.TreeView1.SelectedNode.Parent
            nodeChildren = myQcmd.TreeView1.SelectedNode
            nodeChildren.Text = myQcmd.TreeView1.SelectedNode.Text
            ' GetNodeCount(False) counts only direct children, so 0 marks a leaf; a category with
            ' three subitems gives 3 however deep the tree goes below them.
            nodeCount = myQcmd.TreeView1.SelectedNode.GetNodeCount(False)
        Catch ex As Exception
            Exit Sub
        End Try
        '-------------------------------------------------------------------------
        Dim ex1 As Exception
        Dim strDictSpeak As String '英语词典表名
        Dim strFind0 As String
        Dim thre1 As System.Threading.Thread
        Dim ex0 As Exception
        Dim thre0 As System.Threading.Thread
        Dim strText As String
        Dim byteLen As Byte
        Dim strFxfs As String
        ' bytZs holds the target length for the 字数 and 句子 queries; it starts at 0 and is set only
        ' when a table label matches the node text.
        Dim bytZs, bytCq As Integer '字数：2  位置：0/1
        Dim strFind As String
        Dim bytFind As Byte
        Dim bytMask As Byte
        Dim pic0 As Image '处理图片
        Dim intNumStr As Integer '组合数字
        Dim shortB, shortA As Short '交换单元
        Dim shortDs, shortJl As Short '点数每行，距离  
        Dim strGc As String '字符格子
        ' shortHang and shortLie come from the grid's current cell and are filled only in editing
        ' modes, so they stay 0 for every other mode.
        Dim shortHang, shortLie As Integer '指针单元行、列
        Dim bytYs As Integer '循环参数
        Dim strName, strTitle As String '文件全名，文件名
        Dim strSoundSou, strSoundWz, strSoundNet As String '声音文件地点
        '-------------------------------------------------------------------------
        If Mid(strDoType, 1, 2) = "编辑" Then '文件是可以编辑的内容
            Try
                shortHang = myQcmd.DataGridView1.CurrentCell.RowIndex '指针单元行
                shortLie = myQcmd.DataGridView1.CurrentCell.ColumnIndex '指针单元列
            Catch ex As Exception
                MsgBox("请先在表格中单击图片单元格！", MsgBoxStyle.Information, "友情提示")
                Exit Sub
            End Try
        End If
        '--------------分门别类装载页面内容-----------------------------------------
        Select Case strDoType
            ' Selections in typing mode fall into this empty case and change nothing.
            Case "学习-打字识记" '打字
            Case "文件-汉语词句" '学习汉语
                myQcmd.提示Status.Text = "正在查询数据，请稍候！"
                intCdlTime = 0 '这时进度条暂停
                Try
                    ' The background download threGetNetHyzj starts when the upper bound of
                    ' arrHyzj is below 10, that is, when the array has ten or fewer elements. If
                    ' the array was never created, UBound throws and the catch starts the same
                    ' thread. Either way the download runs when the data is small or absent, and
                    ' the handler does not wait for it.
                    If UBound(arrHyzj) < 10 Then
                        thre1 = New Threading.Thread(AddressOf threGetNetHyzj)
                        thre1.Start() '运行线程
                    End If
                Catch ex0 '发生错误时,采用多线程下载多个文件
                    thre0 = New Threading.Thread(AddressOf threGetNetHyzj)
                    thre0.Start() '运行线程
                End Try
                ' The menu check picks which of the two Chinese tables the query reads; the table
                ' name is spliced straight into the SQL text.
                If myQcmd.原始词库Menu.Checked Then
                    strDictBook = "hyck0"
                Else
                    strDictBook = "hyck1"
                End If
' The English case jumps here with GoTo, so both languages share the query building that follows.
' That path skips the table choice just made for Chinese, so strDictBook keeps whatever value it
' already held.
lp0:            '起始位置，首先设置参数
                ' strFind0 is a single fixed character made from a code point. The Chinese 字数
                ' query keeps only CM values without it and the Chinese 句子 query keeps only those
                ' containing it, so it splits the table into two groups. The English 字数 branch
                ' overwrites it with a space.
                strFind0 = ChrW(&HE5DD)
                strFxfs = funGetCxfsName() '0--位置  1--音码
                myQcmd.ToolStripProgressBar1.Value = 20
                ' Every case builds strSql against strDictBook from the node text. Single quotes
                ' are doubled with Replace so the text can sit inside a quoted SQL literal: a node
                ' text of it's becomes 'it''s%'. Cases that meet a top-level category or the wrong
                ' node kind set the status text and return without touching strSql.
                Select Case strFxfs
                    Case "方式-音码"
                        ' Chinese entries are matched by prefix on the ym column with LIKE.
                        ' English node text is lowercased first and matched by prefix on CM, so a
                        ' node ab gives where (CM like 'ab%').
                        If strDoType = "文件-汉语词句" Then '在汉语中，//实现音码的朗诵
                            strSql = "select * from " & strDictBook & " where (ym like '" & Replace(nodeChildren.Text, "'", "''") & "%')"
                        Else
                            strText = LCase(nodeChildren.Text)
                            strSql = "select * from " & strDictBook & " where (CM  like '" & Replace(strText, "'", "''") & "%')"
                        End If
                    ' This mode never builds a query from the tree. It enables the search box,
                    ' resets the seek label, plays the alert sound, shows error 042 and returns,
                    ' leaving the user to type the words instead.
                    Case "方式-词目"
                        myQcmd.搜索Text.Enabled = True
                        myQcmd.labelSeek.ImageKey = "seek.gif"
                        myQcmd.labelSeek.Cursor = Cursors.Arrow
                        ' The pointer animation is loaded from the application folder each time an
                        ' error is shown, together with the alert sound.
                        myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                        subSoundPlay("SZ咚的一声.wav")
                        myQcmd.提示Status.Text = "错误042，有两个关键字的依次输入，中间不能有空格。"
                        intCdlTime = 0 '这时进度条暂停
                        Exit Sub
                    Case "方式-前缀"
                        ' A top-level node that has children is refused; a childless top-level
                        ' node still passes this check.
                        If nodeCount > 0 And nodeParent Is Nothing Then
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误043，请选择子结点！"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        strText = nodeChildren.Text
                        ' Only the text before the first space is used as the affix. For a node
                        ' text of pre 前, InStr returns 4 and Mid(..., 1, 3) gives pre, so the
                        ' clause becomes where (CM like 'pre%').
                        bytFind = CByte(InStr(strText, " "))
                        strText = Mid(strText, 1, bytFind - 1)
                        strSql = "select * from " & strDictBook & " where (CM  like '" & Replace(strText, "'", "''") & "%')"
                    Case "方式-后缀"
                        If nodeCount > 0 And nodeParent Is Nothing Then
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误044，请选择子结点！"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        strText = nodeChildren.Text
                        bytFind = CByte(InStr(strText, " "))
                        strText = Mid(strText, 1, bytFind - 1)
                        ' The suffix length decides how many trailing characters of the trimmed CM
                        ' are compared. For tion, byteLen is 4 and the clause is Right(trim(CM),4)
                        ' = 'tion', which is an exact comparison rather than a LIKE pattern.
                        byteLen = CByte(Len(strText))
                        strSql = "select * from " & strDictBook & " where (Right(trim(CM)," & byteLen & ") = '" & Replace(strText, "'", "''") & "')"
                    Case "方式-词根"
                        If nodeCount > 0 And nodeParent Is Nothing Then
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误045，请选择子结点！"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        strText = nodeChildren.Text
                        bytFind = CByte(InStr(strText, " "))
                        strText = Mid(strText, 1, bytFind - 1)
                        ' A root matches anywhere in the word: instr(CM,'graph') > 0 holds for
                        ' both graph and paragraph.
                        strSql = "select * from " & strDictBook & " where (instr(CM,'" & Replace(strText, "'", "''") & "') > 0)"
                    Case "方式-词义"
                        ' Unlike the affix cases, any node with children is refused here, not only
                        ' top-level ones, so the user must expand the tree down to a leaf.
                        If nodeCount > 0 Then
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误046，请展开加号选择子项"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        strSql = "select * from " & strDictBook & " where (ZT like '" & Replace(nodeChildren.Text, "'", "''") & "%' )"
                    Case "方式-词性"
                        ' Chinese part of speech is stored in CX as a one-letter prefix chosen by
                        ' the parent node, followed by the child's text. Parent 名词 and child 人物
                        ' give M人物 and the clause where (CX like 'M人物%'). A parent outside the
                        ' five listed leaves strText empty, so the pattern becomes '%'.
                        If strDoType = "文件-汉语词句" Then
                            If nodeCount > 0 Then
                                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                subSoundPlay("SZ咚的一声.wav")
                                myQcmd.提示Status.Text = "错误047，请展开加号选择子项"
                                intCdlTime = 0 '这时进度条暂停
                                Exit Sub
                            End If
                            strText = ""
                            Select Case nodeParent.Text
                                Case "名词"
                                    strText = "M" & nodeChildren.Text
                                Case "形容词"
                                    strText = "X" & nodeChildren.Text
                                Case "动词"
                                    strText = "D" & nodeChildren.Text
                                Case "数词"
                                    strText = "S" & nodeChildren.Text
                                Case "法则"
                                    strText = "F" & nodeChildren.Text
                                Case Else
                            End Select
                            strSql = "select * from " & strDictBook & " where (CX like '" & Replace(strText, "'", "''") & "%' )"
                        Else
                            ' English part of speech is found by searching CY for a value that
                            ' funStringJm returns for the chosen word class. Switch receives all
                            ' five values, already computed, and returns the one paired with the
                            ' first true condition, so 动词 selects str1 and 副词 selects str3.
                            strText = nodeChildren.Text
                            Dim str0, str1, str2, str3, st As String
                            str0 = funStringJm(1, "n.") '解码得出1
                            str1 = funStringJm(1, "v")
                            str2 = funStringJm(1, "adj.")
                            str3 = funStringJm(1, "ad.")
                            st = funStringJm(1, "num.")
                            strFind = CStr(Switch(strText = "名词", str0, strText = "动词", str1, _
                                strText = "形容词", str2, strText = "数词", st, strText = "副词", str3))
                            strSql = "select * from " & strDictBook & " where (instr(CY, '" & strFind & "' ) > 0)"
                        End If
                    Case "方式-分类"
                        If nodeCount > 0 Then
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误048，请展开加号选择子项"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        strSql = "select * from " & strDictBook & " where (FL like '" & Replace(nodeChildren.Text, "'", "''") & "%')"
                    Case "方式-词类"
                        strSql = "select * from " & strDictBook & " where (JG= '" & Replace(nodeChildren.Text, "'", "''") & "')"
                    Case "方式-字数"
                        ' The label table turns a node such as 四个字 into the length 4, giving
                        ' len(CM)= 4 together with the check that CM lacks strFind0. The loop
                        ' stops at the first matching label. A label that is not in the table
                        ' leaves bytZs at its initial 0, so the query asks for CM of length 0.
                        If strDoType = "文件-汉语词句" Then
                            Dim arrTable(,) As String = {{"三个字", "3"}, {"四个字", "4"}, {"五个字", "5"}, _
                                {"六个字", "6"}, {"七个字", "7"}, {"八个字", "8"}, {"九个字", "9"}, {"十个字", "10"}, _
                                {"十一个字", "11"}, {"十二个字", "12"}}
                            For bytYs = 0 To 9
                                If nodeChildren.Text = arrTable(bytYs, 0) Then
                                    bytZs = CInt(Val(arrTable(bytYs, 1)))
                                    Exit For
                                End If
                            Next
                            strSql = "select * from " & strDictBook & " where (len(CM)= " & bytZs & " and instr(CM,'" & strFind0 & "' ) = 0 )"
                        Else
                            ' English words of a given length are found the same way, but strFind0
                            ' is replaced by a space so that multi-word entries are excluded: 5个字母
                            ' gives len(CM)= 5 and instr(CM,' ') = 0.
                            Dim arrTable(,) As String = {{"2个字母", "2"}, {"3个字母", "3"}, {"4个字母", "4"}, {"5个字母", "5"}, {"6个字母", "6"}, _
                                {"7个字母", "7"}, {"8个字母", "8"}, {"9个字母", "9"}, {"10个字母", "10"}, {"11个字母", "11"}, {"12个字母", "12"}, _
                                {"13个字母", "13"}, {"14个字母", "14"}}
                            For bytYs = 0 To 12
                                If nodeChildren.Text = arrTable(bytYs, 0) Then
                                    bytZs = CInt(Val(arrTable(bytYs, 1)))
                                    Exit For
                                End If
                            Next
                            strFind0 = " " '找到类型不是叠字组合型的
                            strSql = "select * from " & strDictBook & " where (len(CM)= " & bytZs & " and instr(CM,'" & strFind0 & "' ) = 0 )"
                        End If
                    Case "方式-句子"
                        If strDoType = "文件-汉语词句" Then
                            ' The length used is one higher than the label, and CM must also
                            ' contain the strFind0 character, which len counts as well. For
                            ' example, 七字句 gives bytZs 8, so the clause becomes len(CM)= 8 with
                            ' instr(CM, strFind0) > 0.
                            Dim arrTable(,) As String = {{"六字句", "6"}, {"七字句", "7"}, {"八字句", "8"}, {"九字句", "9"}, {"十字句", "10"}, {"十一字句", "11"}, _
                                {"十二字句", "12"}, {"十三字句", "13"}, {"十四字句", "14"}, {"十五字句", "15"}, {"十六字句", "16"}, {"十七字句", "17"}, {"十八字句", "18"}}
                            For bytYs = 0 To 12
                                If nodeChildren.Text = arrTable(bytYs, 0) Then
                                    bytZs = CInt(Val(arrTable(bytYs, 1)) + 1)
                                    Exit For
                                End If
                            Next
                            strSql = "select * from " & strDictBook & " where (len(CM)= " & bytZs & " and instr(CM,'" & strFind0 & "' ) > 0 )"
                        Else
                        End If
                    Case "方式-叠字"
                        ' Each row holds a pattern, the two character positions that must be
                        ' equal, and a kind. Kind 1 compares one pair, so ABAC gives mid(CM,1,1)=
                        ' mid(CM,3 ,1). Only AABB has kind 2, which uses the fixed pairs 1=2 and
                        ' 3=4 and ignores its stored positions. An unmatched label leaves byt0 at
                        ' 0 and also takes the AABB query.
                        Dim arrTable(,) As String = {{"AABC", "1", "2", "1"}, {"ABAC", "1", "3", "1"}, {"ABCA", "1", "4", "1"}, _
                            {"ABBC", "2", "3", "1"}, {"ABCB", "2", "4", "1"}, {"ABCC", "3", "4", "1"}, {"AABB", "1", "3", "2"}}
                        Dim byt0 As Short
                        For bytYs = 0 To 6
                            If nodeChildren.Text = arrTable(bytYs, 0) Then '位置型查找
                                shortA = CShort(Val(arrTable(bytYs, 1)))
                                shortB = CShort(Val(arrTable(bytYs, 2)))
                                byt0 = CShort(Val(arrTable(bytYs, 3)))
                                Exit For
                            End If
                        Next
                        If byt0 = 1 Then
                            strSql = "select * from " & strDictBook & " where (mid(CM," & shortA & ",1)= mid(CM," & shortB & " ,1))"
                        Else '找叠字组合型(AB/AB)型
                            strSql = "select * from " & strDictBook & " where (mid(CM,1,1)= mid(CM,2 ,1)) and (mid(CM,3,1)= mid(CM,4 ,1))"
                        End If
                    ' Any other search method leaves strSql unchanged, so the previous query runs
                    ' again.
                    Case Else
                End Select
                ' strSql is a shared field, so the query must be complete before setListBoxData is
                ' called. The same text is shown in TextBox1, and the progress bar moves to 30
                ' once it is set.
                myQcmd.TextBox1.Text = strSql
                myQcmd.ToolStripProgressBar1.Value = 30
                setListBoxData() '为列表框准备数据
            Case "文件-英语词句" '学习英语
                ' English reuses the whole query builder that starts at lp0; there the table name
                ' is not chosen again.
                GoTo lp0
            ' Only leaves are accepted. A leaf other than 本机歌曲 jumps to lp2 inside the 编辑-声音 case,
            ' which lists downloadable sounds by category.
            Case "工具-音乐播放"
                myQcmd.提示Status.Text = "在列表中先选择音乐类型！"
                intCdlTime = 0 '这时进度条暂停
                If nodeCount > 0 And nodeParent Is Nothing Then
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误049，请选择子结点！"
                    intCdlTime = 0 '这时进度条暂停
                    Exit Sub
                End If
                ' DataSource is cleared before Items.Clear because a ListBox bound to a data
                ' source does not allow its Items collection to be changed, and other branches
                ' bind arrays to this list.
                myQcmd.ListBoxLb.DataSource = Nothing
                myQcmd.ListBoxLb.Items.Clear() '清除列表
                Dim fm As New System.Net.WebClient
                Select Case nodeChildren.Text '音乐放置文件夹
                    Case "本机歌曲" '本机歌曲
                        With myQcmd.FolderBrowserDialog1
                            ' The dialog result itself is not used. Directory.Exists rejects an
                            ' empty or missing SelectedPath, so a cancelled dialog with no earlier
                            ' choice ends the handler here.
                            .ShowDialog() '显示文件夹
                            strText = .SelectedPath
                        End With
                        If Directory.Exists(strText) = False Then Exit Sub
                        Dim Foldcls As DirectoryInfo
                        Foldcls = New DirectoryInfo(strText)
                        Dim Filecls As FileInfo
                        Dim Filecll() As FileInfo
                        Filecll = Foldcls.GetFiles() '获取文件列表到FILE类中
                        For Each Filecls In Filecll '把这个类赋值到一个FILE类中
                            ' The type is taken from the last three characters, uppercased, so
                            ' song.mp3 and SONG.MP3 both give MP3. Files with four-letter
                            ' extensions never match these names.
                            strFind = UCase(Right(Filecls.FullName, 3))
                            If strFind = "MP3" Or strFind = "WMA" Or strFind = "MID" Or strFind = "WAV" Then
                                ' Each entry puts the text after position shortJl first, then 20
                                ' spaces, a dash and the text up to shortJl. shortJl comes from
                                ' funRat applied to the full path and a backslash, and the other
                                ' file lists in this handler use the same layout.
                                shortJl = CShort(funRat(Filecls.FullName, "\"))
                                myQcmd.ListBoxLb.Items.Add(Mid(Filecls.FullName, shortJl + 1) & Space(20) & "-" & Mid(Filecls.FullName, 1, shortJl))
                            End If
                        Next
                    Case Else
                        GoTo lp2
                End Select
                myQcmd.ListBoxLb.Enabled = True
            ' Photos come from a fixed folder under the application directory named after the
            ' selected node. A missing folder ends the handler silently, before the list is
            ' cleared.
            Case "工具-家庭影集" '家庭相册
                Dim strDirPath As String '家庭影集片目录
                Dim FileCll0 As FileInfo '图片文件列表0
                Dim FileCll1() As FileInfo '图片文件列表1
                strDirPath = strDicAppl & "\photo\" & nodeChildren.Text
                FileCll1 = Nothing
                If Directory.Exists(strDirPath) Then
                    Dim dicl As New DirectoryInfo(strDirPath)
                    FileCll1 = dicl.GetFiles()
                Else
                    Exit Sub
                End If
                myQcmd.ListBoxLb.DataSource = Nothing
                myQcmd.ListBoxLb.Items.Clear() '清除列表
                Dim stBdw As String '文件类型
                ' Matching is by substring on the last three characters, uppercased. So photo.jpeg
                ' gives PEG, which occurs inside JPEG, and the file is listed; avi, wmv, dat and
                ' mpg files are matched the same way.
                stBdw = "JPG-JPEG-AVI-WMV-DAT-MPG"
                For Each FileCll0 In FileCll1
                    strName = FileCll0.FullName
                    strText = Right(strName, 3)
                    If InStr(stBdw, UCase(strText)) > 0 Then
                        shortJl = CShort(funRat(strName, Path.DirectorySeparatorChar))
                        myQcmd.ListBoxLb.Items.Add(Mid(strName, shortJl + 1) & Space(20) & "-" & Mid(strName, 1, shortJl))
                    End If
                Next
                ' The 视频 node places the media player over PictureBoxBj1 at WIDTH0 by HEIGHT0 plus
                ' 23 pixels, with full controls. Any other node shrinks it to 2 by 2 pixels and
                ' hides it. Both paths clear its URL.
                If nodeChildren.Text = "视频" Then
                    With myQcmd.AWMP '将之移到正确位置
                        .Location = myQcmd.PictureBoxBj1.Location
                        .Size = New Size(WIDTH0, HEIGHT0 + 23)
                        .Visible = True
                        .uiMode = "full"
                        .URL = Nothing
                    End With
                Else
                    With myQcmd.AWMP '将之移到屏幕外面
                        .Size = New Size(2, 2)
                        .Visible = False
                        .uiMode = "none"
                        .URL = Nothing
                    End With
                End If
            ' Rows of the sound grid are edited through shortHang, which was read from the current
            ' cell at the start of the handler.
            Case "编辑-声音" '编辑声音
                If nodeCount > 0 And nodeParent Is Nothing Then
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误050，请选择子结点！"
                    intCdlTime = 0 '这时进度条暂停
                    Exit Sub
                End If
                Select Case nodeChildren.Text
                    ' 无声音 stores the marker nosound in both the grid cell and
                    ' arrSoundPz(shortHang).name, so the display and the data stay in step.
                    Case "无声音" '音效
                        myQcmd.DataGridView1.CurrentCell.Value = "nosound"
                        arrSoundPz(shortHang).name = "nosound"
                    Case "本机歌曲" '本机歌曲
                        With myQcmd.FolderBrowserDialog1
                            .ShowDialog() '显示文件夹
                            strText = .SelectedPath
                        End With
                        If Directory.Exists(strText) = False Then Exit Sub
                        myQcmd.ListBoxLb.Enabled = True
                        myQcmd.ListBoxLb.DataSource = Nothing
                        myQcmd.ListBoxLb.Items.Clear() '清除列表
                        Dim Foldcls As DirectoryInfo
                        Foldcls = New DirectoryInfo(strText)
                        Dim Filecls As FileInfo
                        Dim Filecll() As FileInfo
                        Filecll = Foldcls.GetFiles() '获取文件列表到FILE类中
                        ' intBei counts the accepted files so that the user can be told when the
                        ' chosen folder holds no music.
                        Dim intBei As Integer
                        intBei = 0
                        For Each Filecls In Filecll '把这个类赋值到一个FILE类中
                            strFind = UCase(Right(Filecls.FullName, 3))
                            If strFind = "MP3" Or strFind = "WMA" Or strFind = "WAV" Or strFind = "MID" Then
                                shortJl = CShort(funRat(Filecls.FullName, "\"))
                                myQcmd.ListBoxLb.Items.Add(Mid(Filecls.FullName, shortJl + 1) & Space(20) & "-" & Mid(Filecls.FullName, 1, shortJl))
                                intBei = intBei + 1
                            End If
                        Next
                        If intBei = 0 Then
                            MsgBox("没有找到音乐!", MsgBoxStyle.Information, "友情提示")
                        End If
                    Case Else
                        GoTo lp2
                End Select
                ' Returning here keeps the 无声音 and 本机歌曲 cases from running on into the lp2 code
                ' that follows, which is reached only by GoTo.
                Exit Sub
' The sound list is cached as a text file under strDicTemp and downloaded from strDicWeb only when
' it is missing. Its existence is tested again afterwards because the download may fail, and that
' case leads to error 029.
lp2:            myQcmd.ListBoxLb.Enabled = True
                myQcmd.ListBoxLb.DataSource = Nothing
                myQcmd.ListBoxLb.Items.Clear() '清除列表
                strSoundSou = strDicTemp & "\data\声音文件列表.txt"
                strSoundNet = strDicWeb & "\data\声音文件列表.txt"
                If File.Exists(strSoundSou) = False Then
                    subDownFile(strSoundNet, strSoundSou)
                End If
                If File.Exists(strSoundSou) Then
                    Dim arrSound() As String
                    arrSound = CType(funReadFileToArray(strSoundSou, arrSound), String())
                    strText = nodeChildren.Text '类型
                    strFind = Nothing
                    ' Parent and child together choose a two-letter code, and each line of the
                    ' list whose first two characters equal that code is shown. For example,
                    ' parent 歌曲 and child 情歌 give GA, and 声效 with 自然 gives SZ.
                    Select Case nodeParent.Text
                        Case "歌曲"
                            strFind = CStr(Switch(strText = "颂歌", "GH", strText = "情歌", "GA", _
                                strText = "励志", "GL", strText = "生活", "GS", _
                                strText = "军旅", "GJ", strText = "悲伤", "GB"))
                            ' The lyrics menu is enabled only for songs in music-playing mode. The
                            ' accompaniment, instrumental and sound-effect categories always
                            ' disable it.
                            If strDoType = "工具-音乐播放" Then
                                myQcmd.歌词Menu.Enabled = True
                            Else
                                myQcmd.歌词Menu.Enabled = False
                            End If
                        Case "伴奏"
                            strFind = CStr(Switch(strText = "颂歌", "BH", strText = "情歌", "BA", _
                                strText = "励志", "BL", strText = "生活", "BS", _
                                strText = "军旅", "BJ", strText = "悲伤", "BB"))
                            myQcmd.歌词Menu.Enabled = False
                        Case "器乐"
                            strFind = CStr(Switch(strText = "颂歌", "QH", strText = "情歌", "QA", _
                                strText = "励志", "QL", strText = "生活", "QS", _
                                strText = "军旅", "QJ", strText = "悲伤", "QB", _
                                strText = "喜庆", "QX", strText = "节奏", "QM"))
                            myQcmd.歌词Menu.Enabled = False
                        Case "声效"
                            strFind = CStr(Switch(strText = "人物", "SR", strText = "动物", "SD", strText = "自然", "SZ"))
                            myQcmd.歌词Menu.Enabled = False
                        Case Else
                    End Select
                    ' bytYs is an Integer, so the loop reaches the last element of a list of any
                    ' length.
                    For bytYs = 0 To UBound(arrSound)
                        strText = Mid(arrSound(bytYs), 1, 2) '类型
                        If strText = strFind Then
                            myQcmd.ListBoxLb.Items.Add(arrSound(bytYs))
                        End If
                    Next
                Else
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误029，网络故障，不能下载资源！"
                    intCdlTime = 0 '这时进度条暂停
                    Exit Sub
                End If
            ' Both background modes share this branch. Clearing collPicture first means the
            ' thumbnail page only ever shows pictures from the current selection.
            Case "编辑-歌词-音乐背景", "编辑-背景" '编辑背景
                If nodeCount > 0 And nodeParent Is Nothing Then
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误030，请选择子结点！"
                    intCdlTime = 0 '这时进度条暂停
                    Exit Sub
                End If
                collPicture.Clear() '清除该集合
                Select Case nodeChildren.Text
                    Case "清除图片" '清除图片--背景0
                        ' Only the lyric-background mode clears a layer here. In 编辑-背景 mode the
                        ' case ends without returning, so control reaches the thumbnail code with
                        ' an empty collPicture and the no-pictures message appears.
                        If strDoType = "编辑-歌词-音乐背景" Then
                            arrBackPz(shortHang).name = Nothing
                            arrBackPz(shortHang).image = Nothing
                            arrBackPz(shortHang).color1 = Nothing
                            arrBackPz(shortHang).color2 = Nothing
                            arrBackPz(shortHang).Effect = Nothing
                            arrBackPz(shortHang).inWay = Nothing
                            arrBackPz(shortHang).jbWay = Nothing
                            arrBackPz(shortHang).tcWay = Nothing
                            ' Every field of the row's layer has just been reset. Next, a 100 by
                            ' 20 swatch in one fixed dark colour replaces the image cell, and the
                            ' effect cells are emptied. The column names passed to
                            ' subGridColumnEditCancel form one string with a comma before and
                            ' after each name.
                            Dim clr1 As Color = Color.FromArgb(255, 42, 43, 63) '61 49 47
                            pic0 = funDrawJbImage(clr1, clr1, "从左到右", New Size(100, 20))
                            myQcmd.DataGridView1.Rows(shortHang).Cells("image").Value = pic0
                            myQcmd.DataGridView1.Rows(shortHang).Cells("inWay").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("speedIn").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("effect").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("speedEff").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("colorFron").Style.BackColor = arrBackPz(shortHang).color2
                            myQcmd.DataGridView1.Rows(shortHang).Cells("wlfs").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("jbfs").Value = Nothing
                            subGridColumnEditCancel(shortHang, ",inWay,speedIn,effect,speedEff,colorBack,colorFron,jbfs,wlfs,")
                            myQcmd.DataGridView1.Refresh()
                            myQcmd.PictureBoxBj1.Refresh()
                            Exit Sub
                        End If
                    ' A solid background is stored as a gradient whose two colours are both black,
                    ' using the 左右对半 layout and drawn at the full WIDTH0 by HEIGHT0 size. The
                    ' colour columns are unlocked for editing and the effect columns locked.
                    ' intBjLayer records this row as the current layer.
                    Case "背景颜色" '背景颜色图片--背景1
                        arrBackPz(shortHang).name = "color"
                        subGridColumnEditCancel(shortHang, ",inway,speedIn,effect,speedEff,wlfs,")
                        subGridColumnEditOk(shortHang, ",colorBack,colorFron,jbfs,")
                        myQcmd.DataGridView1.Rows(shortHang).Cells("colorBack").Style.BackColor = Color.Black
                        arrBackPz(shortHang).color1 = Color.Black
                        myQcmd.DataGridView1.Rows(shortHang).Cells("colorFron").Style.BackColor = Color.Black
                        arrBackPz(shortHang).color2 = Color.Black
                        myQcmd.DataGridView1.Rows(shortHang).Cells("jbfs").Value = "左右对半"
                        arrBackPz(shortHang).jbWay = "左右对半"
                        pic0 = funDrawJbImage(arrBackPz(shortHang).color1, arrBackPz(shortHang).color2, _
                            arrBackPz(shortHang).jbWay, New Size(WIDTH0, HEIGHT0))
                        myQcmd.DataGridView1.CurrentCell.Value = pic0
                        myQcmd.DataGridView1.Refresh()
                        intBjLayer = CByte(shortHang) '所在层数
                        arrBackPz(shortHang).image = pic0
                        myQcmd.PictureBoxBj1.Refresh()
                        Exit Sub
                    Case "用户图片" '插入用户图片
                        ' Picture types are recognised by the last three characters compared
                        ' exactly, so jpeg files are not collected here. Full paths go into
                        ' collPicture for the thumbnail page.
                        myQcmd.FolderBrowserDialog1.ShowDialog() '显示文件夹
                        strFind = myQcmd.FolderBrowserDialog1.SelectedPath
                        If Directory.Exists(strFind) = False Then Exit Sub
                        Dim Foldcls As DirectoryInfo
                        Foldcls = New DirectoryInfo(strFind)
                        Dim Filecls As FileInfo
                        Dim Filecll() As FileInfo
                        Filecll = Foldcls.GetFiles() '获取文件列表
                        Dim intBei As Integer
                        intBei = 0
                        For Each Filecls In Filecll '把这个类赋值到一个FILE类中
                            strName = UCase(Right(Filecls.FullName, 3))
                            If strName = "JPG" Or strName = "GIF" Or strName = "BMP" Or strName = "PNG" Or strName = "ICO" Then
                                collPicture.Add(Filecls.FullName)
                                intBei = intBei + 1
                            End If
                        Next
                        If intBei = 0 Then
                            MsgBox("没有找到图片!", MsgBoxStyle.Information, "友情提示")
                            Exit Sub
                        End If
                    Case Else
                        ' Scene pictures live in the C_image cache folder. For a 场景 child, its
                        ' letter names an index file, such as CS_image.txt for 山地. When that index
                        ' is absent and bolNet is set, the index is downloaded and each listed
                        ' picture not yet cached is fetched. Once the index exists this step is
                        ' skipped, so later selections use only what is already on disk.
                        strFind = strDicTemp & "\ysimage\C_image\" '场景
                        Dim Foldcls As DirectoryInfo
                        Dim Filecls As FileInfo
                        Dim Filecll() As FileInfo
                        Dim stBdw As String '文件类型
                        Filecll = Nothing
                        If Directory.Exists(strFind) Then '判断源文件夹是否存在
                            If nodeParent.Text = "场景" Then '第一个字母，如果不存在，则下载图片。
                                Dim strFilCK As String '可以找到CK
                                Select Case nodeChildren.Text
                                    Case "山地"
                                        stBdw = "S"
                                    Case "湖海"
                                        stBdw = "H"
                                    Case "原野"
                                        stBdw = "Y"
                                    Case "建筑"
                                        stBdw = "J"
                                    Case "太空"
                                        stBdw = "D"
                                    Case "纹理"
                                        stBdw = "W"
                                    Case Else
                                End Select '源文件目录，参照目录
                                strSoundNet = strDicWeb & "/ysimage/C_image/C" & stBdw & "_image.txt"
                                strFilCK = strDicTemp & "/ysimage/C_image/C" & stBdw & "_image.txt"
                                If File.Exists(strFilCK) = False Then '判断是否有MUL文件，如果没有，就联机下载
                                    If bolNet Then
                                        subDownFile(strSoundNet, strFilCK)
                                        If File.Exists(strFilCK) Then '如果下载到了MUL文件，忽视文件列表文件
                                            Dim FtpStream As System.IO.Stream
                                            Dim FtpRequest As New System.Net.WebClient
                                            Dim FtpStreamReader As System.IO.StreamReader
                                            Dim FtpRes As String
                                            Try
                                                FtpStream = FtpRequest.OpenRead(strFilCK)
                                                FtpStreamReader = New StreamReader(FtpStream)
                                                While True
                                                    FtpRes = FtpStreamReader.ReadLine
                                                    ' ReadLine returns Nothing at the end of the file. A
                                                    ' blank line also ends the loop, so entries after a
                                                    ' blank line are never fetched.
                                                    If FtpRes = Nothing Or FtpRes = "" Then
                                                        Exit While
                                                    End If
                                                    strFilCK = strDicTemp & "/ysimage/C_image/" & FtpRes '获取整个文件名，设置CK文件
                                                    ' An entry whose resolved path falls outside the
                                                    ' C_image cache folder, such as one containing ..\,
                                                    ' is skipped.
                                                    If Not funInFolder(strDicTemp & "/ysimage/C_image/", strFilCK) Then Continue While
                                                    If Not (File.Exists(strFilCK)) Then '若果这个图片不存在
                                                        myQcmd.提示Status.Text = "正在下载图片，请稍侯!"
                                                        intCdlTime = 0 '这时进度条暂停
                                                        strSoundNet = strDicWeb & "/ysimage/C_image/" & FtpRes
                                                        subDownFile(strSoundNet, strFilCK) '下载文件，写入缓存目录
                                                    End If
                                                End While
                                                FtpStream.Close()
                                                FtpStreamReader.Close()
                                            Catch ex As Exception
                                                If FtpStream IsNot Nothing Then FtpStream.Close()
                                                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                                subSoundPlay("SZ咚的一声.wav")
                                                myQcmd.提示Status.Text = "错误031，网络联接故障!"
                                                intCdlTime = 0 '这时进度条暂停
                                                Exit Sub
                                            End Try
                                        Else
                                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                            subSoundPlay("SZ咚的一声.wav")
                                            myQcmd.提示Status.Text = "错误032，下载故障!"
                                            intCdlTime = 0 '这时进度条暂停
                                            Exit Sub
                                        End If
                                    Else
                                        myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                        subSoundPlay("SZ咚的一声.wav")
                                        myQcmd.提示Status.Text = "错误033，网络联接故障!"
                                        intCdlTime = 0 '这时进度条暂停
                                        Exit Sub
                                    End If
                                Else

                                End If
                            End If
                            ' The folder is listed even when the parent is not 场景; only the filter
                            ' in the loop decides which files are kept.
                            Dim dicl As New DirectoryInfo(strFind)
                            Filecll = dicl.GetFiles()
                        Else
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误034，目录被破坏，请重新启动!"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        ' A file is kept when its name starts with C plus the category letter and
                        ' does not end in txt. So CS017.jpg is shown under 山地, while the index
                        ' CS_image.txt, which shares the prefix, is not. Files are collected only
                        ' for children of 场景.
                        For Each Filecls In Filecll
                            strName = Filecls.FullName
                            shortJl = CShort(funRat(strName, Path.DirectorySeparatorChar))
                            strTitle = Mid(strName, shortJl + 1)
                            strFind = Right(strTitle, 3)
                            strText = Mid(strTitle, 1, 2)
                            If nodeParent.Text = "场景" Then
                                Select Case nodeChildren.Text
                                    Case "山地"
                                        stBdw = "CS"
                                    Case "湖海"
                                        stBdw = "CH"
                                    Case "原野"
                                        stBdw = "CY"
                                    Case "建筑"
                                        stBdw = "CJ"
                                    Case "太空"
                                        stBdw = "CD"
                                    Case "纹理"
                                        stBdw = "CW"
                                    Case Else
                                End Select
                                If strText = stBdw And Not (strFind = "txt") Then '判断是否是该类型的文件
                                    collPicture.Add(strName) '添加文件名到集合中
                                End If
                            End If
                        Next
                End Select
                ' For the thumbnail layout, the column count is the form width divided by SLTDX,
                ' and the row count is the height above the status strip divided by SLTDX, both
                ' rounded down. With an area 800 wide and 600 high and an SLTDX of 100, that gives
                ' 8 columns, 6 rows and 48 slots per page. subDrawPageSlt renders page 1 into
                ' imgSlt, which is then painted onto the form.
                Dim g As Graphics = ForPic.Itself.CreateGraphics()
                Dim sArrTop As Short
                Dim sArrRight As Short
                Dim bAllHang As Byte
                Dim bAllLie As Byte
                Dim bAllz As Short
                Dim sPicLength As Short
                sArrRight = CShort(ForPic.Itself.Width)
                sArrTop = CShort(ForPic.Itself.Height - ForPic.Itself.StatusStrip1.Height)
                bAllLie = CByte(Int(sArrRight / SLTDX))
                bAllHang = CByte(Int(sArrTop / SLTDX))
                bAllz = CByte(bAllLie * bAllHang)
                sPicLength = CShort(collPicture.Count)
                If sPicLength = 0 Then '如果没有找到符合条件的照片,则不查询
                    MsgBox("所选文件夹中没有图片!", MsgBoxStyle.Information, "友情提示")
                    Exit Sub
                End If
                Dim Side As Size = New Size(sArrRight, sArrTop) '实例一个变量
                intPageNo = 1 '当前页码1
                subDrawPageSlt(intPageNo, Side)
                ' Next and End are enabled when the pictures fill at least one page, so exactly 48
                ' pictures on a 48-slot page still enables them. Front stays disabled on page 1,
                ' and Home is always enabled.
                If sPicLength >= bAllz Then
                    ForPic.Itself.labelHome.Enabled = True
                    ForPic.Itself.labelNext.Enabled = True
                    ForPic.Itself.labelFront.Enabled = False
                    ForPic.Itself.labelEnd.Enabled = True
                Else
                    ForPic.Itself.labelHome.Enabled = True
                    ForPic.Itself.labelNext.Enabled = False
                    ForPic.Itself.labelFront.Enabled = False
                    ForPic.Itself.labelEnd.Enabled = False
                End If
                ' CreateGraphics draws straight onto the form, so the painted page lasts only
                ' until the form next repaints.
                g.Clear(Color.Black)
                g.DrawImage(imgSlt, 0, 0)
                myQcmd.提示Status.Text = "请到右边图片浏览窗口选择图片"
                intCdlTime = 0 '这时进度条暂停
            ' Foreground layers follow the same flow as backgrounds, with arrFronPz in place of
            ' arrBackPz and a wider set of picture categories.
            Case "编辑-歌词-音乐前景", "编辑-前景"
                If nodeCount > 0 And nodeParent Is Nothing Then
                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav")
                    myQcmd.提示Status.Text = "错误035，请选择子结点！"
                    intCdlTime = 0 '这时进度条暂停
                    Exit Sub
                End If
                collPicture.Clear() '清除该集合
                Select Case nodeChildren.Text
                    Case "清除图片" '清除图片
                        ' Clearing is allowed only in lyric-foreground mode, where every field of
                        ' the row's layer and its grid cells is reset. Plain foreground mode only
                        ' points the user to the delete-layer button. Both paths return.
                        If strDoType = "编辑-歌词-音乐前景" Then
                            arrFronPz(shortHang).name = Nothing
                            arrFronPz(shortHang).image = Nothing
                            arrFronPz(shortHang).inTime = Nothing
                            arrFronPz(shortHang).inWay = Nothing
                            arrFronPz(shortHang).location = Nothing
                            arrFronPz(shortHang).rotAngle = Nothing
                            arrFronPz(shortHang).size = Nothing
                            arrFronPz(shortHang).souRect = Nothing
                            arrFronPz(shortHang).transparency = Nothing
                            Dim clr0 As Color = Color.FromArgb(255, 42, 43, 63) '61 49 47
                            pic0 = funDrawJbImage(clr0, clr0, "从左到右", New Size(100, 20))
                            myQcmd.DataGridView1.Rows(shortHang).Cells("image").Value = pic0
                            myQcmd.DataGridView1.Rows(shortHang).Cells("inTime").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("inWay").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("speedIn").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("location").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("angle").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("size").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("souArea").Value = Nothing
                            myQcmd.DataGridView1.Rows(shortHang).Cells("transparency").Value = Nothing
                            subGridColumnEditCancel(shortHang, ",inTime,inWay,speedIn,location,souArea,size,angle,transparency,")
                            myQcmd.DataGridView1.Refresh()
                            myQcmd.PictureBoxBj1.Refresh()
                        Else
                            MsgBox("请使用删除图层按钮!", MsgBoxStyle.Information, "友情提示")
                        End If
                        Exit Sub
                    Case "用户图片" '插入用户图片
                        myQcmd.FolderBrowserDialog1.ShowDialog() '显示文件夹
                        strFind = myQcmd.FolderBrowserDialog1.SelectedPath
                        If Directory.Exists(strFind) = False Then Exit Sub
                        Dim Foldcls As DirectoryInfo '读取文件夹目录，设置过滤器
                        Foldcls = New DirectoryInfo(strFind)
                        Dim Filecls As FileInfo
                        Dim Filecll() As FileInfo
                        Filecll = Foldcls.GetFiles() '获取文件列表
                        Dim intBei As Integer
                        intBei = 0
                        For Each Filecls In Filecll '把这个类赋值到一个FILE类中
                            strName = UCase(Right(Filecls.FullName, 3))
                            If strName = "JPG" Or strName = "GIF" Or strName = "BMP" Or strName = "PNG" Or strName = "ICO" Then
                                collPicture.Add(Filecls.FullName)
                                intBei = intBei + 1
                            End If
                        Next
                        If intBei = 0 Then
                            MsgBox("没有找到图片!", MsgBoxStyle.Information, "友情提示")
                            Exit Sub
                        End If
                    ' Parent and child select a cache folder and a one-letter code, and the index
                    ' file is named after the folder letter plus that code. For example, parent 动物
                    ' and child 鸟类 give the folder D_image and the index DN_image.txt, which is
                    ' fetched from the same relative path under strDicWeb.
                    Case Else
                        Dim strTypeBd, strFindTf, strFilCK As String '类型标识,类型 ,网络文件
                        strTypeBd = Nothing
                        strFindTf = Nothing
                        strFilCK = Nothing
                        strSoundWz = Nothing
                        strFind = nodeChildren.Text
                        strText = nodeParent.Text
                        Select Case strText '行为中的规划，类型，//根据第一个结点得出第二个结点
                            Case "行为"
                                strTypeBd = strDicTemp & "\ysimage\X_image\"
                                Select Case strFind
                                    Case "规划"
                                        strFindTf = "G"
                                    Case "言语"
                                        strFindTf = "Y"
                                    Case "生产"
                                        strFindTf = "S"
                                    Case "战事"
                                        strFindTf = "Z"
                                    Case "矛盾"
                                        strFindTf = "M"
                                    Case "行旅"
                                        strFindTf = "X"
                                    Case "吃喝"
                                        strFindTf = "C"
                                    Case "玩乐"
                                        strFindTf = "L"
                                    Case "交流"
                                        strFindTf = "J"
                                    Case "婚恋"
                                        strFindTf = "H"
                                    Case "求助"
                                        strFindTf = "Q"
                                    Case "政法"
                                        strFindTf = "F"
                                    Case "医卫"
                                        strFindTf = "W"
                                    Case "读写"
                                        strFindTf = "D"
                                    Case "艺体"
                                        strFindTf = "T"
                                    Case Else
                                End Select '1只查找缓存中的图片，2自己找到一个本身拷贝的图片
                                strSoundWz = strDicWeb & "\ysimage\X_image\X" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\X_image\X" & strFindTf & "_image.txt"
                            Case "人像"
                                strTypeBd = strDicTemp & "\ysimage\R_image\"
                                Select Case strFind
                                    Case "少儿"
                                        strFindTf = "S"
                                    Case "老人"
                                        strFindTf = "L"
                                    Case "伟人"
                                        strFindTf = "W"
                                    Case "妇人"
                                        strFindTf = "F"
                                    Case "美女"
                                        strFindTf = "M"
                                    Case "帅哥"
                                        strFindTf = "G"
                                    Case "凡人"
                                        strFindTf = "Y"
                                    Case "官兵"
                                        strFindTf = "B"
                                    Case "坏人"
                                        strFindTf = "H"
                                    Case "器官"
                                        strFindTf = "Q"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\R_image\R" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\R_image\R" & strFindTf & "_image.txt"
                            Case "情感"
                                strTypeBd = strDicTemp & "\ysimage\Q_image\"
                                Select Case strFind
                                    Case "欢喜"
                                        strFindTf = "H"
                                    Case "惊怒"
                                        strFindTf = "J"
                                    Case "悲哀"
                                        strFindTf = "B"
                                    Case "思念"
                                        strFindTf = "S"
                                    Case "冷漠"
                                        strFindTf = "L"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\Q_image\Q" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\Q_image\Q" & strFindTf & "_image.txt"
                            Case "事件"
                                strTypeBd = strDicTemp & "\ysimage\S_image\"
                                Select Case strFind
                                    Case "正确"
                                        strFindTf = "Z"
                                    Case "不当"
                                        strFindTf = "B"
                                    Case "原理"
                                        strFindTf = "Y"
                                    Case "典故"
                                        strFindTf = "D"
                                    Case "情状"
                                        strFindTf = "Q"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\S_image\S" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\S_image\S" & strFindTf & "_image.txt"
                            Case "动物"
                                strTypeBd = strDicTemp & "\ysimage\D_image\"
                                Select Case strFind
                                    Case "鸟类"
                                        strFindTf = "N"
                                    Case "哺乳类"
                                        strFindTf = "Y"
                                    Case "昆虫"
                                        strFindTf = "K"
                                    Case "水族"
                                        strFindTf = "S"
                                    Case "爬行类"
                                        strFindTf = "P"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\D_image\D" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\D_image\D" & strFindTf & "_image.txt"
                            Case "植物"
                                strTypeBd = strDicTemp & "\ysimage\Z_image\"
                                Select Case strFind
                                    Case "花叶"
                                        strFindTf = "H"
                                    Case "花木"
                                        strFindTf = "M"
                                    Case "果疏"
                                        strFindTf = "G"
                                    Case "树草"
                                        strFindTf = "S"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\Z_image\Z" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\Z_image\Z" & strFindTf & "_image.txt"
                            Case "物品"
                                strTypeBd = strDicTemp & "\ysimage\W_image\"
                                Select Case strFind
                                    Case "生活用品"
                                        strFindTf = "S"
                                    Case "餐饮物品"
                                        strFindTf = "C"
                                    Case "服饰物品"
                                        strFindTf = "F"
                                    Case "家居物品"
                                        strFindTf = "J"
                                    Case "文体用品"
                                        strFindTf = "W"
                                    Case "五金工具"
                                        strFindTf = "G"
                                    Case "交通工具"
                                        strFindTf = "T"
                                    Case "自然物品"
                                        strFindTf = "Z"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\W_image\W" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\W_image\W" & strFindTf & "_image.txt"
                            Case "图案"
                                strTypeBd = strDicTemp & "\ysimage\T_image\"
                                Select Case strFind
                                    Case "边框"
                                        strFindTf = "B"
                                    Case "符号"
                                        strFindTf = "F"
                                    Case "花纹"
                                        strFindTf = "H"
                                    Case Else
                                End Select
                                strSoundWz = strDicWeb & "\ysimage\T_image\T" & strFindTf & "_image.txt"
                                strFilCK = strDicTemp & "\ysimage\T_image\T" & strFindTf & "_image.txt"
                            Case Else
                        End Select
                        ' The index is downloaded only when it is not cached; after that, every
                        ' listed picture missing from strTypeBd is fetched. With bolNet false, or
                        ' when the index download fails, the handler stops with error 038 or 037
                        ' before any picture is listed.
                        If Not (File.Exists(strFilCK)) Then '判断是否有MUL文件，如果没有，就联机下载
                            If bolNet Then
                                subDownFile(strSoundWz, strFilCK)
                                If File.Exists(strFilCK) Then '如果下载到了MUL文件，忽视文件列表文件
                                    Dim FtpStream As System.IO.Stream
                                    Dim FtpRequest As New System.Net.WebClient
                                    Dim FtpStreamReader As System.IO.StreamReader
                                    Dim FtpRes As String
                                    Try
                                        FtpStream = FtpRequest.OpenRead(strFilCK)
                                        FtpStreamReader = New StreamReader(FtpStream)
                                        While True
                                            FtpRes = FtpStreamReader.ReadLine
                                            If FtpRes = Nothing Or FtpRes = "" Then
                                                Exit While
                                            End If
                                            strFilCK = strTypeBd & FtpRes '获取整个文件名，设置CK文件
                                            If Not funInFolder(strTypeBd, strFilCK) Then Continue While
                                            If Not (File.Exists(strFilCK)) Then '若果这个图片不存在
                                                myQcmd.提示Status.Text = "正在下载图片，请稍侯!"
                                                intCdlTime = 0 '这时进度条暂停
                                                ' Right(strTypeBd, 8) takes the last eight
                                                ' characters of the cache folder, for example
                                                ' X_image\, so each picture is fetched from
                                                ' ysimage\X_image\ under strDicWeb, matching its
                                                ' local folder.
                                                strSoundWz = strDicWeb & "\ysimage\" & Right(strTypeBd, 8) & FtpRes
                                                subDownFile(strSoundWz, strFilCK) '下载文件，写入缓存目录
                                            End If
                                        End While
                                        FtpStream.Close()
                                        FtpStreamReader.Close()
                                    Catch ex As Exception
                                        If FtpStream IsNot Nothing Then FtpStream.Close()
                                        myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                        subSoundPlay("SZ咚的一声.wav")
                                        myQcmd.提示Status.Text = "错误036，网络联接故障!"
                                        intCdlTime = 0 '这时进度条暂停
                                        Exit Sub
                                    End Try
                                Else
                                    myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                    subSoundPlay("SZ咚的一声.wav")
                                    myQcmd.提示Status.Text = "错误037，下载故障!"
                                    intCdlTime = 0 '这时进度条暂停
                                    Exit Sub
                                End If
                            Else
                                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                subSoundPlay("SZ咚的一声.wav")
                                myQcmd.提示Status.Text = "错误038，网络联接故障!"
                                intCdlTime = 0 '这时进度条暂停
                                Exit Sub
                            End If
                        Else
                        End If
                        ' A missing cache folder for the category ends the handler with error 039.
                        Dim Foldcls As DirectoryInfo '读取文件夹目录，设置过滤器
                        Dim Filecls As FileInfo
                        Dim Filecll() As FileInfo '获取文件列表
                        Filecll = Nothing
                        If Directory.Exists(strTypeBd) Then
                            Dim dicl As New DirectoryInfo(strTypeBd)
                            Filecll = dicl.GetFiles()
                        Else
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误039，目录被破坏，请重新启动!"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                        strSoundWz = Nothing
                        strFindTf = Nothing
                        ' The two-letter prefix is the folder letter followed by the child's
                        ' letter, and it is recomputed for each file from the node texts. Parent
                        ' 人像 and child 老人 give RL, so RL12.png is collected.
                        For Each Filecls In Filecll '把这个类赋值到一个FILE类中
                            strName = Filecls.FullName
                            shortJl = CShort(funRat(strName, Path.DirectorySeparatorChar))
                            strTitle = Mid(strName, shortJl + 1)
                            strText = Mid(strTitle, 1, 2)
                            strSoundWz = nodeChildren.Text
                            strFind = nodeParent.Text
                            '若是图片文件，或者和这个类型相同包含
                            Select Case strFind
                                Case "行为"
                                    Select Case strSoundWz
                                        Case "规划"
                                            strFindTf = "XG"
                                        Case "言语"
                                            strFindTf = "XY"
                                        Case "生产"
                                            strFindTf = "XS"
                                        Case "战事"
                                            strFindTf = "XZ"
                                        Case "矛盾"
                                            strFindTf = "XM"
                                        Case "行旅"
                                            strFindTf = "XX"
                                        Case "吃喝"
                                            strFindTf = "XC"
                                        Case "玩乐"
                                            strFindTf = "XL"
                                        Case "交流"
                                            strFindTf = "XJ"
                                        Case "婚恋"
                                            strFindTf = "XH"
                                        Case "求助"
                                            strFindTf = "XQ"
                                        Case "政法"
                                            strFindTf = "XF"
                                        Case "医卫"
                                            strFindTf = "XW"
                                        Case "读写"
                                            strFindTf = "XD"
                                        Case "艺体"
                                            strFindTf = "XT"
                                        Case Else
                                    End Select
                                Case "人像"
                                    Select Case strSoundWz
                                        Case "少儿"
                                            strFindTf = "RS"
                                        Case "老人"
                                            strFindTf = "RL"
                                        Case "伟人"
                                            strFindTf = "RW"
                                        Case "妇人"
                                            strFindTf = "RF"
                                        Case "美女"
                                            strFindTf = "RM"
                                        Case "帅哥"
                                            strFindTf = "RG"
                                        Case "凡人"
                                            strFindTf = "RY"
                                        Case "官兵"
                                            strFindTf = "RB"
                                        Case "坏人"
                                            strFindTf = "RH"
                                        Case "器官"
                                            strFindTf = "RQ"
                                        Case Else
                                    End Select
                                Case "情感"
                                    Select Case strSoundWz
                                        Case "欢喜"
                                            strFindTf = "QH"
                                        Case "惊怒"
                                            strFindTf = "QJ"
                                        Case "悲哀"
                                            strFindTf = "QB"
                                        Case "思念"
                                            strFindTf = "QS"
                                        Case "冷漠"
                                            strFindTf = "QL"
                                        Case Else
                                    End Select
                                Case "事件"
                                    Select Case strSoundWz
                                        Case "正确"
                                            strFindTf = "SZ"
                                        Case "不当"
                                            strFindTf = "SB"
                                        Case "原理"
                                            strFindTf = "SY"
                                        Case "典故"
                                            strFindTf = "SD"
                                        Case "情状"
                                            strFindTf = "SQ"
                                        Case Else
                                    End Select
                                Case "动物"
                                    Select Case strSoundWz
                                        Case "鸟类"
                                            strFindTf = "DN"
                                        Case "哺乳类"
                                            strFindTf = "DY"
                                        Case "昆虫"
                                            strFindTf = "DK"
                                        Case "水族"
                                            strFindTf = "DS"
                                        Case "爬行类"
                                            strFindTf = "DP"
                                        Case Else
                                    End Select
                                Case "植物"
                                    Select Case strSoundWz
                                        Case "花叶"
                                            strFindTf = "ZH"
                                        Case "花木"
                                            strFindTf = "ZM"
                                        Case "果疏"
                                            strFindTf = "ZG"
                                        Case "树草"
                                            strFindTf = "ZS"
                                        Case Else
                                    End Select
                                Case "物品"
                                    Select Case strSoundWz
                                        Case "生活用品"
                                            strFindTf = "WS"
                                        Case "餐饮物品"
                                            strFindTf = "WC"
                                        Case "服饰物品"
                                            strFindTf = "WF"
                                        Case "家居物品"
                                            strFindTf = "WJ"
                                        Case "行旅物品"
                                            strFindTf = "WX"
                                        Case "文体用品"
                                            strFindTf = "WW"
                                        Case "五金工具"
                                            strFindTf = "WG"
                                        Case "交通工具"
                                            strFindTf = "WT"
                                        Case "自然物品"
                                            strFindTf = "WZ"
                                        Case Else
                                    End Select
                                Case "图案"
                                    Select Case strSoundWz
                                        Case "边框"
                                            strFindTf = "TB"
                                        Case "符号"
                                            strFindTf = "TF"
                                        Case "花纹"
                                            strFindTf = "TH"
                                        Case Else
                                    End Select
                                Case Else
                            End Select
                            ' Excluding names that end in txt keeps the category's own index, such
                            ' as XG_image.txt, out of the picture list even though it starts with
                            ' XG.
                            strFind0 = Right(strTitle, 3)
                            If strText = strFindTf And Not (strFind0 = "txt") Then '判断是否是该类型的文件
                                collPicture.Add(strName) '添加文件名到集合中
                            End If
                        Next
                End Select
                '--------------------------------------------------------------------
                myQcmd.ToolStripProgressBar1.Value = 50
                ' The foreground thumbnail page is laid out and paged exactly like the background
                ' one, with the progress bar at 50 before and 80 after.
                Dim g As Graphics = ForPic.Itself.CreateGraphics()
                Dim sArrTop As Short
                Dim sArrRight As Short
                Dim bAllHang As Byte
                Dim bAllLie As Byte
                Dim bAllz As Short
                Dim sPicLength As Short
                sArrRight = CShort(ForPic.Itself.Width)
                sArrTop = CShort(ForPic.Itself.Height - ForPic.Itself.StatusStrip1.Height)
                bAllLie = CByte(Int(sArrRight / SLTDX))
                bAllHang = CByte(Int(sArrTop / SLTDX))
                bAllz = CByte(bAllLie * bAllHang)
                sPicLength = CShort(collPicture.Count)
                If sPicLength = 0 Then '如果没有找到符合条件的照片,则不查询
                    MsgBox("所选文件夹中没有图片!", MsgBoxStyle.Information, "友情提示")
                    Exit Sub
                End If
                Dim Side As Size = New Size(sArrRight, sArrTop) '实例一个变量
                intPageNo = 1 '当前页码1
                subDrawPageSlt(intPageNo, Side)
                If sPicLength >= bAllz Then
                    ForPic.Itself.labelHome.Enabled = True
                    ForPic.Itself.labelNext.Enabled = True
                    ForPic.Itself.labelFront.Enabled = False
                    ForPic.Itself.labelEnd.Enabled = True
                Else
                    ForPic.Itself.labelHome.Enabled = True
                    ForPic.Itself.labelNext.Enabled = False
                    ForPic.Itself.labelFront.Enabled = False
                    ForPic.Itself.labelEnd.Enabled = False
                End If
                g.Clear(Color.Black)
                g.DrawImage(imgSlt, 0, 0)
                myQcmd.提示Status.Text = "请到右边图片浏览窗口选择图片"
                intCdlTime = 0 '这时进度条暂停
                myQcmd.ToolStripProgressBar1.Value = 80
            ' This mode only shows a notice and changes nothing.
            Case "学习-电子书简"
                MsgBox("对不起，此项功能还在建设中！", MsgBoxStyle.Information, "友情提示")
            ' Wallpaper files are accepted when their last three characters, uppercased, occur in
            ' JPG-BMP.
            Case "学习-调整壁纸布局"
                myQcmd.ListBoxLb.DataSource = Nothing
                myQcmd.ListBoxLb.Items.Clear() '清除列表
                Dim strBz As String '文件后缀
                strBz = "JPG-BMP" '主要找这里面的
                Dim strDir As String, strWele As String
                Select Case nodeChildren.Text
                    Case "预设墙纸"
                        ' Preset wallpapers come from a fixed Windows folder. When the folder is
                        ' absent, a warning is shown instead of an empty list.
                        strDir = "C:\WINDOWS\Web\Wallpaper"
                        Dim Filecll() As FileInfo '列表文件
                        Filecll = Nothing
                        If Directory.Exists(strDir) Then
                            Dim Foldcls = New DirectoryInfo(strDir)
                            Filecll = Foldcls.GetFiles() '获取文件列表到FILE类中
                        Else
                            MsgBox("找不到预设墙纸!", MsgBoxStyle.Exclamation, "友情提示")
                            Exit Sub
                        End If
                        Dim FileCls As FileInfo '文件类
                        For Each FileCls In Filecll '把这个类赋值到一个FILE类中
                            strName = FileCls.FullName
                            strWele = Right(strName, 3) '取出后面三个文字
                            If InStr(strBz, UCase(strWele)) > 0 Then '找到类型是这个的文件
                                ' InStrRev finds the last backslash, which splits the name from
                                ' the folder. For C:\WINDOWS\Web\Wallpaper\a.bmp it returns 25, so
                                ' the entry is a.bmp, then 20 spaces, a dash and
                                ' C:\WINDOWS\Web\Wallpaper\.
                                shortJl = CShort(InStrRev(strName, "\"))
                                strTitle = Mid(strName, shortJl + 1) & Space(20) & "-" & Mid(strName, 1, shortJl)
                                myQcmd.ListBoxLb.Items.Add(strTitle)
                            End If
                        Next
                    Case "远程墙纸"
                        ' The remote list is cached under strDicTemp\data and downloaded only when
                        ' it is missing and bolNet is set. With no network and no cache the result
                        ' is error 040; a failed download gives error 041.
                        strName = strDicTemp & "\data\墙纸图片.txt"
                        If Not (File.Exists(strName)) Then
                            strSoundNet = strDicWeb & "\data\墙纸图片.txt"
                            If bolNet Then
                                myQcmd.提示Status.Text = "正在下载数据，请稍侯!"
                                intCdlTime = 0 '这时进度条暂停
                                subDownFile(strSoundNet, strName)
                            Else
                                myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                                subSoundPlay("SZ咚的一声.wav")
                                myQcmd.提示Status.Text = "错误040，网络故障!"
                                intCdlTime = 0 '这时进度条暂停
                                Exit Sub
                            End If
                        End If
                        If File.Exists(strName) Then
                            Dim arrSd() As String
                            arrSd = CType(funReadFileToArray(strName, arrSd), String())
                            If arrSd IsNot Nothing Then
                                myQcmd.ListBoxLb.DataSource = Nothing
                                myQcmd.ListBoxLb.Items.Clear() '清除列表
                                ' The list is bound as a data source instead of being added item
                                ' by item. Setting SelectedIndex to -1 leaves nothing selected
                                ' after binding, which otherwise selects the first item.
                                myQcmd.ListBoxLb.DataSource = arrSd
                            End If
                            myQcmd.ListBoxLb.SelectedIndex = -1
                        Else
                            myQcmd.LabTpts.Image = Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                            subSoundPlay("SZ咚的一声.wav")
                            myQcmd.提示Status.Text = "错误041，找不到文件!"
                            intCdlTime = 0 '这时进度条暂停
                            Exit Sub
                        End If
                    Case "用户墙纸"
                        myQcmd.ListBoxLb.DataSource = Nothing
                        myQcmd.ListBoxLb.Items.Clear() '清除列表
                        With myQcmd.FolderBrowserDialog1
                            .ShowDialog() '显示文件夹
                            strDir = .SelectedPath
                        End With
                        ' A cancelled dialog with no path makes New DirectoryInfo throw for the
                        ' empty string, and the catch reports that no folder was chosen. Unlike
                        ' the other file lists, this path is not first checked with
                        ' Directory.Exists.
                        Try
                            Dim Foldcls As DirectoryInfo
                            Foldcls = New DirectoryInfo(strDir)
                            Dim Filecls As FileInfo
                            Dim Filecll() As FileInfo
                            Filecll = Foldcls.GetFiles() '获取文件列表到FILE类中
                            For Each Filecls In Filecll '把这个类赋值到一个FILE类中
                                strWele = UCase(Right(Filecls.FullName, 3)) '取出后面3个文字
                                If InStr(strBz, UCase(strWele)) > 0 Then '找到类型是这个的文件
                                    shortJl = CShort(funRat(Filecls.FullName, "\"))
                                    myQcmd.ListBoxLb.Items.Add(Mid(Filecls.FullName, shortJl + 1) & Space(20) & "-" & Mid(Filecls.FullName, 1, shortJl))
                                End If
                            Next
                        Catch ex As Exception
                            MsgBox("没有选择文件夹!", MsgBoxStyle.Exclamation, "友情提示")
                        End Try
                    Case Else

                End Select
            ' Modes not listed in the Select Case do nothing.
            Case Else
        End Select
    End Sub
    '判断文件路径是否位于指定目录之内
    Private Function funInFolder(ByVal strBase As String, ByVal strPath As String) As Boolean
        Try
            Dim strRoot As String = Path.GetFullPath(strBase)
            ' The separator is appended so that a sibling folder sharing the prefix does not count
            ' as inside. Without it, C:\t\X_image would also match C:\t\X_image2\a.jpg.
            If Not strRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then strRoot &= Path.DirectorySeparatorChar
            Return Path.GetFullPath(strPath).StartsWith(strRoot, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
