' Stand-in for the Blip.tv upload API (uploads.blip.tv, skin=api): userlogin and password of a "blip" account,
' the "file" part stored as a video with its own id and page URL, answered as status OK with the page link.
Public Class Blip
    <Site("uploads.blip.tv")>
    Public Shared Function Answer(ByVal req As Request) As Response
        If req.Param("skin") <> "api" OrElse req.Param("cmd") <> "post" Then Return Fault("UNKNOWN_REQUEST", "Unknown request")
        Dim a As Account = Store.SignIn("blip", req.Param("userlogin"), req.Param("password"))
        If a Is Nothing Then Return Fault("AUTHENTICATION_REQUIRED", "Invalid user name or password")
        Dim file As UploadedFile = req.Files.Find(Function(f) f.FieldName = "file")
        If file Is Nothing Then Return Fault("NO_FILE", "No file was sent")
        Dim id As String = CStr(New Random().Next(1000000, 9999999))
        Dim title As String = Store.Clean(req.Param("title"))
        Dim page As String = "http://blip.tv/file/" & id
        Store.SaveUpload("blip", id, a.User, file, page, "title", title, "description", Store.Clean(req.Param("description")),
                         "topics", Store.Clean(req.Param("topics")), "license", req.Param("license"), "categories_id", req.Param("categories_id"))
        Return Response.Xml("<response>" & Response.X("status", "OK") & "<payload><asset>" & Response.X("id", id) & Response.X("title", title) &
                            "<links><link rel=""alternate"" type=""text/html"" href=""" & System.Security.SecurityElement.Escape(page) & """/></links></asset></payload></response>")
    End Function

    Private Shared Function Fault(ByVal code As String, ByVal message As String) As Response
        Return Response.Xml("<response>" & Response.X("status", "ERROR") & "<error>" & Response.X("code", code) & Response.X("message", message) & "</error></response>")
    End Function
End Class
