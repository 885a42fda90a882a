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

    Public Sub New()
        SyncLock objLock
            If bolStarted Then Exit Sub
            Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
            Dim thrUi As New Thread(AddressOf main.Main)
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
