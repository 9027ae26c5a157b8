' Stand-in for the Dailymotion API (api.dailymotion.com) and its upload host (upload.dailymotion.com): a password
' grant gives the "dailymotion" account's token, /file/upload opens an upload slot on the upload host, the file
' posted there is stored, /me/videos makes it a video with its own id and /video/<id> gives its page URL.

Public Class Dailymotion
    Public Const UploadHost As String = "upload.dailymotion.com"
    ''' <summary>Open upload slots: slot id to the user it was opened for.</summary>
    Private Shared ReadOnly Slots As New Dictionary(Of String, String)

    <Site("api.dailymotion.com", UploadHost)>
    Public Shared Function Answer(ByVal req As Request) As Response
        If req.Host = UploadHost Then Return ReceiveFile(req)
        If req.Method = "POST" AndAlso req.Path = "/oauth/token" Then
            Dim a As Account = Nothing
            If req.Param("grant_type") = "password" Then a = Store.SignIn("dailymotion", req.Param("username"), req.Param("password"))
            If a Is Nothing Then Return Response.Json(Response.J("error", "invalid_grant", "error_description", "Invalid username or password"), 400)
            Return Response.Json("{""access_token"":" & Response.JsonString(a.Token) & ",""expires_in"":36000}")
        End If
        If req.Path.StartsWith("/video/") Then
            Dim video As Dictionary(Of String, String) = Store.FindRecord("uploads", "videoid", req.Path.Substring(7))
            If video Is Nothing Then Return Response.Json("{""error"":{""code"":404,""message"":""Video not found""}}", 404)
            Return Response.Json(Response.J("tiny_url", video("page")))
        End If

        Dim user As Account = Store.ByToken("dailymotion", req.Param("access_token"))
        If user Is Nothing Then Return Response.Json(Response.J("error", "invalid_token", "error_description", "Invalid access token"), 401)
        If req.Method = "GET" AndAlso req.Path = "/file/upload" Then
            Dim slot As String = Store.NewId(16)
            SyncLock Slots
                Slots(slot) = user.User
            End SyncLock
            Return Response.Json(Response.J("upload_url", "http://" & UploadHost & "/upload?uuid=" & slot & "&seal=" & Store.NewId(8),
                                            "progress_url", "http://" & UploadHost & "/progress?uuid=" & slot))
        End If
        If req.Method = "POST" AndAlso req.Path = "/me/videos" Then
            ' url is the one the upload host answered, the file's id its last segment.
            Dim url As String = If(req.Param("url"), "")
            Dim upload As Dictionary(Of String, String) = Store.FindRecord("uploads", "id", url.Substring(url.LastIndexOf("/"c) + 1))
            If upload Is Nothing OrElse upload("site") <> "dailymotion" OrElse upload("user") <> user.User OrElse Not url.StartsWith("http://" & UploadHost & "/files/") Then
                Return Response.Json("{""error"":{""code"":400,""message"":""Unknown upload url""}}", 400)
            End If
            Dim videoid As String = "x" & Store.NewId(6)
            Store.Append("uploads", "site", "dailymotion", "id", upload("id"), "user", user.User, "file", upload("file"), "size", upload("size"),
                         "page", "http://dai.ly/" & videoid, "videoid", videoid, "title", Store.Clean(req.Param("title")),
                         "description", Store.Clean(req.Param("description")), "tags", Store.Clean(req.Param("tags")), "channel", req.Param("channel"),
                         "published", req.Param("published"))
            Return Response.Json(Response.J("id", videoid, "title", Store.Clean(req.Param("title"))))
        End If
        Return Response.Json("{""error"":{""code"":404,""message"":""Not found""}}", 404)
    End Function

    ''' <summary>The upload host: stores the "file" part of an open slot and answers its url.</summary>
    Private Shared Function ReceiveFile(ByVal req As Request) As Response
        Dim slot As String = req.Query("uuid")
        Dim user As String = Nothing
        SyncLock Slots
            If slot IsNot Nothing AndAlso Slots.TryGetValue(slot, user) Then Slots.Remove(slot)
        End SyncLock
        If user Is Nothing Then Return Response.Json(Response.J("error", "invalid upload slot"), 403)
        Dim file As UploadedFile = req.Files.Find(Function(f) f.FieldName = "file")
        If file Is Nothing Then Return Response.Json(Response.J("error", "no file"), 400)
        Store.SaveUpload("dailymotion", slot, user, file, "")
        ' JSON as the site writes it, with its slashes escaped.
        Return Response.Json(Response.J("url", "http://" & UploadHost & "/files/" & slot).Replace("/", "\/"))
    End Function
End Class
