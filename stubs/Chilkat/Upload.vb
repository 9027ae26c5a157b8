' Stand-in for the Chilkat upload component (Chilkat.Upload), which no package registry serves.
' A working replacement over System.Net: POSTs the referenced files as one multipart/form-data
' body, in a background thread (BeginUpload) or in the caller's (BlockingUpload), and reports the
' share of the body sent so far. Like the library, it does not check server certificates.

Namespace Chilkat
    Public Class Upload
        Private ReadOnly m_files As New List(Of KeyValuePair(Of String, String))
        Private ReadOnly m_headers As New List(Of KeyValuePair(Of String, String))
        Private m_thread As Thread
        Private m_request As HttpWebRequest
        Private m_inProgress As Boolean
        Private m_aborted As Boolean
        Private m_percent As Integer
        Private m_success As Boolean
        Private m_responseBody As Byte() = New Byte() {}

        Public Property Hostname As String = ""
        Public Property Path As String = "/"
        Public Property Port As Integer = 80
        Public Property Ssl As Boolean = False
        Public Property IdleTimeoutMs As Integer = 30000

        Public Sub AddFileReference(ByVal name As String, ByVal filename As String)
            m_files.Add(New KeyValuePair(Of String, String)(name, filename))
        End Sub

        Public Sub AddCustomHeader(ByVal name As String, ByVal value As String)
            m_headers.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

        Public ReadOnly Property UploadInProgress As Boolean
            Get
                Return m_inProgress
            End Get
        End Property

        Public ReadOnly Property PercentUploaded As Integer
            Get
                Return m_percent
            End Get
        End Property

        Public ReadOnly Property UploadSuccess As Boolean
            Get
                Return m_success
            End Get
        End Property

        Public ReadOnly Property ResponseBody As Byte()
            Get
                Return m_responseBody
            End Get
        End Property

        Public Function BeginUpload() As Boolean
            If m_inProgress Then Return False
            m_inProgress = True
            m_thread = New Thread(AddressOf DoUpload)
            m_thread.IsBackground = True
            m_thread.Start()
            Return True
        End Function

        Public Function BlockingUpload() As Boolean
            If m_inProgress Then Return False
            m_inProgress = True
            DoUpload()
            Return m_success
        End Function

        Public Sub AbortUpload()
            m_aborted = True
            Dim request As HttpWebRequest = m_request
            If request IsNot Nothing Then request.Abort()
        End Sub

        Public Sub SleepMs(ByVal millisec As Integer)
            Thread.Sleep(millisec)
        End Sub

        Private Sub DoUpload()
            m_success = False
            m_aborted = False
            m_percent = 0
            m_responseBody = New Byte() {}
            Try
                Dim boundary As String = "------------" & Guid.NewGuid().ToString("N")
                Dim heads As New List(Of Byte())
                Dim total As Long = 0
                For Each f As KeyValuePair(Of String, String) In m_files
                    Dim head As String = "--" & boundary & vbCrLf &
                        "Content-Disposition: form-data; name=""" & f.Key & """; filename=""" & IO.Path.GetFileName(f.Value) & """" & vbCrLf &
                        "Content-Type: application/octet-stream" & vbCrLf & vbCrLf
                    heads.Add(System.Text.Encoding.UTF8.GetBytes(head))
                    total += heads(heads.Count - 1).Length + New FileInfo(f.Value).Length + 2
                Next
                Dim tail As Byte() = System.Text.Encoding.ASCII.GetBytes("--" & boundary & "--" & vbCrLf)
                total += tail.Length

                Dim urlPath As String = Path
                If Not urlPath.StartsWith("/") Then urlPath = "/" & urlPath
                Dim request As HttpWebRequest = Http.CreateRequest(If(Ssl, "https://", "http://") & Hostname & ":" & Port & urlPath)
                request.Method = "POST"
                request.ContentType = "multipart/form-data; boundary=" & boundary
                request.ContentLength = total
                For Each h As KeyValuePair(Of String, String) In m_headers
                    request.Headers.Add(h.Key, h.Value)
                Next
                request.AllowWriteStreamBuffering = False
                ' HttpWebRequest.Timeout bounds the whole wait for GetRequestStream and
                ' GetResponse, and ReadWriteTimeout bounds each read or write. IdleTimeoutMs
                ' therefore limits both here, not only idle gaps in traffic as in Chilkat.
                request.Timeout = IdleTimeoutMs
                request.ReadWriteTimeout = IdleTimeoutMs
                m_request = request

                Dim sent As Long = 0
                Using stream As Stream = request.GetRequestStream()
                    Dim buffer(65535) As Byte
                    For i As Integer = 0 To m_files.Count - 1
                        stream.Write(heads(i), 0, heads(i).Length)
                        sent += heads(i).Length
                        Using file As New FileStream(m_files(i).Value, FileMode.Open, FileAccess.Read, FileShare.Read)
                            Dim read As Integer = file.Read(buffer, 0, buffer.Length)
                            While read > 0
                                If m_aborted Then Exit Sub
                                stream.Write(buffer, 0, read)
                                sent += read
                                m_percent = CInt(sent * 99 \ total)
                                read = file.Read(buffer, 0, buffer.Length)
                            End While
                        End Using
                        stream.Write(New Byte() {13, 10}, 0, 2)
                        sent += 2
                    Next
                    stream.Write(tail, 0, tail.Length)
                End Using

                Dim response As HttpWebResponse
                Try
                    response = DirectCast(request.GetResponse(), HttpWebResponse)
                Catch ex As WebException When ex.Response IsNot Nothing
                    response = DirectCast(ex.Response, HttpWebResponse)
                End Try
                Using response
                    Using body As New MemoryStream
                        response.GetResponseStream().CopyTo(body)
                        m_responseBody = body.ToArray()
                    End Using
                    m_success = CInt(response.StatusCode) >= 200 AndAlso CInt(response.StatusCode) < 300
                End Using
                m_percent = 100
            Catch ex As Exception
                m_success = False
            Finally
                m_request = Nothing
                m_inProgress = False
            End Try
        End Sub
    End Class
End Namespace
