' Stand-in for DirectShow capture devices and graphs (DirectShowLib): one stand-in camera and one
' stand-in microphone, and a capture graph that, when it runs with an output file set, records a
' test picture and tone to that AVI through Debian's ffmpeg, and ends the file when it is stopped.

Namespace DirectShowLib

    Friend Module HResult
        Public Const S_OK As Integer = 0
        Public Const S_FALSE As Integer = 1
        Public Const E_NOINTERFACE As Integer = &H80004002
        Public Const E_POINTER As Integer = &H80004003
        Public Const E_ABORT As Integer = &H80004004
        Public Const E_FAIL As Integer = &H80004005
        Public Const E_UNEXPECTED As Integer = &H8000FFFF
        Public Const E_INVALIDARG As Integer = &H80070057
        Public Const VFW_E_INVALIDMEDIATYPE As Integer = &H80040200
        Public Const VFW_E_NOT_CONNECTED As Integer = &H80040209
    End Module

    ''' <summary>A device of a filter category, found through its moniker.</summary>
    Public Class DsDevice
        Private ReadOnly _mon As DeviceMoniker

        Friend Sub New(ByVal mon As DeviceMoniker)
            _mon = mon
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _mon.Name
            End Get
        End Property

        Public ReadOnly Property Mon() As IMoniker
            Get
                Return _mon
            End Get
        End Property

        Public ReadOnly Property DevicePath() As String
            Get
                Return _mon.DisplayName
            End Get
        End Property

        ''' <summary>
        ''' Gives only the fixed camera and microphone of DeviceMoniker, and an empty array for any
        ''' other category. DirectShowLib instead lists the devices that the system device
        ''' enumerator finds on the machine.
        ''' </summary>
        Public Shared Function GetDevicesOfCat(ByVal category As Guid) As DsDevice()
            Dim list As New List(Of DsDevice)
            For Each m As DeviceMoniker In DeviceMoniker.OfCategory(category)
                list.Add(New DsDevice(m))
            Next
            Return list.ToArray()
        End Function
    End Class

    ''' <summary>The system device enumerator.</summary>
    Public Class CreateDevEnum
        Implements ICreateDevEnum

        ''' <summary>An empty category gives S_FALSE and no enumerator, as DirectShow does.</summary>
        Public Function CreateClassEnumerator(ByVal category As Guid, ByRef devices As IEnumMoniker, ByVal flags As CDef) As Integer Implements ICreateDevEnum.CreateClassEnumerator
            Dim found As List(Of DeviceMoniker) = DeviceMoniker.OfCategory(category)
            If found.Count = 0 Then
                devices = Nothing
                Return S_FALSE
            End If
            devices = New DeviceEnum(found)
            Return S_OK
        End Function
    End Class

    Friend Class DeviceMoniker
        Implements IMoniker
        Public ReadOnly Name As String
        Public ReadOnly Category As Guid

        Private Shared ReadOnly Devices As DeviceMoniker() = {
            New DeviceMoniker("Stand-in Camera", FilterCategory.VideoInputDevice),
            New DeviceMoniker("Stand-in Microphone", FilterCategory.AudioInputDevice)}

        Private Sub New(ByVal name As String, ByVal category As Guid)
            Me.Name = name
            Me.Category = category
        End Sub

        Public Shared Function OfCategory(ByVal category As Guid) As List(Of DeviceMoniker)
            Dim list As New List(Of DeviceMoniker)
            For Each m As DeviceMoniker In Devices
                If m.Category = category Then list.Add(m)
            Next
            Return list
        End Function

        Public ReadOnly Property DisplayName() As String
            Get
                Return "@device:standin:" & Name
            End Get
        End Property

        ''' <summary>Each bind makes a new capture filter for the device.</summary>
        Public Sub BindToObject(ByVal pbc As IBindCtx, ByVal pmkToLeft As IMoniker, ByRef riidResult As Guid, ByRef ppvResult As Object) Implements IMoniker.BindToObject
            ' The interface id in riidResult is ignored, and every bind gives a new CaptureFilter.
            ' A real device moniker returns the interface asked for, or fails.
            ppvResult = New CaptureFilter(Name, Category = FilterCategory.VideoInputDevice)
        End Sub

        Public Sub GetDisplayName(ByVal pbc As IBindCtx, ByVal pmkToLeft As IMoniker, ByRef ppszDisplayName As String) Implements IMoniker.GetDisplayName
            ppszDisplayName = DisplayName
        End Sub

        ''' <summary>
        ''' From here on, each IMoniker member throws NotImplementedException in this stub, whereas
        ''' a real device moniker implements them; only BindToObject and GetDisplayName answer.
        ''' </summary>
        Public Sub GetClassID(ByRef pClassID As Guid) Implements IMoniker.GetClassID
            Throw New NotImplementedException()
        End Sub
        Public Function IsDirty() As Integer Implements IMoniker.IsDirty
            Throw New NotImplementedException()
        End Function
        Public Sub Load(ByVal pStm As IStream) Implements IMoniker.Load
            Throw New NotImplementedException()
        End Sub
        Public Sub Save(ByVal pStm As IStream, ByVal fClearDirty As Boolean) Implements IMoniker.Save
            Throw New NotImplementedException()
        End Sub
        Public Sub GetSizeMax(ByRef pcbSize As Long) Implements IMoniker.GetSizeMax
            Throw New NotImplementedException()
        End Sub
        Public Sub BindToStorage(ByVal pbc As IBindCtx, ByVal pmkToLeft As IMoniker, ByRef riid As Guid, ByRef ppvObj As Object) Implements IMoniker.BindToStorage
            Throw New NotImplementedException()
        End Sub
        Public Sub Reduce(ByVal pbc As IBindCtx, ByVal dwReduceHowFar As Integer, ByRef ppmkToLeft As IMoniker, ByRef ppmkReduced As IMoniker) Implements IMoniker.Reduce
            Throw New NotImplementedException()
        End Sub
        Public Sub ComposeWith(ByVal pmkRight As IMoniker, ByVal fOnlyIfNotGeneric As Boolean, ByRef ppmkComposite As IMoniker) Implements IMoniker.ComposeWith
            Throw New NotImplementedException()
        End Sub
        Public Sub [Enum](ByVal fForward As Boolean, ByRef ppenumMoniker As IEnumMoniker) Implements IMoniker.Enum
            Throw New NotImplementedException()
        End Sub
        Public Function IsEqual(ByVal pmkOtherMoniker As IMoniker) As Integer Implements IMoniker.IsEqual
            Throw New NotImplementedException()
        End Function
        Public Sub Hash(ByRef pdwHash As Integer) Implements IMoniker.Hash
            Throw New NotImplementedException()
        End Sub
        Public Function IsRunning(ByVal pbc As IBindCtx, ByVal pmkToLeft As IMoniker, ByVal pmkNewlyRunning As IMoniker) As Integer Implements IMoniker.IsRunning
            Throw New NotImplementedException()
        End Function
        Public Sub GetTimeOfLastChange(ByVal pbc As IBindCtx, ByVal pmkToLeft As IMoniker, ByRef pFileTime As ComTypes.FILETIME) Implements IMoniker.GetTimeOfLastChange
            Throw New NotImplementedException()
        End Sub
        Public Sub Inverse(ByRef ppmk As IMoniker) Implements IMoniker.Inverse
            Throw New NotImplementedException()
        End Sub
        Public Sub CommonPrefixWith(ByVal pmkOther As IMoniker, ByRef ppmkPrefix As IMoniker) Implements IMoniker.CommonPrefixWith
            Throw New NotImplementedException()
        End Sub
        Public Sub RelativePathTo(ByVal pmkOther As IMoniker, ByRef ppmkRelPath As IMoniker) Implements IMoniker.RelativePathTo
            Throw New NotImplementedException()
        End Sub
        Public Sub ParseDisplayName(ByVal pbc As IBindCtx, ByVal pmkToLeft As IMoniker, ByVal pszDisplayName As String, ByRef pchEaten As Integer, ByRef ppmkOut As IMoniker) Implements IMoniker.ParseDisplayName
            Throw New NotImplementedException()
        End Sub
        Public Function IsSystemMoniker(ByRef pdwMksys As Integer) As Integer Implements IMoniker.IsSystemMoniker
            Throw New NotImplementedException()
        End Function
    End Class

    Friend Class DeviceEnum
        Implements IEnumMoniker
        Private ReadOnly items As List(Of DeviceMoniker)
        Private position As Integer = 0

        Public Sub New(ByVal items As List(Of DeviceMoniker))
            Me.items = items
        End Sub

        ''' <summary>Returns 0 only when all the monikers asked for were fetched.</summary>
        Public Function [Next](ByVal celt As Integer, ByVal rgelt As IMoniker(), ByVal pceltFetched As IntPtr) As Integer Implements IEnumMoniker.Next
            Dim n As Integer = 0
            While n < celt AndAlso position < items.Count
                rgelt(n) = items(position)
                n += 1
                position += 1
            End While
            If pceltFetched <> IntPtr.Zero Then Marshal.WriteInt32(pceltFetched, n)
            Return If(n = celt, S_OK, S_FALSE)
        End Function

        Public Function Skip(ByVal celt As Integer) As Integer Implements IEnumMoniker.Skip
            ' Always returns S_OK, even when fewer than celt monikers were left. The COM
            ' enumerator contract returns S_FALSE in that case.
            position = Math.Min(position + celt, items.Count)
            Return S_OK
        End Function

        Public Sub Reset() Implements IEnumMoniker.Reset
            position = 0
        End Sub

        Public Sub Clone(ByRef ppenum As IEnumMoniker) Implements IEnumMoniker.Clone
            ' The clone starts again at the first device, whereas an IEnumMoniker clone keeps the
            ' position of the enumerator it copies.
            ppenum = New DeviceEnum(items)
        End Sub
    End Class

    ''' <summary>
    ''' A device's capture filter with one output pin. The camera offers three frame sizes through
    ''' IAMStreamConfig; the size set last is the one recorded.
    ''' </summary>
    Friend Class CaptureFilter
        Implements IBaseFilter, IAMStreamConfig
        Public ReadOnly Name As String
        Public ReadOnly IsVideo As Boolean
        Public ReadOnly Pin As New OutputPin
        Public FrameSize As Size = Sizes(0)
        Private Shared ReadOnly Sizes As Size() = {New Size(640, 480), New Size(320, 240), New Size(1280, 720)}

        Public Sub New(ByVal name As String, ByVal isVideo As Boolean)
            Me.Name = name
            Me.IsVideo = isVideo
        End Sub

        Public Function EnumPins(ByRef pins As IEnumPins) As Integer Implements IBaseFilter.EnumPins
            pins = New PinEnum(New IPin() {Pin})
            Return S_OK
        End Function

        Public Function GetNumberOfCapabilities(ByRef count As Integer, ByRef size As Integer) As Integer Implements IAMStreamConfig.GetNumberOfCapabilities
            count = If(IsVideo, Sizes.Length, 0)
            size = 128
            Return S_OK
        End Function

        ''' <summary>Fills mt with a new format block; the caps block is left untouched.</summary>
        Public Function GetStreamCaps(ByVal index As Integer, ByRef mt As AMMediaType, ByVal caps As IntPtr) As Integer Implements IAMStreamConfig.GetStreamCaps
            If Not IsVideo OrElse index < 0 OrElse index >= Sizes.Length Then Return S_FALSE
            Dim vih As New VideoInfoHeader
            vih.BmiHeader.Width = Sizes(index).Width
            vih.BmiHeader.Height = Sizes(index).Height
            ' Only the major type and the format block are filled; subtype and formatType stay
            ' empty. DirectShow sets formatType to FORMAT_VideoInfo for such a block, so code that
            ' checks it finds no match here.
            mt = New AMMediaType
            mt.majorType = MediaType.Video
            mt.formatSize = Marshal.SizeOf(GetType(VideoInfoHeader))
            mt.formatPtr = Marshal.AllocCoTaskMem(mt.formatSize)
            Marshal.StructureToPtr(vih, mt.formatPtr, False)
            Return S_OK
        End Function

        ''' <summary>Takes the frame size of the format when the camera offers it.</summary>
        Public Function SetFormat(ByVal mt As AMMediaType) As Integer Implements IAMStreamConfig.SetFormat
            ' Only width and height are read from the block, and frame rate and subtype are
            ' ignored, whereas a real capture pin applies or rejects the whole format. An audio
            ' filter gets E_POINTER here.
            If Not IsVideo OrElse mt Is Nothing OrElse mt.formatPtr = IntPtr.Zero Then Return E_POINTER
            Dim vih As New VideoInfoHeader
            Marshal.PtrToStructure(mt.formatPtr, vih)
            Dim wanted As New Size(vih.BmiHeader.Width, vih.BmiHeader.Height)
            If Array.IndexOf(Sizes, wanted) < 0 Then Return VFW_E_INVALIDMEDIATYPE
            FrameSize = wanted
            Return S_OK
        End Function
    End Class

    Friend Class OutputPin
        Implements IPin
        Public Connected As IPin

        Public Function QueryDirection(ByRef direction As PinDirection) As Integer Implements IPin.QueryDirection
            direction = PinDirection.Output
            Return S_OK
        End Function

        Public Function ConnectedTo(ByRef pin As IPin) As Integer Implements IPin.ConnectedTo
            pin = Connected
            Return If(Connected Is Nothing, VFW_E_NOT_CONNECTED, S_OK)
        End Function
    End Class

    Friend Class InputPin
        Implements IPin

        Public Function QueryDirection(ByRef direction As PinDirection) As Integer Implements IPin.QueryDirection
            direction = PinDirection.Input
            Return S_OK
        End Function

        Public Function ConnectedTo(ByRef pin As IPin) As Integer Implements IPin.ConnectedTo
            pin = Nothing
            Return VFW_E_NOT_CONNECTED
        End Function
    End Class

    Friend Class PinEnum
        Implements IEnumPins
        Private ReadOnly items As IPin()
        Private position As Integer = 0

        Public Sub New(ByVal items As IPin())
            Me.items = items
        End Sub

        Public Function [Next](ByVal count As Integer, ByVal pins As IPin(), ByVal fetched As IntPtr) As Integer Implements IEnumPins.Next
            Dim n As Integer = 0
            While n < count AndAlso position < items.Length
                pins(n) = items(position)
                n += 1
                position += 1
            End While
            If fetched <> IntPtr.Zero Then Marshal.WriteInt32(fetched, n)
            Return If(n = count, S_OK, S_FALSE)
        End Function
    End Class

    ''' <summary>The AVI mux with its file writer; each capture stream rendered into it is one input.</summary>
    Friend Class AviMux
        Implements IBaseFilter, IFileSinkFilter
        Public FileName As String
        Public ReadOnly Sources As New List(Of CaptureFilter)

        Public Function EnumPins(ByRef pins As IEnumPins) As Integer Implements IBaseFilter.EnumPins
            ' Each call gives one new, never-connected input pin and no output pin. The real AVI
            ' Mux also lists its connected inputs and its output pin.
            pins = New PinEnum(New IPin() {New InputPin})
            Return S_OK
        End Function

        Public Function SetFileName(ByVal fileName As String, ByVal mt As AMMediaType) As Integer Implements IFileSinkFilter.SetFileName
            Me.FileName = fileName
            Return S_OK
        End Function
    End Class

    ''' <summary>
    ''' The filter graph. Running it starts one ffmpeg recording per AVI mux that has a file and
    ''' inputs; stopping it ends those files. It posts no events.
    ''' </summary>
    Public Class FilterGraph
        Implements IGraphBuilder, IMediaControl, IVideoWindow, IMediaEventEx
        Private ReadOnly filters As New List(Of IBaseFilter)
        Private ReadOnly recorders As New List(Of FfmpegRecorder)
        Private owner As IntPtr
        Private running As Boolean = False

        Public Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer Implements IFilterGraph.AddFilter
            If filter Is Nothing Then Return E_POINTER
            If Not filters.Contains(filter) Then filters.Add(filter)
            Return S_OK
        End Function

        ''' <summary>
        ''' Only AVI muxes with a file and at least one rendered source lead to any work, and no
        ''' preview runs. If ffmpeg cannot start, Process.Start's exception leaves Run instead of an
        ''' HRESULT.
        ''' </summary>
        Public Function Run() As Integer Implements IMediaControl.Run
            If running Then Return S_OK
            For Each f As IBaseFilter In filters
                Dim mux As AviMux = TryCast(f, AviMux)
                If mux IsNot Nothing AndAlso mux.FileName <> "" AndAlso mux.Sources.Count > 0 Then
                    recorders.Add(FfmpegRecorder.Start(mux))
                End If
            Next
            running = True
            Return S_OK
        End Function

        Public Function [Stop]() As Integer Implements IMediaControl.Stop
            For Each r As FfmpegRecorder In recorders
                r.Finish()
            Next
            recorders.Clear()
            running = False
            Return S_OK
        End Function

        Public Function StopWhenReady() As Integer Implements IMediaControl.StopWhenReady
            Return [Stop]()
        End Function

        ''' <summary>
        ''' The owner handle is kept, but no video window is ever made. The other IVideoWindow calls
        ''' return S_OK without effect, so no preview appears, unlike DirectShow, which draws the
        ''' renderer's window inside the owner.
        ''' </summary>
        Public Function put_Owner(ByVal owner As IntPtr) As Integer Implements IVideoWindow.put_Owner
            Me.owner = owner
            Return S_OK
        End Function

        Public Function put_WindowStyle(ByVal style As WindowStyle) As Integer Implements IVideoWindow.put_WindowStyle
            Return S_OK
        End Function

        Public Function put_Visible(ByVal visible As OABool) As Integer Implements IVideoWindow.put_Visible
            Return S_OK
        End Function

        Public Function SetWindowPosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer Implements IVideoWindow.SetWindowPosition
            Return S_OK
        End Function

        Public Function NotifyOwnerMessage(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer Implements IVideoWindow.NotifyOwnerMessage
            Return S_OK
        End Function

        Public Function SetNotifyWindow(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal instanceData As IntPtr) As Integer Implements IMediaEventEx.SetNotifyWindow
            Return S_OK
        End Function

        ''' <summary>
        ''' Always returns E_ABORT, which DirectShow gives when the timeout passes with no event.
        ''' Callers therefore see a timeout every time, even with INFINITE, where DirectShow would
        ''' block.
        ''' </summary>
        Public Function GetEvent(ByRef code As EventCode, ByRef param1 As Integer, ByRef param2 As Integer, ByVal timeout As Integer) As Integer Implements IMediaEventEx.GetEvent
            Return E_ABORT
        End Function

        Public Function FreeEventParams(ByVal code As EventCode, ByVal param1 As Integer, ByVal param2 As Integer) As Integer Implements IMediaEventEx.FreeEventParams
            Return S_OK
        End Function
    End Class

    Public Class CaptureGraphBuilder2
        Implements ICaptureGraphBuilder2
        Private graph As IGraphBuilder

        Public Function SetFiltergraph(ByVal graph As IGraphBuilder) As Integer Implements ICaptureGraphBuilder2.SetFiltergraph
            Me.graph = graph
            Return S_OK
        End Function

        Public Function SetOutputFileName(ByVal subType As Guid, ByVal fileName As String, ByRef mux As IBaseFilter, ByRef sink As IFileSinkFilter) As Integer Implements ICaptureGraphBuilder2.SetOutputFileName
            If graph Is Nothing Then Return E_UNEXPECTED
            ' Only the AVI subtype is accepted. DirectShow also builds an ASF writer for
            ' MEDIASUBTYPE_Asf, which gets E_INVALIDARG here.
            If subType <> MediaSubType.Avi OrElse String.IsNullOrEmpty(fileName) Then Return E_INVALIDARG
            Dim m As New AviMux
            m.SetFileName(fileName, Nothing)
            graph.AddFilter(m, "AVI Mux")
            mux = m
            sink = m
            Return S_OK
        End Function

        ''' <summary>A capture stream rendered into an AVI mux becomes one of its inputs.</summary>
        Public Function RenderStream(ByVal category As Guid, ByVal type As Guid, ByVal source As Object, ByVal compressor As IBaseFilter, ByVal renderer As IBaseFilter) As Integer Implements ICaptureGraphBuilder2.RenderStream
            ' The pin category, the compressor and any renderer that is not an AVI mux are
            ' ignored, so a call with no renderer returns S_OK and builds nothing. DirectShow
            ' renders to a default renderer instead.
            Dim src As CaptureFilter = TryCast(source, CaptureFilter)
            If src Is Nothing Then Return E_POINTER
            If src.IsVideo <> (type = MediaType.Video) Then Return E_FAIL
            Dim mux As AviMux = TryCast(renderer, AviMux)
            If mux IsNot Nothing Then
                If Not mux.Sources.Contains(src) Then mux.Sources.Add(src)
                src.Pin.Connected = New InputPin
            End If
            Return S_OK
        End Function

        ''' <summary>
        ''' Finds only IAMStreamConfig on a capture filter of the matching media type, without
        ''' checking the category. DirectShow searches the filter, its pins and its neighbours for
        ''' any interface.
        ''' </summary>
        Public Function FindInterface(ByVal category As Guid, ByVal type As Guid, ByVal filter As IBaseFilter, ByVal iid As Guid, ByRef found As Object) As Integer Implements ICaptureGraphBuilder2.FindInterface
            Dim src As CaptureFilter = TryCast(filter, CaptureFilter)
            If src IsNot Nothing AndAlso src.IsVideo = (type = MediaType.Video) AndAlso iid = GetType(IAMStreamConfig).GUID Then
                found = src
                Return S_OK
            End If
            found = Nothing
            Return E_NOINTERFACE
        End Function
    End Class

    ''' <summary>
    ''' One recording: ffmpeg writes the test picture (at the camera's frame size) and a tone, in
    ''' real time, to the mux's file. 'q' on its input ends the file cleanly.
    ''' </summary>
    Friend Class FfmpegRecorder
        Private Shared ReadOnly Running As New List(Of FfmpegRecorder)
        Private proc As Process

        Shared Sub New()
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub(sender, e)
                                                               For Each r As FfmpegRecorder In Running.ToArray()
                                                                   r.Finish()
                                                               Next
                                                           End Sub
        End Sub

        Public Shared Function Start(ByVal mux As AviMux) As FfmpegRecorder
            Dim args As String = "-hide_banner -loglevel error"
            Dim codecs As String = ""
            For Each src As CaptureFilter In mux.Sources
                If src.IsVideo Then
                    args &= " -re -f lavfi -i testsrc=size=" & src.FrameSize.Width & "x" & src.FrameSize.Height & ":rate=30"
                    codecs &= " -c:v mjpeg -q:v 4 -pix_fmt yuvj420p"
                Else
                    args &= " -re -f lavfi -i sine=frequency=440:sample_rate=44100"
                    codecs &= " -c:a pcm_s16le"
                End If
            Next
            Dim file As String = mux.FileName
            If Path.DirectorySeparatorChar = "/"c Then file = file.Replace("\"c, "/"c)
            Dim info As New ProcessStartInfo("/usr/bin/ffmpeg", args & codecs & " -y """ & file & """")
            info.UseShellExecute = False
            info.RedirectStandardInput = True
            Dim r As New FfmpegRecorder
            r.proc = Process.Start(info)
            SyncLock Running
                Running.Add(r)
            End SyncLock
            Return r
        End Function

        Public Sub Finish()
            SyncLock Running
                If Not Running.Remove(Me) Then Return
            End SyncLock
            Try
                If Not proc.HasExited Then
                    proc.StandardInput.Write("q")
                    proc.StandardInput.Flush()
                    If Not proc.WaitForExit(15000) Then proc.Kill()
                End If
            Catch ex As Exception
            End Try
            proc.Dispose()
        End Sub
    End Class

End Namespace
