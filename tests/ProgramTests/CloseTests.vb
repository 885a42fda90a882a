''' <summary>Closing the main window: its own class, since it ends the program that the class runs.</summary>
<Collection("Program")>
Public Class CloseTests
    ''' <summary>退出 while the picture loop of a shown entry runs ends Sub Main.</summary>
    <Fact>
    Public Sub ExitWhileThePictureLoopRunsEndsTheProgram()
        Ui(Sub() myQcmd.汉语词句Menu.PerformClick())
        Ui(Sub() myQcmd.字数Menu.PerformClick())
        SelectNode("四个字")
        Ui(Sub() myQcmd.ListBoxLb.SelectedIndex = 0)
        Handler("ListBoxLb_Click")
        Dim sngTime As Single = intAllTime
        ProgramFixture.WaitFor(Function() intAllTime > sngTime)
        myQcmd.BeginInvoke(New Action(Sub() myQcmd.退出ToolStripMenuItem.PerformClick()))
        ProgramFixture.WaitFor(Function() Not ProgramFixture.thrUi.IsAlive, 30)
    End Sub
End Class
