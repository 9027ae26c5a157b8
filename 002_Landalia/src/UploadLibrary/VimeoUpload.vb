Namespace UploadLibrary
''' <summary>
''' Three calls must come in this order on one instance. ShowPinNumber stores a request token pair
''' in RequestToken and RequestTokenSecret. GetAccessToken trades that pair and the PIN for an
''' access pair, returned in a ServerInfo. Upload takes that ServerInfo back, so that CallMethod and
''' the upload post are signed with it.
''' </summary>
Public Class VimeoUpload
    'https://vimeo.com/api/docs/upload (Advanced API, OAuth 1.0a)
    Private Const ConsumerKey As String = "YOUR_VIMEO_CONSUMER_KEY"
    Private Const ConsumerSecret As String = "YOUR_VIMEO_CONSUMER_SECRET"
    Private Const APIHost As String = "vimeo.com"
    Private Const APIPath As String = "/api/rest/v2"
    ''' <summary>
    ''' Set to True only after the complete call succeeds and the URL is saved, and never set back
    ''' to False in this class.
    ''' </summary>
    Public UploadResult As Boolean = False
    Private RequestToken As String
    Private RequestTokenSecret As String

    ''' <summary>
    ''' Gets a request token, opens the authorisation page in the browser and asks for the PIN the
    ''' page shows.
    ''' </summary>
    Public Function ShowPinNumber() As String
        Try
            Dim parameters As New Dictionary(Of String, String)
            ' oob is the OAuth 1.0a out-of-band callback: the authorisation page shows a PIN
            ' instead of redirecting, which is why a PIN prompt follows.
            parameters("oauth_callback") = "oob"
            Dim body As String = OAuth.Send(APIHost, "/oauth/request_token", False, parameters, ConsumerKey, ConsumerSecret, Nothing, Nothing)
            RequestToken = OAuth.ReadValue(body, "oauth_token")
            RequestTokenSecret = OAuth.ReadValue(body, "oauth_token_secret")
            ' VB compares Nothing equal to an empty string, so a missing or empty token returns an
            ' empty PIN without opening the browser. An exception is logged instead and still
            ' reaches the prompt.
            If RequestToken = Nothing Then Return ""

            Library.General.OpenURL("https://vimeo.com/oauth/authorize?permission=write&oauth_token=" & OAuth.Encode(RequestToken))
        Catch ex As Exception
            Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        ' InputBox returns an empty string when the user cancels, so a cancelled prompt and a
        ' refused token request both give the caller an empty PIN.
        Return InputBox("Type the PIN number that Vimeo shows after you allow Landalia", "Vimeo")
    End Function

    ''' <summary>
    ''' Trades the request token and the PIN for an access token, returned as UserName, and its
    ''' secret, returned as Password; both are empty when Vimeo refuses.
    ''' </summary>
    Public Function GetAccessToken(ByVal pin As String) As Library.InfoList.ServerInfo
        ' UserName and Password here carry the access token and its secret, not login details.
        ' CallMethod and Upload pass them to OAuth as the token pair.
        Dim user As New Library.InfoList.ServerInfo
        Try
            Dim parameters As New Dictionary(Of String, String)
            parameters("oauth_verifier") = pin
            ' Signed with the request token pair stored by ShowPinNumber, so that call must come
            ' first on this same instance.
            Dim body As String = OAuth.Send(APIHost, "/oauth/access_token", False, parameters, ConsumerKey, ConsumerSecret, RequestToken, RequestTokenSecret)
            user.UserName = OAuth.ReadValue(body, "oauth_token")
            user.Password = OAuth.ReadValue(body, "oauth_token_secret")
        Catch ex As Exception
            Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        Return user
    End Function

    ''' <summary>
    ''' Calls one REST method. The method name is written into parameters, so the caller's
    ''' dictionary is changed, and each caller builds a fresh one. Returns Nothing when the body is
    ''' missing or empty, is not XML, or its root stat attribute is not ok, so callers cannot tell
    ''' these cases apart.
    ''' </summary>
    Private Function CallMethod(ByVal serverinfo As Library.InfoList.ServerInfo, ByVal method As String, ByVal parameters As Dictionary(Of String, String)) As Chilkat.Xml
        parameters("method") = method
        Dim body As String = OAuth.Send(APIHost, APIPath, False, parameters, ConsumerKey, ConsumerSecret, serverinfo.UserName, serverinfo.Password)
        If body = Nothing Then Return Nothing
        Dim xml As New Chilkat.Xml
        If Not xml.LoadXml(body) Then Return Nothing
        If Not xml.GetAttrValue("stat") = "ok" Then Return Nothing
        Return xml
    End Function

    Public Function Upload(ByVal serverinfo As Library.InfoList.ServerInfo, ByVal videoinfo As Library.InfoList.VideoInfo, ByVal progress As ProgressBar) As Boolean
        Dim Upsuccess As Boolean = False
        Try
            ' Checked once before any network call; later cancels are seen only in the progress
            ' loop.
            If Library.SharedValue.UserCancel Then Exit Try

            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)
            Dim poweredbystr As String = ""
            ' The Pro version sends the description as it is; other versions get PoweredBy
            ' appended.
            If Library.SharedValue.ProVersion = False Then poweredbystr = Library.SharedValue.PoweredBy
            ' Title and description are decoded with UrlDecode, so URL-encoded text in VideoInfo
            ' reaches Vimeo as plain text.
            Dim title As String = http.UrlDecode(videoinfo.VideoTitle)
            Dim description As String = http.UrlDecode(videoinfo.VideoDescription) & poweredbystr

            Dim parameters As New Dictionary(Of String, String)
            parameters("upload_method") = "post"
            Dim ticket As Chilkat.Xml = CallMethod(serverinfo, "vimeo.videos.upload.getTicket", parameters)
            If ticket Is Nothing Then Exit Try
            ' If the reply has no ticket child this is Nothing and the next line throws. The Catch
            ' logs that, and Upload returns False.
            ticket = ticket.GetChildWithTag("ticket")
            Dim ticketid As String = ticket.GetAttrValue("id")
            Dim endpoint As New Uri(ticket.GetAttrValue("endpoint"))

            Dim Retry As Integer = 0
            ' Allows up to five attempts. The first starts at once, and each later one waits five
            ' seconds while still pumping window messages. An upload that keeps failing therefore
            ' ends after five tries and about 20 seconds of waiting.
            While Upsuccess = False
                Retry += 1
                If Retry > 1 Then
                    Dim dt As DateTime = Now.AddSeconds(5)
                    While dt > Now
                        System.Windows.Forms.Application.DoEvents()
                    End While
                End If

                ' The post to the endpoint is signed as any other call, the file left out.
                parameters = New Dictionary(Of String, String)
                parameters("ticket_id") = ticketid
                ' GetLeftPart(UriPartial.Path) drops any query from the endpoint, so the signature
                ' covers scheme, host, port and path. The query is built from the dictionary after
                ' Sign, so whatever Sign adds travels in the URL rather than in the multipart
                ' body.
                OAuth.Sign("POST", endpoint.GetLeftPart(UriPartial.Path), parameters, ConsumerKey, ConsumerSecret, serverinfo.UserName, serverinfo.Password)
                Dim query As New List(Of String)
                For Each p As KeyValuePair(Of String, String) In parameters
                    query.Add(OAuth.Encode(p.Key) & "=" & OAuth.Encode(p.Value))
                Next

                Dim uploadObj As New Chilkat.Upload
                ' 3600000 ms allows one hour of idle time before the upload gives up.
                uploadObj.IdleTimeoutMs = 3600000
                uploadObj.Ssl = False
                uploadObj.Port = endpoint.Port
                uploadObj.Hostname = endpoint.Host
                ' Any query the endpoint had is replaced by the signed one.
                uploadObj.Path = endpoint.AbsolutePath & "?" & String.Join("&", query.ToArray)
                ' The path is a plain concatenation, so OutputVideoPath must end with a separator.
                uploadObj.AddFileReference("file_data", videoinfo.OutputVideoPath & videoinfo.OutputVideoName)

                Dim success As Boolean = uploadObj.BeginUpload()
                ' BeginUpload runs in the background and this loop polls it every 100 ms. A cancel
                ' aborts and leaves through Exit Try with Upsuccess still False, so the complete
                ' call is skipped.
                While uploadObj.UploadInProgress
                    If Library.SharedValue.UserCancel Then
                        videoinfo.UploadSuccess = False
                        uploadObj.AbortUpload()
                        Exit Try
                    End If
                    ' A ProgressBar whose Maximum is below PercentUploaded throws here, and the
                    ' Catch then ends the upload as failed.
                    progress.Value = uploadObj.PercentUploaded
                    uploadObj.SleepMs(100)
                    My.Application.DoEvents()
                End While

                ' Success is read from UploadSuccess once the loop ends, not from BeginUpload's
                ' return value.
                Upsuccess = uploadObj.UploadSuccess
                If Retry = 5 Then Exit While
            End While
            If Not Upsuccess Then Exit Try

            parameters = New Dictionary(Of String, String)
            parameters("ticket_id") = ticketid
            parameters("filename") = videoinfo.OutputVideoName
            ' Tells Vimeo the posted file is finished, and the reply's ticket child carries the
            ' new video id. A failure here makes the whole upload fail even though the file was
            ' sent.
            Dim complete As Chilkat.Xml = CallMethod(serverinfo, "vimeo.videos.upload.complete", parameters)
            If complete Is Nothing Then
                Upsuccess = False
                Exit Try
            End If
            Dim videoid As String = complete.GetChildWithTag("ticket").GetAttrValue("video_id")

            parameters = New Dictionary(Of String, String)
            parameters("video_id") = videoid
            parameters("title") = title
            ' The results of setTitle and setDescription are ignored, so a refused title or
            ' description still ends in success.
            CallMethod(serverinfo, "vimeo.videos.setTitle", parameters)
            parameters = New Dictionary(Of String, String)
            parameters("video_id") = videoid
            parameters("description") = description
            CallMethod(serverinfo, "vimeo.videos.setDescription", parameters)

            ' The video page address is built from the id and recorded through SaveURL before
            ' success is flagged.
            Library.LandaliaFunction.SaveURL(videoinfo, serverinfo, "http://vimeo.com/" & videoid, Library.InfoList.VideoTransactionType.Upload, "")
            videoinfo.UploadSuccess = True
            UploadResult = True
        Catch ex As Exception
            Upsuccess = False
            Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        ' Set on every way out, including cancel, failure and caught exceptions.
        Landalia.Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return Upsuccess
    End Function

End Class
End Namespace
