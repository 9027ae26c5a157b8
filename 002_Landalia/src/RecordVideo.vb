' Shows a live webcam preview in the form and, on request, records the chosen camera and the first
' audio input into a numbered AVI file through a DirectShow capture graph. Load fills the camera
' and resolution lists, then builds a preview-only graph. Every switch between previewing and
' recording tears the whole graph down with closeinterfaces and builds a new one with
' CaptureVideo. In CaptureVideo, recordOn decides whether an AVI file branch is added beside the
' preview branch. The form receives graph events as a private window message and drains them in
' HandleGraphEvent, while the loaded flag keeps the combo box handlers quiet while code fills the
' lists.
Imports DirectShowLib
Imports System.Runtime.InteropServices.ComTypes
Imports System.Runtime.InteropServices
Imports DirectShowLib.DES
Imports System.IO
Imports Landalia.Library.InfoList

Public Class RecordVideo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Full path of the AVI file a recording writes. It is set at load and renewed before each
    ''' recording, so it names a file that does not exist yet.
    ''' </summary>
    Public VideoPath As String = ""
    Enum PlayState
        Stopped
        Paused
        Running
        Init
    End Enum
    ''' <summary>
    ''' Records whether the graph was last run or stopped. ChangePreviewState checks it so that a
    ''' restore does not call Run on a graph that is already running.
    ''' </summary>
    Dim CurrentState As PlayState = PlayState.Stopped
    ''' <summary>
    ''' Convert.ToInt32 accepts the 0X prefix with base 16, so WM_APP is 32768 and
    ''' WM_GRAPHNOTIFY below is 32769.
    ''' </summary>
    Dim WM_APP As Integer = Convert.ToInt32("0X8000", 16)
    ''' <summary>
    ''' Message number the graph posts to this form's handle after SetNotifyWindow in GetInterfaces;
    ''' WndProc matches on it to drain the graph's events.
    ''' </summary>
    Public WM_GRAPHNOTIFY As Integer = (WM_APP + 1)
    ''' <summary>
    ''' True while a recording is in progress. CaptureVideo then adds the AVI file branch, and
    ''' Resize keeps the graph running when the form is minimized.
    ''' </summary>
    Dim recordOn As Boolean = False
#Region "directshow_vars"
    Dim VideoWindow As IVideoWindow = Nothing
    Dim MediaControl As IMediaControl = Nothing
    Dim MediaEventEx As IMediaEventEx = Nothing
    Dim GraphBuilder As IGraphBuilder = Nothing
    Dim CaptureGraphBuilder As ICaptureGraphBuilder2 = Nothing
    Dim SourceFilter As IBaseFilter = Nothing
    Dim AudioSourceFilter As IBaseFilter = Nothing

    Dim WaveDest As IBaseFilter = Nothing
    Dim Writer As IBaseFilter = Nothing
    Dim Sink As IFileSinkFilter = Nothing
    Public videoDeviceName As String
    ''' <summary>
    ''' Receives the multiplexer filter that SetOutputFileName creates for the output file; both
    ''' capture streams are rendered into it.
    ''' </summary>
    Dim pMux As IBaseFilter
    ''' <summary>
    ''' Registers the graph in the running object table while the graph exists; closeinterfaces
    ''' disposes it to remove the entry.
    ''' </summary>
    Dim rot As DsROTEntry = Nothing
    Dim StreamConfig As IAMStreamConfig
#End Region

#Region "Declare Form Vars"
    ''' <summary>
    ''' Width and height chosen in the resolution list. SetResolution writes them into the capture
    ''' format, and ResizeVideoWindow uses their ratio to pick the preview size.
    ''' </summary>
    Dim vWidth As Integer = 0
    Dim vHeight As Integer = 0
    ''' <summary>
    ''' Holds one Collection of {width, height} string pairs per camera, added in the same order as
    ''' ToolStripComboBox1 and read with the 1-based Collection index.
    ''' </summary>
    Dim deviceResolutionsCollection As Collection
