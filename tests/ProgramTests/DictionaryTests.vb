Imports System.Data
Imports System.Reflection

''' <summary>The Chinese dictionary's jobs on the served data, then the Jet stand-in they rest on.</summary>
<Collection("Program")>
Public Class DictionaryTests
    ''' <summary>文件 → 汉语词句, then a 方式 item and (when given) a tree node "parent/child".</summary>
    Private Shared Sub Choose(ByVal mnuMethod As Func(Of ToolStripMenuItem), Optional ByVal strNode As String = Nothing)
        Ui(Sub() myQcmd.汉语词句Menu.PerformClick())
        Ui(Sub() mnuMethod().PerformClick())
        If strNode Is Nothing Then Exit Sub
        ' The node path is split on "/", so a child is reached through its parent.
        SelectNode(strNode.Split("/"c))
    End Sub

    ''' <summary>Types into the search box, clicks it and presses Enter.</summary>
    Private Shared Sub Seek(ByVal strText As String)
        Ui(Sub() myQcmd.搜索Text.Text = strText)
        Handler("搜索Text_Click", EventArgs.Empty)
        ' Both handlers run in a user's order: the box is clicked, then Enter is pressed.
        Handler("搜索Text_KeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Sub ClickItem(ByVal intIndex As Integer)
        Ui(Sub() myQcmd.ListBoxLb.SelectedIndex = intIndex)
        Handler("ListBoxLb_Click", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub OpeningTheDictionaryDownloadsItsDatabases()
        For Each strFile As String In {"hyck0.mdb", "hypyb.mdb", "hybj0.mdb"}
            ' With the databases removed, the menu has to fetch them again.
            File.Delete("/Mshnxp/data/" & strFile)
        Next
        bolNet = False
        Ui(Sub() myQcmd.汉语词句Menu.PerformClick())
        ' bolNet is cleared first, so only this click can set it; each file must be over 10 bytes,
        ' more than an empty answer would give.
        Assert.True(bolNet)
        Assert.True({"hyck0.mdb", "hypyb.mdb", "hybj0.mdb"}.All(Function(f) New FileInfo("/Mshnxp/data/" & f).Length > 10))
        Assert.Equal("文件-汉语词句", strDoType)
        Assert.True(Ui(Function() myQcmd.查询方式Menu.Enabled AndAlso myQcmd.汉语词句Menu.Image IsNot Nothing))
        ' No method is chosen yet, so the list stays empty.
        Assert.Empty(Items())
    End Sub

    <Theory>
    <InlineData("音码", "X", 8, "先发制人")>
    <InlineData("词义", "情感/高兴", 13, "心花怒放")>
    <InlineData("字数", "四个字", 31, "一马当先")>
    <InlineData("句子", "十字句", 4, Nothing)>
    <InlineData("叠字", "AABB", 2, "高高兴兴")>
    <InlineData("分类", "写人/心理", 14, "心花怒放")>
    <InlineData("词类", "俗语", 4, "一个顶一个")>
    <InlineData("词性", "形容词/状态", 5, "海阔天空")>
    Public Sub ATreeChoiceListsTheMatchingEntries(ByVal strMethod As String, ByVal strNode As String, ByVal intCount As Integer, ByVal strFirst As String)
        ' The 方式 item is found by the start of its caption, so the method name in the data only
        ' has to begin it.
        Choose(Function() CType(myQcmd.查询方式Menu.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text.StartsWith(strMethod)), ToolStripMenuItem), strNode)
        ' The status line states the total and the list must hold exactly that many; the 句子 case
        ' checks no first entry.
        Assert.Equal("查到的总记录数为：" & intCount, Status())
        Assert.Equal(intCount, Items().Length)
        If strFirst IsNot Nothing Then Assert.Equal(strFirst, Items()(0))
    End Sub

    <Theory>
    <InlineData("音码", Nothing, "xx", "欣欣向荣,欣喜若狂")>
    <InlineData("词义", Nothing, "高兴", "心花怒放,欣喜若狂,高高兴兴")>
    <InlineData("词目", "第一二字", "高兴", "高兴")>
    <InlineData("词目", "包含某字", "心", "上下一心,心花怒放,全心全意,将心比心")>
    Public Sub ATypedSearchListsTheMatchingEntries(ByVal strMethod As String, ByVal strNode As String, ByVal strText As String, ByVal strList As String)
        Choose(Function() CType(myQcmd.查询方式Menu.DropDownItems.Cast(Of ToolStripItem).First(Function(m) m.Text.StartsWith(strMethod)), ToolStripMenuItem), strNode)
        Seek(strText)
        Assert.Equal(strList, String.Join(",", Items()))
        ' The expected count is the number of comma-separated names.
        Assert.Equal("查到的总记录数为：" & strList.Split(","c).Length, Status())
    End Sub
    <Fact>
    Public Sub ResultLibraryNarrowsLaterSearchesToTheLastResults()
        Choose(Function() myQcmd.词类Menu, "成语")
        Ui(Sub() myQcmd.结果词库Menu.PerformClick())
        Try
            ' Once on, 结果词库 is checked and its caption is no longer the plain name.
            Assert.True(Ui(Function() myQcmd.结果词库Menu.Checked AndAlso myQcmd.结果词库Menu.Text <> "结果词库"))
            Choose(Function() myQcmd.音码Menu) : Seek("x")
            ' Only the 成语 results are searched, giving seven entries for x.
            Assert.Equal("先发制人,心花怒放,秀外慧中,欣欣向荣,喜气洋洋,欣喜若狂,兴高采烈", String.Join(",", Items()))
            Seek("xhnf")
            ' A single match is listed as well.
            Assert.Equal({"心花怒放"}, Items())   'a single hit too
        Finally
            Ui(Sub() myQcmd.原始词库Menu.PerformClick())
        End Try
        Seek("x")
        ' After 原始词库 the full library is back, so 向日葵, which was not among the 成语 results, is
        ' found.
        Assert.Contains("向日葵", Items())
    End Sub

    <Fact>
    Public Sub SynonymsAndAntonymsShareTheThemeOfTheChosenEntryInEitherLibrary()
        ' The same checks run in the original library and then in the result library, with the
        ' same expected lists.
        For Each bolResult As Boolean In {False, True}
            Choose(Function() myQcmd.词类Menu, "成语")
            If bolResult Then Ui(Sub() myQcmd.结果词库Menu.PerformClick())
            Try
                ClickItem(7)
                Ui(Sub() myQcmd.近义Menu.PerformClick())
                Assert.Equal("心花怒放,欣喜若狂,喜气洋洋,兴高采烈,高兴,愉快,高高兴兴,快快乐乐", String.Join(",", Items()))
                ' After 近义, the first item is 心花怒放, and that is the one whose antonyms are asked
                ' for.
                ClickItem(0)
                Ui(Sub() myQcmd.反义Menu.PerformClick())
                Assert.Equal("悲痛欲绝,痛不欲生", String.Join(",", Items()))
            Finally
                ' The original library is restored each round, even on failure.
                Ui(Sub() myQcmd.原始词库Menu.PerformClick())
            End Try
        Next
    End Sub

    <Fact>
    Public Sub TheExampleSentenceShowsAndTheEntryAndSentenceCopy()
        Choose(Function() myQcmd.词类Menu, "成语")
        ' arrHyzj fills after the choice, so the test waits until its upper bound lies between 10
        ' and 2499.
        ProgramFixture.WaitFor(Function() arrHyzj IsNot Nothing AndAlso UBound(arrHyzj) >= 10 AndAlso UBound(arrHyzj) < 2500)
        ClickItem(0)
        Ui(Sub() myQcmd.复制词目Menu.PerformClick())
        Assert.Equal("一马当先", Ui(Function() Clipboard.GetText()))
        Handler("labelShowZj_Click", EventArgs.Empty)
        Assert.Equal("造句：一马当先；战士们一马当先冲在最前面", Ui(Function() myQcmd.TextBox1.Text))
        ' Black characters on the left scroll's orange, one under another down to its foot
        Dim arrDark = Ui(Function() Enumerable.Range(10, HEIGHT0 - 20).Where(Function(y) Enumerable.Range(5, 20).Any(Function(x) drawCtrl.myBitmap.GetPixel(x, y).R < 100)).ToArray)
        ' The dark rows must span more than 200 pixels, as text running down the scroll does, and
        ' the rows are printed if the check fails.
        Assert.True(arrDark.Length > 0 AndAlso arrDark.Last - arrDark.First > 10 * 20, String.Join(",", arrDark))
        Ui(Sub() myQcmd.复制例句Menu.PerformClick())
        Assert.Equal("造句：一马当先；战士们一马当先冲在最前面", Ui(Function() Clipboard.GetText()))
        Handler("labelShowZj_Click", EventArgs.Empty)
        ' A second click hides the sentence: the list works again and 复制例句 is turned off.
        Assert.True(Ui(Function() myQcmd.ListBoxLb.Enabled AndAlso Not myQcmd.复制例句Menu.Enabled))
        ' A sentence that ends at its semicolon still shows its first clause on the right scroll
        Dim intLine As Integer = Array.FindIndex(arrHyzj, Function(s) InStr(s, funStringJm(1, "一马当先")) > 0)
        Dim strLine As String = arrHyzj(intLine)
        ' The line is swapped for one that holds only the entry and a semicolon, with nothing
        ' after it.
        arrHyzj(intLine) = funStringJm(1, "一马当先；")
        Try
            Handler("labelShowZj_Click", EventArgs.Empty)
            ' Some opaque dark pixel must appear in columns WIDTH0 − 40 to WIDTH0 − 11, on the
            ' right scroll.
            Assert.True(Ui(Function() Enumerable.Range(10, HEIGHT0 - 20).Any(Function(y) Enumerable.Range(WIDTH0 - 40, 30).Any(Function(x) drawCtrl.myBitmap.GetPixel(x, y).A = 255 AndAlso drawCtrl.myBitmap.GetPixel(x, y).R < 100))))
            Handler("labelShowZj_Click", EventArgs.Empty)
        Finally
            ' arrHyzj is shared with later tests, so the line is put back.
            arrHyzj(intLine) = strLine
        End Try
        ' With no entry chosen, copying the entry, 近义 and 反义 do nothing
        ClickItem(0)
        Ui(Sub()
               myQcmd.ListBoxLb.SelectedIndex = -1
               myQcmd.复制词目Menu.PerformClick()
               myQcmd.近义Menu.PerformClick()
               myQcmd.反义Menu.PerformClick()
           End Sub)
        ' The clipboard still holds the sentence, which shows that copying with no entry chosen
        ' changed nothing.
        Assert.Equal("造句：一马当先；战士们一马当先冲在最前面", Ui(Function() Clipboard.GetText()))
    End Sub

    <Fact>
    Public Sub TheSearchLabelHandsAnEntryWithoutAddressToTheBrowsersSearch()
        Choose(Function() myQcmd.词类Menu, "成语")
        ClickItem(0)
        Handler("labelShowPx_Click", EventArgs.Empty)
        ' The browser is opened through xdg-open, as the stub log shows, with the entry placed as
        ' written after word=.
        ProgramFixture.WaitFor(Function() StubLog().Contains("xdg-open http://www.baidu.com/s?tn=sitehao123&word=一马当先"))
        Ui(Sub() myQcmd.ListBoxLb.SelectedIndex = -1)   'no entry chosen: a search for nothing
        Handler("labelShowPx_Click", EventArgs.Empty)
        ' With no entry the word is empty, so the logged line ends right after word=.
        ProgramFixture.WaitFor(Function() StubLog().Contains("xdg-open http://www.baidu.com/s?tn=sitehao123&word=" & vbLf))
    End Sub

    <Fact>
    Public Sub TypingPracticeMovesOnAtEachEntryTypedAndF1ShowsTheWubiCode()
        Choose(Function() myQcmd.词类Menu, "成语")
        Ui(Sub() myQcmd.打字识记Menu.PerformClick())
        Try
            Assert.Equal("学习-打字识记", strDoType)
            Assert.Equal("一马当先", Ui(Function() myQcmd.Label1.Text))
            Ui(Sub() myQcmd.TextBox1.Text = "一马")
            ' Typing only part of the entry leaves the selection on the first entry.
            Assert.Equal(0, Ui(Function() myQcmd.ListBoxLb.SelectedIndex))
            Ui(Sub() myQcmd.TextBox1.Text = "一马当先")
            ' Typing the whole entry shows its meaning and moves on to the next entry.
            Assert.Equal("一马当先：作战时骑马冲在最前面，比喻走在前列起带头作用", Status())
            Assert.Equal("先发制人", Ui(Function() myQcmd.Label1.Text))
            Ui(Sub() myQcmd.TextBox1.Text = "先")
            Handler("TextBox1_KeyDown", New KeyEventArgs(Keys.F1))
            ' With 先 typed, F1 names 发, the next character of 先发制人, together with its code.
            Assert.Equal("F1查询五笔编码   刚才的查询结果为： 发-ntcy", Status())
        Finally
            ' 返回 runs in Finally, so the next test starts in 文件-汉语词句, as is checked below.
            Handler("labelBack_Click", EventArgs.Empty)
        End Try
        Assert.Equal("文件-汉语词句", strDoType)
    End Sub

    ' The Jet stand-in (stubs/OleDb.vb) on a small database made here: an empty file is an empty
    ' SQLite database. Its System.Data.OleDb types are the program's, which the framework's of the
    ' same names hide from this project, so they are made by name and called late-bound.
    Private Shared Function Jet(ByVal strType As String, ByVal ParamArray args() As Object) As Object
        ' Because of the True argument, GetType throws when the program lacks the type instead of
        ' returning Nothing.
        Return Activator.CreateInstance(GetType(ForQcmd).Assembly.GetType("System.Data.OleDb." & strType, True), args)
    End Function

    Private Shared Function NewDb() As Object
        ' GetTempFileName creates the file, so the stub's FailIfMissing finds it.
        Dim conn As Object = Jet("OleDbConnection", "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password = x;Data Source = " & Path.GetTempFileName())
        conn.Open()
        Exec(conn, "create table t (ID integer, CM text, JB integer)")
        ' Row 4's CM is Null, to check that the Jet functions and comparisons pass it by.
        For Each row In {({1, "Apple pie"}), ({2, "banana"}), ({3, "高高兴兴"}), ({4, DBNull.Value})}
            Exec(conn, "insert into t (ID,CM,JB) values (@ID,@CM,3)", row(0), row(1))
        Next
        Return conn
    End Function

    Private Shared Function Exec(ByVal conn As Object, ByVal strSql As String, ByVal ParamArray values() As Object) As Integer
        Dim cmd As Object = Jet("OleDbCommand", strSql, conn)
        For Each v In values
            ' 129 is OleDbType.Char; the names p0 and p1 don't match @ID and @CM, which works only
            ' because binding goes by order, and Add is called late-bound on Object.
            cmd.Parameters.Add("p" & cmd.Parameters.Count, 129).Value = v
        Next
        Return cmd.ExecuteNonQuery()
    End Function

    Private Shared Function Ids(ByVal conn As Object, ByVal strWhere As String) As String
        Dim ds As New DataSet
        Jet("OleDbDataAdapter", "select * from t where " & strWhere, conn).Fill(ds, "t")
        ' The IDs come out in row order, joined by commas.
        Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
    End Function

    <Fact>
    Public Sub JetFunctionsAndTextComparisonsWorkAsInJet()
        Dim conn As Object = NewDb()
        ' Only banana passes: its length is 6, AN is found at 2, and mid gives an, each matched
        ' without regard to case; Apple pie has length 9, and the Null row gives Null.
        Assert.Equal("2", Ids(conn, "(len(CM)= 6 and instr(CM,'AN') = 2 and mid(CM,2,2)= 'AN')"))
        ' Left( is rewritten to the quoted name, trim is SQLite's own, and ap and PIE match
        ' because case is ignored.
        Assert.Equal("1", Ids(conn, "(Left(CM,2) = 'ap') and (Right(trim(CM),3) = 'PIE') and (CM like 'apple%')"))
        ' 高高兴兴 has an equal first pair and an equal last pair and ends in 兴, while the other rows
        ' fail.
        Assert.Equal("3", Ids(conn, "(mid(CM,1,1)= mid(CM,2 ,1)) and (mid(CM,3,1)= mid(CM,4 ,1)) and right(CM,1)= '兴'"))
        ' No row holds z, so instr gives 0 for rows 1 to 3, and the Null row gives Null and drops
        ' out.
        Assert.Equal("1,2,3", Ids(conn, "(instr(CM,'z') = 0 and JB= 3) Order By ID ASC"))
        conn.Close()
    End Sub

    <Fact>
    Public Sub SelectIntoMakesATableAndDropTableRemovesIt()
        Dim conn As Object = NewDb()
        ' The statement becomes create table t1 as select, and only Apple pie (length 9) is longer
        ' than 6.
        Exec(conn, "select * into t1 from t where (len(CM) > 6)")
        Dim ds As New DataSet
        Jet("OleDbDataAdapter", "select * from t1", conn).Fill(ds, "t1")
        Assert.Equal({"Apple pie"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("CM").ToString))
        Exec(conn, "drop table  t1")
        ' t1 is gone after the drop, so reading from it throws.
        Assert.ThrowsAny(Of Exception)(Function() Exec(conn, "select * into t2 from t1"))
        conn.Close()
    End Sub

    <Fact>
    Public Sub ParametersAreBoundInTheOrderAddedWhateverTheirNames()
        Dim conn As Object = NewDb()
        ' @strPzc and @CM are bound by position to the values added under the names WZ and ID.
        Dim cmd As Object = Jet("OleDbCommand", "update t set CM = @strPzc where ( ID = @CM)", conn)
        cmd.Parameters.Add("WZ", 129).Value = "gone"
        cmd.Parameters.Add("ID", 3).Value = 2
        Assert.Equal(1, cmd.ExecuteNonQuery())
        ' The row with ID 2 was updated, and GONE matches gone because case is ignored.
        Assert.Equal("2", Ids(conn, "(CM = 'GONE')"))
        conn.Close()
    End Sub
End Class
