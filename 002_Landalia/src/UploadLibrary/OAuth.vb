Namespace UploadLibrary
''' <summary>
''' OAuth 1.0a (HMAC-SHA1) signing shared by the Vimeo and Twitter uploaders. The oauth_ values
''' travel as request parameters (query or form body), as OAuth 1.0 allows.
''' </summary>
Friend Class OAuth

    Public Shared Function Encode(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each b As Byte In System.Text.Encoding.UTF8.GetBytes(value)
            Dim c As Char = ChrW(b)
            If (c >= "A"c And c <= "Z"c) Or (c >= "a"c And c <= "z"c) Or (c >= "0"c And c <= "9"c) Or "-._~".IndexOf(c) >= 0 Then
                sb.Append(c)
            Else
                sb.Append("%" & b.ToString("X2"))
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Adds the oauth_ parameters and the signature to parameters, for a request to url
    ''' (scheme, host and path, no query).
    ''' </summary>
    Public Shared Sub Sign(ByVal method As String, ByVal url As String, ByVal parameters As Dictionary(Of String, String), ByVal consumerkey As String, ByVal consumersecret As String, ByVal token As String, ByVal tokensecret As String)
        parameters("oauth_consumer_key") = consumerkey
        parameters("oauth_nonce") = Guid.NewGuid.ToString("N")
        parameters("oauth_signature_method") = "HMAC-SHA1"
        parameters("oauth_timestamp") = CLng((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds).ToString
        parameters("oauth_version") = "1.0"
        If token <> Nothing Then parameters("oauth_token") = token

        Dim pairs As New List(Of String)
        For Each p As KeyValuePair(Of String, String) In parameters
            pairs.Add(Encode(p.Key) & "=" & Encode(p.Value))
        Next
        pairs.Sort(StringComparer.Ordinal)
        Dim basestring As String = method.ToUpper & "&" & Encode(url) & "&" & Encode(String.Join("&", pairs.ToArray))

        Dim hmac As New System.Security.Cryptography.HMACSHA1(System.Text.Encoding.ASCII.GetBytes(Encode(consumersecret) & "&" & Encode(tokensecret & "")))
        parameters("oauth_signature") = Convert.ToBase64String(hmac.ComputeHash(System.Text.Encoding.ASCII.GetBytes(basestring)))
    End Sub

    ''' <summary>
    ''' Signs and sends a request through Chilkat; returns the body, or Nothing when no connection
    ''' was made.
    ''' </summary>
    Public Shared Function Send(ByVal host As String, ByVal path As String, ByVal post As Boolean, ByVal parameters As Dictionary(Of String, String), ByVal consumerkey As String, ByVal consumersecret As String, ByVal token As String, ByVal tokensecret As String) As String
        Sign(IIf(post, "POST", "GET"), "https://" & host & path, parameters, consumerkey, consumersecret, token, tokensecret)

        Dim request As New Chilkat.HttpRequest
        Dim http As New Chilkat.Http
        http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)
        If post Then
            request.UsePost()
        Else
            request.UseGet()
        End If
        request.Path = path
        For Each p As KeyValuePair(Of String, String) In parameters
            request.AddParam(p.Key, p.Value)
        Next

        Dim resp As Chilkat.HttpResponse = http.SynchronousRequest(host, 443, True, request)
        If resp Is Nothing Then Return Nothing
        Return resp.BodyStr
    End Function

    ''' <summary>
    ''' Reads a form-encoded token answer (oauth_token=...&amp;oauth_token_secret=...).
    ''' </summary>
    Public Shared Function ReadValue(ByVal body As String, ByVal name As String) As String
        If body = Nothing Then Return Nothing
        For Each pair As String In body.Trim.Split("&"c)
            Dim kv() As String = pair.Split("="c)
            If kv.Length = 2 AndAlso kv(0) = name Then Return Uri.UnescapeDataString(kv(1))
        Next
        Return Nothing
    End Function

End Class
End Namespace
