' Stand-in web servers for Landalia (bridge, archive server and video sites): one small HTTP/1.x server on a
' loopback port, behind nginx (stubs/start-sites), that answers every host by its Host header.
'
' Dispatch: each host is answered by ONE Public Shared Function(req As Request) As Response in its own file,
' marked <Site("host", ...)> with the host names it answers; Server finds them by reflection at start, so a new
' host is a new file and nothing here changes. The bridge's methods are dispatched the same way inside
' Bridge.vb: a Function(req As Request) As String marked <BridgeMethod("name")>, in any file.
' Accounts come from accounts.txt beside the program (Store.vb); uploads and records go to the data folder.

<AttributeUsage(AttributeTargets.Method, AllowMultiple:=False)>
Public Class SiteAttribute
    Inherits Attribute
    Public ReadOnly Hosts As String()
    Public Sub New(ByVal ParamArray hosts As String())
        Me.Hosts = hosts
    End Sub
End Class

Public Class Server
    Private Shared ReadOnly Handlers As New Dictionary(Of String, Func(Of Request, Response))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' sites.exe [--port 8480] [--data folder]; LANDALIA_SITES_DATA also names the data folder.
    ''' sites.exe --hosts lists the hosts it answers, one a line (start-sites maps and certifies those).
    ''' </summary>
    Public Shared Sub Main(ByVal args As String())
        Dim port As Integer = 8480
        For i As Integer = 0 To args.Length - 2
            If args(i) = "--port" Then port = CInt(args(i + 1))
            If args(i) = "--data" Then Store.DataFolder = args(i + 1)
        Next
        FindHandlers()
        If Array.IndexOf(args, "--hosts") >= 0 Then
            For Each h As String In Handlers.Keys
                Console.WriteLine(h)
            Next
            Exit Sub
        End If
        Directory.CreateDirectory(Store.DataFolder)

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("sites: listening on 127.0.0.1:" & port & ", data in " & Store.DataFolder & ", hosts: " & String.Join(" ", Handlers.Keys))
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client))
            worker.IsBackground = True
            worker.Start()
        End While
    End Sub

    Public Shared Sub FindHandlers()
        For Each t As Type In GetType(Server).Assembly.GetTypes()
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                Dim a As SiteAttribute = CType(Attribute.GetCustomAttribute(m, GetType(SiteAttribute)), SiteAttribute)
                If a Is Nothing Then Continue For
                Dim f As Func(Of Request, Response) = CType([Delegate].CreateDelegate(GetType(Func(Of Request, Response)), m), Func(Of Request, Response))
                For Each h As String In a.Hosts
                    Handlers(h) = f
                Next
            Next
        Next
    End Sub

    Public Shared Function Dispatch(ByVal req As Request) As Response
        Dim handler As Func(Of Request, Response) = Nothing
        If Not Handlers.TryGetValue(req.Host, handler) Then Return Response.Text("Unknown host " & req.Host, 404)
        Try
            Return handler(req)
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
            Return Response.Text(ex.Message, 500)
        End Try
    End Function

    Private Shared Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                Dim req As Request = ReadRequest(stream)
                If req Is Nothing Then Exit Sub
                Dim resp As Response = Dispatch(req)
                Console.WriteLine(Now.ToString("HH:mm:ss") & " " & req.Method & " " & req.Host & req.Path & " " & resp.Status)
                Dim head As String = "HTTP/1.1 " & resp.Status & " " & Reason(resp.Status) & vbCrLf &
                    "Content-Type: " & resp.ContentType & vbCrLf &
                    "Content-Length: " & resp.Body.Length & vbCrLf &
                    "Connection: close" & vbCrLf & vbCrLf
                Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
                stream.Write(headBytes, 0, headBytes.Length)
                If req.Method <> "HEAD" Then stream.Write(resp.Body, 0, resp.Body.Length)
                stream.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine("sites: " & ex.Message)
        End Try
    End Sub

    Private Shared Function ReadRequest(ByVal stream As Stream) As Request
        Dim headerBytes As New List(Of Byte)
        Dim last4 As Integer = 0
        While True
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return Nothing
            headerBytes.Add(CByte(b))
            last4 = ((last4 << 8) Or b) And &HFFFFFFFF
            If last4 = &HD0A0D0A Then Exit While
        End While
        Dim lines As String() = Encoding.UTF8.GetString(headerBytes.ToArray()).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim first As String() = lines(0).Split(" "c)
        Dim req As New Request
        req.Method = first(0).ToUpperInvariant()
        Dim target As String = first(1)
        Dim q As Integer = target.IndexOf("?"c)
        If q >= 0 Then
            req.Path = target.Substring(0, q)
            req.RawQuery = target.Substring(q + 1)
        Else
            req.Path = target
        End If
        Request.ParsePairs(req.RawQuery, req.Query)
        For i As Integer = 1 To lines.Length - 1
            Dim c As Integer = lines(i).IndexOf(":"c)
            If c > 0 Then req.Headers.Add(lines(i).Substring(0, c).Trim(), lines(i).Substring(c + 1).Trim())
        Next
        req.Host = If(req.Headers("Host"), "").Split(":"c)(0).ToLowerInvariant()

        Dim length As Integer = 0
        If req.Headers("Content-Length") IsNot Nothing Then length = CInt(req.Headers("Content-Length"))
        Dim body(length - 1) As Byte
        Dim read As Integer = 0
        While read < length
            Dim n As Integer = stream.Read(body, read, length - read)
            If n <= 0 Then Exit While
            read += n
        End While
        req.Body = body
        req.ParseBody()
        Return req
    End Function

    Private Shared Function Reason(ByVal status As Integer) As String
        Select Case status
            Case 200 : Return "OK"
            Case 400 : Return "Bad Request"
            Case 401 : Return "Unauthorized"
            Case 403 : Return "Forbidden"
            Case 404 : Return "Not Found"
            Case Else : Return "Error"
        End Select
    End Function
End Class
