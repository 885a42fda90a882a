Imports System.Reflection

<Collection("Program")>
Public Class MusicTests
    Private Const SONG As String = "GS快乐的一天.mp3"
    Private Shared ReadOnly strLrc As String = "/Mshnxp/music/GS快乐的一天.txt"

    ' A click as the user gives it: the control's own Click event.
    Private Shared Sub subClick(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ' Picks the tree node parent/child and then the list item that starts with strItem.
    Private Shared Sub subPick(ByVal strParent As String, ByVal strChild As String, ByVal strItem As String)
        ProgramFixture.Ui(Sub()
                              Dim node As TreeNode = myQcmd.TreeView1.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = strParent)
                              If strChild IsNot Nothing Then node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = strChild)
                              myQcmd.TreeView1.SelectedNode = node
                          End Sub)
        ProgramFixture.Ui(Sub()
                              myQcmd.ListBoxLb.SelectedIndex = myQcmd.ListBoxLb.Items.Cast(Of Object).ToList.FindIndex(Function(o) o.ToString.StartsWith(strItem))
                              subClick(myQcmd.ListBoxLb)
                          End Sub)
    End Sub

    ' 工具 → 音乐播放, 歌曲 → 生活, the song.
    Private Shared Sub subPickSong()
        ProgramFixture.Ui(Sub() myQcmd.音乐播放Menu.PerformClick())
        subPick("歌曲", "生活", SONG)
    End Sub

    <Fact>
    Public Sub PlayingASongShowsTheLyricLineThePlayerReaches()
        subPickSong()
        Assert.True(bolLrc)
        Assert.Equal("太阳出来照四方", arrSoundPz(1).name)
        ProgramFixture.Ui(Sub()
                              subClick(myQcmd.labelPlay)
                              myQcmd.AWMP.Ctlcontrols.currentPosition = 8.5
                          End Sub)
        ProgramFixture.WaitFor(Function() ProgramFixture.Ui(Function() intPageNo = 2 And myQcmd.文件Status.Text.StartsWith("00:08")))
        Assert.True(File.Exists("/Mshnxp/music/" & SONG))
        ProgramFixture.Ui(Sub()
                              subClick(myQcmd.labelStop)
                              subClick(myQcmd.labelBack)
                          End Sub)
    End Sub

    <Fact>
    Public Sub StampingALineAndSavingWritesItsTimeToTheLyricFile()
        subPickSong()
        Dim bytLrc() As Byte = File.ReadAllBytes(strLrc)
        ProgramFixture.Ui(Sub()
                              myQcmd.行序Menu.PerformClick()
                              subClick(myQcmd.labelPlay)
                              myQcmd.AWMP.Ctlcontrols.currentPosition = 2.5
                          End Sub)
        ProgramFixture.WaitFor(Function() ProgramFixture.Ui(Function() myQcmd.文件Status.Text.StartsWith("00:02")))
        Dim strStamp As String = ProgramFixture.Ui(Function()
                                                       Dim grid As DataGridView = myQcmd.DataGridView1
                                                       grid.CurrentCell = grid(0, 1)
                                                       grid.BeginEdit(True)   ' as Mono's click on the current cell does
                                                       GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(0, 1)})
                                                       subClick(myQcmd.labelStop)
                                                       subClick(myQcmd.labelSave)
                                                       Return Trim(grid(0, 1).Value)
                                                   End Function)
        Dim strLines() As String = File.ReadAllLines(strLrc)
        Assert.Equal(bytLrc, File.ReadAllBytes("/Mshnxp/music/bak_GS快乐的一天.txt"))
        File.WriteAllBytes(strLrc, bytLrc)
        Assert.Matches("^00:02\.\d\d$", strStamp)
        Assert.Equal("[" & strStamp & "]太阳出来照四方<|WZ太阳.gif|0|瞬间进出-中速|200,50|0,0,64,64|64,64|没有旋转|不透明|>", strLines(1))
        Assert.Equal("[00:08.00]", Left(strLines(2), 10))
        Assert.StartsWith("简介", strLines(6))
        ProgramFixture.Ui(Sub()
                              subClick(myQcmd.labelBack)
                              Assert.Equal("工具-音乐播放", strDoType)
                              subClick(myQcmd.labelBack)
                          End Sub)
    End Sub

    <Fact>
    Public Sub PickingAPhotoShowsIt()
        ProgramFixture.Ui(Sub() myQcmd.家庭影集Menu.PerformClick())
        Assert.Equal("工具-家庭影集", strDoType)
        subPick("长辈", Nothing, "长辈照片.jpg")
        Dim imgPhoto As Image = Image.FromFile("photo/长辈/长辈照片.jpg")
        Assert.Equal(imgPhoto.Size, ProgramFixture.Ui(Function() myQcmd.PictureBoxBj1.BackgroundImage.Size))
        ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
    End Sub

    ' The reader takes back what ModSave's background and foreground writers write: saving the
    ' lines just read leaves the lyric file as it was.
    <Fact>
    Public Sub TheLyricFileReadsBackAsItsWriterWritesIt()
        subPickSong()
        Dim strBefore() As String = File.ReadAllLines(strLrc)
        Assert.Equal("CH碧海蓝天.jpg", arrBackPz(2).name)
        Assert.Equal(New Point(100, 80), arrFronPz(2).location)
        ProgramFixture.Ui(Sub()
                              For Each strDoType In {"编辑-歌词-音乐背景", "编辑-歌词-音乐前景"}
                                  subSaveEdit()
                              Next
                              strDoType = "工具-音乐播放"
                              subClick(myQcmd.labelBack)
                          End Sub)
        Assert.Equal(strBefore, File.ReadAllLines(strLrc))
    End Sub

    ' A picture picked in the picture window is stored by its full path, which under Mono holds no
    ' "\": the reader opens it from there and asks the server for nothing (a 404 shows a box).
    <Fact>
    Public Sub APictureStoredByItsPathIsReadFromThatPath()
        subPickSong()   ' the lyric file is downloaded
        ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
        Dim bytLrc() As Byte = File.ReadAllBytes(strLrc)
        Dim strPath As String = Path.GetFullPath("image/CJ红幕舞台.jpg"), strBox As String = Nothing
        File.WriteAllText(strLrc, File.ReadAllText(strLrc).Replace("CH碧海蓝天.jpg", strPath))
        Try
            strBox = ProgramFixture.BoxDuring(AddressOf subPickSong)
        Finally
            File.WriteAllBytes(strLrc, bytLrc)
        End Try
        Assert.Null(strBox)
        Assert.Equal(strPath, arrBackPz(2).name)
        ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
    End Sub

    ' The rows of 行序 and 字序 are tall enough for Mono to draw their 9-pt text (17 px and up).
    <Fact>
    Public Sub TheLineAndCharacterGridsRowsHoldTheirText()
        subPickSong()
        For Each mnu As ToolStripMenuItem In {myQcmd.行序Menu, myQcmd.字序Menu}
            ProgramFixture.Ui(Sub() mnu.PerformClick())
            Assert.All(ProgramFixture.Ui(Function() myQcmd.DataGridView1.Rows.Cast(Of DataGridViewRow).ToArray), Sub(r) Assert.True(r.Height >= 17))
            ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
        Next
        ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
    End Sub

    ' 编辑 → 歌词 → 音乐背景 lists each line's gradient under the names the gradient drawing knows.
    <Fact>
    Public Sub TheBackgroundGridShowsEachLinesGradient()
        subPickSong()
        ProgramFixture.Ui(Sub() myQcmd.音乐背景Menu.PerformClick())
        Assert.Equal("左右对半", ProgramFixture.Ui(Function() myQcmd.DataGridView1.Rows(0).Cells("jbfs").Value))
        Assert.Equal(UBound(arrSoundPz) + 1, ProgramFixture.Ui(Function() myQcmd.DataGridView1.RowCount))   'the last line's row too
        ' A scene speed chosen on line 1 runs line 1's effect.
        ProgramFixture.Ui(Sub()
                              myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1.Rows(1).Cells("speedEff")
                              myQcmd.DataGridView1.CurrentCell.Value = "快速"
                              subEffectView()
                          End Sub)
        Assert.Equal(1, CInt(intBjLayer))
        Assert.EndsWith("-快速", arrBackPz(1).Effect)
        ' Opening line 1's scene speed leaves line 0's locked cell locked.
        ProgramFixture.Ui(Sub()
                              subGridColumnEditCancel(0, ",speedEff,")
                              subGridColumnEditOk(1, ",speedEff,")
                          End Sub)
        Assert.True(ProgramFixture.Ui(Function() myQcmd.DataGridView1.Rows(0).Cells("speedEff").ReadOnly))
        ProgramFixture.Ui(Sub()
                              subClick(myQcmd.labelBack)
                              subClick(myQcmd.labelBack)
                          End Sub)
    End Sub

    ' 字序 takes a line of up to 20 items (40 columns) and saves the lengths of a full line.
    <Fact>
    Public Sub TheCharacterGridTakesAndSavesTwentyItemsALine()
        subPickSong()
        Dim bytLrc() As Byte = File.ReadAllBytes(strLrc), strLine As String = arrSoundPz(0).name
        Try
            arrSoundPz(0).name = New String("一"c, 21)
            Assert.Equal("一句太长，请缩成二句", ProgramFixture.BoxDuring(Sub() ProgramFixture.Ui(Sub() myQcmd.字序Menu.PerformClick())))
            ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
            arrSoundPz(0).name = New String("一"c, 20)
            ProgramFixture.Ui(Sub()
                                  myQcmd.字序Menu.PerformClick()
                                  For k As Integer = 2 To 40 Step 2
                                      myQcmd.DataGridView1(k, 0).Value = "1"
                                  Next
                                  subClick(myQcmd.labelSave)
                              End Sub)
            Assert.Equal(New String("1"c, 20) & ",20", arrSoundPz(0).WordTime)
        Finally
            arrSoundPz(0).name = strLine
            File.WriteAllBytes(strLrc, bytLrc)
        End Try
        ProgramFixture.Ui(Sub()
                              subClick(myQcmd.labelBack)
                              subClick(myQcmd.labelBack)
                          End Sub)
    End Sub

    ' With no lyric lines read, the lyric grids open empty.
    <Fact>
    Public Sub WithNoLyricLinesTheLyricGridsOpenEmpty()
        subPickSong()
        Dim arrWas() As soundStruc = arrSoundPz
        Try
            arrSoundPz = Nothing
            For Each mnu As ToolStripMenuItem In {myQcmd.行序Menu, myQcmd.字序Menu, myQcmd.音乐背景Menu, myQcmd.音乐前景Menu}
                ProgramFixture.Ui(Sub() mnu.PerformClick())
                Assert.Equal(0, ProgramFixture.Ui(Function() myQcmd.DataGridView1.RowCount))
                ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
            Next
        Finally
            arrSoundPz = arrWas
        End Try
        ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
    End Sub

    ' [mm:ss.xx] is a line's start; a line lasts until the next line starts, and the last line
    ' only ends the one before. A last line starting 简介 is the song's introduction.
    <Fact>
    Public Sub EachLineLastsUntilTheNextLineStarts()
        subPickSong()
        Assert.Equal(5, UBound(arrSoundPz))
        Assert.Equal("00:04.00", arrSoundPz(1).startTime)
        Assert.All(arrSoundPz.Take(5), Sub(s) Assert.Equal("4", s.number))
        Assert.StartsWith("简介", strSql)
        ProgramFixture.Ui(Sub() subClick(myQcmd.labelBack))
    End Sub
End Class
