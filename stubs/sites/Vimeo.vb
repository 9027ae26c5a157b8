' Stand-in for Vimeo's Advanced API (vimeo.com/api/rest/v2, OAuth 1.0a with the PIN flow under vimeo.com/oauth):
' getTicket opens an upload ticket whose endpoint is vimeo.com/upload, the file posted there is kept, complete
' makes it a video with its own id and page (vimeo.com/<id>), setTitle and setDescription name it.

Public Class Vimeo
    Private Class Ticket
        Public User As String
        Public File As String
        Public Size As Integer
    End Class
    Private Shared ReadOnly Tickets As New Dictionary(Of String, Ticket)

    <Site("vimeo.com")>
    Public Shared Function Answer(ByVal req As Request) As Response
        Dim oauth As Response = OAuthSite.Answer(req, "vimeo", "/oauth")
        If oauth IsNot Nothing Then Return oauth

        If req.Path = "/upload" AndAlso req.Method = "POST" Then
            Dim a As Account = OAuthSite.SignedUser(req, "vimeo")
            If a Is Nothing Then Return Response.Text("Invalid signature", 401)
            Dim t As Ticket = FindTicket(req.Param("ticket_id"), a)
            Dim file As UploadedFile = req.Files.Find(Function(f) f.FieldName = "file_data")
            If t Is Nothing OrElse file Is Nothing Then Return Response.Text("Invalid ticket or no file_data", 400)
            t.File = Store.SaveFile("vimeo", req.Param("ticket_id"), file)
            t.Size = file.Data.Length
            Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Return Response.Text(BitConverter.ToString(md5.ComputeHash(file.Data)).Replace("-", "").ToLowerInvariant())
            End Using
        End If

        If req.Path = "/api/rest/v2" Then Return Method(req)

        Dim video As Dictionary(Of String, String) = Store.FindRecord("uploads", "videoid", req.Path.TrimStart("/"c))
        If video Is Nothing OrElse video("site") <> "vimeo" Then Return Response.Html("<html><body><h1>Video not found</h1></body></html>", 404)
        Dim title As String = System.Security.SecurityElement.Escape(Latest(video("videoid"), "title"))
        Return Response.Html("<html><head><title>" & title & "</title></head><body><h1>" & title & "</h1><p>" &
                             System.Security.SecurityElement.Escape(Latest(video("videoid"), "description")) & "</p><p>" & video("size") & " bytes</p></body></html>")
    End Function

    Private Shared Function Method(ByVal req As Request) As Response
        Dim a As Account = OAuthSite.SignedUser(req, "vimeo")
        If a Is Nothing Then Return Fail(401, "Invalid signature")
        Select Case req.Param("method")
            Case "vimeo.videos.upload.getTicket"
                Dim id As String = Store.NewId(16)
                SyncLock Tickets
                    Tickets(id) = New Ticket With {.User = a.User}
                End SyncLock
                Return Ok("<ticket id=""" & id & """ endpoint=""http://vimeo.com/upload?ticket_id=" & id & """ max_file_size=""524288000""/>")
            Case "vimeo.videos.upload.complete"
                Dim t As Ticket = FindTicket(req.Param("ticket_id"), a)
                If t Is Nothing OrElse t.File Is Nothing Then Return Fail(702, "Invalid ticket or no file uploaded")
                SyncLock Tickets
                    Tickets.Remove(req.Param("ticket_id"))
                End SyncLock
                Dim videoid As String = CStr(New Random().Next(10000000, 99999999))
                Store.Append("uploads", "site", "vimeo", "id", req.Param("ticket_id"), "user", a.User, "file", t.File, "size", CStr(t.Size),
                             "page", "http://vimeo.com/" & videoid, "videoid", videoid, "filename", req.Param("filename"))
                Return Ok("<ticket id=""" & req.Param("ticket_id") & """ video_id=""" & videoid & """/>")
            Case "vimeo.videos.setTitle", "vimeo.videos.setDescription"
                Dim video As Dictionary(Of String, String) = Store.FindRecord("uploads", "videoid", If(req.Param("video_id"), ""))
                If video Is Nothing OrElse video("site") <> "vimeo" OrElse video("user") <> a.User Then Return Fail(1, "Video not found")
                Dim field As String = If(req.Param("method") = "vimeo.videos.setTitle", "title", "description")
                Store.Append("vimeo", "videoid", video("videoid"), field, Store.Clean(req.Param(field)))
                Return Ok("")
        End Select
        Return Fail(301, "Method not found")
    End Function

    Private Shared Function FindTicket(ByVal id As String, ByVal a As Account) As Ticket
        Dim t As Ticket = Nothing
        SyncLock Tickets
            If id Is Nothing OrElse Not Tickets.TryGetValue(id, t) OrElse t.User <> a.User Then Return Nothing
        End SyncLock
        Return t
    End Function

    ''' <summary>The last value set for a video's title or description.</summary>
    Private Shared Function Latest(ByVal videoid As String, ByVal field As String) As String
        Dim value As String = ""
        For Each r As Dictionary(Of String, String) In Store.Records("vimeo")
            If r("videoid") = videoid AndAlso r.ContainsKey(field) Then value = r(field)
        Next
        Return value
    End Function

    Private Shared Function Ok(ByVal body As String) As Response
        Return Response.Xml("<rsp stat=""ok"">" & body & "</rsp>")
    End Function

    Private Shared Function Fail(ByVal code As Integer, ByVal message As String) As Response
        Return Response.Xml("<rsp stat=""fail""><err code=""" & code & """ msg=""" & System.Security.SecurityElement.Escape(message) & """/></rsp>")
    End Function
End Class
