' Stand-in for YouTube's Data API v2 as the program uses it: ClientLogin (www.google.com/youtube/accounts/ClientLogin)
' gives the "youtube" account's token as Auth; a direct upload to uploads.gdata.youtube.com with that token in
' "Authorization: GoogleLogin auth=" keeps the video (the "file" part; titles from the Atom "entry" part) and answers
' its Atom entry; www.youtube.com/watch?v=<id> is its page.

Public Class YouTube
    <Site("www.google.com", "uploads.gdata.youtube.com", "www.youtube.com")>
    Public Shared Function Answer(ByVal req As Request) As Response
        If req.Host = "www.google.com" AndAlso req.Method = "POST" AndAlso req.Path = "/youtube/accounts/ClientLogin" Then
            Dim a As Account = Nothing
            If req.Param("service") = "youtube" Then a = Store.SignIn("youtube", req.Param("Email"), req.Param("Passwd"))
            If a Is Nothing Then Return Response.Text("Error=BadAuthentication" & vbLf, 403)
            Return Response.Text("Auth=" & a.Token & vbLf & "YouTubeUser=" & a.User & vbLf)
        End If

        If req.Host = "uploads.gdata.youtube.com" AndAlso req.Method = "POST" AndAlso req.Path = "/feeds/api/users/default/uploads" Then
            Dim auth As String = If(req.Headers("Authorization"), "")
            Dim a As Account = Nothing
            If auth.StartsWith("GoogleLogin auth=") Then a = Store.ByToken("youtube", auth.Substring(17).Trim(""""c))
            If a Is Nothing Then Return Response.Text("Token invalid - Invalid token: Cannot parse AuthSub token", 401)
            If Not If(req.Headers("X-GData-Key"), "").StartsWith("key=") Then Return Response.Text("A developer key is required", 403)
            Dim file As UploadedFile = req.Files.Find(Function(f) f.FieldName = "file")
            If file Is Nothing Then Return Response.Text("No video", 400)

            Dim title As String = If(req.Headers("Slug"), file.FileName)
            Dim description As String = ""
            Dim keywords As String = ""
            Dim entry As UploadedFile = req.Files.Find(Function(f) f.FieldName = "entry")
            If entry IsNot Nothing Then
                Dim doc As New System.Xml.XmlDocument
                doc.LoadXml(System.Text.Encoding.UTF8.GetString(entry.Data))
                Dim ns As New System.Xml.XmlNamespaceManager(doc.NameTable)
                ns.AddNamespace("media", "http://search.yahoo.com/mrss/")
                title = Text(doc, ns, "//media:title", title)
                description = Text(doc, ns, "//media:description", "")
                keywords = Text(doc, ns, "//media:keywords", "")
            End If
            ' Ids here are the first 11 hexadecimal characters of a new GUID, so they hold only
            ' digits and the letters a to f, whereas YouTube's own video ids also use capital
            ' letters, '-' and '_'.
            Dim id As String = Store.NewId(11)
            Dim page As String = "http://www.youtube.com/watch?v=" & id
            Store.SaveUpload("youtube", id, a.User, file, page, "videoid", id, "title", title, "description", description, "keywords", keywords)
            ' The Atom entry answered here holds only the id, title, alternate link, author and
            ' yt:videoid, whereas YouTube answered an upload with the full video entry.
            Return Response.Text("<?xml version='1.0' encoding='UTF-8'?><entry xmlns='http://www.w3.org/2005/Atom' xmlns:media='http://search.yahoo.com/mrss/' xmlns:yt='http://gdata.youtube.com/schemas/2007'>" &
                                 "<id>tag:youtube.com,2008:video:" & id & "</id>" & Response.X("title", title) &
                                 "<link rel='alternate' type='text/html' href='" & page & "&amp;feature=youtube_gdata'/>" &
                                 "<author>" & Response.X("name", a.User) & "</author><media:group>" & Response.X("yt:videoid", id) & "</media:group></entry>", 201, "application/atom+xml; charset=UTF-8")
        End If

        If req.Host = "www.youtube.com" AndAlso req.Path = "/watch" Then
            Dim video As Dictionary(Of String, String) = Store.FindRecord("uploads", "videoid", If(req.Param("v"), ""))
            If video Is Nothing OrElse video("site") <> "youtube" Then Return Response.Html("<html><body><h1>This video is unavailable.</h1></body></html>", 404)
            Dim t As String = System.Security.SecurityElement.Escape(video("title"))
            Return Response.Html("<html><head><title>" & t & " - YouTube</title></head><body><h1>" & t & "</h1><p>" &
                                 System.Security.SecurityElement.Escape(video("description")) & "</p><p>" & video("size") & " bytes</p></body></html>")
        End If
        Return Response.NotFound()
    End Function

    Private Shared Function Text(ByVal doc As System.Xml.XmlDocument, ByVal ns As System.Xml.XmlNamespaceManager, ByVal xpath As String, ByVal fallback As String) As String
        Dim node As System.Xml.XmlNode = doc.SelectSingleNode(xpath, ns)
        If node Is Nothing Then Return fallback
        Return node.InnerText
    End Function
End Class
