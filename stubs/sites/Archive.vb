' Stand-in for the Landalia archive server (landalia.example): Authentication.aspx signs a "landalia" account in
' and answers True|TOKEN; receiveUpload.aspx stores the video or thumbnails sent with that token, by vtiid.
Public Class Archive
    <Site("landalia.example")>
    Public Shared Function Answer(ByVal req As Request) As Response
        Dim page As String = IO.Path.GetFileName(req.Path).ToLowerInvariant()
        If page = "authentication.aspx" Then
            Dim a As Account = Store.SignIn("landalia", req.Param("username"), req.Param("passwd"))
            If a Is Nothing Then Return Response.Text("False|Invalid user name or password")
            Return Response.Text("True|" & a.Token)
        ElseIf page = "receiveupload.aspx" Then
            Dim a As Account = Store.ByToken("landalia", req.Param("tokenid"))
            If a Is Nothing Then Return Response.Text("Invalid token", 403)
            If req.Files.Count = 0 Then Return Response.Text("No file", 400)
            Dim vtiid As String = If(req.Param("vtiid"), "")
            If vtiid.Length = 0 OrElse vtiid.IndexOfAny(IO.Path.GetInvalidFileNameChars()) >= 0 OrElse vtiid.StartsWith(".") Then Return Response.Text("Bad vtiid", 400)
            ' The program sends spaces as "|" in the video's own upload and url-encodes the thumbnails' values.
            Dim title As String = Store.Clean(req.Param("title")).Replace("|", " ")
            For Each f As UploadedFile In req.Files
                Store.SaveUpload("landalia", vtiid, a.User, f, "http://www.videoportal.example/video.aspx?vidid=" & vtiid, "title", title,
                                 "description", Store.Clean(req.Param("description")).Replace("|", " "), "keywords", Store.Clean(req.Param("keywords")).Replace("|", " "),
                                 "vtitask", req.Param("vtitask"))
            Next
            Return Response.Text("True|" & vtiid)
        End If
        Return Response.NotFound()
    End Function
End Class
