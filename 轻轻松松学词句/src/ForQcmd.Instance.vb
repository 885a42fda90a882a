Imports System.ComponentModel


Partial Public Class ForQcmd
    Inherits System.Windows.Forms.Form

    '''''''''
    Private strCursorArea As String = ""
    ''''''
    Dim colorReadOnly As Color = Color.FromArgb(255, 57, 69, 74)
    Dim colorReadCan As Color = Color.FromArgb(255, 42, 43, 63)
    Dim worker As New BackgroundWorker

#Region "MainMenu"

#End Region


    ' Simple Singleton Instance
    ''' <summary>
    ''' Callers share one window while it is open and get a fresh one after it has been closed.
    ''' </summary>
    Public Shared ReadOnly Property Itself() As ForQcmd
        Get
            ' A closed form is disposed, so a new instance is created rather than returning
            ' one whose Show would throw ObjectDisposedException.
            If _Itself Is Nothing OrElse _Itself.IsDisposed Then
                _Itself = New ForQcmd
            End If
            Return _Itself
        End Get
    End Property

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and the managed
        ' components must not be touched.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class must run in both cases so the window handle is released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的

    Dim Str_Username As String = "YOUR_USERNAME"
    Dim Str_Password As String = "YOUR_PASSWORD"

End Class
