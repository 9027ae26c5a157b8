' Stand-in for DirectShowLib (the .NET wrapper of DirectShow capture): the interfaces, enums, GUID
' holders and format types RecordVideo and Landalia2 use. The device, filters and graph behind them
' are in DsCapture.vb.

Namespace DirectShowLib

    Public NotInheritable Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As New Guid("860BB310-5D01-11D0-BD3B-00A0C911CE86")
        Public Shared ReadOnly AudioInputDevice As New Guid("33D9A762-90C8-11D0-BD43-00A0C911CE86")
    End Class

    Public NotInheritable Class PinCategory
        Public Shared ReadOnly Capture As New Guid("FB6C4281-0353-11D1-905F-0000C0CC16BA")
        Public Shared ReadOnly Preview As New Guid("FB6C4282-0353-11D1-905F-0000C0CC16BA")
    End Class

    Public NotInheritable Class MediaType
        Public Shared ReadOnly Video As New Guid("73646976-0000-0010-8000-00AA00389B71")
        Public Shared ReadOnly Audio As New Guid("73647561-0000-0010-8000-00AA00389B71")
    End Class

    Public NotInheritable Class MediaSubType
        Public Shared ReadOnly Avi As New Guid("E436EB88-524F-11CE-9F53-0020AF0BA770")
    End Class

    Public Enum CDef
        None = 0
    End Enum

    Public Enum OABool
        [False] = 0
        [True] = -1
    End Enum

    <Flags()> Public Enum WindowStyle
        Child = &H40000000
        ClipChildren = &H2000000
    End Enum

    Public Enum PinDirection
        Input = 0
        Output = 1
    End Enum

    Public Enum EventCode
        Complete = 1
        ErrorAbort = 3
    End Enum

    Public NotInheritable Class DsError
        ''' <summary>
        ''' For a failure code this stub only formats the HRESULT as eight hex digits, so
        ''' -2147467259 gives "Error 0x80004005". DirectShowLib instead asks DirectShow's
        ''' AMGetErrorText for the message text. In this stub, any code of zero or above gives "No
        ''' error."
        ''' </summary>
        Public Shared Function GetErrorText(ByVal hr As Integer) As String
            If hr >= 0 Then Return "No error."
            Return "Error 0x" & hr.ToString("X8")
        End Function

        Public Shared Sub ThrowExceptionForHR(ByVal hr As Integer)
            If hr < 0 Then Marshal.ThrowExceptionForHR(hr)
        End Sub
    End Class

    Public Interface IFilterGraph
        Function AddFilter(ByVal filter As IBaseFilter, ByVal name As String) As Integer
    End Interface

    Public Interface IGraphBuilder
        Inherits IFilterGraph
    End Interface

    Public Interface IMediaControl
        Function Run() As Integer
        Function [Stop]() As Integer
        Function StopWhenReady() As Integer
    End Interface

    Public Interface IVideoWindow
        Function put_Owner(ByVal owner As IntPtr) As Integer
        Function put_WindowStyle(ByVal style As WindowStyle) As Integer
        Function put_Visible(ByVal visible As OABool) As Integer
        Function SetWindowPosition(ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal height As Integer) As Integer
        Function NotifyOwnerMessage(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Interface

    Public Interface IMediaEventEx
        Function SetNotifyWindow(ByVal hwnd As IntPtr, ByVal msg As Integer, ByVal instanceData As IntPtr) As Integer
        Function GetEvent(ByRef code As EventCode, ByRef param1 As Integer, ByRef param2 As Integer, ByVal timeout As Integer) As Integer
        Function FreeEventParams(ByVal code As EventCode, ByVal param1 As Integer, ByVal param2 As Integer) As Integer
    End Interface

    Public Interface ICaptureGraphBuilder2
        Function SetFiltergraph(ByVal graph As IGraphBuilder) As Integer
        Function SetOutputFileName(ByVal subType As Guid, ByVal fileName As String, ByRef mux As IBaseFilter, ByRef sink As IFileSinkFilter) As Integer
        Function RenderStream(ByVal category As Guid, ByVal type As Guid, ByVal source As Object, ByVal compressor As IBaseFilter, ByVal renderer As IBaseFilter) As Integer
        Function FindInterface(ByVal category As Guid, ByVal type As Guid, ByVal filter As IBaseFilter, ByVal iid As Guid, ByRef found As Object) As Integer
    End Interface

    Public Interface IBaseFilter
        Function EnumPins(ByRef pins As IEnumPins) As Integer
    End Interface

    Public Interface IEnumPins
        Function [Next](ByVal count As Integer, ByVal pins As IPin(), ByVal fetched As IntPtr) As Integer
    End Interface

    Public Interface IPin
        Function QueryDirection(ByRef direction As PinDirection) As Integer
        Function ConnectedTo(ByRef pin As IPin) As Integer
    End Interface

    Public Interface IFileSinkFilter
        Function SetFileName(ByVal fileName As String, ByVal mt As AMMediaType) As Integer
    End Interface

    Public Interface IAMStreamConfig
        Function GetNumberOfCapabilities(ByRef count As Integer, ByRef size As Integer) As Integer
        Function GetStreamCaps(ByVal index As Integer, ByRef mt As AMMediaType, ByVal caps As IntPtr) As Integer
        Function SetFormat(ByVal mt As AMMediaType) As Integer
    End Interface

    Public Interface ICreateDevEnum
        Function CreateClassEnumerator(ByVal category As Guid, ByRef devices As IEnumMoniker, ByVal flags As CDef) As Integer
    End Interface

    ''' <summary>A media type; for video, formatPtr points at a VideoInfoHeader in unmanaged memory.</summary>
    Public Class AMMediaType
        Public majorType As Guid
        Public formatSize As Integer
        Public formatPtr As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential)> Public Class BitmapInfoHeader
        Public Width As Integer
        Public Height As Integer
    End Class

    <StructLayout(LayoutKind.Sequential)> Public Class VideoInfoHeader
        Public BmiHeader As New BitmapInfoHeader
    End Class

    ''' <summary>The running object table entry of a graph; there is no table here, so it only holds the graph.</summary>
    Public Class DsROTEntry
        Implements IDisposable
        Private graph As IFilterGraph

        Public Sub New(ByVal graph As IFilterGraph)
            Me.graph = graph
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            graph = Nothing
        End Sub
    End Class

End Namespace
