' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer) and its
' WMPLib types: a plain renderer that shows a blank panel. It keeps the play state and a position
' that advances while playing, up to the media's length (read with Debian's ffprobe), and raises
' PlayStateChange on each change.

Namespace WMPLib

    Public Enum WMPPlayState
        wmppsUndefined = 0
        wmppsStopped = 1
        wmppsPaused = 2
        wmppsPlaying = 3
        wmppsMediaEnded = 8
        wmppsReady = 10
    End Enum

    Public Interface IWMPControls
        Sub play()
        Sub pause()
        Sub [stop]()
        Property currentPosition As Double
    End Interface

    Public Interface IWMPSettings
        Property volume As Integer
    End Interface

End Namespace

Namespace AxWMPLib

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As Integer

        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits Control
        Implements ISupportInitialize, WMPLib.IWMPControls, WMPLib.IWMPSettings

        Private _url As String = ""
        Private _state As WMPLib.WMPPlayState = WMPLib.WMPPlayState.wmppsUndefined
        Private duration As Double = 0
        Private startPosition As Double = 0
        Private ReadOnly clock As New Stopwatch
        Private WithEvents ticker As New Timer With {.Interval = 100}

        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

        Public Sub New()
            BackColor = Color.Black
        End Sub

        ''' <summary>The designers' saved state; a missing one (Nothing) is ignored.</summary>
        Public Property OcxState As AxHost.State
        ''' <summary>
        ''' Only stored: nothing here reads it and no controls are drawn, unlike Windows Media
        ''' Player, where uiMode full shows the transport controls.
        ''' </summary>
        Public Property uiMode As String = "full"
        ''' <summary>
        ''' Only stored: this stub plays no sound, so the volume has no effect, unlike Windows Media
        ''' Player.
        ''' </summary>
        Public Property volume As Integer = 50 Implements WMPLib.IWMPSettings.volume

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Opening a file stops what was playing and reads the new file's length.</summary>
        Public Property URL As String
            Get
                Return _url
            End Get
            Set(ByVal value As String)
                [stop]()
                _url = If(value, "")
                duration = If(_url = "", 0, ReadDuration(_url))
                ' Setting URL only reaches Ready here and never starts playing. In Windows Media
                ' Player, autoStart is on by default, so setting URL starts playback.
                SetState(If(_url = "", WMPLib.WMPPlayState.wmppsUndefined, WMPLib.WMPPlayState.wmppsReady))
            End Set
        End Property

        Public ReadOnly Property Ctlcontrols As WMPLib.IWMPControls
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property settings As WMPLib.IWMPSettings
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property playState As WMPLib.WMPPlayState
            Get
                Return _state
            End Get
        End Property

        Public Property currentPosition As Double Implements WMPLib.IWMPControls.currentPosition
            Get
                Return Math.Min(startPosition + clock.Elapsed.TotalSeconds, If(duration > 0, duration, Double.MaxValue))
            End Get
            Set(ByVal value As Double)
                startPosition = Math.Max(0, If(duration > 0, Math.Min(value, duration), value))
                If clock.IsRunning Then clock.Restart() Else clock.Reset()
            End Set
        End Property

        Public Sub play() Implements WMPLib.IWMPControls.play
            If _url = "" OrElse _state = WMPLib.WMPPlayState.wmppsPlaying Then Return
            clock.Restart()
            ticker.Start()
            SetState(WMPLib.WMPPlayState.wmppsPlaying)
        End Sub

        Public Sub pause() Implements WMPLib.IWMPControls.pause
            If _state <> WMPLib.WMPPlayState.wmppsPlaying Then Return
            Hold()
            SetState(WMPLib.WMPPlayState.wmppsPaused)
        End Sub

        ''' <summary>Stopping rewinds to the start.</summary>
        Public Sub [stop]() Implements WMPLib.IWMPControls.stop
            Hold()
            startPosition = 0
            If _state = WMPLib.WMPPlayState.wmppsPlaying OrElse _state = WMPLib.WMPPlayState.wmppsPaused Then SetState(WMPLib.WMPPlayState.wmppsStopped)
        End Sub

        Private Sub Hold()
            startPosition = currentPosition
            clock.Reset()
            ticker.Stop()
        End Sub

        Private Sub SetState(ByVal state As WMPLib.WMPPlayState)
            If state = _state Then Return
            _state = state
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(state))
        End Sub

        Private Sub ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ticker.Tick
            If duration > 0 AndAlso currentPosition >= duration Then
                Hold()
                SetState(WMPLib.WMPPlayState.wmppsMediaEnded)
                [stop]()
                SetState(WMPLib.WMPPlayState.wmppsStopped)
            End If
        End Sub

        ''' <summary>The length in seconds, or 0 when ffprobe cannot read the file.</summary>
        Private Shared Function ReadDuration(ByVal file As String) As Double
            If Path.DirectorySeparatorChar = "/"c Then file = file.Replace("\"c, "/"c)
            Try
                Dim info As New ProcessStartInfo("/usr/bin/ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & file & """")
                info.UseShellExecute = False
                info.RedirectStandardOutput = True
                Using p As Process = Process.Start(info)
                    Dim text As String = p.StandardOutput.ReadToEnd().Trim()
                    p.WaitForExit()
                    Dim seconds As Double
                    If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, seconds) Then Return seconds
                End Using
            Catch ex As Exception
            End Try
            Return 0
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then ticker.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
