Namespace UploadLibrary
''' <summary>
''' Uploads to a partner DotNetNuke portal running the Landalia module. The portal, its sign-in page
''' (AuthentificationURL), PortalID and ModuleID come from the bridge (Library.APP).
''' </summary>
Public Class DotnetnukeUpload
    Private APIKey As String = "YOUR_ARCHIVE_API_KEY"
    ''' <summary>
    ''' Set to True only after an upload whose answer carries a URL, and never set back to False.
    ''' </summary>
    Public UploadResult As Boolean = False
    ''' <summary>
    ''' Both APPInfo and authCode are filled by Authenticate, which must succeed before
    ''' UploadToDotnetnuke. Without it, APPInfo is Nothing, the Uri construction throws, and the
    ''' error ends in the Catch block.
    ''' </summary>
    Private APPInfo As Library.InfoList.Landalia_APPInfo
    Private authCode As String

    Public Function Authenticate(ByVal serverinfo As Library.InfoList.ServerInfo, ByVal videoinfo As Library.InfoList.VideoInfo) As Boolean
        Dim result As Boolean = False
        Try
            Dim app As New Library.APP
            APPInfo = app.GetAPPPublic(serverinfo.APPID)
            ' In VB, comparing a String to Nothing with = is also true for an empty string, so a
            ' missing sign-in address stops here.
            If APPInfo.AuthentificationURL = Nothing Then Return False

            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)
            Dim url As String = APPInfo.AuthentificationURL & "?portalid=" & CStr(APPInfo.PortalID) & "&moduleid=" & CStr(APPInfo.ModuleID) & _
                "&username=" & http.UrlEncode(serverinfo.UserName) & "&passwd=" & http.UrlEncode(serverinfo.Password) & "&apikey=" & APIKey
            Dim str As String = http.QuickGetStr(url)
            If str = Nothing Then Return False
            Dim answer() As String = str.Split("|"c)
            ' A successful answer reads "True|code", and the part after the bar becomes the token
            ' used for the upload. Any other first field leaves the result False.
            If answer(0) = "True" Then
                authCode = answer(1)
                result = True
            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), Library.General.LogFrom.LandaliaVideoServices)
        End Try
        Return result
    End Function

    Public Function UploadToDotnetnuke(ByVal videoinfo As Library.InfoList.VideoInfo, ByVal serverinfo As Library.InfoList.ServerInfo, ByVal progress As ProgressBar) As Boolean
        Dim Upsuccess As Boolean = False
        Dim Retry As Integer = 0
        Try
            ' Exit Try jumps past the Catch, so a cancel still sets VideoStatus and returns False.
            If Library.SharedValue.UserCancel Then Exit Try
            Dim http As New Chilkat.Http
            http.UnlockComponent(Landalia.Library.UnlockCode.GetHTTPUnlockCode)
            Dim poweredbystr As String = ""
            If Library.SharedValue.ProVersion = False Then poweredbystr = http.UrlEncode(Library.SharedValue.PoweredBy)

            ' The module's receiveUpload.aspx sits beside its sign-in page.
            Dim site As New Uri(APPInfo.AuthentificationURL)
            ' The upload page is put in the sign-in page's folder. A sign-in path of
            ' /a/b/signin.aspx gives /a/b/receiveUpload.aspx, followed by the query.
            Dim path As String = site.AbsolutePath.Substring(0, site.AbsolutePath.LastIndexOf("/"c) + 1) & "receiveUpload.aspx" & _
                "?portalid=" & CStr(APPInfo.PortalID) & "&moduleid=" & CStr(APPInfo.ModuleID) & "&username=" & http.UrlEncode(serverinfo.UserName) & _
                "&title=" & videoinfo.VideoTitle & "&description=" & videoinfo.VideoDescription & poweredbystr & "&keywords=" & videoinfo.VideoKeywords & _
                "&tokenid=" & http.UrlEncode(authCode) & "&upload=true&apikey=" & APIKey & "&vtiid=" & videoinfo.VideoGuidID

            While Upsuccess = False
                Retry += 1
                ' Attempts after the first wait 5 seconds while pumping window messages, so the
                ' interface keeps responding between retries.
                If Retry > 1 Then
                    Dim dt As DateTime = Now.AddSeconds(5)
                    While dt > Now
                        System.Windows.Forms.Application.DoEvents()
                    End While
                End If

                Dim upload As New Chilkat.Upload
                ' The idle timeout is one hour (3,600,000 ms).
                upload.IdleTimeoutMs = 3600000
                ' SSL, port and host come from the sign-in address, so the file goes to the same
                ' server over the same scheme.
                upload.Ssl = (site.Scheme = "https")
                upload.Port = site.Port
                upload.Hostname = site.Host
                upload.Path = path
                ' The file path is a plain concatenation, so OutputVideoPath must end with a path
                ' separator.
                upload.AddFileReference("file", videoinfo.OutputVideoPath & videoinfo.OutputVideoName)

                Dim success As Boolean = upload.BeginUpload()
                ' Polls every 100 ms, copying PercentUploaded to the progress bar and pumping
                ' events so a cancel can set UserCancel. A cancel aborts the transfer and leaves
                ' the retry loop as well.
                While upload.UploadInProgress
                    If Library.SharedValue.UserCancel Then
                        videoinfo.UploadSuccess = False
                        upload.AbortUpload()
                        Exit Try
                    End If
                    progress.Value = upload.PercentUploaded
                    upload.SleepMs(100)
                    My.Application.DoEvents()
                End While

                ' An attempt counts only when the transfer succeeds and the answer's XML has a
                ' non-empty url child. Anything else leaves Upsuccess False, and the loop tries
                ' again.
                If upload.UploadSuccess Then
                    Dim videoxml As New Chilkat.Xml
                    videoxml.LoadXml(System.Text.Encoding.UTF8.GetString(upload.ResponseBody))
                    Dim videoURL As String = videoxml.GetChildContent("url")
                    If videoURL <> Nothing Then
                        Library.LandaliaFunction.SaveURL(videoinfo, serverinfo, videoURL, Library.InfoList.VideoTransactionType.Upload, "")
                        videoinfo.UploadSuccess = True
                        UploadResult = True
                        Upsuccess = True
                    End If
                End If
                ' There are at most 5 attempts in all.
                If Retry = 5 Then Exit While
            End While
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), Library.General.LogFrom.LandaliaLibrary)
        End Try
        ' VideoStatus is set on every way out: success, cancel, failure or a caught exception.
        Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return Upsuccess
    End Function

End Class
End Namespace
