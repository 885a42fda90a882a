<Collection("Program")>
Public Class StartTests
    <Fact>
    Public Sub TheMainWindowOpensAsConfigIniSetsIt()
        Dim strLines() As String = File.ReadAllLines("data/config.ini")
        Assert.Equal("轻轻松松学词句" & strLines(0) & "(未注册)", ProgramFixture.Ui(Function() myQcmd.Text))
        Assert.False(booReg)
        Assert.True(ProgramFixture.Ui(Function() myQcmd.音效效果Menu.Checked))
        Assert.True(ProgramFixture.Ui(Function() myQcmd.文件Menu.Enabled))
        Assert.False(ProgramFixture.Ui(Function() myQcmd.学习Menu.Enabled))
        Assert.NotNull(arrBackPz(0).image)
        Assert.True(Directory.Exists("/Mshnxp/ysimage/C_image"))
    End Sub
End Class
