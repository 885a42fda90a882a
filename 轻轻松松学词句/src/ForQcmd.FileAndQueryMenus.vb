' Menu click handlers for the query form. The word-book items set strDictBook to a short book
' code, mark the clicked item with subSetBookMark and pass a display name to subSetEngBook. The
' copy and export items send the selected entry, the example sentence or the drawBack bitmap out
' of the form. The query-mode items call subSetCxfsStatus with their menu item, build an array of
' strings of full-width-comma separated items, show it through subShowTreeview and often keep a
' clone in arrTreeSave. Several handlers branch on whether 汉语词句Menu currently shows an image
' (Chinese mode) or not (English mode), and most finish by setting 搜索Text.Enabled, a status hint
' and intCdlTime = 0.
Imports System.IO

Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

    Private Sub 九年级下Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 九年级下Menu.Click
        ' The order is fixed across the book handlers: the book code is assigned first, then the
        ' clicked item is marked, then subSetEngBook receives the book's display name, so the new
        ' code is already in place when that call runs.
        strDictBook = "czyy6" : subSetBookMark(myQcmd.九年级下Menu) : subSetEngBook("初中三年级下英语")
    End Sub
    Private Sub 高一上Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高一上Menu.Click
        strDictBook = "gzyy1" : subSetBookMark(myQcmd.高一上Menu) : subSetEngBook("高中一年级上英语")
    End Sub
    Private Sub 高一下Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高一下Menu.Click
        strDictBook = "gzyy2" : subSetBookMark(myQcmd.高一下Menu) : subSetEngBook("高中一年级下英语")
    End Sub
    Private Sub 高二上Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高二上Menu.Click
        strDictBook = "gzyy3" : subSetBookMark(myQcmd.高二上Menu) : subSetEngBook("高中二年级上英语")
    End Sub
    Private Sub 高二下Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高二下Menu.Click
        strDictBook = "gzyy4" : subSetBookMark(myQcmd.高二下Menu) : subSetEngBook("高中二年级下英语")
    End Sub
    Private Sub 高三上Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高三上Menu.Click
        strDictBook = "gzyy5" : subSetBookMark(myQcmd.高三上Menu) : subSetEngBook("高中三年级上英语")
    End Sub
    Private Sub 高三下Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高三下Menu.Click
        strDictBook = "gzyy6" : subSetBookMark(myQcmd.高三下Menu) : subSetEngBook("高中三年级下英语")
    End Sub
    Private Sub 高考词汇Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高考词汇Menu.Click
        strDictBook = "gkyy1" : subSetBookMark(myQcmd.高考词汇Menu) : subSetEngBook("高考英语")
    End Sub
    Private Sub 四级词汇Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 四级词汇Menu.Click

    End Sub


    Private Sub 考研词汇Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 考研词汇Menu.Click
        strDictBook = "kyyy1" : subSetBookMark(myQcmd.考研词汇Menu) : subSetEngBook("考研英语词汇")
    End Sub
    Private Sub 考研词组Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 考研词组Menu.Click
        strDictBook = "kyyy2" : subSetBookMark(myQcmd.考研词组Menu) : subSetEngBook("考研英语词组")
    End Sub

    Private Sub GRE词汇Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GRE词汇Menu.Click
        strDictBook = "greyy" : subSetBookMark(myQcmd.GRE词汇Menu) : subSetEngBook("GRE英语词汇")
    End Sub
    Private Sub 综合词汇Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 综合词汇Menu.Click
        strDictBook = "yyck0" : subSetBookMark(myQcmd.综合词汇Menu) : subSetEngBook("综合词汇")
    End Sub

    Private Sub 英语句子Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 英语句子Menu.Click

    End Sub


    Private Sub 复制词目Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制词目Menu.Click
        ' With nothing selected, SelectedIndex is -1 and the handler exits before touching the
        ' clipboard or the status bar.
        If ListBoxLb.SelectedIndex < 0 Then Exit Sub
        Dim strSimp As String : strSimp = ListBoxLb.Items(ListBoxLb.SelectedIndex)
        ' This parses as (strSimp = Nothing) = False. VB compares a string with Nothing as if it
        ' were "", so an empty entry is not copied.
        If strSimp = Nothing = False Then
            Clipboard.SetText(strSimp) : 提示Status.Text = "提示：当前词目内容已复制到系统剪贴板中。"
        End If
    End Sub
    Private Sub 复制例句Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制例句Menu.Click
        Dim Strql As String : Strql = TextBox1.Text
        ' Text counts as an example sentence only if its first two characters are 造句. On shorter
        ' or empty text, Mid returns what exists, so the Else branch reports that no example is
        ' available.
        If Mid(Strql, 1, 2) = "造句" Then
            Clipboard.SetDataObject(Strql) : 提示Status.Text = "提示：当前词目的例句已复制到系统剪贴板中。"
        Else
            提示Status.Text = "提示：当前词目还没有提供例句。"
        End If
    End Sub
    Private Sub 导出图片Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出图片Menu.Click
        SaveFileDialog1.DefaultExt = "jpg"                    '设置默认文件类型显示
        SaveFileDialog1.FileName = "*.jpg"                   '保存对话框中默认文件名
        SaveFileDialog1.Filter = "jpg文件|*.jpg|bmp文件|*.bmp|gif文件|*.gif"  '文件过滤器
        SaveFileDialog1.FilterIndex = 1                       '使用第一个过滤器，jpg文件
        SaveFileDialog1.Title = "当前场景另存为.jpg文件"           '对话框的标题名称
        SaveFileDialog1.InitialDirectory = "D:\"              '设置初始路径
        SaveFileDialog1.RestoreDirectory = True               '对话框关闭前回复目录
        ' The file is written only when the dialog returns OK and the chosen name is not empty.
        ' The image saved is drawBack.myBitmap, not a fresh capture of the form.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            If SaveFileDialog1.FileName <> "" Then
                drawBack.myBitmap.Save(SaveFileDialog1.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        End If
        提示Status.Text = "提示：当前界面已被保存为图片。"

    End Sub

    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Close()
    End Sub

    Private Sub 音码Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 音码Menu.Click
        Dim arrTreea(25) As String
        ' The array literal replaces the 26-slot array allocated above, giving one node per letter
        ' from A to Z, each ending in a full-width comma.
        subSetCxfsStatus(myQcmd.音码Menu) : arrTreea = {"A，", "B，", "C，", "D，", "E，", "F，", "G，", "H，", "I，", "J，", "K，", "L，", "M，", "N，", "O，", "P，", "Q，", "R，", "S，", "T，", "U，", "V，", "W，", "X，", "Y，", "Z，"}
        ' The extra parentheses make the argument an expression, so a ByRef parameter in
        ' subShowTreeview cannot reassign the local variable. The search box is enabled so a code
        ' can also be typed directly.
        arrTreeSave = arrTreea.Clone : subShowTreeview((arrTreea)) : arrTreea = Nothing
        搜索Text.Enabled = True : 提示Status.Text = "您可以从音码列表中选择或直接在文本框中输入音码" : intCdlTime = 0
    End Sub
    Private Sub 词目Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词目Menu.Click
        Dim strTwo, strTree() As String
        subSetCxfsStatus(myQcmd.词目Menu) : strTree = Nothing
        ' Only in Chinese mode are the 11 position-based entries built. Otherwise the user is told
        ' to pick a submenu, and the handler returns before the tree, progress bar or search box
        ' change.
        If 汉语词句Menu.Image Is Nothing = False Then
            ReDim strTree(10)
            ' Eleven labels separated by +, with + at both ends, one for each of the slots 0 to 10
            ' filled by funGetString with index nR + 1.
            strTwo = "+第一个字，+第二个字，+第三个字，+第四个字，+最后一字，+包含某字，+第一二字，+第一三字，+第一四字，+第二三字，+第三四字，+"
            For nR As Integer = 0 To 10
                strTree(nR) = funGetString(strTwo, "+", nR + 1)
            Next
        Else
            提示Status.Text = "再选择右边的子菜单!" : intCdlTime = 0 : Return
        End If
        ' The search box is disabled because the user must first pick an entry type from the tree.
        ' The progress bar is set to 80 after the tree is shown.
        arrTreeSave = strTree.Clone : subShowTreeview((strTree)) : strTree = Nothing : myQcmd.ToolStripProgressBar1.Value = 80
        搜索Text.Enabled = False : 提示Status.Text = "先在列表中选择词目类型" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 前缀Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 前缀Menu.Click
        ' intR2, intR3, intR4 and nR are all Short here, so a collection of more than 32767 items
        ' would overflow the counters.
        Dim myCol As Collection, myTree() As String, intR2, intR3, intR4, nR As Short, nC As Short, intR1 As Integer
        Dim myString, myStrQz, myStrHz, myAlph As String
        ' First pass: for each letter a to z in order, the inner loop stops at the first entry of
        ' colYyqz starting with it. Each letter is therefore added once, and only if it begins at
        ' least one entry. Uppercase first letters never match.
        subSetCxfsStatus(myQcmd.前缀Menu) : intR4 = colYyqz.Count : myAlph = "abcdefghijklmnopqrstuvwxyz" : myCol = New Collection
        For nC = 1 To 26
            For nR = 1 To intR4
                If Mid(myAlph, nC, 1) = Mid(colYyqz.Item(nR), 1, 1) Then
                    myCol.Add(Mid(myAlph, nC, 1))
                    Exit For
                End If
            Next
        Next
        ' If no entry starts with a lowercase letter, intR3 is 0 and ReDim myTree(-1) gives an
        ' empty array, so an empty tree is shown.
        intR3 = myCol.Count : ReDim myTree(intR3 - 1)
        For nR = 1 To intR3
            myString = myCol.Item(nR) : myStrHz = "，"
            For intR1 = 1 To intR4
                myStrQz = colYyqz.Item(intR1)
                If myString = Mid(myStrQz, 1, 1) Then
                    ' Each matching entry is cut just after its first space, keeping that space.
                    ' For example "ab xyz" becomes "ab ", and myStrHz grows from "，" to "，ab ，".
                    ' An entry without a space makes InStr return 0, and Mid(s, 1, 0) yields "",
                    ' so only a comma is added.
                    intR2 = InStr(myStrQz, " ") : myStrQz = Mid(myStrQz, 1, intR2) : myStrHz += myStrQz & "，"
                End If
            Next
            ' The node text is the letter followed by its items, for example "a，ab ，ad ，".
            myTree(nR - 1) = myString & myStrHz
        Next
        ' Unlike the fixed-list modes, arrTreeSave is left unchanged here. The result list is
        ' emptied, with DataSource cleared before Items.Clear.
        subShowTreeview((myTree)) : myTree = Nothing : ListBoxLb.DataSource = Nothing : ListBoxLb.Items.Clear()
        搜索Text.Enabled = True : 提示Status.Text = "展开树视图节点选择前缀或在文本框中输入关键词(可用_表未知字母)。" : intCdlTime = 0
    End Sub
    Private Sub 后缀Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 后缀Menu.Click
        Dim myTree(), myString, myStrHz, myAlph, myStrSf As String
        Dim myCol As Collection, intR1 As Integer, intR2, intR3, nR As Short, nC As Short, intR4 As Short
        ' Same two-pass grouping as the prefix handler, applied to colYyhz. Letters with at least
        ' one entry become nodes, and each node lists the entries cut at their first space.
        subSetCxfsStatus(myQcmd.后缀Menu) : intR4 = colYyhz.Count : myAlph = "abcdefghijklmnopqrstuvwxyz" : myCol = New Collection
        For nC = 1 To 26
            For nR = 1 To intR4
                ' In a single-line If, both the Add and the Exit For belong to the condition, so
                ' the scan stops only after a match.
                If Mid(myAlph, nC, 1) = Mid(colYyhz.Item(nR), 1, 1) Then myCol.Add(Mid(myAlph, nC, 1)) : Exit For
            Next
        Next nC
        intR3 = myCol.Count : ReDim myTree(intR3 - 1)
        For nR = 1 To intR3
            myString = myCol.Item(nR) : myStrHz = "，"
            For intR1 = 1 To intR4
                myStrSf = colYyhz.Item(intR1)
                If myString = Mid(myStrSf, 1, 1) Then
                    intR2 = InStr(myStrSf, " ") : myStrSf = Mid(myStrSf, 1, intR2) : myStrHz += myStrSf & "，"
                End If
            Next
            myTree(nR - 1) = myString & myStrHz
        Next
        subShowTreeview((myTree)) : myTree = Nothing : ListBoxLb.DataSource = Nothing : ListBoxLb.Items.Clear()
        搜索Text.Enabled = True : 提示Status.Text = "展开树视图节点选择后缀或在搜索文本框中输入后缀查询。" : intCdlTime = 0
    End Sub
    Private Sub 词根Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词根Menu.Click
        Dim myTree(), myString, myStrHz, myAlph, strHz As String
        Dim myCol As Collection, intR1 As Integer, nR, nC, intR2, intR3, intR4 As Short
        ' The roles of the variables differ from the prefix handler: intR3 holds the size of
        ' colYycg and intR2 the number of letters found.
        subSetCxfsStatus(myQcmd.词根Menu) : intR3 = colYycg.Count : myAlph = "abcdefghijklmnopqrstuvwxyz" : myCol = New Collection
        For nC = 1 To 26
            For nR = 1 To intR3
                If Mid(myAlph, nC, 1) = Mid(colYycg.Item(nR), 1, 1) Then
                    myCol.Add(Mid(myAlph, nC, 1)) : Exit For
                End If
            Next
        Next
        intR2 = myCol.Count : ReDim myTree(intR2 - 1)
        For nR = 1 To intR2
            myString = myCol.Item(nR) : myStrHz = "，"
            For intR1 = 1 To intR3
                strHz = colYycg.Item(intR1)
                ' The first character is taken from the collection item itself; it is the same
                ' item as strHz at this point, before strHz is cut.
                If myString = Mid(colYycg.Item(intR1), 1, 1) Then
                    intR4 = InStr(strHz, " ") : strHz = Mid(strHz, 1, intR4) : myStrHz += strHz & "，"
                End If
            Next
            myTree(nR - 1) = myString & myStrHz
        Next
        subShowTreeview((myTree)) : myTree = Nothing : ListBoxLb.DataSource = Nothing : ListBoxLb.Items.Clear()
        搜索Text.Enabled = True : 提示Status.Text = "展开树视图节点选择英语词根或在搜索文本框中输入词根查询。" : intCdlTime = 0
    End Sub
    Private Sub 词义Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词义Menu.Click
        subSetCxfsStatus(myQcmd.词义Menu)
        ' Chinese mode loads its category index from data\cycx.txt under strDicTemp. A missing
        ' file is downloaded from strDicWeb when bolNet is True. Without a network it shows the
        ' pointer image, plays a sound, reports error 018 and returns.
        If 汉语词句Menu.Image Is Nothing = False Then  ''给出汉语分类索引
            Dim Strql, filename2 As String : Strql = strDicTemp & "\data\cycx.txt"
            If System.IO.File.Exists(Strql) = False Then
                filename2 = strDicWeb & "\data\cycx.txt"
                If bolNet = True Then
                    myQcmd.提示Status.Text = "正在下载数据，请稍侯!" : intCdlTime = 0 : subDownFile(filename2, Strql)
                Else
                    LabTpts.Image = System.Drawing.Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                    subSoundPlay("SZ咚的一声.wav") : myQcmd.提示Status.Text = "错误018，网络故障!" : intCdlTime = 0 : Return
                End If
            End If
            ' A second check catches a download that left no file and reports error 019 instead of
            ' reading a missing path.
            If System.IO.File.Exists(Strql) = False Then
                LabTpts.Image = System.Drawing.Image.FromFile(strDicAppl & "/image/Icon/常用图片/RQ动态手指.gif")
                subSoundPlay("SZ咚的一声.wav") : myQcmd.提示Status.Text = "错误019，文件不存在!" : intCdlTime = 0 : Return
            End If
            Dim TheArr() As String : TheArr = Nothing
            ' The array returned by funReadFileToArray is cloned into arrTreeSave before it is
            ' shown, as the hand-built lists are.
            TheArr = funReadFileToArray(Strql, TheArr) : arrTreeSave = TheArr.Clone
            subShowTreeview((TheArr)) : TheArr = Nothing
            提示Status.Text = "展开树视图选择子项或在文本框中输入词义的关键词搜索" : intCdlTime = 0
        Else
            ' English mode has no category index, so the tree and result list are cleared and only
            ' a typed keyword search is offered.
            TreeView1.Nodes.Clear() : ListBoxLb.DataSource = Nothing : ListBoxLb.Items.Clear()
            提示Status.Text = "在文本框中输入词义的中文关键词搜索" : intCdlTime = 0
        End If
        搜索Text.Enabled = True
    End Sub
    Private Sub 字数Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 字数Menu.Click
        subSetCxfsStatus(myQcmd.字数Menu) : Dim myTree(), strTwo, strInc As String : myTree = Nothing
        If 汉语词句Menu.Image Is Nothing = False Then
            ' Chinese mode offers 11 character counts (三 to 十三), so ReDim uses bound 10. English
            ' mode below offers 13 letter counts (2 to 14), so it uses bound 12.
            ReDim myTree(10) : strInc = "+三个字，+四个字，+五个字，+六个字，+七个字，+八个字，+九个字，+十个字，+十一个字，+十二个字，+十三个字，+"
            For nR As Integer = 0 To 10 : myTree(nR) = funGetString(strInc, "+", nR + 1) : Next
        Else
            ReDim myTree(12) : strTwo = "+2个字母，+3个字母，+4个字母，+5个字母，+6个字母，+7个字母，+8个字母，+9个字母，+10个字母，+11个字母，+12个字母，+13个字母，+14个字母，+"
            For nR As Integer = 0 To 12 : myTree(nR) = funGetString(strTwo, "+", nR + 1) : Next
        End If
        arrTreeSave = myTree.Clone : subShowTreeview((myTree)) : myTree = Nothing : 搜索Text.Enabled = False
        提示Status.Text = "在列表中选择即可" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 句子Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 句子Menu.Click
        subSetCxfsStatus(myQcmd.句子Menu) : Dim myTree() As String : myTree = Nothing
        If 汉语词句Menu.Image Is Nothing = False Then
            ' Thirteen sentence lengths from 六 to 十八 fill slots 0 to 12. In English mode the
            ' handler leaves right after subSetCxfsStatus, with tree and search box unchanged.
            ReDim myTree(12) : Dim strSrx As String : strSrx = "+六字句，+七字句，+八字句，+九字句，+十字句，+十一字句，+十二字句，+十三字句，+十四字句，+十五字句，+十六字句，+十七字句，+十八字句，+"
            For nR As Integer = 0 To 12 : myTree(nR) = funGetString(strSrx, "+", nR + 1) : Next
        Else
            Exit Sub
        End If
        arrTreeSave = myTree.Clone : subShowTreeview((myTree)) : myTree = Nothing : 搜索Text.Enabled = False
        提示Status.Text = "在列表中选择即可" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 叠字Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 叠字Menu.Click
        Dim myTree() As String : subSetCxfsStatus(myQcmd.叠字Menu)
        ' Seven fixed repetition patterns, the same in both modes.
        myTree = {"AABC，", "ABAC，", "ABCA，", "ABBC，", "ABCB，", "ABCC，", "AABB，"}
        arrTreeSave = myTree.Clone : subShowTreeview((myTree)) : myTree = Nothing : 搜索Text.Enabled = False
        提示Status.Text = "在列表中选择即可" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 分类Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 分类Menu.Click
        ' Five groups, each a top label (写人, 写景, 写物, 写事, 其它) followed by its sub-items.
        Dim myTree() As String : subSetCxfsStatus(myQcmd.分类Menu) : ReDim myTree(4)
        myTree(0) = "写人，相貌，言谈，性格，品德，才能，处事，感知，心理，"
        myTree(1) = "写景，天文，气象，季节，昼夜，人文，山水，"
        myTree(2) = "写物，植物，动物，建筑，物性，生活，"
        myTree(3) = "写事，经历，情况，事理，状态，发生，发展，变化，"
        myTree(4) = "其它，写作，名称，关系，"
        arrTreeSave = myTree.Clone : subShowTreeview((myTree)) : myTree = Nothing : 搜索Text.Enabled = False
        提示Status.Text = "在列表中选择即可" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 词类Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词类Menu.Click
        Dim myTree() As String : subSetCxfsStatus(myQcmd.词类Menu)
        myTree = {"成语，", "名句，", "俗语，", "歇后语，", "词语，", "名称，"}
        arrTreeSave = myTree.Clone : subShowTreeview((myTree)) : myTree = Nothing : 搜索Text.Enabled = False
        提示Status.Text = "在列表中选择即可" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 词性Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 词性Menu.Click
        Dim myTree() As String : subSetCxfsStatus(myQcmd.词性Menu) : myTree = Nothing
        ' Chinese mode gives five groups with sub-items. English mode gives five single labels
        ' without children.
        If 汉语词句Menu.Image Is Nothing = False Then
            ReDim myTree(4)
            myTree(0) = "名词，事物，人物，器官，动物，物品，植物，事件，行为，"
            myTree(1) = "动词，语言，动作，情感，思想，社会，自然，"
            myTree(2) = "形容词，外貌，品格，能力，情感，性格，生活，状态，性质，"
            myTree(3) = "数词，规模，尺寸，数量，"
            myTree(4) = "法则，成败，交往，生活，社会，自然，"
        Else
            ReDim myTree(4)
            myTree(0) = "名词，"
            myTree(1) = "动词，"
            myTree(2) = "形容词，"
            myTree(3) = "数词，"
            myTree(4) = "副词，"
        End If
        arrTreeSave = myTree.Clone : subShowTreeview((myTree)) : myTree = Nothing : 搜索Text.Enabled = False
        提示Status.Text = "在列表中选择即可" : intCdlTime = 0 : subCancelButton(",搜索,")
    End Sub
    Private Sub 近义Menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 近义Menu.Click
        If ListBoxLb.SelectedIndex < 0 Then Exit Sub
        ' Needs a selected entry; with none selected the handler exits before any lookup.
        Dim strSimp As String : strSimp = ListBoxLb.Items(ListBoxLb.SelectedIndex)
        If 汉语词句Menu.Image Is Nothing = False Then
            ' funStringJm(1, strSimp) turns the entry into the lookup key. Single quotes are
            ' doubled in every query, so a quote in the key or in ZT cannot end the SQL literal.
            Dim nSRc As Integer, xqKey As String = funStringJm(1, strSimp)
            strSql = "select * from hyck0  where (CM= '" & Replace(xqKey, "'", "''") & "')" : Dim bolExist = funDataJoin("hyck0.mdb", "hyck0", "<database-password>", 0, "QT") : Dim hyccZi As String = ""
            ' When funDataJoin reports False, no second query is built and the result list is left
            ' as it was.
            If bolExist Then
                myRowCm = myTableQt.Rows(0) : hyccZi = myRowQt(6)
                ' A missing or non-numeric column 7 leaves nSRc at 0. No Case then matches, so
                ' strSql still holds the exact CM lookup when setListBoxData runs.
                Try : nSRc = CInt(myRowQt(7)) : Catch ex As Exception : End Try
                ' Entries sharing the same ZT value are grouped by JB: level 3 alone, 1 with 2,
                ' and 4 with 5. The two-level groups are sorted by JB ascending, so for example
                ' level 1 rows come before level 2.
                Select Case nSRc
                    Case 3 : strSql = "select * from hyck0 where (ZT= '" & Replace(hyccZi, "'", "''") & "' and JB= 3)"
                    Case 1, 2 : strSql = "select * from hyck0 where (ZT= '" & Replace(hyccZi, "'", "''") & "' and (JB=1 or JB= 2)) Order By JB ASC"
                    Case 4, 5 : strSql = "select * from hyck0 where (ZT= '" & Replace(hyccZi, "'", "''") & "' and (JB=4 or JB= 5)) Order By JB ASC"
                End Select
                ' strSql is fully built before setListBoxData is called, and the search box,
                ' cancel button and tree selection are reset afterwards whether or not a match was
                ' found.
                setListBoxData()
            End If
        Else
        End If
        搜索Text.Enabled = False : subCancelButton(",搜索,") : TreeView1.SelectedNode = Nothing
    End Sub

End Class