#End Region

    ''' <summary>
    ''' The single-threaded apartment is what the DirectShow COM objects and Windows Forms expect on
    ''' this thread.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New RecordVideo)
    End Sub

    ''' <summary>
    ''' Adds a backslash when one is missing, adds the Recording subfolder, creates it if needed and
    ''' returns the first free file name in it. For example, D:\Work gives
    ''' D:\Work\Recording\WebcamRecording.avi when that file is not there yet.
    ''' </summary>
    Private Function GetVideoPath(ByVal path As String)
        If Not path.EndsWith("\") Then
            path = path & "\"
        End If
        path = path & "Recording\"
        System.IO.Directory.CreateDirectory(path)
        Return GetFileName(path)
    End Function

    ''' <summary>
    ''' Tries WebcamRecording.avi first, then numbers from 2 upward until a name is free. With the
    ''' plain name and (2) both taken, the loop stops at WebcamRecording (3).avi. The path passed in
    ''' must already end with a backslash.
    ''' </summary>
    Private Function GetFileName(ByVal path As String) As String
        Dim str As String = path & "WebcamRecording.avi"
        Dim count As Integer = 1
        Do While (New System.IO.FileInfo(str).Exists)
            count = count + 1
            str = path & "WebcamRecording" & " (" & count & ")" + ".avi"
        Loop
        Return str
    End Function

    ''' <summary>
    ''' Runs the graph teardown only when disposing from managed code. closeinterfaces also runs on
    ''' FormClosing, so it may run twice for one form.
    ''' </summary>
    Private Sub RecordVideo_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Me.Disposing Then
            closeinterfaces()
        End If
        MyBase.Dispose(Me.Disposing)
    End Sub


    Private Sub RecordVideo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call closeinterfaces()
    End Sub


    Private Sub RecordVideo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim setting As New Library.Software.Settings
        Dim info As OptionsInfo = setting.GetOptions()
        ' The file name is picked here, from the files already in the folder, and again at each
        ' recording start.
        VideoPath = GetVideoPath(info.WorkingDirectory)
        recordOn = False
        Call InitializeComponent()
        ' The device lists are filled before any graph exists, and the camera listed first becomes
        ' the one previewed.
        GetVideoDeviceInfo()

        ToolStripStopRecordingBtn.Enabled = False

        ' When no camera is found, every control is disabled and the form closes at once.
        If (ToolStripComboBox1.Items.Count) <> 0 Then
            videoDeviceName = ToolStripComboBox1.Items(0)
            Threading.Thread.Sleep(500)
            Call CaptureVideo()
        Else
            ToolStripComboBox1.Enabled = False
            ToolStripComboBox2.Enabled = False
            ToolStripStopRecordingBtn.Enabled = False
            ToolStripStartRecordingBtn.Enabled = False
            Me.Close()
        End If
        ' From here on, the combo box handlers react to selection changes.
        loaded = True
    End Sub

#Region "Start Capture Video"

    ''' <summary>
    ''' Builds a new graph from scratch, so the previous one must already have been released by
    ''' closeinterfaces, as the start and stop buttons do. The order is: create interfaces, add both
    ''' capture filters, set the capture format, add the file branch when recording, add the preview
    ''' branch, attach the preview window, register the graph, then run it. Any exception ends in
    ''' the single message box and leaves the graph as far as it got.
    ''' </summary>
    Private Sub CaptureVideo()
        Dim hr As Integer = 0
        Try
            'Use the Initialise Sub to get the interfaces working correctly.
            Call GetInterfaces()
            'FilterGraph
            hr = CaptureGraphBuilder.SetFiltergraph(GraphBuilder)
            Debug.WriteLine("Attach the filter graph to the capture graph : " & DsError.GetErrorText(hr))

            ' The video filter is Nothing when no device has videoDeviceName; the audio filter is
            ' Nothing when no audio input exists.
            SourceFilter = FindVideoCaptureDevice()
            AudioSourceFilter = FindAudioCaptureDevice()

            ' Return codes from these calls are only written to the debug output, so a failure
            ' here does not stop the build.
            hr = GraphBuilder.AddFilter(SourceFilter, "Video Capture")
            hr = GraphBuilder.AddFilter(AudioSourceFilter, "Audio Capture")

            Debug.WriteLine("Add capture filter to our graph : " & DsError.GetErrorText(hr))

            ' Applies vWidth and vHeight to the capture pin before any stream is rendered, so the
            ' connections are made with that format.
            Call SetResolution()

            ' Render the preview pin on the video capture filter
            ' Use this instead of g_pGraph->RenderFile
            If recordOn Then
                pMux = Nothing
                ' Passing Nothing lets the builder create the AVI multiplexer and file writer for
                ' VideoPath. pMux comes back holding the multiplexer, which both capture streams
                ' then feed.
                hr = CaptureGraphBuilder.SetOutputFileName(MediaSubType.Avi, VideoPath, pMux, Nothing)
                hr = CaptureGraphBuilder.RenderStream(PinCategory.Capture, MediaType.Video, SourceFilter, Nothing, pMux)
                hr = CaptureGraphBuilder.RenderStream(PinCategory.Capture, MediaType.Audio, AudioSourceFilter, Nothing, pMux)
            End If

            ' The preview stream is rendered in both modes with the default renderer, so a live
            ' picture stays on screen while recording.
            hr = CaptureGraphBuilder.RenderStream(PinCategory.Preview, MediaType.Video, SourceFilter, Nothing, Nothing)

            Debug.WriteLine("Render the preview pin on the video capture filter : " & DsError.GetErrorText(hr))

            ' Comes after rendering, because the graph's video window interface acts on the
            ' renderer that rendering added.
            Call SetupVideoWindow()


            rot = New DsROTEntry(GraphBuilder)

            'Start previewing video data
            hr = MediaControl.Run

            Debug.WriteLine("Start previewing video data : " & DsError.GetErrorText(hr))
            CurrentState = PlayState.Running
            Debug.WriteLine("The currentstate : " & CurrentState.ToString)

        Catch ex As Exception

            MessageBox.Show("An unrecoverable error has occurred")
        End Try
    End Sub
#End Region

#Region "Get Interface"

    ''' <summary>
    ''' Creates a fresh filter graph manager and capture graph builder. The media control, event and
    ''' video window interfaces are all casts of that one graph object, so they share its lifetime.
    ''' SetNotifyWindow makes the graph post WM_GRAPHNOTIFY to this form, and a failure there
    ''' throws.
    ''' </summary>
    Private Sub GetInterfaces()
        Dim hr As Integer = 0

        GraphBuilder = DirectCast(New FilterGraph(), IGraphBuilder)
        CaptureGraphBuilder = DirectCast(New CaptureGraphBuilder2(), ICaptureGraphBuilder2)

        MediaControl = DirectCast(GraphBuilder, IMediaControl)

        VideoWindow = DirectCast(GraphBuilder, IVideoWindow)

        MediaEventEx = DirectCast(GraphBuilder, IMediaEventEx)

        hr = MediaEventEx.SetNotifyWindow(Me.Handle, WM_GRAPHNOTIFY, IntPtr.Zero)
        DsError.ThrowExceptionForHR(hr)
        Debug.WriteLine("I started Sub Get interfaces , the result is : " & DsError.GetErrorText(hr))
    End Sub
#End Region

#Region "Find Video capture Device"

    ''' <summary>
    ''' Returns the chosen video device (videoDeviceName) as a filter.
    ''' </summary>
    Public Function FindVideoCaptureDevice() As DirectShowLib.IBaseFilter
        Return FindCaptureDevice(videoDeviceName)
    End Function

    ''' <summary>
    ''' Returns the video input device with this name as a filter, or Nothing when there is none.
    ''' </summary>
    Public Function FindCaptureDevice(ByVal deviceName As String) As DirectShowLib.IBaseFilter
        Dim filter As Object = Nothing
        ' Matches on the exact name and binds the first match, so with two cameras of the same
        ' name only the first is used. BindToObject creates the filter instance.
        For Each device As DsDevice In DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice)
            If device.Name = deviceName Then
                Dim iid As Guid = GetType(IBaseFilter).GUID
                device.Mon.BindToObject(Nothing, Nothing, iid, filter)
                Exit For
            End If
        Next
        ' filter stays Nothing when no device name matches.
        Return filter
    End Function
