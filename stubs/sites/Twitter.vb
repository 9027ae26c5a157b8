' Stand-in for the Twitter API (api.twitter.com): OAuth 1.0a with the PIN flow under /oauth, and
' /1.1/statuses/update.json, which keeps the status of the signed-in account and answers it with its own id.
Public Class Twitter
    <Site("api.twitter.com")>
    Public Shared Function Answer(ByVal req As Request) As Response
        Dim oauth As Response = OAuthSite.Answer(req, "twitter", "/oauth")
        If oauth IsNot Nothing Then Return oauth

        If req.Method = "POST" AndAlso req.Path = "/1.1/statuses/update.json" Then
            Dim a As Account = OAuthSite.SignedUser(req, "twitter")
            If a Is Nothing Then Return Response.Json("{""errors"":[{""code"":32,""message"":""Could not authenticate you.""}]}", 401)
            Dim status As String = If(req.Param("status"), "")
            If status.Trim().Length = 0 OrElse status.Length > 280 Then Return Response.Json("{""errors"":[{""code"":170,""message"":""Missing or invalid status.""}]}", 403)
            Dim id As String = CStr(DateTime.UtcNow.Ticks)
            Store.Append("tweets", "id", id, "user", a.User, "status", status)
            Return Response.Json("{""id_str"":" & Response.JsonString(id) & ",""text"":" & Response.JsonString(status) & ",""user"":" & Response.J("screen_name", a.User) & "}")
        End If
        Return Response.Json("{""errors"":[{""code"":34,""message"":""Sorry, that page does not exist.""}]}", 404)
    End Function
End Class
