' Stand-in for the Viddler API v2 (api.viddler.com) and its upload endpoint (upload.viddler.com): users.auth gives
' the "viddler" account's token as session id, videos.prepareUpload names the endpoint and an upload token, and
' the file posted there is stored as a video with its own id and page URL.

Public Class Viddler
    Public Const UploadHost As String = "upload.viddler.com"
    ''' <summary>Upload tokens handed out by prepareUpload: token to user.</summary>
    Private Shared ReadOnly UploadTokens As New Dictionary(Of String, String)

    <Site("api.viddler.com", UploadHost)>
    Public Shared Function Answer(ByVal req As Request) As Response
        ' Viddler's API v2 expects an api_key parameter on each call. This stub never reads
        ' api_key, so a call with any key, or with none, is answered the same way.
        Dim method As String = IO.Path.GetFileName(req.Path)
        If req.Host = "api.viddler.com" AndAlso method = "viddler.users.auth.xml" Then
            Dim a As Account = Store.SignIn("viddler", req.Param("user"), req.Param("password"))
            If a Is Nothing Then Return Fault(4, "invalid username or password", 403)
            Return Response.Xml("<auth>" & Response.X("sessionid", a.Token) & Response.X("record_token", Store.NewId(12)) & "</auth>")
        End If

        Dim user As Account = Store.ByToken("viddler", req.Param("sessionid"))
        If user Is Nothing Then Return Fault(8, "invalid or expired sessionid", 403)
        If req.Host = "api.viddler.com" AndAlso method = "viddler.videos.prepareUpload.xml" Then
            Dim token As String = Store.NewId(20)
            SyncLock UploadTokens
                UploadTokens(token) = user.User
            End SyncLock
            Return Response.Xml("<upload>" & Response.X("endpoint", "http://" & UploadHost & "/upload.xml") & Response.X("token", token) & "</upload>")
        End If
        If req.Host = UploadHost AndAlso req.Method = "POST" Then
            Dim token As String = req.Param("uploadtoken")
            Dim owner As String = Nothing
            SyncLock UploadTokens
                If token IsNot Nothing AndAlso UploadTokens.TryGetValue(token, owner) Then UploadTokens.Remove(token)
            End SyncLock
            If owner <> user.User Then Return Fault(203, "invalid upload token", 403)
            Dim file As UploadedFile = req.Files.Find(Function(f) f.FieldName = "file")
            If file Is Nothing Then Return Fault(200, "no file", 400)
            Dim id As String = Store.NewId(8)
            Dim title As String = Store.Clean(req.Param("title"))
            Dim page As String = "http://www.viddler.com/v/" & id
            Store.SaveUpload("viddler", id, user.User, file, page, "title", title, "description", Store.Clean(req.Param("description")),
                             "tags", Store.Clean(req.Param("tags")), "make_public", req.Param("make_public"))
            Return Response.Xml("<video>" & Response.X("id", id) & Response.X("title", title) & Response.X("url", page) & "</video>")
        End If
        Return Fault(1, "unknown method", 404)
    End Function

    Private Shared Function Fault(ByVal code As Integer, ByVal description As String, ByVal status As Integer) As Response
        Return Response.Xml("<error>" & Response.X("code", code) & Response.X("description", description) & "</error>", status)
    End Function
End Class
