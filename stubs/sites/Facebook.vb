' Stand-in for the Facebook Graph API (graph.facebook.com), as stubs/Facebook calls it: GET /me gives the
' "facebook" account of access_token, POST /me/feed keeps the post and answers its id.
Public Class Facebook
    <Site("graph.facebook.com")>
    Public Shared Function Answer(ByVal req As Request) As Response
        Dim a As Account = Store.ByToken("facebook", req.Param("access_token"))
        If a Is Nothing Then
            Return Response.Json("{""error"":{""message"":""Invalid OAuth access token."",""type"":""OAuthException"",""code"":190}}", 400)
        End If
        Dim path As String = req.Path.TrimEnd("/"c)
        If req.Method = "GET" AndAlso (path = "/me" OrElse path = "/" & a.Id) Then
            ' Ignores fields=; the Graph API gives only the fields requested, and just id and name
            ' when fields= is absent.
            Return Response.Json(Response.J("id", a.Id, "first_name", a.FirstName, "last_name", a.LastName, "email", a.Email))
        End If
        If req.Method = "POST" AndAlso (path = "/me/feed" OrElse path = "/" & a.Id & "/feed") Then
            If String.IsNullOrEmpty(req.Param("message")) AndAlso String.IsNullOrEmpty(req.Param("link")) Then
                Return Response.Json("{""error"":{""message"":""(#100) Missing message or attachment"",""type"":""OAuthException"",""code"":100}}", 400)
            End If
            Dim id As String = a.Id & "_" & New Random().Next(100000000, 999999999)
            Store.Append("feed", "id", id, "user", a.Id, "message", req.Param("message"), "link", req.Param("link"))
            Return Response.Json(Response.J("id", id))
        End If
        Return Response.Json("{""error"":{""message"":""Unknown path components"",""type"":""OAuthException"",""code"":2500}}", 400)
    End Function
End Class
