Namespace UploadLibrary
''' <summary>
''' AuthenticateYouTube must run first, because it stores AuthToken, which SendToYouTube sends in
''' the Authorization header. ServerInfo supplies the login for the first call. VideoInfo and
''' UIProgressBar must be set before the second.
''' </summary>
Public Class YoutubeUpload

    Private Const DeveloperKey As String = "YOUR_YOUTUBE_DEVELOPER_KEY"
    ''' <summary>
    ''' Set to True only when an upload's response yields a watch URL.
    ''' </summary>
    Public UploadResult As Boolean = False
    Public UIProgressBar As ProgressBar
    Public ServerInfo As Library.InfoList.ServerInfo
    Public VideoInfo As Library.InfoList.VideoInfo
    Private AuthToken As String

    Public Function AuthenticateYouTube() As Boolean
        'https://developers.google.com/youtube/2.0/developers_guide_protocol_clientlogin
        'POST /youtube/accounts/ClientLogin HTTP/1.1
        'Host: www.google.com
        '
        'Email=xxx&Passwd=xxx&service=youtube&source=xxx
        'Response: Auth=TOKEN  YouTubeUser=name
        Try
            Dim request As New Chilkat.HttpRequest
            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

            request.UsePost()
            request.Path = "/youtube/accounts/ClientLogin"
            request.AddParam("Email", ServerInfo.UserName)
            request.AddParam("Passwd", ServerInfo.Password)
            request.AddParam("service", "youtube")
            request.AddParam("source", "Landalia")

            ' ClientLogin is posted over SSL on port 443 to the host named here; the path and form
            ' fields come from the request.
            Dim resp As Chilkat.HttpResponse = http.SynchronousRequest("www.google.com", 443, True, request)
            If resp Is Nothing Then Return False

            ' The reply is name=value lines split on LF. Substring(5) drops Auth= and Trim drops a
            ' trailing CR, so Auth=abc followed by CR and LF gives abc.
            For Each line As String In resp.BodyStr.Split(ControlChars.Lf)
                If line.StartsWith("Auth=") Then AuthToken = line.Substring(5).Trim
            Next
            ' VB compares Nothing equal to an empty string, so an empty Auth value also gives
            ' False.
            Return AuthToken <> Nothing
        Catch ex As Exception
            Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaVideoServices)
        End Try
        Return False
    End Function

    Public Function SendToYouTube() As Boolean
        'https://developers.google.com/youtube/2.0/developers_guide_protocol_direct_uploading
        'POST /feeds/api/users/default/uploads HTTP/1.1
        'Host: uploads.gdata.youtube.com
        'Authorization: GoogleLogin auth=TOKEN, GData-Version: 2, X-GData-Key: key=KEY, Slug: file name
        'The Atom entry with the title, description and keywords, then the video.
        'Response: the video's Atom entry, with <link rel="alternate" type="text/html" href="watch page"/>
        Dim Upsuccess As Boolean = False
        Dim Retry As Integer = 0
        ' GetTempFileName creates the file here, outside the Try. It is deleted after the Try
        ' whether the upload succeeded, was cancelled or threw, since exceptions inside are
        ' caught.
        Dim entrypath As String = IO.Path.GetTempFileName
        Try
            If Library.SharedValue.UserCancel Then Exit Try

            Dim poweredbystr As String = ""
            If Library.SharedValue.ProVersion = False Then poweredbystr = Library.SharedValue.PoweredBy
            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

            ' Builds the Atom entry sent as the upload's metadata part. Each text is URL-decoded,
            ' and SecurityElement.Escape then turns XML special characters into entities, so Tom &
            ' Jerry becomes Tom &amp; Jerry. The category is always People.
            Dim entry As String = "<?xml version=""1.0""?>" & _
                "<entry xmlns=""http://www.w3.org/2005/Atom"" xmlns:media=""http://search.yahoo.com/mrss/"" xmlns:yt=""http://gdata.youtube.com/schemas/2007"">" & _
                "<media:group><media:title type=""plain"">" & Security.SecurityElement.Escape(http.UrlDecode(VideoInfo.VideoTitle)) & "</media:title>" & _
                "<media:description type=""plain"">" & Security.SecurityElement.Escape(http.UrlDecode(VideoInfo.VideoDescription) & poweredbystr) & "</media:description>" & _
                "<media:category scheme=""http://gdata.youtube.com/schemas/2007/categories.cat"">People</media:category>" & _
                "<media:keywords>" & Security.SecurityElement.Escape(http.UrlDecode(VideoInfo.VideoKeywords)) & "</media:keywords></media:group></entry>"
            IO.File.WriteAllText(entrypath, entry)

            ' Allows five attempts, with a five second wait before each one after the first. An
            ' attempt only counts when the response also yields a watch URL, so a finished upload
            ' without one sends the whole file again.
            While Upsuccess = False
                Retry += 1
                If Retry > 1 Then
                    Dim dt As DateTime = Now.AddSeconds(5)
                    While dt > Now
                        System.Windows.Forms.Application.DoEvents()
                    End While
                End If

                Dim upload As New Chilkat.Upload
                upload.IdleTimeoutMs = 3600000
                upload.Ssl = False
                upload.Hostname = "uploads.gdata.youtube.com"
                upload.Path = "/feeds/api/users/default/uploads"
                ' Sent on each attempt; AuthToken is whatever the last AuthenticateYouTube stored.
                upload.AddCustomHeader("Authorization", "GoogleLogin auth=" & AuthToken)
                upload.AddCustomHeader("GData-Version", "2")
                upload.AddCustomHeader("X-GData-Key", "key=" & DeveloperKey)
                upload.AddCustomHeader("Slug", VideoInfo.OutputVideoName)
                ' The entry file is added before the video, so the multipart body carries the
                ' metadata first.
                upload.AddFileReference("entry", entrypath)
                upload.AddFileReference("file", VideoInfo.OutputVideoPath & VideoInfo.OutputVideoName)

                Dim success As Boolean = upload.BeginUpload()
                ' Polls every 100 ms. A cancel aborts and jumps past the loop with Upsuccess still
                ' False, and the temporary entry file is still deleted.
                While upload.UploadInProgress
                    If Library.SharedValue.UserCancel Then
                        VideoInfo.UploadSuccess = False
                        upload.AbortUpload()
                        Exit Try
                    End If
                    ' A ProgressBar whose Maximum is below PercentUploaded throws here, and the
                    ' Catch logs it as a failed upload.
                    UIProgressBar.Value = upload.PercentUploaded
                    upload.SleepMs(100)
                    My.Application.DoEvents()
                End While

                If upload.UploadSuccess Then
                    ' The response body is decoded as UTF-8 and searched for the watch page link.
                    Dim url As String = GetWatchURL(System.Text.Encoding.UTF8.GetString(upload.ResponseBody))
                    If url <> Nothing Then
                        ' The URL is published to SharedValue before SaveURL records it.
                        Library.SharedValue.YoutubeURL = url
                        Library.LandaliaFunction.SaveURL(VideoInfo, ServerInfo, url, Library.InfoList.VideoTransactionType.Upload, "")
                        VideoInfo.UploadSuccess = True
                        UploadResult = True
                        Upsuccess = True
                    End If
                End If
                If Retry = 5 Then Exit While
            End While
        Catch ex As Exception
            Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try
        IO.File.Delete(entrypath)
        Landalia.Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return Upsuccess
    End Function

    ''' <summary>
    ''' Walks from the root's first link child through all its following siblings, whatever their
    ''' tag. It keeps the last href whose rel is alternate and whose type is text/html. Returns
    ''' Nothing when the body is not XML or no such link exists.
    ''' </summary>
    Private Function GetWatchURL(ByVal strxml As String) As String
        Dim result As String = Nothing
        Dim xml As New Chilkat.Xml
        If Not xml.LoadXml(strxml) Then Return Nothing
        xml = xml.GetChildWithTag("link")
        While Not (xml Is Nothing)
            If xml.GetAttrValue("rel") = "alternate" And xml.GetAttrValue("type") = "text/html" Then
                result = xml.GetAttrValue("href")
            End If
            xml = xml.NextSibling()
        End While
        Return result
    End Function

End Class
End Namespace
