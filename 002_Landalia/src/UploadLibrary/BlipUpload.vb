Imports Landalia.Library
Namespace UploadLibrary
''' <summary>
''' Sends a video file to uploads.blip.tv over SSL, with the account and video details carried in
''' the query string, then reads the XML reply for a status and a page link. UploadResult is set to
''' True once a call of Upload succeeds, and nothing in this class resets it.
''' </summary>
Public Class BlipUpload
    Public UploadResult As Boolean = False

    ''' <summary>
    ''' Makes at most five attempts and returns True only when the transfer finished and CheckStatus
    ''' accepted the reply. If UserCancel is already set on entry, it exits with the default value
    ''' False.
    ''' </summary>
    Public Function Upload(ByVal videoinfo As InfoList.VideoInfo, ByVal serverinfo As InfoList.ServerInfo, ByVal progressbar As ProgressBar) As Boolean
        If Library.SharedValue.UserCancel Then Exit Function
        Dim Upsuccess As Boolean = False
        Dim Retry As Integer = 0
        While Upsuccess = False
            ' On the first pass the wait is skipped. Later passes spin for about five seconds
            ' while pumping UI messages, so the form stays responsive between attempts.
            Retry += 1
            If Retry > 1 Then
                Dim dt As DateTime = Now.AddSeconds(5)
                While dt > Now
                    System.Windows.Forms.Application.DoEvents()
                End While
            End If

            Try
                Dim http As New Chilkat.Http()
                http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)

                ' The text fields are URL-decoded in place on the shared videoinfo, then encoded
                ' again below for the query. Because of this, any caller that passes encoded text
                ' gets decoded text back.
                videoinfo.VideoTitle = http.UrlDecode(videoinfo.VideoTitle)
                videoinfo.VideoKeywords = http.UrlDecode(videoinfo.VideoKeywords)
                videoinfo.VideoDescription = http.UrlDecode(videoinfo.VideoDescription)

                Dim uploadObj As New Chilkat.Upload()

                ' 6000000 ms is 100 minutes of allowed idle time before the upload gives up.
                uploadObj.IdleTimeoutMs = 6000000

                uploadObj.Ssl = True
                uploadObj.Port = 443
                uploadObj.Hostname = "uploads.blip.tv"
                Dim poweredbystr As String = ""
                ' The powered-by text goes only into the outgoing description, never back into
                ' videoinfo. The EndsWith check keeps it from being doubled when the stored
                ' description already ends with it.
                If Library.SharedValue.ProVersion = False And Not videoinfo.VideoDescription.EndsWith(Library.SharedValue.PoweredBy) Then poweredbystr = Library.SharedValue.PoweredBy

                ' Each user-supplied value is URL-encoded. The nsfw, license and category
                ' parameters are fixed, so every upload sends the same values for them.
                uploadObj.Path = String.Format("?skin=api&section=file&cmd=post&post=1&userlogin={0}&password={1}&title={2}&nsfw=0&description={3}&topics={4}&license=2&categories_id=9", http.UrlEncode(serverinfo.UserName), http.UrlEncode(serverinfo.Password), http.UrlEncode(videoinfo.VideoTitle), http.UrlEncode(videoinfo.VideoDescription & poweredbystr), http.UrlEncode(videoinfo.VideoKeywords))

                uploadObj.AddFileReference("file", videoinfo.OutputVideoPath & videoinfo.OutputVideoName)

                ' BeginUpload runs the transfer in the background. The loop polls it every 100 ms,
                ' copying PercentUploaded into the bar and pumping messages so that UserCancel can
                ' change during the transfer.
                Dim success As Boolean = uploadObj.BeginUpload()
                While uploadObj.UploadInProgress
                    ' A cancel aborts the transfer and still marks the status TransfertComplete.
                    ' It then leaves at once with the default False, so no retry follows.
                    If Library.SharedValue.UserCancel Then
                        videoinfo.UploadSuccess = False
                        uploadObj.AbortUpload()
                        Landalia.Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
                        Exit Function
                    End If
                    progressbar.Value = uploadObj.PercentUploaded
                    uploadObj.SleepMs(100)
                    My.Application.DoEvents()
                End While

                ' UploadSuccess covers only the HTTP transfer. The XML reply must also carry
                ' status OK, otherwise Upsuccess stays False and the loop tries again.
                If uploadObj.UploadSuccess Then
                    If CheckStatus(System.Text.Encoding.UTF8.GetString(uploadObj.ResponseBody)) Then
                        videoinfo.VideoURL = GetBlipURL(System.Text.Encoding.UTF8.GetString(uploadObj.ResponseBody))
                        Library.LandaliaFunction.SaveURL(videoinfo, serverinfo, videoinfo.VideoURL, InfoList.VideoTransactionType.Upload, "")

                        SaveLog(videoinfo, serverinfo)

                        videoinfo.UploadSuccess = True

                        UploadResult = True
                        Upsuccess = True
                    End If
                End If
            Catch ex As Exception
                ' Exceptions are logged and swallowed so the outer loop can count the attempt and
                ' retry.
                Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
            End Try
            If Retry = 5 Then Exit While
        End While
        ' The status is set to TransfertComplete whether the attempts succeeded or failed.
        Landalia.Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return Upsuccess
    End Function
   
    ''' <summary>
    ''' Checks credentials by performing a real upload of filepath with a fixed title and
    ''' description. Returns True only when the transfer succeeds and the reply status is OK; any
    ''' exception gives False.
    ''' </summary>
    Public Function VerifyUser(ByVal username As String, ByVal password As String, ByVal filepath As String) As Boolean
        Dim result As Boolean = False

        Try
            Dim success As Boolean = False

            Dim upload As New Chilkat.Upload()
            Dim http As New Chilkat.Http()

            upload.IdleTimeoutMs = 6000000

            upload.Ssl = True
            upload.Port = 443
            upload.Hostname = "uploads.blip.tv"

            upload.Path = String.Format("?skin=api&section=file&cmd=post&post=1&userlogin={0}&password={1}&title={2}&nsfw=0&description={3}&topics={4}&license=2&categories_id=9", http.UrlEncode(username), http.UrlEncode(password), "Landalia.com", http.UrlEncode("Landalia test connection"), "Landalia")

            upload.AddFileReference("file", filepath)

            ' BlockingUpload returns only when the transfer ends, so there is no progress report
            ' and no way to cancel here.
            success = upload.BlockingUpload()

            If success Then
                If CheckStatus(System.Text.Encoding.UTF8.GetString(upload.ResponseBody)) = True Then
                    result = True

                End If
            End If
        Catch ex As Exception
            Landalia.Library.General.LogError(ex.ToString, Library.General.LogFrom.LandaliaLibrary)
        End Try

        Return result
    End Function
   
    ''' <summary>
    ''' Returns True only when the status child of the root holds exactly OK. Malformed XML or a
    ''' missing element yields False, because any exception is swallowed.
    ''' </summary>
    Private Function CheckStatus(ByVal strxml As String) As Boolean
        Dim result As Boolean = False

        Try
            Dim xml As New Chilkat.Xml()
            xml.LoadXml(strxml)

            If xml.GetChildContent("status") = "OK" Then
                result = True

            End If
        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Descends payload, asset, links and link, then walks the sibling link elements. It keeps the
    ''' href of the last one whose rel is alternate and whose type is text/html. If no such element
    ''' exists, or the path breaks, it returns an empty string.
    ''' </summary>
    Private Function GetBlipURL(ByVal strxml As String) As String
        Dim result As String = ""
        Try
            Dim xml As New Chilkat.Xml()
            xml.LoadXml(strxml)

            xml = xml.GetChildWithTag("payload")
            xml = xml.GetChildWithTag("asset")
            xml = xml.GetChildWithTag("links")
            xml = xml.GetChildWithTag("link")

            While Not (xml Is Nothing)
                If xml.GetAttrValue("rel") = "alternate" Then
                    If xml.GetAttrValue("type") = "text/html" Then
                        result = xml.GetAttrValue("href")
                    End If
                End If
                ' The walk ends when NextSibling yields Nothing.
                xml = xml.NextSibling()
            End While
        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds a log record from the uploaded video, posts it through the selected Twitter server if
    ''' one is set, and then decodes the video text fields once more.
    ''' </summary>
    Private Sub SaveLog(ByVal videoinfo As InfoList.VideoInfo, ByVal serverinfo As InfoList.ServerInfo)
        Dim videologinfo As New InfoList.VideoLogInfo
        With videologinfo
            .VideoURL = videoinfo.VideoURL
            .VideoTitle = videoinfo.VideoTitle
            .VideoKeywords = videoinfo.VideoKeywords
            .VideoGuidID = videoinfo.VideoGuidID
            .Status = 2
            .VideoDescription = videoinfo.VideoDescription
            .UserID = videoinfo.UserID
            .ServerName = serverinfo.ServerName
            .ServerGuid = serverinfo.ServerGuid.ToString
            .DateSent = CStr(videoinfo.DateAdded)
            .Type = serverinfo.ServerType
        End With
        With New Landalia.Library.Software.Settings
            ' The Twitter post runs only when SelectedTwitterServer differs from Nothing, which is
            ' the default value of its type.
            If Not serverinfo.SelectedTwitterServer = Nothing Then
                Dim twitterServer As Landalia.Library.InfoList.ServerInfo
                twitterServer = .GetServer(serverinfo.SelectedTwitterServer.ToString)
                Dim twitter As New TwitterUpdate()
                twitter.AddToTwitter(twitterServer, videologinfo)
            End If
        End With

        Dim http As New Chilkat.Http()
        http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)
        ' After logging, the text fields on the shared videoinfo are left in decoded form.
        videoinfo.VideoTitle = http.UrlDecode(videoinfo.VideoTitle)
        videoinfo.VideoKeywords = http.UrlDecode(videoinfo.VideoKeywords)
        videoinfo.VideoDescription = http.UrlDecode(videoinfo.VideoDescription)


    End Sub
End Class
End Namespace
