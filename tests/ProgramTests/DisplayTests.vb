Imports System.Reflection

''' <summary>Showing a dictionary entry (a click on a list item), then the rules it rests on.</summary>
<Collection("Program")>
Public Class DisplayTests
    ''' <summary>文件 → 汉语词句, 方式 → 字数, then the tree node 四个字 (31 entries, in ID order).</summary>
    Private Shared Sub QueryIdioms()
        Ui(Sub() myQcmd.汉语词句Menu.PerformClick())
        Ui(Sub() myQcmd.字数Menu.PerformClick())
        Ui(Sub()
               myQcmd.TreeView1.SelectedNode = Nothing
               myQcmd.TreeView1.SelectedNode = myQcmd.TreeView1.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "四个字")
           End Sub)
    End Sub

    ''' <summary>Clicks the list item, as the user does.</summary>
    Private Shared Sub ClickItem(ByVal intIndex As Integer)
        Ui(Sub()
               myQcmd.ListBoxLb.SelectedIndex = intIndex
               GetType(ForQcmd).GetMethod("ListBoxLb_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(myQcmd, {myQcmd.ListBoxLb, EventArgs.Empty})
           End Sub)
    End Sub

    <Fact>
    Public Sub ClickingAnItemShowsTheEntryUpToTheSeventeenth()
        QueryIdioms()
        Assert.Equal(31, Ui(Function() myQcmd.ListBoxLb.Items.Count))
        ClickItem(16)
        Assert.Equal("全心全意", arrWordPz(0).word)
        Assert.Equal("quan xin quan yi", arrWordPz(1).word)
        Assert.Equal("用全部精力，一心一意", arrWordPz(2).word)
        Assert.Equal(17, intCmId)
        Assert.NotNull(arrWordPz(0).image)
        Assert.Equal("zj.gif", Ui(Function() myQcmd.labelShowZj.ImageKey))
        Assert.Equal("play.gif", Ui(Function() myQcmd.labelPlay.ImageKey))
        Assert.True(Ui(Function() myQcmd.近义Menu.Enabled AndAlso myQcmd.复制词目Menu.Enabled AndAlso myQcmd.编辑Menu.Enabled))
        ' unregistered, the 18th item is refused and the 17th stays shown
        ClickItem(17)
        Assert.Equal("抱歉！未注册用户第16项以后的内容受到限制。", Ui(Function() myQcmd.提示Status.Text))
        Assert.Equal(17, intCmId)
    End Sub

    ' What ModSave writes for an entry is what the display reads back: the text layers of a Chinese
    ' entry (hybj0 by ID), and the background and foreground of an English word (yybj0 by CM).
    <Fact>
    Public Sub SavedSettingsAreReadBackInModSavesFormats()
        QueryIdioms()
        Dim strDb As String = "/Mshnxp/data/hybj0.mdb"
        File.Copy(strDb, strDb & ".bak", True)
        Try
            ClickItem(1)
            Ui(Sub()
                   arrWordPz(0).fronColor = Color.FromArgb(255, 1, 2, 3)
                   arrWordPz(0).location = New Point(5, 6)
                   arrWordPz(2).inway = "自左飞入-快速"
                   strDoType = "编辑-文字"
                   subSaveEdit()
                   strDoType = "文件-汉语词句"
               End Sub)
            Assert.Equal("提示：文字配置数据保存成功！", Ui(Function() myQcmd.提示Status.Text))
            ClickItem(0)
            ClickItem(1)
            Assert.Equal("先发制人", arrWordPz(0).word)
            Assert.Equal(Color.FromArgb(255, 1, 2, 3), arrWordPz(0).fronColor)
            Assert.Equal(New Point(5, 6), arrWordPz(0).location)
            Assert.Equal("自左飞入-快速", arrWordPz(2).inway)
        Finally
            File.Copy(strDb & ".bak", strDb, True)
        End Try

        Ui(Sub() myQcmd.英语词句Menu.PerformClick())
        Ui(Sub() myQcmd.一年级Menu.PerformClick())
        Ui(Sub() myQcmd.音码Menu.PerformClick())
        Ui(Sub()
               myQcmd.TreeView1.SelectedNode = Nothing
               myQcmd.TreeView1.SelectedNode = myQcmd.TreeView1.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "C")
           End Sub)
        ClickItem(Ui(Function() myQcmd.ListBoxLb.Items.IndexOf("cat")))
        Assert.Equal("[kæt]", arrWordPz(1).word)
        Assert.Equal("CS崇山峻岭.jpg", arrBackPz(0).name)
        Assert.Equal("斜角平铺", arrBackPz(0).tcWay)
        Assert.Equal("DY猫.gif", arrFronPz(0).name)
        Assert.Equal(New Point(200, 150), arrFronPz(0).location)
        Assert.Equal(New Size(64, 64), arrFronPz(0).size)
        Assert.NotNull(arrFronPz(0).image)
        Assert.True(Ui(Function() myQcmd.形似Menu.Enabled))
    End Sub

    ' An entry with nothing saved gets the default layers, one under the other, no sound and the
    ' default background.
    <Fact>
    Public Sub AnEntryWithNothingSavedGetsTheDefaults()
        QueryIdioms()
        ClickItem(0)
        Assert.Equal("一马当先", arrWordPz(0).word)
        Assert.Equal(Color.Yellow, arrWordPz(0).fronColor)
        Assert.Equal("瞬间进出-中速", arrWordPz(0).inway)
        Assert.Equal("普通", arrWordPz(0).style)
        Assert.Equal(CInt(arrWordPz(0).location.Y + arrWordPz(0).size.Height), arrWordPz(1).location.Y)
        Assert.Equal(CInt(arrWordPz(1).location.Y + arrWordPz(1).size.Height), arrWordPz(2).location.Y)
        Assert.Equal("nosound", arrSoundPz(0).name)
        Assert.Equal("CW光影之三.jpg", arrBackPz(0).name)
        Assert.Equal(0, UBound(arrFronPz))
        Assert.Null(arrFronPz(0).name)
    End Sub
    ' 播放 on an entry with no sound of its own (the served entries have none) asks the server for
    ' nothing and shows no box.
    <Fact>
    Public Sub PlayOnAnEntryWithoutSoundDownloadsNothing()
        QueryIdioms()
        ClickItem(0)
        Assert.Equal("nosound", arrSoundPz(0).name)
        Assert.Null(BoxDuring(Sub() Raise(myQcmd.labelPlay, "OnClick", EventArgs.Empty)))
        Assert.NotEqual("正在搜索资源，请稍候！", Ui(Function() myQcmd.提示Status.Text))
    End Sub
    ' A saved foreground that flies in moves from outside to its place and marks the move done; one
    ' saved as a GIF animation ("-T") keeps changing its frame (a 2-frame GIF of 4x4 pixels).
    <Fact>
    Public Sub AFlyingInGifLayerMovesToItsPlaceAndRunsItsFrames()
        QueryIdioms()
        Dim strDb As String = "/Mshnxp/data/hybj0.mdb"
        File.Copy(strDb, strDb & ".bak", True)
        Directory.CreateDirectory("/Mshnxp/image/A_image")
        File.WriteAllBytes("/Mshnxp/image/A_image/AT.gif", Convert.FromBase64String("R0lGODlhBAAEAPAAAP8AAAAAACH5BAAAAAAAIf8LTkVUU0NBUEUyLjADAQAAACwAAAAABAAEAAACBISPCQUAIfkEAAAAAAAsAAAAAAQABACAAAD/AAAAAgSEjwkFADs="))
        Try
            ClickItem(2)
            Ui(Sub()
                   ReDim arrFronPz(0)
                   With arrFronPz(0)
                       .name = "AT.gif" : .gifShow = True : .inWay = "自左飞入-快速"
                       .location = New Point(100, 100) : .size = New Size(64, 64) : .souRect = New RectangleF(0, 0, 64, 64)
                   End With
                   strDoType = "编辑-前景"
                   subSaveEdit()
                   strDoType = "文件-汉语词句"
               End Sub)
            ClickItem(0)
            ClickItem(2)
            Assert.True(arrFronPz(0).gifShow)
            ProgramFixture.WaitFor(Function() arrFronPz(0).move AndAlso arrFronPz(0).location.X < 100)
            ProgramFixture.WaitFor(Function() bolQjthreCancel AndAlso arrFronPz(0).location = New Point(100, 100))
            Assert.True(arrFronPz(0).show)
            Dim imgFrame As Image = arrFronPz(0).image
            ProgramFixture.WaitFor(Function() arrFronPz(0).image IsNot imgFrame)
        Finally
            File.Copy(strDb & ".bak", strDb, True)
            File.Delete("/Mshnxp/image/A_image/AT.gif")
        End Try
    End Sub
End Class
