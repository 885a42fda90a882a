Imports System.Reflection

''' <summary>The English word books (文件 → 英语词句) and their jobs, then the rules they rest on.</summary>
<Collection("Program")>
Public Class EnglishTests
    ''' <summary>文件 → 英语词句 → a book, then a 方式 item and (when given) a tree node "parent/child".</summary>
    Private Shared Sub Choose(ByVal mnuBook As Func(Of ToolStripMenuItem), ByVal mnuMethod As Func(Of ToolStripMenuItem), Optional ByVal strNode As String = Nothing)
        ' Leaving any earlier mode first means the menus below act on the plain dictionary.
        Handler("labelBack_Click")
        ' 英语词句 loads the word-part lists and asks for a submenu; a book must be chosen before a 方式
        ' item can list anything.
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        Ui(Sub() mnuBook().PerformClick())
        Ui(Sub() mnuMethod().PerformClick())
        If strNode Is Nothing Then Exit Sub
        ' The path is split on "/" into the tree levels. A trailing space, as in "u/un ", stays
        ' part of the child's text.
        SelectNode(strNode.Split("/"c))
    End Sub

    Private Shared Sub ClickItem(ByVal strWord As String)
        ' A word that is not in the list gives IndexOf = -1, which clears the selection.
        Ui(Sub() myQcmd.ListBoxLb.SelectedIndex = myQcmd.ListBoxLb.Items.IndexOf(strWord))
        Handler("ListBoxLb_Click")
    End Sub

    ''' <summary>Runs the action with Console redirected and returns what it wrote (the SAPI stand-in).</summary>
    Private Shared Function Spoken(ByVal action As Action) As String
        Dim swOut As New StringWriter, twOld As TextWriter = Console.Out
        ' Output is captured only inside the action. Console.Out is restored in Finally even if
        ' the action throws, so later tests write to the real console.
        Console.SetOut(swOut)
        Try
            action()
        Finally
            Console.SetOut(twOld)
        End Try
        Return swOut.ToString
    End Function

    <Fact>
    Public Sub ABookDownloadsItsDataAndLoads()
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        ' Before any book, 英语词句 already fills the four part collections and fetches yybj0.mdb.
        Assert.Equal("提示：请再选择子菜单!", Status())
        Assert.True(colYyck0.Contains("cat") And colYyqz.Contains("un") And colYyhz.Contains("ness") And colYycg.Contains("port"))
        Assert.True(File.Exists("/Mshnxp/data/yybj0.mdb"))
        Ui(Sub() myQcmd.一年级Menu.PerformClick())
        Assert.Equal("《小学一年级英语》词库加载成功！", Status())
        ' The chosen book's base name is kept in strDictBook and its database is fetched beside
        ' yybj0.
        Assert.Equal("xxyy1", strDictBook)
        Assert.True(File.Exists("/Mshnxp/data/xxyy1.mdb"))
        Assert.True(Ui(Function() myQcmd.查询方式Menu.Enabled AndAlso myQcmd.一年级Menu.Image IsNot Nothing AndAlso myQcmd.前缀Menu.Available))
    End Sub

    <Theory>
    <InlineData("音码", "U", "unhappy,useful,unkind,ubiquitous")>
    <InlineData("前缀", "u/un ", "unhappy,unkind")>
    <InlineData("后缀", "n/ness ", "darkness")>
    <InlineData("词根", "p/port ", "report,export,import,transport,portable")>
    <InlineData("字数", "2个字母", "")>
    <InlineData("词性", "数词", "seven,three,twenty,hundred,thousand,million,billion")>
    Public Sub AMethodListsTheBooksWords(ByVal strMethod As String, ByVal strNode As String, ByVal strWords As String)
        ' The 方式 item is looked for in both 查询方式 and 词目, matched on the start of its text. A
        ' method listing nothing, as 字数 with "2个字母" in this book, gives an empty string.
        Choose(Function() myQcmd.综合词汇Menu, Function() CType(myQcmd.查询方式Menu.DropDownItems.Cast(Of ToolStripItem).Concat(myQcmd.词目Menu.DropDownItems.Cast(Of ToolStripItem)).First(Function(m) m.Text.StartsWith(strMethod)), ToolStripMenuItem), strNode)
        Assert.Equal(strWords, String.Join(",", Items()))
    End Sub

    <Fact>
    Public Sub 词义FindsTheWordsOfATypedMeaning()
        Choose(Function() myQcmd.综合词汇Menu, Function() myQcmd.词义Menu)
        Ui(Sub() myQcmd.搜索Text.Text = "汽车")
        Handler("搜索Text_Click")
        ' The typed meaning is searched on Enter after the box is clicked. It must find car and
        ' bus, in that order.
        Handler("搜索Text_KeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal({"car", "bus"}, Items())
    End Sub

    <Fact>
    Public Sub 形似ListsTheWordsSpelledAlike()
        Choose(Function() myQcmd.一年级Menu, Function() myQcmd.音码Menu, "C")
        ClickItem("cut")
        Ui(Sub() myQcmd.形似Menu.PerformClick())
        Dim strLines() As String = Ui(Function() myQcmd.TextBox1.Text).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        ' Each like word is a line of "word, three spaces, meaning", and the closing hint is the
        ' last line.
        Assert.Equal({"cup   n. 杯子", "cut   v. 切", "cat   n. 猫", "(双击关闭此窗口)"}, strLines)
        ' The result box covers the picture exactly, and a double-click hides it again.
        Assert.True(Ui(Function() myQcmd.TextBox1.Visible AndAlso myQcmd.TextBox1.Size = myQcmd.PictureBoxBj1.Size))
        Handler("TextBox1_DoubleClick")
        Assert.False(Ui(Function() myQcmd.TextBox1.Visible))
        ClickItem("can")   'the list is still the book's, whatever 形似 queried
        Assert.Equal({"can", "n. 罐头"}, {arrWordPz(0).word, arrWordPz(2).word})
    End Sub

    <Fact>
    Public Sub 出处SplitsATypedWordIntoItsParts()
        Choose(Function() myQcmd.一年级Menu, Function() myQcmd.音码Menu)
        Ui(Sub() myQcmd.搜索Text.Text = "unhappy")
        Handler("labelShowCc_Click")
        ' The split comes first, then a blank, the hint, a 50-dash rule and one line per part.
        ' Each part is padded to 15 characters before its meaning: "un" plus 13 spaces, "happy"
        ' plus 10.
        Assert.Equal({"+un+happy+", " ", "词意可用'谷哥搜索'查询", StrDup(50, "-"), "un             不", "happy          adj. 快乐的"}, arrWordPz.Select(Function(w) w.word).ToArray)
        Assert.True(arrWordPz.All(Function(w) w.font IsNot Nothing AndAlso w.image IsNot Nothing))
    End Sub

    <Fact>
    Public Sub 播放ReadsTheWordInEnglishAndItsMeaningInChinese()
        Choose(Function() myQcmd.一年级Menu, Function() myQcmd.音码Menu, "C")
        ClickItem("cut")
        Dim strOut As String = Spoken(Sub() Handler("labelPlay_Click"))
        ' The word and then its meaning are spoken, each with its own voice and rate. vbCr is
        ' removed so the comparison ignores line-ending style.
        Assert.Equal("SAPI voice=409 rate=1 text=cut" & vbLf & "SAPI voice=804 rate=5 text=v. 切" & vbLf, strOut.Replace(vbCr, ""))
    End Sub

    <Fact>
    Public Sub 打字识记MovesOnWhenTheWordIsTyped()
        Choose(Function() myQcmd.一年级Menu, Function() myQcmd.字数Menu, "3个字母")
        Ui(Sub() myQcmd.打字识记Menu.PerformClick())
        Try
            Assert.Equal("学习-打字识记", strDoType)
            ' The session starts at the first word of the "3个字母" node. Typing it exactly shows its
            ' meaning, moves on to the next word and empties the box.
            Assert.Equal("cat", Ui(Function() myQcmd.Label1.Text))
            Ui(Sub() myQcmd.TextBox1.Text = "cat")
            Assert.Equal("cat：n. 猫", Status())
            Assert.Equal("bat", Ui(Function() myQcmd.Label1.Text))
            Assert.Equal("", Ui(Function() myQcmd.TextBox1.Text))
        Finally
            ' 返回 in Finally restores 文件-英语词句 even when an assertion fails.
            Handler("labelBack_Click")
        End Try
        Assert.Equal("文件-英语词句", strDoType)
    End Sub

    ' The rules the jobs rest on.

    <Theory>
    <InlineData("lake", "cake,lake,make,take,bake,wake,rake", "")>
    <InlineData("slowly", "", "较短或较长的单词不必找!")>
    Public Sub 形似MatchesFourAndFiveLetterWordsByHeadAndTailAndSkipsLongerOnes(ByVal strWord As String, ByVal strAlike As String, ByVal strStatus As String)
        ' The first letter, upper-cased, is the 音码 node that holds the word.
        Choose(Function() myQcmd.综合词汇Menu, Function() myQcmd.音码Menu, strWord.Substring(0, 1).ToUpper)
        ClickItem(strWord)
        ' The box is emptied so the line filter sees only this query's output.
        Ui(Sub() myQcmd.TextBox1.Text = "")
        Ui(Sub() myQcmd.形似Menu.PerformClick())
        Dim strText As String = Ui(Function() myQcmd.TextBox1.Text)
        ' Only lines with three spaces are word lines; the text before the first space is the
        ' word. The six-letter "slowly" yields none and sets the status instead.
        Assert.Equal(strAlike, String.Join(",", strText.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l.Contains("   ")).Select(Function(l) l.Substring(0, l.IndexOf(" ")))))
        If strStatus <> "" Then Assert.Equal(strStatus, Status())
        Handler("TextBox1_DoubleClick")
    End Sub

    <Theory>
    <InlineData("report", "+re+port+", 2)>
    <InlineData("unkind", "+un+kind+", 2)>
    <InlineData("xyzport", "+xyzport+", 0)>
    Public Sub 出处KeepsASplitOnlyWhenItsPartsCoverTheWord(ByVal strWord As String, ByVal strSplit As String, ByVal intParts As Integer)
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        ' Three slots hold the split line, a blank and the hint. Each kept part appends one more
        ' after the rule line, so "report" (re + port) ends at UBound 5. "xyzport" has no parts
        ' that cover it and stays at UBound 2.
        ReDim arrWordPz(2)
        arrWordPz(0).word = strWord
        subGetEnglishCg()
        Assert.Equal(strSplit, arrWordPz(0).word)
        Assert.Equal(If(intParts = 0, 2, 3 + intParts), UBound(arrWordPz))
    End Sub

    <Fact>
    Public Sub TheWordPartListsAreKeyedByTheTextBeforeTheChinese()
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        ' An entry's value is the word, 15 spaces and the encoded Chinese, keyed by the word
        ' alone.
        Assert.Equal("cat" & Space(15) & funStringJm(1, "n. 猫"), colYyck0("cat"))
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "hcont", "yyhz1.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        ' Reading yyhz1.txt fills colYyhz. The key is the text before the Chinese with its space
        ' trimmed, and the value pads the key to 15 characters.
        File.WriteAllText(strFile, "ward " & funStringJm(1, "向") & vbLf)
        Try
            subReadToColl(strFile)
            Assert.Equal("ward" & Space(11) & funStringJm(1, "向"), colYyhz("ward"))
            ' A second read adds the same key again, which the collection refuses with
            ' ArgumentException.
            Assert.Throws(Of ArgumentException)(Sub() subReadToColl(strFile))
        Finally
            ' The key is removed and the file deleted, so other tests see the collection and temp
            ' folder as loaded.
            colYyhz.Remove("ward")
            File.Delete(strFile)
        End Try
    End Sub
End Class
