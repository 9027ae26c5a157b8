Imports Landalia.Library
Imports Chilkat

Namespace UploadLibrary
''' <summary>
''' Works through the Dailymotion API in steps that share state in private fields.
''' GetAuthentification fills AccessToken and then UploadURL. UploadFile sends the file to UploadURL
''' and calls ValidateVideo, which publishes the video and passes its id to SaveURL to fetch the
''' short link. GetAuthentification must therefore run before UploadFile.
''' </summary>
Public Class DailyMotion

    Private Const APIKey As String = "YOUR_DAILYMOTION_API_KEY"
    Private Const APISecretKey As String = "YOUR_DAILYMOTION_API_SECRET"
    Private AccessToken As String
    Private UploadURL As String
    Public UploadResult As Boolean = False
    Private VideoID As String

    ''' <summary>
    ''' Requests a token with the password grant. Returns False when there is no response or when an
    ''' exception is logged. GetUploadURL runs even if the token came back as invalid_grant.
    ''' </summary>
    Public Function GetAuthentification(ByVal serverinfo As Landalia.Library.InfoList.ServerInfo) As Boolean
        'https://www.dailymotion.com/doc/api/authentication.html
        'POST /oauth/token HTTP/1.1
        'Host: api.dailymotion.com
        '
        'grant_type=password&client_id=xxx&client_secret=xxx&username=xxx&password=xxx
        'scope=user_info+manage_videos+manage_subscriptions
        Try

            Dim request As New Chilkat.HttpRequest
            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

            request.UsePost()
            request.Path = "/oauth/token"
            request.AddParam("grant_type", "password")
            request.AddParam("client_id", APIKey)
            request.AddParam("client_secret", APISecretKey)
            request.AddParam("username", serverinfo.UserName)
            request.AddParam("password", serverinfo.Password)
            request.AddParam("scope", "manage_videos")

            Dim resp As HttpResponse = http.SynchronousRequest("api.dailymotion.com", 443, True, request)
            If resp Is Nothing Then Return False

            Dim Result As Boolean = GetAccessToken(resp.BodyStr)
            GetUploadURL()
            Return Result
        Catch ex As Exception
            Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaVideoServices)
        End Try
    End Function

    Private Function GetAccessToken(ByVal str As String) As Boolean

        ' Takes the text after the first colon, up to the next comma, once quotes are removed. For
        ' example, {"access_token":"abc","expires_in":3600} becomes
        ' {access_token:abc,expires_in:3600}, which gives abc. An error body whose first value is
        ' invalid_grant yields False. A body with no colon throws, and the caller logs the
        ' exception and returns False.
        AccessToken = str.Replace("""", "").Split(":"c)(1).Split(","c)(0)
        Dim RetValue As Boolean = False
        If Not AccessToken = "invalid_grant" Then RetValue = True
        Return RetValue

    End Function

    ''' <summary>
    ''' Opens an upload slot with the current token. If there is no response, UploadURL keeps its
    ''' previous value.
    ''' </summary>
    Private Sub GetUploadURL()
        'https://developer.dailymotion.com/documentation#user-content-open-a-new-upload-slot
        ' GET /file/upload?access_token={CurrentUser_Session_AccessToken} HTTP/1.1
        'Host: api.dailymotion.com
        ' Response 
        '{ "status": 200,"statusText": "OK", "body": {  "url": "http:\/\/upload.dailymotion.com\/upload\/123456\/abcdef\/video.mp4"},"mimeType": "text\/json","charset": "UTF-8"}   '
        Dim request As New Chilkat.HttpRequest
        Dim http As New Chilkat.Http
        http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

        request.UseGet()
        request.Path = "/file/upload"
        request.AddParam("access_token", AccessToken)
        Dim resp As HttpResponse = http.SynchronousRequest("api.dailymotion.com", 443, True, request)
        If resp Is Nothing Then Exit Sub

        GetUploadURLFromResponse(resp.BodyStr)
    End Sub

    Private Sub GetUploadURLFromResponse(ByVal str As String)
        UploadURL = str.Replace("""", "").Split(":"c)(1).Replace("\", "") & ":" & str.Replace("""", "").Split(":"c)(2).Split(","c)(0).Replace("\", "")
    End Sub

    ''' <summary>
    ''' Follows the same five-attempt loop as the other uploaders. Here a cancel does not update
    ''' VideoStatus, and success depends only on the transfer, not on any reply status.
    ''' </summary>
    Public Function UploadFile(ByVal videoinfo As Library.InfoList.VideoInfo, ByVal progress As ProgressBar, ByVal serverinfo As Library.InfoList.ServerInfo) As Boolean
        If Library.SharedValue.UserCancel Then Exit Function
        Dim Upsuccess As Boolean = False
        Dim Retry As Integer = 0
        While Upsuccess = False
            Retry += 1
            If Retry > 1 Then
                Dim dt As DateTime = Now.AddSeconds(5)
                While dt > Now
                    System.Windows.Forms.Application.DoEvents()
                End While
            End If

            Try

                Dim poweredbystr As String = ""
                If Library.SharedValue.ProVersion = False And Not videoinfo.VideoDescription.EndsWith(Library.SharedValue.PoweredBy) Then poweredbystr = Library.SharedValue.PoweredBy

                Dim http As New Chilkat.Http
                http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

                videoinfo.VideoTitle = http.UrlDecode(videoinfo.VideoTitle)
                videoinfo.VideoKeywords = http.UrlDecode(videoinfo.VideoKeywords)
                ' The powered-by text is written back into videoinfo.VideoDescription. On a retry,
                ' the EndsWith guard above sees it and does not add it again.
                videoinfo.VideoDescription = http.UrlDecode(videoinfo.VideoDescription & poweredbystr)

                Dim upload As New Chilkat.Upload
                ' 3600000 ms is one hour of allowed idle time.
                upload.IdleTimeoutMs = 3600000
                ' SSL and port 443 are chosen from the URL scheme. An http URL keeps the default
                ' port of Upload.
                upload.Ssl = UploadURL.StartsWith("https://")
                If upload.Ssl Then upload.Port = 443

                ' The hostname is the text between the scheme and the first slash.
                upload.Hostname = UploadURL.Replace("http://", "").Replace("https://", "").Split("/"c)(0)
                upload.Path = "/" & UploadURL.Replace("http://", "").Replace("https://", "").Split("/"c)(1) & "&access_token=" & AccessToken

                upload.AddFileReference("file", videoinfo.OutputVideoPath & videoinfo.OutputVideoName)
                Dim success As Boolean = upload.BeginUpload()
                While upload.UploadInProgress
                    If Library.SharedValue.UserCancel Then
                        videoinfo.UploadSuccess = False
                        upload.AbortUpload()
                        Exit Function
                    End If

                    progress.Value = upload.PercentUploaded
                    upload.SleepMs(100)
                    My.Application.DoEvents()
                End While

                If upload.UploadSuccess Then
                    videoinfo.UploadSuccess = True
                    ' The reply to the file upload carries the URL that ValidateVideo registers
                    ' together with the title, tags and description.
                    ValidateVideo(GetDailyMotionValidationURL(System.Text.Encoding.UTF8.GetString(upload.ResponseBody)), videoinfo, serverinfo)
                    UploadResult = True
                    Upsuccess = True
                End If

                ' Upsuccess is read back from the transfer result alone. A failed ValidateVideo or
                ' SaveURL therefore does not cause a retry.
                Upsuccess = upload.UploadSuccess

            Catch ex As Exception
                Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
            End Try
            If Retry = 5 Then Exit While
        End While

        Landalia.Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return Upsuccess
    End Function
    Public Function GetDailyMotionValidationURL(ByVal response As String) As String
        Dim ValidationURL As String = ""
        Dim FoundURLFlag As Boolean = False

        For Each item As String In response.Split(""""c)
            If Not item = ":" Then
                If FoundURLFlag Then
                    ValidationURL = item.Replace("\", "")
                    Exit For
                End If
                If item.Contains("url") Then FoundURLFlag = True
            End If
        Next
        Return ValidationURL
    End Function

    ''' <summary>
    ''' Publishes the uploaded file under the fixed webcam channel. The text between the first colon
    ''' of the reply and the next comma, with quotes and braces removed, is passed to SaveURL as the
    ''' video id.
    ''' </summary>
    Private Sub ValidateVideo(ByVal url As String, ByVal videoinfo As Library.InfoList.VideoInfo, ByVal serverinfo As Library.InfoList.ServerInfo)
        'https://developer.dailymotion.com/documentation#user-content-open-a-new-upload-slot
        ' POST / me / videos HTTP / 1.1
        'Host: api.dailymotion.com
        'url = { URL_ADDRESS_IN_STEP_TWO } 
        'access_token = { CurrentUser_Session_AccessToken }[ & tags = value1 [ , value2, value3... ]   &title = value   &description = value   & channel = value   & published = true
        'Response 
        '{ "status": 200,"statusText": "OK",
        ' "body": { 
        '   "type": "video",
        '   "status": "pending",
        ' "id": "x18x7v1",
        '    "url": "https:\/\/www.dailymotion.com\/video\/x18x7v1_chilkat-upload_tech" }, "mimeType": "text\/json","charset": "UTF-8"}
        Dim request As New Chilkat.HttpRequest
        Dim http As New Chilkat.Http
        http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

        request.UsePost()
        request.Path = "/me/videos"
        request.AddParam("url", url)
        request.AddParam("access_token", AccessToken)
        request.AddParam("tags", getTags(videoinfo.VideoKeywords))
        request.AddParam("title", videoinfo.VideoTitle)
        request.AddParam("description", videoinfo.VideoDescription)
        request.AddParam("channel", "webcam")
        request.AddParam("published", "true")

        Dim resp As HttpResponse = http.SynchronousRequest("api.dailymotion.com", 443, True, request)

        If resp Is Nothing Then Exit Sub

        SaveURL(resp.BodyStr.Split(":"c)(1).Split(","c)(0).Replace("""", "").Replace("}", ""), videoinfo, serverinfo)
    End Sub

    ''' <summary>
    ''' Asks for the tiny_url field of the video and scans the reply with the same quote-split
    ''' method as GetDailyMotionValidationURL, but matches the token exactly. The link is saved, and
    ''' UploadSuccess set, only when a non-empty URL was found.
    ''' </summary>
    Private Sub SaveURL(ByVal vidid As String, ByVal VideoInfo As Library.InfoList.VideoInfo, ByVal serverinfo As Library.InfoList.ServerInfo)
        'https://www.dailymotion.com/doc/api/reference.html#Video
        'fields=tiny_url
        'GET /video/x2izfle?fields=tiny_url HTTP/1.1
        'Host: api.dailymotion.com
        '
        'Response 
        '{ "status": 200,"statusText": "OK",
        ' "body": {
        '   "tiny_url": "http:\/\/dai.ly\/x2izfle" },
        ' "mimeType": "text\/json",
        ' "charset": "UTF-8"}
        Dim VideoURL As String = ""
        Dim request As New Chilkat.HttpRequest
        Dim http As New Chilkat.Http
        http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

        request.UseGet()
        request.Path = "/video/" & vidid
        request.AddParam("fields", "tiny_url")

        Dim resp As HttpResponse = http.SynchronousRequest("api.dailymotion.com", 443, True, request)

        If resp Is Nothing Then Exit Sub

        Dim FoundURLFlag As Boolean = False
        For Each item As String In resp.BodyStr.Split(""""c)
            If Not item = ":" Then
                If FoundURLFlag Then
                    VideoURL = item.Replace("\", "")
                    Exit For
                End If
                If item = "tiny_url" Then FoundURLFlag = True
            End If
        Next

        If VideoURL.Length > 0 Then
            Library.LandaliaFunction.SaveURL(VideoInfo, serverinfo, VideoURL, Library.InfoList.VideoTransactionType.Upload, "")
            If Not VideoURL = Nothing Then VideoInfo.UploadSuccess = True
        End If

    End Sub
    ''' <summary>
    ''' Wraps each comma-separated keyword in double quotes and joins them with a space, so a,b
    ''' becomes "a" "b". Spaces around the keywords are kept as given.
    ''' </summary>
    Private Function getTags(ByVal tags As String) As String
        Dim str As String = ""
        For Each Item As String In tags.Split(","c)
            If str.Length = 0 Then
                str = """" & Item & """"
            Else
                str &= " """ & Item & """"
            End If
        Next
        Return str
    End Function


End Class
End Namespace
