Namespace UploadLibrary
Public Class TwitterUpdate
    'https://developer.twitter.com/en/docs/authentication/oauth-1-0a/pin-based-oauth
    Private Const ConsumerKey As String = "YOUR_TWITTER_CONSUMER_KEY"
    Private Const ConsumerSecret As String = "YOUR_TWITTER_CONSUMER_SECRET"
    Private Const APIHost As String = "api.twitter.com"
    Private RequestToken As String
    Private RequestTokenSecret As String
    Private AccessToken As String
    Private AccessTokenSecret As String

    ''' <summary>
    ''' Gets a request token, opens the authorisation page in the browser and asks for the PIN the
    ''' page shows.
    ''' </summary>
    Public Function ShowPINNumber() As String
        Try
            Dim parameters As New Dictionary(Of String, String)
            parameters("oauth_callback") = "oob"
            Dim body As String = OAuth.Send(APIHost, "/oauth/request_token", True, parameters, ConsumerKey, ConsumerSecret, Nothing, Nothing)
            RequestToken = OAuth.ReadValue(body, "oauth_token")
            RequestTokenSecret = OAuth.ReadValue(body, "oauth_token_secret")
            If RequestToken = Nothing Then Return ""

            Library.General.OpenURL("https://api.twitter.com/oauth/authorize?oauth_token=" & OAuth.Encode(RequestToken))
        Catch ex As Exception
            Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        Return InputBox("Type the PIN number that Twitter shows after you authorize Landalia", "Twitter")
    End Function

    ''' <summary>
    ''' Trades the request token and the PIN for an access token; False when Twitter refuses.
    ''' </summary>
    Public Function ValidPin(ByVal pin As String) As Boolean
        Try
            Dim parameters As New Dictionary(Of String, String)
            parameters("oauth_verifier") = pin
            Dim body As String = OAuth.Send(APIHost, "/oauth/access_token", True, parameters, ConsumerKey, ConsumerSecret, RequestToken, RequestTokenSecret)
            AccessToken = OAuth.ReadValue(body, "oauth_token")
            AccessTokenSecret = OAuth.ReadValue(body, "oauth_token_secret")
        Catch ex As Exception
            Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        Return AccessToken <> Nothing And AccessTokenSecret <> Nothing
    End Function

    ''' <summary>
    ''' The access token as UserName and its secret as Password.
    ''' </summary>
    Public Function GetAuthenticationCode() As Library.InfoList.ServerInfo
        Dim user As New Library.InfoList.ServerInfo
        user.UserName = AccessToken
        user.Password = AccessTokenSecret
        Return user
    End Function

    ''' <summary>
    ''' Posts a status with the video's title and URL on the account of serverinfo.
    ''' </summary>
    Public Function AddToTwitter(ByVal serverinfo As Library.InfoList.ServerInfo, ByVal videolog As Library.InfoList.VideoLogInfo) As Boolean
        Dim result As Boolean = False
        Try
            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)
            ' The title reaches here encoded once or twice, depending on the uploader.
            Dim title As String = videolog.VideoTitle
            While http.UrlDecode(title) <> title
                title = http.UrlDecode(title)
            End While

            Dim parameters As New Dictionary(Of String, String)
            parameters("status") = title & " " & videolog.VideoURL
            Dim body As String = OAuth.Send(APIHost, "/1.1/statuses/update.json", True, parameters, ConsumerKey, ConsumerSecret, serverinfo.UserName, serverinfo.Password)
            If body <> Nothing AndAlso body.Contains("""id_str""") Then result = True
        Catch ex As Exception
            Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        Return result
    End Function

End Class
End Namespace