#End Region

#Region "Find Audio capture Device"

    ''' <summary>
    ''' Opens the system device enumerator on the audio input category and binds only the first
    ''' device it reports.
    ''' </summary>
    Public Function FindAudioCaptureDevice() As DirectShowLib.IBaseFilter
        Debug.WriteLine("Start the Sub FindCaptureDevice")
        'Cannot maake Filter wiethout creating instance of it
        Dim hr As Integer = 0
        Dim devices As IEnumMoniker = Nothing
        Dim sysDevEnum As ICreateDevEnum
        Dim _ms(0) As IMoniker
        Dim filter As Object = Nothing
        ' Create the System Device Enumerator.
        sysDevEnum = New CreateDevEnum()

        hr = sysDevEnum.CreateClassEnumerator(FilterCategory.AudioInputDevice, devices, 0)
        Debug.WriteLine("Create an enumerator for the audio capture devices : " & DsError.GetErrorText(hr))
        DsError.ThrowExceptionForHR(hr)

        ' The device enumerator is released as soon as the class enumerator exists; the moniker
        ' enumerator is released at the end.
        If Marshal.IsComObject(sysDevEnum) Then Marshal.ReleaseComObject(sysDevEnum)
        ' The enumerator comes back Nothing when the category holds no device. The user is told so
        ' before the method returns Nothing.
        If devices Is Nothing Then
            MessageBox.Show("No Audio capture device was detected." & vbCrLf & "This feature requires a audio capture device such as a Mic" & vbCrLf & "to be installed and working properly", "Audio device not found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Dim iFetched As IntPtr = Nothing

        ' Next returns 0 only when it fetched the one moniker requested; otherwise filter stays
        ' Nothing.
        If devices.Next(1, _ms, iFetched) = 0 Then

            Dim iid As Guid = GetType(IBaseFilter).GUID

            _ms(0).BindToObject(Nothing, Nothing, iid, filter)

            If Marshal.IsComObject(_ms(0)) Then Marshal.ReleaseComObject(_ms(0))
            _ms = Nothing
        End If

        If Marshal.IsComObject(devices) Then Marshal.ReleaseComObject(devices)
        Return filter
    End Function
#End Region

#Region "Set resolution"

    ''' <summary>
    ''' Finds the stream configuration interface on the video capture pin of SourceFilter and reads
    ''' one capability. It replaces that capability's frame width and height with vWidth and
    ''' vHeight, then sets it back as the pin's format. da is never assigned, so capability 0 is the
    ''' one read. cc is a pinned buffer of size plus one bytes that receives the capability
    ''' structure.
    ''' </summary>
    Public Sub SetResolution()
        Dim hr = 0
        Dim iid As Guid = GetType(IAMStreamConfig).GUID

        Dim ismc As IAMStreamConfig = Nothing

        hr = CaptureGraphBuilder.FindInterface(PinCategory.Capture, MediaType.Video, SourceFilter, iid, ismc)

        Dim mt As New AMMediaType
        Dim ptrStruct As IntPtr
        Dim count, size As Integer
        ismc.GetNumberOfCapabilities(count, size)
        Dim cc(size) As Byte
        Dim da As Integer
        Dim pArry = GCHandle.Alloc(cc, GCHandleType.Pinned)

        ptrStruct = pArry.AddrOfPinnedObject

        hr = ismc.GetStreamCaps(da, mt, ptrStruct)

        Dim videoHeader As Object = New VideoInfoHeader()
        ' Copies the format block into a VideoInfoHeader; reflection reaches its BmiHeader field
        ' through the Object reference.
        Marshal.PtrToStructure(mt.formatPtr, videoHeader)
        Dim headerType As Type = videoHeader.GetType
        Dim bmiField As Reflection.FieldInfo = headerType.GetField("BmiHeader")
        Dim bmiValue As Object = bmiField.GetValue(videoHeader)
        Dim bmiHeader As BitmapInfoHeader = bmiValue

        bmiHeader.Width = vWidth
        bmiHeader.Height = vHeight
        bmiField.SetValue(videoHeader, bmiValue)
        ' Writes the edited header back over the same format block (False: the old block is not
        ' freed first). SetFormat then applies that media type to the pin.
        Marshal.StructureToPtr(videoHeader, mt.formatPtr, False)
        hr = ismc.SetFormat(mt)
        ptrStruct = Nothing
        pArry = Nothing
        mt = Nothing
        videoHeader = Nothing
        headerType = Nothing
        bmiField = Nothing
        bmiValue = Nothing
        bmiHeader = Nothing
        If Marshal.IsComObject(ismc) Then Marshal.ReleaseComObject(ismc)
        ismc = Nothing
    End Sub
#End Region

#Region "Preview window"

    ''' <summary>
    ''' Makes the renderer's window a clipped child of this form, sizes it, then shows it. Each
    ''' failing call throws, which ends CaptureVideo in its catch.
    ''' </summary>
    Public Sub SetupVideoWindow()
        Dim hr As Integer = 0
        hr = VideoWindow.put_Owner(Me.Handle)
        DsError.ThrowExceptionForHR(hr)

        hr = VideoWindow.put_WindowStyle(WindowStyle.Child Or WindowStyle.ClipChildren)
        DsError.ThrowExceptionForHR(hr)

        ResizeVideoWindow()
        hr = VideoWindow.put_Visible(DirectShowLib.OABool.True)
        DsError.ThrowExceptionForHR(hr)
    End Sub
#End Region

#Region "Listening Window Messages"
    ''' <summary>
    ''' Every message, not just graph notifications, is passed to the video window through
    ''' NotifyOwnerMessage before the base handling, so the child renderer window sees what its
    ''' owner receives.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            'This is messege that is giving the directshow to listen for this window's message.'


            Case WM_GRAPHNOTIFY
                'This message means that there's a message from directshow that 
                'just arrived.
                Call HandleGraphEvent()

                Exit Select
            Case Else
                Exit Select

        End Select

        If Not (VideoWindow Is Nothing) Then
            VideoWindow.NotifyOwnerMessage(m.HWnd, m.Msg, m.WParam.ToInt32(), m.LParam.ToInt32())
        End If
        MyBase.WndProc(m)
    End Sub
#End Region

#Region "Handle directShow Notifications"


    ''' <summary>
    ''' Drains the graph's event queue. A timeout of 0 makes GetEvent return a nonzero code as soon
    ''' as the queue is empty, and each fetched event's parameters are freed without any other
    ''' action. Exits at once when the graph has already been torn down.
    ''' </summary>
    Public Sub HandleGraphEvent()
        Dim hr As Integer = 0
        Dim evCode As EventCode
        Dim evParam1 As Integer, evParam2 As Integer

        If MediaEventEx Is Nothing Then
            Exit Sub
        End If

        While MediaEventEx.GetEvent(evCode, evParam1, evParam2, 0) = 0
            'Note : Add some code here if you are going to pay
            '       attention to any of these events.

            hr = MediaEventEx.FreeEventParams(evCode, evParam1, evParam2)
            DsError.ThrowExceptionForHR(hr)
        End While
    End Sub
#End Region

#Region "Shutup and Close"

    ''' <summary>
    ''' Tears the graph down in a set order: stop it, stop notifications, hide and unparent the
    ''' video window, remove the running object table entry, then release the COM references. The
    ''' empty catch ends the teardown quietly at whichever step throws.
    ''' </summary>
    Public Sub closeinterfaces()
        Try
            If Not (MediaControl Is Nothing) Then
                MediaControl.StopWhenReady()
            End If
            CurrentState = PlayState.Stopped

            ' Stop receiving events
            If Not (MediaEventEx Is Nothing) Then
                ' Clearing the window handle stops further WM_GRAPHNOTIFY messages to this form.
                MediaEventEx.SetNotifyWindow(IntPtr.Zero, WM_GRAPHNOTIFY, IntPtr.Zero)
            End If


            '' Relinquish ownership (IMPORTANT!)
            If Not (VideoWindow Is Nothing) Then
                VideoWindow.put_Visible(OABool.False)
                VideoWindow.put_Owner(IntPtr.Zero)
            End If

            '' Remove filter graph from the running object table
            If Not (rot Is Nothing) Then
                rot.Dispose()
                rot = Nothing
            End If

            Marshal.ReleaseComObject(MediaControl)
            MediaControl = Nothing
            Marshal.ReleaseComObject(MediaEventEx)
            MediaEventEx = Nothing
            Marshal.ReleaseComObject(VideoWindow)
            VideoWindow = Nothing
            Marshal.ReleaseComObject(GraphBuilder)
            GraphBuilder = Nothing
            Marshal.ReleaseComObject(CaptureGraphBuilder)
            CaptureGraphBuilder = Nothing
            Marshal.ReleaseComObject(SourceFilter)
            Marshal.ReleaseComObject(AudioSourceFilter)

        Catch ex As Exception
        End Try
    End Sub
   

    ''' <summary>
    ''' A maximized window matches neither case, so the graph keeps its state and only the preview
    ''' window is repositioned.
    ''' </summary>
    Private Sub RecordVideo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If (Me.WindowState = FormWindowState.Minimized) And Not recordOn Then
            ' Minimizing stops the preview graph and restoring runs it again; a recording goes on,
            ' as its file would be written afresh.
            ChangePreviewState(False)
        End If
        If (Me.WindowState = FormWindowState.Normal) Then
            ChangePreviewState(True)
        End If

        ResizeVideoWindow()
    End Sub

    ''' <summary>
    ''' True runs the graph only when it is not already running; False stops it whenever
    ''' MediaControl exists. Does nothing after closeinterfaces has set MediaControl to Nothing.
    ''' </summary>
    Public Sub ChangePreviewState(ByVal showVideo As Boolean)
        Dim hr As Integer = 0
        If MediaControl Is Nothing Then
            Debug.WriteLine("MediaControl is nothing")
            Exit Sub
        End If
        If showVideo Then
            If CurrentState <> PlayState.Running Then
                ' Start previewing video data
                Debug.WriteLine("Start previewing video data")
                hr = MediaControl.Run()
                CurrentState = PlayState.Running
            End If
        Else
            ' Stop previewing video data
            Debug.WriteLine("Stop previewing video data")
            hr = MediaControl.StopWhenReady()
            CurrentState = PlayState.Stopped
        End If

    End Sub

    ''' <summary>
    ''' Centers a fixed-size preview in the client area: a ratio above 1.49 gives 600 by 338,
    ''' otherwise 500 by 375. For 1280x720 the ratio is about 1.78, so in an 800 by 600 client area
    ''' the window goes to (100, 131) at 600 by 338. For 640x480 the ratio is about 1.33, which
    ''' gives the 500 by 375 size.
    ''' </summary>
    Public Sub ResizeVideoWindow()
        If Not (VideoWindow Is Nothing) Then


            Dim aspectRatio As String = (vWidth / vHeight)
            aspectRatio.Replace(",", ".")
            If (aspectRatio > 1.49) Then
                VideoWindow.SetWindowPosition(CInt((ClientSize.Width - 600) / 2), CInt((ClientSize.Height - 338) / 2), 600, 338)
            Else
                VideoWindow.SetWindowPosition(CInt((ClientSize.Width - 500) / 2), CInt((ClientSize.Height - 375) / 2), 500, 375)
            End If
        End If
    End Sub
#End Region

#Region "Recording buttons"
    ''' <summary>
    ''' Recording replaces the preview graph. The current graph is released, a free file name is
    ''' chosen in the same folder, and the graph is rebuilt with recordOn set so that CaptureVideo
    ''' adds the file branch. The camera and resolution lists stay locked until recording stops.
    ''' </summary>
    Private Sub ToolStripStartRecordingBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStartRecordingBtn.Click
        ToolStripStartRecordingBtn.Enabled = False
        ToolStripComboBox1.Enabled = False
        ToolStripComboBox2.Enabled = False
        ToolStripStopRecordingBtn.Enabled = True

        closeinterfaces()
        ' Keeps everything up to and including the last backslash and asks GetFileName for a name
        ' not yet on disk. Once WebcamRecording.avi has been written, the next start yields
        ' WebcamRecording (2).avi.
        VideoPath = GetFileName(VideoPath.Substring(0, VideoPath.LastIndexOf("\") + 1))
        recordOn = True
        CaptureVideo()
        ToolStripStatusLabelRecordStatus.Text = "RECORDING"
        ToolStripStatusLabelRecordStatus.ForeColor = Color.Red
        ' When ProVersion is False the timer is started, and its Tick ends the recording.
        If Not Library.SharedValue.ProVersion Then
            LandaliaLiteTimer.Start()
        End If
    End Sub

    Private Sub ToolStripStopRecordingBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStopRecordingBtn.Click
        stoprecording()
    End Sub
    ''' <summary>
    ''' Stopping and releasing the recording graph in closeinterfaces ends writing of the AVI file.
    ''' The graph is then rebuilt with recordOn False, which gives the preview only. Both the stop
    ''' button and the timer use this method.
    ''' </summary>
    Private Sub stoprecording()
        ' Stopping the timer here keeps a manual stop from being followed by a timed one.
        LandaliaLiteTimer.Stop()
        ToolStripStopRecordingBtn.Enabled = False
        ToolStripStartRecordingBtn.Enabled = True
        ToolStripComboBox1.Enabled = True
        ToolStripComboBox2.Enabled = True
        closeinterfaces()
        recordOn = False
        CaptureVideo()
        ToolStripStatusLabelRecordStatus.Text = "Not Recording"
        ToolStripStatusLabelRecordStatus.ForeColor = Color.Black
        ' The preview graph is already rebuilt here; answering Yes closes the form, then disposes it.
        If MessageBox.Show("Do you have finish recording?", "Closing window", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            Me.Close()
            Me.Dispose(True)

        End If
    End Sub
#End Region

#Region "2.0"

    ''' <summary>
    ''' Fills the camera list, then builds one resolution list per camera by opening each device
    ''' again, and finally shows the first camera's resolutions. loaded is False while SelectedIndex
    ''' is set, so the change handler does not run then.
    ''' </summary>
    Public Sub GetVideoDeviceInfo()
        'Gets all the Video devices found and adds them to the ToolStripComboBox1,
        ' also runs the GetVideoDeviceResolutions function and add the resolutions to the ToolStripComboBox2
        Dim deviceCollection As Collection = GetVideoDeviceCollection()
        loaded = False

        For Each videoDevice As Object In deviceCollection
            ToolStripComboBox1.Items.Add(videoDevice.ToString)
        Next
        deviceCollection = Nothing

        If ToolStripComboBox1.Items.Count > 0 Then
            'set the combobox1 selected index to 0 which by default will run the SelectedIndexChanged event
            ToolStripComboBox1.SelectedIndex = 0

            deviceResolutionsCollection = New Collection

            'A temp variable that will hold all the resolutions
            Dim resolutionCollection As Collection = Nothing
            'loop for choosing the Video Device
            For i = 0 To ToolStripComboBox1.Items.Count - 1
                'create new collection to store the resolutions
                resolutionCollection = New Collection
                'get the resolutions that the current Video device can do and add them to the resolutionCollection 
                resolutionCollection = GetVideoDeviceResolutions(FindCaptureDevice(ToolStripComboBox1.Items(i)))
                deviceResolutionsCollection.Add(resolutionCollection)
                'Clear the resolutionCollection 
                resolutionCollection = Nothing
            Next

            loaded = True
            ' Collection indexes start at 1, so 1 is the first camera.
            LoadDeviceResolutions(1)


        End If
    End Sub

    ''' <summary>
    ''' i is the 1-based position in deviceResolutionsCollection, so callers pass the combo index
    ''' plus one. Pairs whose width is "0" are skipped, and the rest show in the form 640x480.
    ''' loaded is False while the list is refilled, so setting the selection does not reach
    ''' SetResolution.
    ''' </summary>
    Public Sub LoadDeviceResolutions(ByVal i As Integer)
        'This function looks for the chosen Video Device's resolutions and populates the toolstripcombobox2

        loaded = False

        'get the Video Device's resolutions list
        Dim deviceResolution As Collection = deviceResolutionsCollection.Item(i)

        ToolStripComboBox2.Items.Clear()
        For Each resolution In deviceResolution
            If Not resolution(0) = "0" Then
                ToolStripComboBox2.Items.Add(resolution(0) + "x" + resolution(1))
            End If

        Next

        'Now set the combobox2 selected index to 0
        If ToolStripComboBox2.Items.Count > 0 Then ToolStripComboBox2.SelectedIndex = 0

        loaded = True

    End Sub
    ''' <summary>
    ''' Guards both combo box handlers: it is cleared while code fills the lists and set again once
    ''' they are ready.
    ''' </summary>
    Dim loaded As Boolean = False

    ''' <summary>
    ''' Puts the given filter into a throwaway graph only to reach its capture pin's stream
    ''' configuration. It then reads every capability and stores its frame width and height as a
    ''' two-string array such as {"640", "480"}, in the order read, without removing duplicates. Any
    ''' exception returns the pairs gathered so far, which may be none.
    ''' </summary>
    Public Function GetVideoDeviceResolutions(ByVal sf As DirectShowLib.IBaseFilter) As Collection
        'This function takes the captureDevice which is the CaptureDevice Moniker and 
        'a VideoDevice which is from GetVideoDeviceCollection function then adds the resolutions to the stringsCollectionVideoResolutions 
        'saving the resolution "240 320".

        Dim stringsCollectionVideoResolutions As New Collection
        Try
            'get the current Video Device

            Dim FilterGraph As DirectShowLib.IGraphBuilder
            Dim deviceGraphBuilder As DirectShowLib.ICaptureGraphBuilder2
            FilterGraph = Nothing
            deviceGraphBuilder = Nothing
            FilterGraph = New DirectShowLib.FilterGraph
            deviceGraphBuilder = New DirectShowLib.CaptureGraphBuilder2

            deviceGraphBuilder.SetFiltergraph(FilterGraph)
            Dim hr = FilterGraph.AddFilter(sf, "Video Capture")

            'Code for getting resolutions
            Dim iid As Guid = GetType(DirectShowLib.IAMStreamConfig).GUID
            Dim StreamConfig As DirectShowLib.IAMStreamConfig = Nothing
            hr = deviceGraphBuilder.FindInterface(DirectShowLib.PinCategory.Capture, DirectShowLib.MediaType.Video, sf, iid, StreamConfig)

            Dim iCount As Integer
            Dim iSize As Integer
            StreamConfig.GetNumberOfCapabilities(iCount, iSize)

            For index As Integer = 0 To iCount - 1
                Dim mt As New DirectShowLib.AMMediaType
                Dim ptrStruct As IntPtr
                Dim cc(iSize) As Byte
                Dim pArry = GCHandle.Alloc(cc, GCHandleType.Pinned)
                ptrStruct = pArry.AddrOfPinnedObject

                ' Each capability is read into a freshly pinned buffer of iSize plus one bytes;
                ' only the media type's VideoInfoHeader is used.
                hr = StreamConfig.GetStreamCaps(index, mt, ptrStruct)

                Dim videoHeader As Object = New DirectShowLib.VideoInfoHeader()
                Marshal.PtrToStructure(mt.formatPtr, videoHeader)
                Dim headerType As Type = videoHeader.GetType
                Dim bmiField As Reflection.FieldInfo = headerType.GetField("BmiHeader")
                Dim bmiValue As Object = bmiField.GetValue(videoHeader)
                Dim bmiHeader As DirectShowLib.BitmapInfoHeader = bmiValue
                Dim resolution(1) As String
                resolution(0) = bmiHeader.Width
                resolution(1) = bmiHeader.Height

                stringsCollectionVideoResolutions.Add(resolution)
                ptrStruct = Nothing
                pArry = Nothing
                mt = Nothing
                videoHeader = Nothing
                headerType = Nothing
                bmiField = Nothing
                bmiValue = Nothing
                bmiHeader = Nothing

            Next
            ' The temporary graph and builder are released here; they are never stored in the
            ' form's fields.
            Marshal.ReleaseComObject(StreamConfig)
            StreamConfig = Nothing
            Marshal.ReleaseComObject(FilterGraph)
            FilterGraph = Nothing
            Marshal.ReleaseComObject(deviceGraphBuilder)
            deviceGraphBuilder = Nothing

        Catch ex As Exception

        End Try
        Return stringsCollectionVideoResolutions
    End Function
    ''' <summary>
    ''' Returns the text before the x: for "640x480", IndexOf gives 3, and Mid from position 1 for 3
    ''' characters returns "640".
    ''' </summary>
    Public Function ParseResWidth(ByVal res As String)
        Return Mid(res, 1, res.IndexOf("x"))
    End Function
    ''' <summary>
    ''' Returns the text after the x: for "640x480", Mid starts at position 5 (IndexOf 3 plus 2,
    ''' since Mid counts from 1) and asks for 5 characters, so it returns the remaining "480".
    ''' </summary>
    Public Function ParseResHeight(ByVal res As String)
        Return Mid(res, res.IndexOf("x") + 2, res.Length() - res.IndexOf("x") + 1)
    End Function

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        ' The Collection is 1-based, hence the plus one.
        If loaded Then LoadDeviceResolutions(ToolStripComboBox1.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Parses the chosen size into vWidth and vHeight and applies it at once to the capture pin of
    ''' the current graph. The values are also kept for the next graph that CaptureVideo builds.
    ''' </summary>
    Private Sub ToolStripComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox2.SelectedIndexChanged
        If loaded Then
            vWidth = ParseResWidth(ToolStripComboBox2.Items.Item(ToolStripComboBox2.SelectedIndex))
            vHeight = ParseResHeight(ToolStripComboBox2.Items.Item(ToolStripComboBox2.SelectedIndex))
            Call SetResolution()
            MsgBox("Resolution change effects output only", vbOKOnly, vbNullString)
        End If
    End Sub
#End Region

#Region "GetPins"
    ''' <summary>
    ''' Walks the filter's pins and returns the first one whose direction is input, or Nothing when
    ''' the enumeration ends without one.
    ''' </summary>
    Private Function GetInPin(ByVal sf As DirectShowLib.IBaseFilter) As DirectShowLib.IPin
        'This looks for a pin that is an input pin and is not connected to anything
        Dim pEnum As DirectShowLib.IEnumPins = Nothing
        Dim pins(0) As DirectShowLib.IPin
        Dim f As Boolean = False

        sf.EnumPins(pEnum)

        While (pEnum.Next(1, pins, IntPtr.Zero) = 0)

            Dim direction As DirectShowLib.PinDirection
            pins(0).QueryDirection(direction)

            f = DirectShowLib.PinDirection.Input = direction

            If f Then
                Exit While
            End If
        End While

        If f Then
            Return pins(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the first pin that has no connection and reports an output direction, or Nothing
    ''' when the enumeration ends without one.
    ''' </summary>
    Private Function GetDisconnectedOutputPin(ByVal sf As DirectShowLib.IBaseFilter) As DirectShowLib.IPin
        'This looks for a pin that is an output pin, and that is not connected to anything	

        Dim pEnum As DirectShowLib.IEnumPins = Nothing
        Dim pins(0) As DirectShowLib.IPin
        Dim f As Boolean = False

        sf.EnumPins(pEnum)

        While (pEnum.Next(1, pins, IntPtr.Zero) = 0)
            Dim cp As DirectShowLib.IPin = Nothing
            pins(0).ConnectedTo(cp)
            If cp Is Nothing Then
                Dim direction As DirectShowLib.PinDirection
                pins(0).QueryDirection(direction)
                f = DirectShowLib.PinDirection.Output = direction
            End If
            cp = Nothing
            If f Then
                Exit While
            End If
        End While

        If f Then
            Return pins(0)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Stopping the timer first makes it fire once per recording. stoprecording then ends the file
    ''' and rebuilds the preview before this message is shown, and Yes opens a web page through
    ''' Library.General.OpenURL.
    ''' </summary>
    Private Sub LandaliaLiteTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaLiteTimer.Tick

        LandaliaLiteTimer.Stop()
        stoprecording()
        If MessageBox.Show("Landalia 2.0 Lite version allow you only 30 secondes of recording." & vbCrLf & "If you want unlimited recording time please buy the Landalia 2.0 Pro" & vbCrLf & "Do you want to buy Landalia 2.0 Pro version now ?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            Library.General.OpenURL("http://www.videocapture.example/Download.aspx")

        End If

    End Sub

#End Region


End Class
