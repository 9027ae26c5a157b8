''' <summary>
''' ffmpeg's probe (AddVideo), the encode (FFMPEG.ConvertVideo) and its cancel, through the ffmpeg.exe
''' and AtomicParsley.exe stand-ins and the x264 presets the build puts beside the program.
''' </summary>
<Collection("Config folder")>
Public Class VideoTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "landalia-video-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly settings As New Settings
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' As the main window does at start-up: it saves its folder as the app path, where the program
        ' looks for its tools (here the test bin folder), and makes sure this Windows user has a record.
        Dim config As New ConfigInfo
        config.Path = Environment.CurrentDirectory
        settings.SaveConfigPath(config)
        settings.SaveUser(New UserInfo With {.FirstName = "1111111111111"})
        SharedValue.UserCancel = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SharedValue.UserCancel = True
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Runs one of Debian's tools and returns what it writes on standard output.</summary>
    Private Shared Function Run(tool As String, arguments As String) As String
        Dim si As New ProcessStartInfo(tool, arguments)
        si.UseShellExecute = False
        si.RedirectStandardOutput = True
        Dim p = Process.Start(si)
        Dim output = p.StandardOutput.ReadToEnd
        p.WaitForExit()
        Return output.Trim
    End Function

    ''' <summary>A clip of a test picture and a tone, in the container's default codecs.</summary>
    Private Function MakeClip(name As String, size As String, seconds As Integer) As String
        Dim clip = Path.Combine(folder, name)
        Run("/usr/bin/ffmpeg", String.Format("-v error -y -f lavfi -i testsrc=size={0}:rate=25:duration={1} -f lavfi -i sine=duration={1} ""{2}""", size, seconds, clip))
        Return clip
    End Function

    ''' <summary>The video as Landalia2.AddVideo fills it, with Windows-style folder paths.</summary>
    Private Function NewVideo(clip As String, size As String) As VideoInfo
        Dim video As New VideoInfo
        video.InputVideoPath = folder & "\"
        video.InputVideoName = Path.GetFileName(clip)
        video.OutputVideoPath = folder & "\"
        video.OutputVideoName = "broadcast.mp4"
        video.FrameSize = size
        video.FrameRate = "25"
        video.VideoBitRate = 400
        video.VideoTitle = "Test title"
        video.VideoDescription = "Test description"
        video.VideoKeywords = "test,clip"
        video.VideoGuidID = Guid.NewGuid.ToString
        Return video
    End Function

    <Fact>
    Public Sub AddVideoReadsSizeAndDurationAndNothingFromOtherFiles()
        ' H.264 in MP4: today's report tags the codec "(avc1 / 0x31637661)", which must not pass for the size.
        Dim probe As String = MakeClip("probe.mp4", "320x240", 3)
        Dim clip As New AddVideo(probe)
        Assert.Equal("320x240", clip.frame_size)
        Assert.Equal("00:00:03", clip.duration)
        Assert.Equal("25", clip.fps)

        ' An empty frame size is what Landalia2.AddVideo refuses as "not a video file".
        Dim text = Path.Combine(folder, "notes.txt")
        File.WriteAllText(text, "not a video")
        Assert.Equal("", New AddVideo(text).frame_size)

        ' Dropped on the main window, the clip's frame becomes the preview, and ffmpeg does not write it again.
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        main.Show()
        ' Text dragged over the window is not taken for a file.
        Dim words As New DragEventArgs(New DataObject(DataFormats.Text, "clip"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        GetType(Control).GetMethod("OnDragEnter", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {words})
        Assert.Equal(DragDropEffects.None, words.Effect)
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {probe}), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {drop})
        Pump(2500)
        Dim preview As String = settings.GetConfigPath() & "temp_preview.jpg"
        File.Delete(preview)
        Pump(4500)
        Dim shown As Drawing.Image = main.PreviewPicture.Image
        ' Cut to 1-3 s in the crop dialog and opened again, its bar still spans the whole clip.
        Dim crops As New List(Of Preview)
        Dim bars As New List(Of RangeBar)
        Dim save As New Timer With {.Interval = 300}
        AddHandler save.Tick, Sub()
                                  For Each crop As Preview In Application.OpenForms.OfType(Of Preview)().Where(Function(p) Not crops.Contains(p)).ToList()
                                      crops.Add(crop)
                                      bars.Add(Find(Of RangeBar)(crop, "rangeBar1"))
                                      bars.Last().RangeMinimum = 1
                                      Find(Of Button)(crop, "button1").PerformClick()
                                  Next
                              End Sub
        save.Start()
        Find(Of Button)(main, "btncrop").PerformClick()
        Find(Of Button)(main, "btncrop").PerformClick()
        save.Stop()
        main.Close()
        Assert.Equal(New Drawing.Size(320, 240), shown.Size)
        Assert.False(File.Exists(preview))
        Assert.Equal(3, bars(1).TotalMaximum)
        Assert.Equal(3, bars(1).RangeMaximum)
    End Sub

    <Fact>
    Public Sub ConvertVideoWritesTheTrimmedTaggedMp4AndThumbnails()
        Dim video = NewVideo(MakeClip("source.avi", "320x240", 6), "320x240")
        video.VideoStart = 1
        video.Duration = 3
        Dim config = settings.GetConfigPath
        File.Delete(config & "thumb.jpg")
        File.Delete(config & "bigthumb.jpg")

        Assert.True(New FFMPEG().ConvertVideo(video, New ProgressBar, New Label, New ListView))

        Dim output = Path.Combine(folder, video.OutputVideoName)
        Dim length = Double.Parse(Run("/usr/bin/ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & output & """"), CultureInfo.InvariantCulture)
        Assert.InRange(length, 2.9, 3.2)
        Assert.Equal("Test title", Run("/usr/bin/ffprobe", "-v error -show_entries format_tags=title -of csv=p=0 """ & output & """"))
        Assert.True(File.Exists(config & "thumb.jpg"))
        Assert.True(File.Exists(config & "bigthumb.jpg"))
    End Sub

    <Fact>
    Public Sub CancelStopsTheEncode()
        Dim video = NewVideo(MakeClip("long.avi", "640x480", 120), "640x480")
        video.Duration = 120
        Dim main As New Landalia2
        ' What the cancel button does once the user confirms, half a second into the encode.
        Dim cancel As New Timer
        cancel.Interval = 500
        AddHandler cancel.Tick, Sub()
                                    cancel.Stop()
                                    SharedValue.UserCancel = True
                                    main.KillFFMpeg()
                                End Sub
        cancel.Start()

        Call New FFMPEG().ConvertVideo(video, New ProgressBar, New Label, New ListView)

        ' The encode had begun its output, and a stopped encode writes no more of it.
        Dim output = New FileInfo(Path.Combine(folder, video.OutputVideoName))
        Assert.True(output.Exists)
        Dim size = output.Length
        Threading.Thread.Sleep(1000)
        output.Refresh()
        Assert.Equal(size, output.Length)
        main.Dispose()
    End Sub

End Class
