Imports System.Reflection
Imports Landalia.Library.Software

''' <summary>
''' Webcam and screen recordings started from the main window, through the DirectShow and
''' screen-capture stand-ins, and the trim dialog opened on the video they add.
''' </summary>
<Collection("Config folder")>
Public Class RecordingTests
    Implements IDisposable

    Private ReadOnly settings As New Settings
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "landalia-rec-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly main As Landalia2 = MainWindow()

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Loading the main window writes the default options; recordings then go to this folder.
        main.Show()
        Pump(500)
        Dim options = settings.GetOptions()
        options.WorkingDirectory = folder & "\"
        settings.SaveOptions(options)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>The main window's default instance, the one the screen recorder hands its file to.</summary>
    Private Shared Function MainWindow() As Landalia2
        Dim forms = GetType(Landalia2).Assembly.GetType("Landalia.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing, Nothing)
        Return DirectCast(forms.GetType().GetProperty("Landalia2").GetValue(forms, Nothing), Landalia2)
    End Function

    ''' <summary>A control or menu item of a form, by its designer name.</summary>
    Private Shared Function Part(Of T)(form As Object, name As String) As T
        Return DirectCast(form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(form, Nothing), T)
    End Function

    ''' <summary>What a mouse click on the control raises.</summary>
    Private Shared Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    Private Shared Sub Pump(milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Runs the steps one per tick, every interval, while a dialog is open.</summary>
    Private Shared Function Steps(interval As Integer, ParamArray actions As Action()) As Timer
        Dim timer As New Timer With {.Interval = interval}
        Dim index = 0
        AddHandler timer.Tick, Sub()
                                   If index = actions.Length - 1 Then timer.Stop()
                                   index += 1
                                   actions(index - 1)()
                               End Sub
        timer.Start()
        Return timer
    End Function

    Private Sub AssertAdded(name As String)
        Dim recording As New FileInfo(Path.Combine(folder, "Recording", name))
        Assert.True(recording.Exists AndAlso recording.Length > 0, name & " was not written")
        Assert.EndsWith("Recording\" & name, Part(Of Label)(main, "lblselectedvideoname").Text.Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub WebcamRecordingIsAddedToTheMainWindow()
        Dim recorder As RecordVideo = Nothing
        Steps(2000,
              Sub()
                  recorder = Application.OpenForms.OfType(Of RecordVideo)().Single()
                  Part(Of ToolStripItem)(recorder, "ToolStripStartRecordingBtn").PerformClick()
              End Sub,
              Sub() recorder.Close())

        Click(Part(Of Control)(main, "LandaliaStartMyWebcam"))

        AssertAdded("WebcamRecording.avi")
    End Sub

    <Fact>
    Public Sub ScreenRecordingIsAddedToTheMainWindow()
        Click(Part(Of Control)(main, "LandaliaRecordMyScreen"))
        Dim recorder = Application.OpenForms.OfType(Of LandaliaScreenRecorder)().Single()
        Pump(300)

        Part(Of Button)(recorder, "Button1").PerformClick()
        Pump(2000)
        Part(Of Button)(recorder, "Button2").PerformClick()
        Part(Of Button)(recorder, "Button4").PerformClick()

        AssertAdded("ScreenRecording.avi")
    End Sub

    <Fact>
    Public Sub TrimDialogReturnsTheRangeThatWasSet()
        Dim clip = Path.Combine(folder, "clip.avi")
        Diagnostics.Process.Start("/usr/bin/ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25:duration=20 """ & clip & """").WaitForExit()
        main.AddVideo(clip)

        Dim trim As Preview = Nothing
        Steps(1000,
              Sub()
                  trim = Application.OpenForms.OfType(Of Preview)().Single()
                  Dim range = Part(Of RangeBar)(trim, "rangeBar1")
                  range.RangeMinimum = 4
                  range.RangeMaximum = 15
              End Sub,
              Sub() Part(Of Button)(trim, "button1").PerformClick())
        Click(Part(Of Control)(main, "btncrop"))

        Assert.Equal(4, trim.start)
        Assert.Equal(15, trim.end)
        Dim video = DirectCast(GetType(Landalia2).GetField("VideoInfo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(main), InfoList.VideoInfo)
        Assert.Equal(4, video.VideoStart)
        Assert.Equal(15, video.VideoEnd)
        Assert.Equal(11, video.Duration)
    End Sub
End Class
