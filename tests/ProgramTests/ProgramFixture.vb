Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program as its user does: Sub Main on its own UI thread, with the test's output
''' folder (where the install folder is copied) as the working folder. Tests act on the main
''' window myQcmd through Ui, on that thread.
''' </summary>
Public Class ProgramFixture
    Private Shared ReadOnly objLock As New Object
    Private Shared bolStarted As Boolean
    ''' <summary>The thread that runs Sub Main; it ends when Application.Run returns.</summary>
    Friend Shared thrUi As Thread

    Public Sub New()
        SyncLock objLock
            If bolStarted Then Exit Sub
            Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
            thrUi = New Thread(AddressOf main.Main)
            thrUi.SetApartmentState(ApartmentState.STA)
            thrUi.IsBackground = True
            thrUi.Start()
            WaitFor(Function() Application.OpenForms.Count > 0, 60)
            WaitFor(Function() Ui(Function() myQcmd.Visible), 60)
            ' The pointer goes to the screen's corner, off the window, so that no real mouse
            ' move comes between a test's own mouse events.
            Ui(Sub() Cursor.Position = Point.Empty)
            bolStarted = True
        End SyncLock
    End Sub

    ''' <summary>Runs an action on the program's UI thread.</summary>
    Public Shared Sub Ui(ByVal action As Action)
        Settle()
        Application.OpenForms(0).Invoke(action)
    End Sub

    Public Shared Function Ui(Of T)(ByVal func As Func(Of T)) As T
        Settle()
        Return CType(Application.OpenForms(0).Invoke(func), T)
    End Function

    ''' <summary>
    ''' A user's next click comes after the picture loop has ended once it was told to stop; under
    ''' Mono the worker stays busy until its loop returns. A modal window may hold the loop, so
    ''' the wait is short.
    ''' </summary>
    Private Shared Sub Settle()
        SpinWait.SpinUntil(Function() Not (bolShowPictureStop AndAlso myQcmd.BackgroundWorkerShow.IsBusy), 2000)
    End Sub

    ''' <summary>Runs a private event handler of the main window, as the control's event does.</summary>
    Public Shared Sub Handler(ByVal strName As String, Optional ByVal e As EventArgs = Nothing)
        Ui(Sub() GetType(ForQcmd).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(myQcmd, {myQcmd, If(e, EventArgs.Empty)}))
    End Sub

    ''' <summary>Raises a control's On… event as the user's click does.</summary>
    Public Shared Sub Raise(ByVal ctl As Object, ByVal strOn As String, ByVal e As EventArgs)
        Ui(Sub() ctl.GetType().GetMethod(strOn, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(ctl, {e}))
    End Sub

    ''' <summary>Chooses a tree node by its path of texts, as a click does.</summary>
    Public Shared Sub SelectNode(ByVal ParamArray strPath() As String)
        Ui(Sub()
               Dim nodes As TreeNodeCollection = myQcmd.TreeView1.Nodes, node As TreeNode = Nothing
               For Each strText As String In strPath
                   node = nodes.Cast(Of TreeNode).First(Function(n) n.Text = strText) : nodes = node.Nodes
               Next
               myQcmd.TreeView1.SelectedNode = Nothing
               myQcmd.TreeView1.SelectedNode = node
           End Sub)
    End Sub

    ''' <summary>Clicks a grid cell by row and column name.</summary>
    Public Shared Sub ClickCell(ByVal intRow As Integer, ByVal strCol As String)
        Dim intCol As Integer = Ui(Function() myQcmd.DataGridView1.Columns(strCol).Index)
        Ui(Sub() myQcmd.DataGridView1.CurrentCell = myQcmd.DataGridView1(intCol, intRow))
        Raise(myQcmd.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(intCol, intRow))
    End Sub

    Public Shared Function Items() As String()
        Return Ui(Function() myQcmd.ListBoxLb.Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray)
    End Function

    ''' <summary>The message box now open, if any (run on the UI thread).</summary>
    Public Shared Function Box() As Form
        Return Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
    End Function

    ''' <summary>Waits for the message box, answers it with result and returns its text.</summary>
    Public Shared Function AnswerBox(ByVal result As DialogResult) As String
        WaitFor(Function() Ui(Function() Box() IsNot Nothing))
        Return Ui(Function()
                      Dim frm As Form = Box()
                      Dim strText As String = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
                      frm.DialogResult = result
                      Return strText
                  End Function)
    End Function

    ''' <summary>
    ''' Runs the action off the UI thread as a user's click; a message box shown meanwhile is
    ''' answered OK. Returns the box's text, or Nothing when none came.
    ''' </summary>
    Public Shared Function BoxDuring(ByVal action As Action) As String
        Dim tskAction As Tasks.Task = Tasks.Task.Run(action)
        WaitFor(Function() tskAction.IsCompleted OrElse Ui(Function() Box() IsNot Nothing))
        Dim strText As String = If(tskAction.IsCompleted, Nothing, AnswerBox(DialogResult.OK))
        tskAction.Wait()
        Return strText
    End Function

    ''' <summary>What the stand-ins have recorded in $STUB_LOG so far ("" before the first record).</summary>
    Public Shared Function StubLog() As String
        Dim strLog As String = Environment.GetEnvironmentVariable("STUB_LOG")
        Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
    End Function

    Public Shared Function Status() As String
        Return Ui(Function() myQcmd.提示Status.Text)
    End Function

    ''' <summary>Waits until the condition holds, letting the UI thread work meanwhile.</summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 20)
        Dim dtEnd As Date = Now.AddSeconds(intSeconds)
        Do Until condition()
            If Now > dtEnd Then Throw New TimeoutException("condition not met in " & intSeconds & " s")
            Thread.Sleep(100)
        Loop
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
