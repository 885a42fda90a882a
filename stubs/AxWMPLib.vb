' Stand-in for the Windows Media Player ActiveX control (AxWMPLib, WMPLib): a device that this
' machine lacks. It decodes nothing: it keeps the play state, raises PlayStateChange, lets the
' position run with the clock while playing, and writes each URL, play, pause and stop to
' standard output. A file's length is taken as its size at 128 kbit/s.
Namespace Global.WMPLib
    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsScanForward = 4
        wmppsScanReverse = 5
        wmppsBuffering = 6
        wmppsWaiting = 7
        wmppsMediaEnded = 8
        wmppsTransitioning = 9
        wmppsReady = 10
        wmppsReconnecting = 11
    End Enum
End Namespace

Namespace Global.AxWMPLib
    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    Public Class AxWindowsMediaPlayer
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        ''' <summary>
        ''' OcxState is only kept here, while the real AxHost control applies the saved state it
        ''' holds when the ActiveX control is created.
        ''' </summary>
        Public Property OcxState As System.Windows.Forms.AxHost.State
        Public Property uiMode As String = "full"
        Public ReadOnly Property Ctlcontrols As WMPControls
        Public ReadOnly Property settings As New WMPSettings
        Public ReadOnly Property currentMedia As New WMPMedia(Me)

        Private strUrl As String
        Private intState As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private dblStart As Double
        Private dblPlayed As Double
        Private intPlayed As Integer
        Private WithEvents tmrClock As New System.Windows.Forms.Timer With {.Interval = 100}

        Public Sub New()
            Ctlcontrols = New WMPControls(Me)
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing here, while the real AxHost uses this pair to hold off
        ''' and then create the ActiveX control.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property URL As String
            Get
                Return If(strUrl, "")
            End Get
            Set(ByVal value As String)
                strUrl = value
                Console.WriteLine("WMP URL " & value)
                subSetState(WMPLib.WMPPlayState.wmppsStopped)
                dblPlayed = 0
                intPlayed = 0
                ' Here a URL that isn't empty always starts playing, while the real control does
                ' so only while settings.autoStart is true (its default), and this stub has no
                ' autoStart.
                If Not String.IsNullOrEmpty(value) Then Ctlcontrols.play()
            End Set
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return intState
            End Get
        End Property

        ' Seconds of the current file: its size at 128 kbit/s; 0 when it can't be read.
        Friend ReadOnly Property Duration As Double
            Get
                Dim strPath As String = If(strUrl, "")
                If strPath.StartsWith("http://") Then Return 0
                If Not System.IO.File.Exists(strPath) Then Return 0
                Return New System.IO.FileInfo(strPath).Length / 16000
            End Get
        End Property

        Friend Property Position As Double
            Get
                If intState = WMPLib.WMPPlayState.wmppsPlaying Then
                    Return dblPlayed + Microsoft.VisualBasic.DateAndTime.Timer - dblStart
                End If
                Return dblPlayed
            End Get
            Set(ByVal value As Double)
                dblPlayed = value
                dblStart = Microsoft.VisualBasic.DateAndTime.Timer
            End Set
        End Property

        Friend Sub subDo(ByVal strWhat As String)
            Console.WriteLine("WMP " & strWhat & " " & URL)
            Select Case strWhat
                Case "play"
                    If String.IsNullOrEmpty(strUrl) Then Exit Sub
                    dblStart = Microsoft.VisualBasic.DateAndTime.Timer
                    subSetState(WMPLib.WMPPlayState.wmppsPlaying)
                    tmrClock.Start()
                Case "pause"
                    If intState <> WMPLib.WMPPlayState.wmppsPlaying Then Exit Sub
                    dblPlayed = Position
                    subSetState(WMPLib.WMPPlayState.wmppsPaused)
                Case "stop"
                    dblPlayed = 0
                    subSetState(WMPLib.WMPPlayState.wmppsStopped)
            End Select
        End Sub

        Private Sub subSetState(ByVal intNew As WMPLib.WMPPlayState)
            If intState = intNew Then Exit Sub
            intState = intNew
            If intNew <> WMPLib.WMPPlayState.wmppsPlaying Then tmrClock.Stop()
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(intNew))
        End Sub

        ' The end of the file: played again while playCount allows, else MediaEnded then Stopped.
        Private Sub tmrClock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrClock.Tick
            If Position < Duration Then Exit Sub
            intPlayed += 1
            If intPlayed < settings.playCount Then
                Position = 0
                Exit Sub
            End If
            dblPlayed = Duration
            subSetState(WMPLib.WMPPlayState.wmppsMediaEnded)
            subSetState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        Public Class WMPControls
            Private ReadOnly myPlayer As AxWindowsMediaPlayer
            Friend Sub New(ByVal player As AxWindowsMediaPlayer)
                myPlayer = player
            End Sub
            Public Sub play()
                myPlayer.subDo("play")
            End Sub
            Public Sub pause()
                myPlayer.subDo("pause")
            End Sub
            Public Sub [stop]()
                myPlayer.subDo("stop")
            End Sub
            Public Property currentPosition As Double
                Get
                    Return myPlayer.Position
                End Get
                Set(ByVal value As Double)
                    myPlayer.Position = value
                End Set
            End Property
        End Class

        Public Class WMPSettings
            Public Property playCount As Integer = 1
            ''' <summary>
            ''' volume is stored and changes nothing here, while in WMP it sets the loudness from 0
            ''' to 100.
            ''' </summary>
            Public Property volume As Integer = 50
        End Class

        Public Class WMPMedia
            Private ReadOnly myPlayer As AxWindowsMediaPlayer
            Friend Sub New(ByVal player As AxWindowsMediaPlayer)
                myPlayer = player
            End Sub
            Public ReadOnly Property durationString As String
                Get
                    Dim intSeconds As Integer = CInt(Math.Ceiling(myPlayer.Duration))
                    Return (intSeconds \ 60).ToString("00") & ":" & (intSeconds Mod 60).ToString("00")
                End Get
            End Property
        End Class
    End Class
End Namespace
