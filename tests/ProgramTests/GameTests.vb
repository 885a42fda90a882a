Imports System.Reflection

''' <summary>
''' The game window ForBc: 词句联播, 词语接龙 and 单词配对, opened from 学习 as the user does. The
''' window is modal and its games loop on the UI thread, so both are started with BeginInvoke and
''' watched through Ui. The game state is private to ForBc and is read through reflection.
''' </summary>
<Collection("Program")>
Public Class GameTests

    <Fact>
    Public Sub TheSlideshowDrawsTheFirstEntryOfTheList()
        OpenChineseList()
        ' Play waits until Load has set thrShow, so the drawing thread exists before the test
        ' reads it.
        Play(myQcmd.词句联播Menu, Function(frm) Value(frm, "thrShow") IsNot Nothing, Sub(frm)
            ' The thread is kept so that, after 开始, the test can check by reference that the field
            ' still holds the same thread.
            Dim thrLoad As Object = Ui(Function() Value(frm, "thrShow"))
            ' Begin posts the click instead of running it, because 开始 enters the game loop on the
            ' UI thread and would not return to the test.
            Begin(Sub() frm.词句联播开始MenuItem.PerformClick())
            ' The first picture box gains an image only once the drawing has produced the first
            ' entry.
            WaitUntil(Function() arrWordPz(0).image IsNot Nothing)
            Assert.Same(thrLoad, Ui(Function() Value(frm, "thrShow")))   '开始 starts no second drawing thread
            Dim bmp As Bitmap = Ui(Function() New Bitmap(arrWordPz(0).image))
            ' The check passes if at least one pixel of the copied bitmap is exactly Color.Yellow,
            ' scanning every x and y.
            Assert.Contains(Color.Yellow.ToArgb, From x In Enumerable.Range(0, bmp.Width), y In Enumerable.Range(0, bmp.Height) Select bmp.GetPixel(x, y).ToArgb)
            ' arrListSave(0) must hold the first item shown in the list box, so the slideshow
            ' starts from the list's first entry.
            Assert.Equal(Ui(Function() myQcmd.ListBoxLb.Items(0).ToString), arrListSave(0))
        End Sub)
    End Sub

    <Fact>
    Public Sub TheMatchingGameTakesARightPairAndRefusesAWrongOne()
        PlayMatching(Sub(frm)
            ' The cell is taken before any click: it is the first of the 24 cells whose picture is
            ' the one of tile 0.
            Dim intCell As Integer = CellOf(frm, 0, True)
            ' Tile 1 is clicked first, then a cell whose picture differs from tile 1's, so this
            ' pair is wrong.
            Click(frm, TileCentre(frm, 1)) : Click(frm, CellCentre(frm, CellOf(frm, 1, False)))
            ' A refused pair leaves the tile alive and sets intBcjf to -2.
            Assert.True(Tile(frm, 1).life)
            Assert.Equal(-2, Value(frm, "intBcjf"))
            ' Here the cell comes first and the tile second, so a pair is accepted in either
            ' order.
            Click(frm, CellCentre(frm, intCell)) : Click(frm, TileCentre(frm, 0))   '先图后词
            Assert.False(Tile(frm, 0).life)
            Assert.NotNull(arrFronPz(intCell).image)
            ' The right pair raises intBcjf by one, from -2 to -1.
            Assert.Equal(-1, Value(frm, "intBcjf"))
        End Sub)
    End Sub

    <Fact>
    Public Sub TheChainGameEndsOnAFireAndEatsATile()
        PlayChain(Sub(frm)
            ' Moving fire 0 onto the head makes the game loop's next pass find the dragon in a
            ' fire and show a box.
            Ui(Sub() PutOnHead(frm, "arrTrap", 0))
            AnswerBox(DialogResult.No)   '否：中止
            ' Answering No stops the game, and 开始 is enabled again once the loop has ended.
            WaitUntil(Function() frm.成语接龙开始MenuItem.Enabled)
            Assert.True(Value(frm, "booThreadStop"))
            StartChain(frm)
            ' The word is read before tile 0 is moved onto the head, so it can be found again in
            ' the dragon's body.
            Dim strEaten As String = Ui(Function() Tile(frm, 0).word)
            Ui(Sub() PutOnHead(frm, "arrWord", 0))
            ' Eating a tile adds a segment, so arrSnake gains index 1.
            WaitUntil(Function() UBound(Value(frm, "arrSnake")) >= 1)
            Assert.Equal(strEaten, Ui(Function() Value(frm, "arrSnake")(1).word))
        End Sub)
    End Sub

    <Fact>
    Public Sub ATrapOrBackgroundChoiceLetsTheOldDrawingThreadEndBeforeItStartsANewOne()
        OpenChineseList()
        Play(myQcmd.词语接龙Menu, Function(frm) Value(frm, "thrShow") IsNot Nothing, Sub(frm)
            ' Ui, not Begin, is used: PerformClick returns here, and by then the old thread must
            ' have ended.
            Dim thrOld As Threading.Thread = Ui(Function() Value(frm, "thrShow"))
            Ui(Sub() frm.障碍数目少MenuItem.PerformClick())
            Assert.False(thrOld.IsAlive)
            ' The field now holds a new thread, and it is running.
            Assert.True(CType(Ui(Function() Value(frm, "thrShow")), Threading.Thread).IsAlive)
            thrOld = Ui(Function() Value(frm, "thrShow"))
            Ui(Sub() frm.南山白云MenuItem.PerformClick())   '界面背景 likewise
            Assert.False(thrOld.IsAlive)
            Assert.True(CType(Ui(Function() Value(frm, "thrShow")), Threading.Thread).IsAlive)
        End Sub)
    End Sub

    <Fact>
    Public Sub OfflineABackgroundFetchedBeforeIsStillShown()
        OpenChineseList()
        Play(myQcmd.词语接龙Menu, Function(frm) Value(frm, "thrShow") IsNot Nothing, Sub(frm)
            ' The first 南山白云 choice is made while bolNet has its usual value, so the picture can
            ' be fetched.
            Ui(Sub() frm.南山白云MenuItem.PerformClick())
            ' Another background is chosen in between, so the later choice has to load 南山白云 again.
            Ui(Sub() frm.时空密码MenuItem.PerformClick())
            Dim bolNetWas As Boolean = bolNet
            Try
                bolNet = False
                Ui(Sub() frm.南山白云MenuItem.PerformClick())
                ' With bolNet false, arrBackPz(0) must still name the earlier picture.
                Assert.EndsWith("CS南山白云.jpg", arrBackPz(0).name)
            Finally
                ' bolNet is shared by all tests, so it is restored even when the assertion fails.
                bolNet = bolNetWas
            End Try
        End Sub)
    End Sub

    <Fact>
    Public Sub AfterTheChainWindowThePreviewStillGrowsItsIdiomTree()
        ' The preview writes this bitmap, and the Finally below deletes it.
        Dim strBmp As String = Path.GetFullPath("image/Icon/mybj.bmp")
        ' The preview changes data/config.ini, so its bytes are kept here and written back
        ' afterwards.
        Dim arrConfig() As Byte = File.ReadAllBytes("data/config.ini")
        OpenChineseList()
        ' The action is empty; the window is only opened, loaded as far as arrTrap, and closed.
        Play(myQcmd.词语接龙Menu, Function(frm) Value(frm, "arrTrap") IsNot Nothing, Sub(frm)
        End Sub)
        Try
            Assert.True(Ui(Function() myQcmd.显示成语树Menu.Checked))
            Begin(Sub() myQcmd.壁纸识记预览Menu.PerformClick())   'its reload of the idioms must renew colFourKey too
            ' The status text is the preview's sign that it finished, and 120 is passed to WaitFor
            ' as the limit.
            ProgramFixture.WaitFor(Function() myQcmd.提示Status.Text = "提示：壁纸效果图片已在桌面生成!", 120)
        Finally
            File.WriteAllBytes("data/config.ini", arrConfig)
            File.Delete(strBmp)
        End Try
    End Sub

    ' ---- 规则 ----

    <Fact>
    Public Sub AClickSelectsOnlyTheTileUnderItAndARightClickNamesItsWord()
        PlayMatching(Sub(frm)
            ' The point shares tile 0's centre x but lies at y=10, so only its height keeps it off
            ' the tile.
            Click(frm, New Point(TileCentre(frm, 0).X, 10))   '词块上方
            Assert.False(Value(frm, "bolWordSelect"))
            Click(frm, TileCentre(frm, 3))
            Assert.True(Value(frm, "bolWordSelect"))
            ' intWordIndex records which tile the click selected.
            Assert.Equal(3, CInt(Value(frm, "intWordIndex")))
            Click(frm, TileCentre(frm, 3), MouseButtons.Right)
            Assert.Equal("选中的单词：" & Tile(frm, 3).word, Ui(Function() frm.单词MenuItem.Text))
            Assert.False(Value(frm, "bolImageSelect"))
        End Sub)
    End Sub

    <Fact>
    Public Sub TheNextTilesBeginWithTheLastCharacterOfTheTailAndNoneEndTheChain()
        PlayChain(Sub(frm)
            ' With the chain stopped, threGetWord below is driven only through GetNextTiles.
            Ui(Sub() frm.成语接龙终止MenuItem.PerformClick())
            ' Any idiom whose fourth character is in colFourKey has at least one idiom that can
            ' follow it.
            Dim strIdiom As String = arrFourCm.First(Function(s) colFourKey.Contains(Mid(s, 4, 1)))
            Assert.All(GetNextTiles(frm, strIdiom), Sub(p) Assert.Equal(Mid(strIdiom, 4, 1), Mid(p.word, 1, 1)))
            Assert.False(Value(frm, "booGameOver"))
            ' No key is 毕, so no idiom can follow 接龙完毕; choosing the next tiles after it sets
            ' booGameOver.
            Assert.False(colFourKey.Contains("毕"))
            GetNextTiles(frm, "接龙完毕")
            Assert.True(Value(frm, "booGameOver"))
        End Sub)
    End Sub

    <Fact>
    Public Sub ACompletedChainCountsItsIdiomsOnce()
        PlayChain(Sub(frm)
            ' The score is read before the chain grows, as the base for the count below.
            Dim intScore As Integer = Ui(Function() CInt(Value(frm, "intBcjf")))
            Ui(Sub() PutOnHead(frm, "arrWord", 0))
            WaitUntil(Function() UBound(Value(frm, "arrSnake")) >= 1)
            GetNextTiles(frm, "接龙完毕")
            ' intOutWay 3 is where the finished chain is waited for.
            WaitUntil(Function() Val(Value(frm, "intOutWay")) = 3)
            Threading.Thread.Sleep(500)   'ten passes of the game loop
            ' The score must rise by UBound(arrSnake) - 1 and no more. For example, with UBound 2
            ' it rises by exactly 1, even after the extra passes.
            Assert.Equal(intScore + UBound(Ui(Function() Value(frm, "arrSnake"))) - 1, Ui(Function() CInt(Value(frm, "intBcjf"))))
        End Sub)
    End Sub

    ' ---- 操作 ----

    Private Shared Sub WaitUntil(ByVal condition As Func(Of Boolean))
        ' Each poll of the condition runs on the UI thread through Ui, where ForBc's fields are
        ' read.
        ProgramFixture.WaitFor(Function() Ui(condition))
    End Sub

    ''' <summary>文件 → 汉语词句, then 方式 → 字数 → 四个字 fills the list.</summary>
    Private Shared Sub OpenChineseList()
        Ui(Sub()
               myQcmd.汉语词句Menu.PerformClick()
               myQcmd.字数Menu.PerformClick()
               ' Clearing the selection first makes choosing Nodes(1) a change even when it was
               ' already selected, so the list is filled again.
               myQcmd.TreeView1.SelectedNode = Nothing
               myQcmd.TreeView1.SelectedNode = myQcmd.TreeView1.Nodes(1)
           End Sub)
        ' 词句联播 is enabled only once the list is filled.
        WaitUntil(Function() myQcmd.词句联播Menu.Enabled)
    End Sub

    ''' <summary>Opens the chain game on the Chinese list and starts it.</summary>
    Private Shared Sub PlayChain(ByVal action As Action(Of ForBc))
        OpenChineseList()
        ' The chain game counts as loaded once arrTrap is set; only then is it started.
        Play(myQcmd.词语接龙Menu, Function(frm) Value(frm, "arrTrap") IsNot Nothing, Sub(frm)
            StartChain(frm)
            action(frm)
        End Sub)
    End Sub

    Private Shared Sub PlayMatching(ByVal action As Action(Of ForBc))
        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        ' The matching game is loaded once its first background is named GameStart.
        Play(myQcmd.单词配对Menu, Function(frm) arrBackPz(0).name = "GameStart", action)
    End Sub

    ''' <summary>
    ''' Clicks the menu item without waiting, since it shows ForBc modally; waits until Load, which
    ''' pumps messages while it downloads, is as far as bolLoaded tells; runs the action, then
    ''' leaves through 退出本窗口.
    ''' </summary>
    Private Shared Sub Play(ByVal menu As ToolStripMenuItem, ByVal bolLoaded As Func(Of ForBc, Boolean), ByVal action As Action(Of ForBc))
        ' The menu shows ForBc modally, so a direct click would block the test until the window
        ' closed.
        Begin(Sub() menu.PerformClick())
        WaitUntil(Function() Application.OpenForms.OfType(Of ForBc).Any)
        Dim frm As ForBc = Ui(Function() Application.OpenForms.OfType(Of ForBc).First)
        Try
            WaitUntil(Function() bolLoaded(frm))
            action(frm)
        Finally
            ' The window is always left through its own menu, even after a failed assertion. The
            ' wait below ensures the next test opens a fresh ForBc.
            Ui(Sub() frm.退出本窗口MenuItem.PerformClick())
            WaitUntil(Function() Not Application.OpenForms.OfType(Of ForBc).Any)
        End Try
    End Sub

    Private Shared Sub Begin(ByVal action As Action)
        ' BeginInvoke posts the action to the main form's UI thread and returns at once.
        myQcmd.BeginInvoke(action)
    End Sub

    ''' <summary>Answers the message box the game shows, once it is open.</summary>
    Private Shared Sub AnswerBox(ByVal result As DialogResult)
        ' The box is looked up anew on each call, as the last modal form that is not ForBc.
        Dim box As Func(Of Form) = Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso Not TypeOf f Is ForBc)
        WaitUntil(Function() box() IsNot Nothing)
        ' Setting DialogResult on a modal form closes it with that answer.
        Ui(Sub() box().DialogResult = result)
    End Sub

    Private Shared Sub Click(ByVal frm As ForBc, ByVal pt As Point, Optional ByVal btn As MouseButtons = MouseButtons.Left)
        Dim e As New MouseEventArgs(btn, 1, pt.X, pt.Y, 0)
        Ui(Sub()
               ' The protected OnMouseDown and OnMouseUp are called by reflection, so the form's
               ' handlers see the press and release at pt in client coordinates.
               GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {e})
               GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {e})
           End Sub)
    End Sub

    ' ---- ForBc 的私有状态 ----

    Private Shared Function Value(ByVal frm As ForBc, ByVal strName As String) As Object
        ' GetField returns Nothing for an unknown name, so a mistyped field name fails here with a
        ' NullReferenceException.
        Return GetType(ForBc).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)
    End Function

    Private Shared Function Tile(ByVal frm As ForBc, ByVal intI As Integer) As Object
        ' The element is returned as Object, so callers read its fields late-bound.
        Return Ui(Function() CType(Value(frm, "arrWord"), Array).GetValue(intI))
    End Function

    Private Shared Function TileCentre(ByVal frm As ForBc, ByVal intI As Integer) As Point
        Dim p As Object = Tile(frm, intI)
        ' The centre is the corner plus half the tile size: a tile at x=100 with intWordW 80 gives
        ' x=140.
        Return New Point(p.x + Value(frm, "intWordW") \ 2, p.y + Value(frm, "intWordH") \ 2)
    End Function

    ''' <summary>A cell whose picture is (or is not) the one of tile intI.</summary>
    Private Shared Function CellOf(ByVal frm As ForBc, ByVal intI As Integer, ByVal bolSame As Boolean) As Integer
        Dim strPicture As String = Tile(frm, intI).arrow
        ' The tile's arrow is compared with column 2 of arrSLT. First throws if no cell qualifies.
        Return Enumerable.Range(0, 24).First(Function(k) (arrSLT(k, 2) = strPicture) = bolSame)
    End Function

    Private Shared Function CellCentre(ByVal frm As ForBc, ByVal intK As Integer) As Point
        Dim sz As Size = Ui(Function() frm.Size)
        ' The 6-by-4 grid of SLTDX cells is centred in the form. For a width of 800 and SLTDX 100,
        ' (800-600)\2-3 = 97, plus the cell's x, plus 50 for its centre.
        Return New Point((sz.Width - SLTDX * 6) \ 2 - 3 + CInt(arrSLT(intK, 0)) + SLTDX \ 2, _
                         (sz.Height - SLTDX * 4) \ 2 + CInt(arrSLT(intK, 1)) + SLTDX \ 2)
    End Function

    ''' <summary>
    ''' 开始, with the fires and the tiles moved off the dragon's way before the loop's first pass
    ''' (posted ahead of the click, so the loop's first DoEvents runs it).
    ''' </summary>
    Private Shared Sub StartChain(ByVal frm As ForBc)
        Begin(Sub()
                  ' This inner post is queued before the click, so it runs at the game loop's
                  ' first DoEvents, before any move.
                  frm.BeginInvoke(New Action(Sub()
                                                 MoveAway(frm, "arrTrap")
                                                 MoveAway(frm, "arrWord")
                                             End Sub))
                  frm.成语接龙开始MenuItem.PerformClick()
              End Sub)
        ' booThreadStop false shows that the loop started, and tile 0's negative x shows that
        ' MoveAway has run.
        WaitUntil(Function() Not Value(frm, "booThreadStop") AndAlso Tile(frm, 0).x < 0)
    End Sub

    Private Shared Sub MoveAway(ByVal frm As ForBc, ByVal strArray As String)
        Dim arr As Array = Value(frm, strArray)
        For intI As Integer = 0 To arr.Length - 1
            Dim p As Object = arr.GetValue(intI)
            p.x = -1000
            ' SetValue writes the changed element back, so the change reaches the array even when
            ' its elements are structures.
            arr.SetValue(p, intI)
        Next
    End Sub

    ''' <summary>Puts strIdiom on the dragon's tail and lets threGetWord choose the next tiles.</summary>
    Private Shared Function GetNextTiles(ByVal frm As ForBc, ByVal strIdiom As String) As Object()
        Return Ui(Function()
                      Dim arrSnake As Array = Value(frm, "arrSnake")
                      Dim p As Object = arrSnake.GetValue(arrSnake.Length - 1)
                      ' Only the tail's word is changed; threGetWord reads it to choose the tiles
                      ' that follow.
                      p.word = strIdiom
                      arrSnake.SetValue(p, arrSnake.Length - 1)
                      ' The private threGetWord is run on the UI thread here and finishes before
                      ' arrWord is read.
                      GetType(ForBc).GetMethod("threGetWord", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing)
                      Return CType(Value(frm, "arrWord"), Array).Cast(Of Object).ToArray
                  End Function)
    End Function

    Private Shared Sub PutOnHead(ByVal frm As ForBc, ByVal strArray As String, ByVal intI As Integer)
        Dim arr As Array = Value(frm, strArray)
        Dim objHead As Object = CType(Value(frm, "arrSnake"), Array).GetValue(0)
        Dim p As Object = arr.GetValue(intI)
        ' The element takes the head's coordinates, so the loop's next pass finds it where the
        ' dragon is.
        p.x = objHead.x : p.y = objHead.y
        arr.SetValue(p, intI)
    End Sub
End Class
