Imports System.Reflection

<Collection("Program")>
Public Class StartTests
    ' The window's Load handler, run again as at a start (offline) so that other tests' modes
    ' don't count.
    Private ReadOnly Load As Action =
        Sub()
            ' The current online flag is kept so that Load runs offline and the flag is put back
            ' for later tests.
            Dim bolOnline As Boolean = bolNet
            bolNet = False
            ' The private handler is invoked by reflection with a Nothing sender. It runs on the
            ' calling thread, which is why the tests pass Load through ProgramFixture.Ui.
            GetType(ForQcmd).GetMethod("ForQcmd_Load", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(myQcmd, {Nothing, EventArgs.Empty})
            bolNet = bolOnline
        End Sub

    <Fact>
    Public Sub TheMainWindowOpensAsConfigIniSetsIt()
        Dim strLines() As String = File.ReadAllLines("data/config.ini")
        ProgramFixture.Ui(Load)
        ' The title is expected to be the fixed prefix, then the first line of config.ini, then
        ' the unregistered suffix.
        Assert.Equal("轻轻松松学词句" & strLines(0) & "(未注册)", ProgramFixture.Ui(Function() myQcmd.Text))
        Assert.False(booReg)
        Assert.True(ProgramFixture.Ui(Function() myQcmd.音效效果Menu.Checked))
        Assert.True(ProgramFixture.Ui(Function() myQcmd.文字Menu.Enabled))
        Assert.True(ProgramFixture.Ui(Function() myQcmd.文件Menu.Enabled))
        ' The cover name comes from the first background entry after Load. The file must exist,
        ' and the loaded image must match its size.
        Dim strCover As String = "image/Icon/常用图片/" & arrBackPz(0).name
        Assert.True(File.Exists(strCover))
        Assert.Equal(New Bitmap(strCover).Size, ProgramFixture.Ui(Function() arrBackPz(0).image.Size))
    End Sub

    ' tests/run empties /Mshnxp before the run: the start makes the cache tree again.
    <Fact>
    Public Sub TheCacheTreeIsMadeAgain()
        ' Each folder is checked by absolute path under /Mshnxp, not relative to the working
        ' folder.
        For Each strDir As String In {"ysimage/C_image", "ysimage/Z_image", "image/C_image", "image/Z_image", "music", "data"}
            Assert.True(Directory.Exists("/Mshnxp/" & strDir), strDir)
        Next
    End Sub

    <Fact>
    Public Sub LineFourSetsTheWallpaperMenusPairByPair()
        Dim strOld As String = File.ReadAllText("data/config.ini")
        Try
            File.WriteAllText("data/config.ini", strOld.Replace("cszm-False,Cys-True,Kcb-False,Rcb-False,Dcb-True,", "cszm-True,Cys-True,Kcb-False,Rcb-True,Dcb-False,"))
            ProgramFixture.Ui(Load)
            Assert.True(ProgramFixture.Ui(Function() myQcmd.使用壁纸识记Menu.Checked))
            Assert.True(ProgramFixture.Ui(Function() myQcmd.显示成语树Menu.Checked))
            Assert.False(ProgramFixture.Ui(Function() myQcmd.显示课程表Menu.Checked))
            Assert.True(ProgramFixture.Ui(Function() myQcmd.显示日程表Menu.Checked))
            Assert.False(ProgramFixture.Ui(Function() myQcmd.显示单词表Menu.Checked))
        Finally
            ' The old text is written back and Load runs again, so later tests see the shipped
            ' menu state even after a failed assertion.
            File.WriteAllText("data/config.ini", strOld)
            ProgramFixture.Ui(Load)
        End Try
        Assert.False(ProgramFixture.Ui(Function() myQcmd.使用壁纸识记Menu.Checked))
    End Sub
End Class
