' Stand-in for a partner DotNetNuke portal running the Landalia module (www.dnnpartner.example), and for the
' bridge's partner look-ups (getapplistbydomainname, getapppublic). A partner module is an "app" account:
' user = the portal's domain name, password = APPID, token = AuthentificationURL, id = PortalID/ModuleID/APPType,
' first = APPName, last = the site name of its user accounts, email = APPDescription.
' The module's Authentication.aspx signs in one of its accounts (True|TOKEN) and receiveUpload.aspx keeps the
' video sent with that token and answers its page.

Public Class Dotnetnuke
    <Site("www.dnnpartner.example")>
    Public Shared Function Answer(ByVal req As Request) As Response
        Dim page As String = IO.Path.GetFileName(req.Path).ToLowerInvariant()
        Dim portal As Account = FindModule(req)
        If page = "video.aspx" Then
            Dim video As Dictionary(Of String, String) = Store.FindRecord("uploads", "videoid", If(req.Param("vid"), ""))
            If video Is Nothing OrElse video("site") <> "dotnetnuke" Then Return Response.Html("<html><body><h1>Video not found</h1></body></html>", 404)
            Dim t As String = System.Security.SecurityElement.Escape(video("title"))
            Return Response.Html("<html><head><title>" & t & "</title></head><body><h1>" & t & "</h1><p>" & video("size") & " bytes</p></body></html>")
        End If
        If portal Is Nothing Then Return Response.Text("No such portal module", 404)
        Dim site As String = portal.LastName
        If page = "authentication.aspx" Then
            Dim a As Account = Store.SignIn(site, req.Param("username"), req.Param("passwd"))
            If a Is Nothing Then Return Response.Text("False|Invalid user name or password")
            Return Response.Text("True|" & a.Token)
        ElseIf page = "receiveupload.aspx" AndAlso req.Method = "POST" Then
            Dim a As Account = Store.ByToken(site, req.Param("tokenid"))
            If a Is Nothing OrElse Not String.Equals(a.User, req.Param("username"), StringComparison.OrdinalIgnoreCase) Then Return Response.Text("Invalid token", 403)
            Dim file As UploadedFile = req.Files.Find(Function(f) f.FieldName = "file")
            If file Is Nothing Then Return Response.Text("No file", 400)
            Dim id As String = Store.NewId(10)
            Dim url As String = "http://" & req.Host & "/video.aspx?vid=" & id
            Store.SaveUpload("dotnetnuke", id, a.User, file, url, "videoid", id, "appid", portal.Password, "vtiid", req.Param("vtiid"),
                             "title", Store.Clean(req.Param("title")), "description", Store.Clean(req.Param("description")), "keywords", Store.Clean(req.Param("keywords")))
            Return Response.Xml("<video>" & Response.X("id", id) & Response.X("url", url) & "</video>")
        End If
        Return Response.NotFound()
    End Function

    ''' <summary>The module of this host whose portalid and moduleid the request names.</summary>
    Private Shared Function FindModule(ByVal req As Request) As Account
        For Each app As Account In Store.Accounts("app")
            Dim ids As String() = app.Id.Split("/"c)
            If app.Token.Contains("://" & req.Host & "/") AndAlso ids(0) = req.Param("portalid") AndAlso ids(1) = req.Param("moduleid") Then Return app
        Next
        Return Nothing
    End Function

    Private Shared Function AppXml(ByVal app As Account) As String
        Dim ids As String() = app.Id.Split("/"c)
        Return "<APP>" & Response.X("APPID", app.Password) & Response.X("APPName", app.FirstName) & Response.X("APPType", ids(2)) &
            Response.X("APPDescription", app.Email) & Response.X("APPLogoURL", "") & Response.X("AuthentificationURL", app.Token) &
            Response.X("PortalID", ids(0)) & Response.X("ModuleID", ids(1)) & Response.X("UserID", 0) & Response.X("DomainName", app.User) & "</APP>"
    End Function

    <BridgeMethod("getapplistbydomainname")>
    Public Shared Function GetAPPListByDomainName(ByVal req As Request) As String
        Dim domain As String = If(req.Param("domainname"), "").Trim().TrimEnd("/"c).ToLowerInvariant()
        Dim sb As New System.Text.StringBuilder("<APPList>")
        For Each app As Account In Store.Accounts("app")
            If domain.Length > 0 AndAlso (app.User = domain OrElse app.User = "www." & domain OrElse "www." & app.User = domain) Then sb.Append(AppXml(app))
        Next
        Return sb.Append("</APPList>").ToString()
    End Function

    <BridgeMethod("getapppublic")>
    Public Shared Function GetAPPPublic(ByVal req As Request) As String
        For Each app As Account In Store.Accounts("app")
            If String.Equals(app.Password, req.Param("appid"), StringComparison.OrdinalIgnoreCase) Then Return AppXml(app)
        Next
        Throw New BridgeError(1005, "Unknown application " & req.Param("appid"))
    End Function
End Class
