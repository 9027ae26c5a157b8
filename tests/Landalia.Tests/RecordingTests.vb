''' <summary>
''' Webcam and screen recordings started from the main window, through the DirectShow and screen-capture
''' stand-ins.
''' </summary>
<Collection("Config folder")>
Public Class RecordingTests
    Implements IDisposable

    Private ReadOnly settings As New Settings
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "landalia-rec-" & Guid.NewGuid.ToString("N"))
    ' The main window's default instance, the one the screen recorder hands its file to.
    Private ReadOnly main As Landalia2

    Public Sub New()
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
        main = Global.Landalia.My.MyProject.Forms.Landalia2
        ' Loading the main window writes the default options; recordings then go to this folder.
        main.Show()
        Pump(500)
        Dim options = settings.GetOptions()
        options.WorkingDirectory = folder & "\"
        settings.SaveOptions(options)
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>What a mouse click on the control raises.</summary>
    Private Shared Sub Click(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs the steps one per tick, every interval, while a dialog is open.</summary>
    Private Shared Sub Steps(interval As Integer, ParamArray actions As Action())
        Dim timer As New Timer With {.Interval = interval}
        Dim index = 0
        AddHandler timer.Tick, Sub()
                                   If index = actions.Length - 1 Then timer.Stop()
                                   index += 1
                                   actions(index - 1)()
                               End Sub
        timer.Start()
    End Sub

    Private Sub AssertAdded(name As String)
        Dim recording As New FileInfo(Path.Combine(folder, "Recording", name))
        Assert.True(recording.Exists AndAlso recording.Length > 0, name & " was not written")
        Assert.EndsWith("Recording\" & name, main.lblselectedvideoname.Text.Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub WebcamRecordingIsAddedToTheMainWindow()
        Dim recorder As RecordVideo = Nothing
        Dim stillOpen As Boolean
        Dim answer = Sub(text As String) Steps(1000, Sub() Application.OpenForms.Cast(Of Form)().SelectMany(Function(box) box.Controls.OfType(Of Button)()).First(Function(b) b.Text = text).PerformClick())
        Steps(2000,
              Sub()
                  recorder = Application.OpenForms.OfType(Of RecordVideo)().Single()
                  recorder.ToolStripStartRecordingBtn.PerformClick()
              End Sub,
              Sub()
                  ' "Do you have finish recording?" is answered No, and a second recording is made.
                  answer("No")
                  recorder.ToolStripStopRecordingBtn.PerformClick()
              End Sub,
              Sub() recorder.ToolStripStartRecordingBtn.PerformClick(),
              Sub()
                  ' Answered Yes, which closes the recorder.
                  answer("Yes")
                  recorder.ToolStripStopRecordingBtn.PerformClick()
              End Sub,
              Sub()
                  ' Answered Yes, the recorder has closed; one still open is closed here, and the test fails.
                  stillOpen = Not recorder.IsDisposed
                  If stillOpen Then recorder.Close()
              End Sub)

        Click(main.LandaliaStartMyWebcam)

        Assert.False(stillOpen)
        Assert.True(main.Enabled)
        Assert.True(New FileInfo(Path.Combine(folder, "Recording", "WebcamRecording.avi")).Length > 0)
        AssertAdded("WebcamRecording (2).avi")
    End Sub

    <Fact>
    Public Sub ScreenRecordingIsAddedToTheMainWindow()
        Click(main.LandaliaRecordMyScreen)
        Dim recorder = Application.OpenForms.OfType(Of LandaliaScreenRecorder)().Single()
        Pump(300)

        recorder.Button1.PerformClick()
        Pump(2000)
        recorder.Button2.PerformClick()
        recorder.Button4.PerformClick()

        AssertAdded("ScreenRecording.avi")
    End Sub
End Class
