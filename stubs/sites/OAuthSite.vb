' Stand-in web servers for Landalia: the OAuth 1.0a (HMAC-SHA1) side shared by the Vimeo and Twitter stand-ins:
' the signature check of a request, request tokens, the authorisation page that signs an account in and shows
' the PIN (oauth_verifier), and the exchange of request token and PIN for the account's access token.
' Accounts: the application is a "<site>-app" account (user = consumer key, password = consumer secret); a user
' is a "<site>" account whose token column holds the access token and id column the access token secret.

Public Class OAuthSite
    Private Class Pending
        Public Site As String
        Public Secret As String
        Public Verifier As String
        Public User As String
    End Class
    Private Shared ReadOnly RequestTokens As New Dictionary(Of String, Pending)

    Public Shared Function Encode(ByVal value As String) As String
        Dim sb As New StringBuilder
        For Each b As Byte In Encoding.UTF8.GetBytes(If(value, ""))
            Dim c As Char = ChrW(b)
            If Char.IsLetterOrDigit(c) AndAlso b < 128 OrElse "-._~".IndexOf(c) >= 0 Then sb.Append(c) Else sb.Append("%" & b.ToString("X2"))
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' True when oauth_signature is the HMAC-SHA1 of the request (query and url-encoded form parameters, never
    ''' multipart parts) under the application's secret and tokenSecret. The scheme is not known behind the TLS
    ''' terminator, so http and https are both tried.
    ''' </summary>
    Public Shared Function Verify(ByVal req As Request, ByVal site As String, ByVal tokenSecret As String) As Boolean
        Dim app As Account = Store.FindUser(site & "-app", req.Param("oauth_consumer_key"))
        Dim signature As String = req.Param("oauth_signature")
        If app Is Nothing OrElse signature Is Nothing OrElse req.Param("oauth_signature_method") <> "HMAC-SHA1" Then Return False
        Dim pairs As New List(Of String)
        For Each source As Specialized.NameValueCollection In New Specialized.NameValueCollection() {req.Query, req.Form}
            If source Is req.Form AndAlso req.Files.Count > 0 Then Continue For
            For Each key As String In source.AllKeys
                If key = "oauth_signature" Then Continue For
                For Each value As String In source.GetValues(key)
                    pairs.Add(Encode(key) & "=" & Encode(value))
                Next
            Next
        Next
        pairs.Sort(StringComparer.Ordinal)
        Dim normalized As String = Encode(String.Join("&", pairs.ToArray()))
        Using hmac As New HMACSHA1(Encoding.ASCII.GetBytes(Encode(app.Password) & "&" & Encode(tokenSecret)))
            For Each scheme As String In New String() {"https://", "http://"}
                Dim baseString As String = req.Method & "&" & Encode(scheme & req.Host & req.Path) & "&" & normalized
                If Convert.ToBase64String(hmac.ComputeHash(Encoding.ASCII.GetBytes(baseString))) = signature Then Return True
            Next
        End Using
        Return False
    End Function

    ''' <summary>The account of a request signed with an access token, or Nothing.</summary>
    Public Shared Function SignedUser(ByVal req As Request, ByVal site As String) As Account
        Dim a As Account = Store.ByToken(site, req.Param("oauth_token"))
        If a Is Nothing OrElse Not Verify(req, site, a.Id) Then Return Nothing
        Return a
    End Function

    ''' <summary>Answers request_token, authorize and access_token under the given paths; Nothing for other paths.</summary>
    Public Shared Function Answer(ByVal req As Request, ByVal site As String, ByVal prefix As String) As Response
        Select Case req.Path
            Case prefix & "/request_token"
                If Not Verify(req, site, "") Then Return Response.Text("Invalid signature", 401)
                Dim token As String = Store.NewId(24)
                Dim p As New Pending With {.Site = site, .Secret = Store.NewId(32)}
                SyncLock RequestTokens
                    RequestTokens(token) = p
                End SyncLock
                Return Response.Text("oauth_token=" & token & "&oauth_token_secret=" & p.Secret & "&oauth_callback_confirmed=true")
            Case prefix & "/authorize"
                Dim p As Pending = Find(req.Param("oauth_token"), site)
                If p Is Nothing Then Return Response.Html("<html><body><h1>Invalid or expired token</h1></body></html>", 404)
                If req.Method = "POST" Then
                    Dim a As Account = Store.SignIn(site, req.Param("username"), req.Param("password"))
                    If a IsNot Nothing Then
                        p.User = a.User
                        p.Verifier = New Random().Next(1000000, 9999999).ToString()
                        Return Response.Html("<html><body><h1>Allowed</h1><p>Type this PIN in the application: <b id=""pin"">" & p.Verifier & "</b></p></body></html>")
                    End If
                End If
                Return Response.Html("<html><body><h1>Allow the application to use your account?</h1><form method=""post"">" &
                                     "<input type=""hidden"" name=""oauth_token"" value=""" & Encode(req.Param("oauth_token")) & """/>" &
                                     "User <input name=""username""/> Password <input type=""password"" name=""password""/> <input type=""submit"" value=""Allow""/></form></body></html>")
            Case prefix & "/access_token"
                Dim token As String = req.Param("oauth_token")
                Dim p As Pending = Find(token, site)
                If p Is Nothing OrElse p.Verifier Is Nothing OrElse p.Verifier <> req.Param("oauth_verifier") OrElse Not Verify(req, site, p.Secret) Then
                    Return Response.Text("Invalid request token or PIN", 401)
                End If
                SyncLock RequestTokens
                    RequestTokens.Remove(token)
                End SyncLock
                Dim a As Account = Store.FindUser(site, p.User)
                Return Response.Text("oauth_token=" & Encode(a.Token) & "&oauth_token_secret=" & Encode(a.Id) & "&user_id=" & Encode(a.User))
        End Select
        Return Nothing
    End Function

    ''' <summary>The pending request token of that site, or Nothing.</summary>
    Private Shared Function Find(ByVal token As String, ByVal site As String) As Pending
        Dim p As Pending = Nothing
        SyncLock RequestTokens
            If token Is Nothing OrElse Not RequestTokens.TryGetValue(token, p) OrElse p.Site <> site Then Return Nothing
        End SyncLock
        Return p
    End Function
End Class
