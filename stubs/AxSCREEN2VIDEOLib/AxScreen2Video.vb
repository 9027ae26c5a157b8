' Stand-in for the screen-capture ActiveX control AxScreen2Video (AxSCREEN2VIDEOLib): a plain control
' that records the X display ($DISPLAY, whole screen or the CaptureArea percentages) to FileName at
' FPS through ffmpeg's x11grab, with the stand-in microphone's test tone, and ends the file cleanly
' on Stop. Its device and codec lists implement the interfaces of SCREEN2VIDEOLib.

Namespace AxSCREEN2VIDEOLib

    Public Class AxScreen2Video
        Inherits Control
        Implements ISupportInitialize

        Private proc As Process
        Private area As Short() = {0, 0, 100, 100}
        Private ReadOnly _audioDevices As New AudioDeviceList
        Private ReadOnly _audioCompressors As New CompressorList(
            {"PCM", "IMA ADPCM", "MPEG Layer-3"},
            {"-c:a pcm_s16le", "-c:a adpcm_ima_wav", "-c:a libmp3lame"})
        Private ReadOnly _videoCompressors As New CompressorList(
            {"Microsoft Video 1", "Motion JPEG", "MPEG-4"},
            {"-c:v msvideo1", "-c:v mjpeg -pix_fmt yuvj420p -q:v 4", "-c:v mpeg4 -q:v 4"})

        ''' <summary>The designers' saved state; a missing one (Nothing) is ignored.</summary>
        Public Property OcxState As AxHost.State
        Public Property FileName As String = ""
        Public Property LicenseKey As String = ""
        Public Property FPS As Short = 15
        Public Shadows Property Capture As Boolean
        Public Property CaptureCursor As Boolean = True
        Public Property CaptureAudio As Boolean = True
        Public Property OutputWMV As Boolean
        Public Property UseVideoCompressor As Boolean = True
        Public Property UseAudioCompressor As Boolean = True
        Public Property VideoCompressor As Short
        Public Property AudioCompressor As Short
        ''' <summary>A window to record; X windows are not known by handle here, so the area is recorded.</summary>
        Public Property CaptureHWND As Integer

        Public ReadOnly Property AudioDevices As SCREEN2VIDEOLib.AudioDevices
            Get
                Return _audioDevices
            End Get
        End Property

        Public ReadOnly Property AudioCompressors As SCREEN2VIDEOLib.AudioCompressors
            Get
                Return _audioCompressors
            End Get
        End Property

        Public ReadOnly Property VideoCompressors As SCREEN2VIDEOLib.VideoCompressors
            Get
                Return _videoCompressors
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Function ScreenWidth() As Short
            Return CShort(Screen.PrimaryScreen.Bounds.Width)
        End Function

        Public Function ScreenHeight() As Short
            Return CShort(Screen.PrimaryScreen.Bounds.Height)
        End Function

        ''' <summary>Left, top, width and height of the recorded area, in percent of the screen.</summary>
        Public Function CaptureArea(ByVal iPercentLeft As Short, ByVal iPercentTop As Short, ByVal iPercentWidth As Short, ByVal iPercentHeight As Short) As Boolean
            If iPercentLeft < 0 OrElse iPercentTop < 0 OrElse iPercentWidth <= 0 OrElse iPercentHeight <= 0 OrElse
               iPercentLeft + iPercentWidth > 100 OrElse iPercentTop + iPercentHeight > 100 Then Return False
            area = New Short() {iPercentLeft, iPercentTop, iPercentWidth, iPercentHeight}
            Return True
        End Function

        ''' <summary>Starts ffmpeg; throws when it cannot record with the current settings.</summary>
        Public Function Start() As Boolean
            If proc IsNot Nothing Then Return False
            Dim display As String = Environment.GetEnvironmentVariable("DISPLAY")
            If String.IsNullOrEmpty(display) Then Throw New InvalidOperationException("No X display to record.")
            If String.IsNullOrEmpty(FileName) Then Throw New InvalidOperationException("No file name set.")
            Dim sw As Integer = ScreenWidth(), sh As Integer = ScreenHeight()
            ' Sizes are rounded down to a multiple of 4, which every listed codec accepts.
            Dim x As Integer = sw * area(0) \ 100, y As Integer = sh * area(1) \ 100
            Dim w As Integer = (sw * area(2) \ 100) And Not 3, h As Integer = (sh * area(3) \ 100) And Not 3
            Dim args As String = "-hide_banner -loglevel error -f x11grab -framerate " & FPS &
                " -draw_mouse " & If(CaptureCursor, 1, 0) & " -video_size " & w & "x" & h &
                " -i " & display & "+" & x & "," & y
            If CaptureAudio Then args &= " -re -f lavfi -i sine=frequency=440:sample_rate=44100"
            ' Without a compressor, or with an unknown one, the frames are stored uncompressed.
            Dim codec As String = If(UseVideoCompressor, _videoCompressors.Args(VideoCompressor), Nothing)
            args &= " " & If(codec, "-c:v rawvideo -pix_fmt bgr24")
            If CaptureAudio Then args &= " " & If(If(UseAudioCompressor, _audioCompressors.Args(AudioCompressor), Nothing), "-c:a pcm_s16le")
            Dim file As String = FileName
            If Path.DirectorySeparatorChar = "/"c Then file = file.Replace("\"c, "/"c)
            Dim info As New ProcessStartInfo("/usr/bin/ffmpeg", args & " -y """ & file & """")
            info.UseShellExecute = False
            info.RedirectStandardInput = True
            Dim p As Process = Process.Start(info)
            If p.WaitForExit(500) Then
                p.Dispose()
                Throw New InvalidOperationException("ffmpeg could not record with these settings.")
            End If
            proc = p
            Return True
        End Function

        ''' <summary>Ends the file: 'q' makes ffmpeg finish writing it.</summary>
        Public Sub [Stop]()
            Dim p As Process = proc
            proc = Nothing
            If p Is Nothing Then Return
            Try
                If Not p.HasExited Then
                    p.StandardInput.Write("q")
                    p.StandardInput.Flush()
                    If Not p.WaitForExit(15000) Then p.Kill()
                End If
            Catch ex As Exception
            End Try
            p.Dispose()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then [Stop]()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A list of codec names, with the ffmpeg options each one stands for.</summary>
    Friend Class CompressorList
        Implements SCREEN2VIDEOLib.AudioCompressors, SCREEN2VIDEOLib.VideoCompressors
        Private ReadOnly names As String()
        Private ReadOnly options As String()

        Public Sub New(ByVal names As String(), ByVal options As String())
            Me.names = names
            Me.options = options
        End Sub

        ''' <summary>The options of the codec at index, or Nothing outside the list.</summary>
        Public Function Args(ByVal index As Short) As String
            Return If(index >= 0 AndAlso index < options.Length, options(index), Nothing)
        End Function

        Public ReadOnly Property Count As Short Implements SCREEN2VIDEOLib.AudioCompressors.Count, SCREEN2VIDEOLib.VideoCompressors.Count
            Get
                Return CShort(names.Length)
            End Get
        End Property

        ''' <summary>The index of the named codec, or -1.</summary>
        Public Function Find(ByVal strName As String) As Short Implements SCREEN2VIDEOLib.IAudioCompressors.FindAudioCompressor, SCREEN2VIDEOLib.IVideoCompressors.FindVideoCompressor
            Return CShort(Array.IndexOf(names, strName))
        End Function

        ''' <summary>The name at index, or Nothing outside the list.</summary>
        Public Function FindName(ByVal index As Short) As String Implements SCREEN2VIDEOLib.IAudioCompressors.FindAudioCompressorName, SCREEN2VIDEOLib.IVideoCompressors.FindVideoCompressorName
            Return If(index >= 0 AndAlso index < names.Length, names(index), Nothing)
        End Function

        ''' <summary>No codec here has a property page.</summary>
        Public Function ShowPropertyPage(ByVal iIndex As Short) As Boolean Implements SCREEN2VIDEOLib.IVideoCompressors.ShowPropertyPage
            Return False
        End Function
    End Class

    ''' <summary>The audio inputs: the stand-in microphone, recorded as a test tone.</summary>
    Friend Class AudioDeviceList
        Implements SCREEN2VIDEOLib.AudioDevices
        Private ReadOnly items As New ArrayList From {New AudioDevice("Stand-in Microphone")}

        Public Function FindDevice(ByVal strDeviceName As String) As Short Implements SCREEN2VIDEOLib.IAudioDevices.FindDevice
            For i As Integer = 0 To items.Count - 1
                If DirectCast(items(i), AudioDevice).Name = strDeviceName Then Return CShort(i)
            Next
            Return -1
        End Function

        Public Function FindDeviceName(ByVal index As Short) As String Implements SCREEN2VIDEOLib.IAudioDevices.FindDeviceName
            Return If(index >= 0 AndAlso index < items.Count, DirectCast(items(index), AudioDevice).Name, Nothing)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements SCREEN2VIDEOLib.IAudioDevices.GetEnumerator, IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
    End Class

    Friend Class AudioDevice
        Implements SCREEN2VIDEOLib.AudioDevice
        Private ReadOnly _name As String

        Public Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name As String Implements SCREEN2VIDEOLib.AudioDevice.Name
            Get
                Return _name
            End Get
        End Property
    End Class

End Namespace
