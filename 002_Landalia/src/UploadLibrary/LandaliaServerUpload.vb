Imports System.IO
Imports System.Net
Imports System.Web
Imports System.Text
Imports Landalia.Library
Imports System.Threading
Imports System.Security.Policy
Namespace UploadLibrary
Public Class LandaliaServerUpload
    ''' <summary>
    ''' Token taken from the second "|" field of a successful Authorize reply; both upload methods
    ''' send it as tokenid, so Authorize (through AuthenticateArchiveServer) has to succeed before
    ''' either upload is called.
    ''' </summary>
    Private authCode As String
    Private APIKey As String = "YOUR_ARCHIVE_API_KEY"
    ''' <summary>
    ''' 3600000 is 60 × 60 × 1000, which is one hour if read as milliseconds; it is only reached
    ''' through the Timeout property.
    ''' </summary>
    Private _timeout As Integer = 3600000
    Private Const lineTerm As String = vbCrLf
    Private Const boundaryheader As String = "--" & "trailsinthesand98238973287"
    Private Const boundary As String = "----trailsinthesand98238973287"
    ''' <summary>
    ''' Overwritten after every attempt in UploadToArchiveServer, so it holds the outcome of the
    ''' last attempt only.
    ''' </summary>
    Public UploadResult As Boolean = False

    Public Property Timeout() As Integer
        Get
            Return Me._timeout
        End Get
        Set(ByVal value As Integer)
            Me._timeout = value
        End Set
    End Property

    ''' <summary>
    ''' Picks credentials. When SharedValue.UserID is -1 it uses the fixed anonymous login;
    ''' otherwise it uses the stored user's name, password and Facebook flag from Settings. The
    ''' result is whatever Authorize returns.
    ''' </summary>
    Public Function AuthenticateArchiveServer(ByVal videoinfo As InfoList.VideoInfo) As Boolean
        Dim result As Boolean = False
        Dim _setting As New Software.Settings
        Dim uinfo As InfoList.UserInfo = _setting.GetUser()
        If SharedValue.UserID = -1 Then
            result = Authorize("anonymous", "1234567", False)
        Else
            result = Authorize(uinfo.LandaliaUserName, uinfo.Password, uinfo.FacebookAccount)
        End If

        Return result
    End Function

    Public Function SendToArchiveServer(ByVal VideoInfo As InfoList.VideoInfo, ByVal progress As ProgressBar) As Boolean
        Return UploadToArchiveServer(VideoInfo, progress)
    End Function

    ''' <summary>
    ''' Returns False without any request when the name or password is empty. Otherwise it sends one
    ''' GET with both values URL-encoded and reads the whole reply as code page 1252. Any exception
    ''' is logged and also gives False.
    ''' </summary>
    Private Function Authorize(ByVal username As String, ByVal password As String, ByVal facebook As Boolean) As Boolean
        Dim _result As Boolean = False
        Try
            Dim str As String
            Dim myWebRequest As WebRequest
            Dim myWebResponse As HttpWebResponse
            If username.Length < 1 OrElse password.Length < 1 Then Return _result
            str = "https://landalia.example/DesktopModules/myvarchive/Authentication.aspx?username=" + HttpUtility.UrlEncode(username) + "&passwd=" + HttpUtility.UrlEncode(password) + "&apikey=" + APIKey + "&facebook=" + CStr(facebook)
            myWebRequest = WebRequest.Create(str)
            myWebResponse = myWebRequest.GetResponse()
            Dim objEncoding As Encoding
            objEncoding = Encoding.GetEncoding(1252)
            Dim myStreamReader As New StreamReader(myWebResponse.GetResponseStream(), objEncoding)
            Dim strResponse As String = myStreamReader.ReadToEnd()
            myWebResponse.Close()
            myStreamReader.Close()
            ' A reply of "True|abc" sets authCode to "abc" and returns True. A "True" reply with
            ' no "|" makes result(1) throw; the Catch below logs it and the method returns False.
            Dim result() As String = strResponse.Split("|")
            If result(0) = "True" Then
                authCode = result(1)
                _result = True
            Else

            End If

        Catch ex As Exception
            General.LogError(ex.ToString(), General.LogFrom.LandaliaVideoServices)
        End Try

        Return _result
    End Function

    ''' <summary>
    ''' Returns without a value when the user has already cancelled, which in VB means False.
    ''' Otherwise it makes up to 10 attempts, each with a new Chilkat.Upload, and sets VideoStatus
    ''' to TransfertComplete after the loop whether or not any attempt succeeded.
    ''' </summary>
    Private Function UploadToArchiveServer(ByVal videoinfo As InfoList.VideoInfo, ByVal progress As ProgressBar) As Boolean
        If SharedValue.UserCancel = True Then Exit Function
        Dim UploadSuccess As Boolean = False
        Dim cont As Integer = 0
        While UploadSuccess = False
            cont = cont + 1
            If cont > 1 Then
                ' Waits five seconds before every retry while pumping window messages, so the UI
                ' keeps responding during the pause.
                Dim Time As Date = DateAndTime.Now.AddSeconds(5)
                While Time > DateAndTime.Now

                    Application.DoEvents()
                End While
            End If

            Dim upload As New Chilkat.Upload()


            Dim query As String
            Dim success As Boolean = False
            Dim httpClient As New Chilkat.Http()
            Dim _share As New SharedValue
            ' Spaces become "-" in the file's form field name and "|" in the query values, which
            ' are not otherwise URL-encoded. For example, "My Trip" becomes field "My-Trip" and
            ' title=My|Trip.
            Dim title As String = videoinfo.VideoTitle.Replace(" ", "-")
            If SharedValue.UserID = -1 Then
                query = "?username=anonymous&title=" + videoinfo.VideoTitle.Replace(" ", "|") + "&description=" + videoinfo.VideoDescription.Replace(" ", "|") + "&keywords=" + videoinfo.VideoKeywords.Replace(" ", "|") + "&vtitask=" + CStr(3) + "&tokenid=" + authCode + "&upload=true&apikey=" + APIKey + "&vtiid=" + videoinfo.VideoGuidID
            Else
                Dim setting As New Software.Settings
                Dim uinfo As InfoList.UserInfo = setting.GetUser()
                query = "?username=" + uinfo.LandaliaUserName + "&title=" + videoinfo.VideoTitle.Replace(" ", "|") + "&description=" + videoinfo.VideoDescription.Replace(" ", "|") + "&keywords=" + videoinfo.VideoKeywords.Replace(" ", "|") + "&vtitask=" + CStr(3) + "&tokenid=" + authCode + "&upload=true&apikey=" + APIKey + "&vtiid=" + videoinfo.VideoGuidID
            End If

            upload.Ssl = False
            upload.Hostname = "landalia.example"
            ' The query string is carried in Path, so the whole request goes to the host over
            ' plain HTTP because Ssl is False.
            upload.Path = "/DesktopModules/myvarchive/receiveUpload.aspx" + query
            upload.AddFileReference(title, videoinfo.OutputVideoPath + videoinfo.OutputVideoName)

            ' BeginUpload runs in the background; the loop polls every 100 ms, copies
            ' PercentUploaded to the progress bar and pumps events.
            success = upload.BeginUpload()
            While upload.UploadInProgress

                ' On cancel the upload is aborted and the method returns False at once, skipping
                ' the VideoStatus update and any remaining retries.
                If SharedValue.UserCancel = True Then
                    videoinfo.UploadSuccess = False
                    upload.AbortUpload()
                    Exit Function
                End If

                progress.Value = upload.PercentUploaded
                upload.SleepMs(100)
                My.Application.DoEvents()
            End While

            Me.UploadResult = upload.UploadSuccess

            UploadSuccess = upload.UploadSuccess
            videoinfo.UploadSuccess = UploadSuccess
            ' Ends the retries after the tenth failed attempt.
            If cont = 10 Then
                Exit While
            End If
        End While
        SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return UploadSuccess
    End Function

    ''' <summary>
    ''' Sends the thumbnails in one synchronous request. Unlike the video upload, the query values
    ''' are URL-encoded, and the user name comes from videoinfo.UserName rather than from Settings.
    ''' It relies on authCode from an earlier Authorize call.
    ''' </summary>
    Public Function UploadThumbToArchiveServer(ByVal videoinfo As InfoList.VideoInfo) As Boolean
        Dim UploadThumb As New Chilkat.Upload()
        Dim str As String
        Dim http As New Chilkat.Http()
        Dim sh As New SharedValue

        Dim title As String = videoinfo.VideoTitle
        Dim query As String
        If SharedValue.UserID = -1 Then
            query = "username=anonymous&title=" + http.UrlEncode(videoinfo.VideoTitle) + "&description=" + http.UrlEncode(videoinfo.VideoDescription) + "&keywords=" + http.UrlEncode(videoinfo.VideoKeywords) + "&vtitask=" + CStr(3) + "&tokenid=" + http.UrlEncode(authCode) + "&upload=true&apikey=" + APIKey + "&vtiid=" + videoinfo.VideoGuidID
        Else
            query = "username=" + http.UrlEncode(videoinfo.UserName) + "&title=" + http.UrlEncode(videoinfo.VideoTitle) + "&description=" + http.UrlEncode(videoinfo.VideoDescription) + "&keywords=" + http.UrlEncode(videoinfo.VideoKeywords) + "&vtitask=" + CStr(3) + "&tokenid=" + http.UrlEncode(authCode) + "&upload=true&apikey=" + APIKey + "&vtiid=" + videoinfo.VideoGuidID
        End If

        UploadThumb.Ssl = False
        UploadThumb.Hostname = "landalia.example"
        UploadThumb.Path = "/DesktopModules/myvarchive/receiveUpload.aspx" + "?" + query

        Dim setting As New Software.Settings
        str = setting.GetConfigPath() + "thumb.jpg"
        ' thumb.jpg and bigthumb.jpg from the config folder are each attached only if the file
        ' exists, both under the title with spaces removed. If neither exists, the request is sent
        ' with no file.
        If New System.IO.FileInfo(str).Exists = True Then
            UploadThumb.AddFileReference(title.Replace(" ", ""), str)
        End If

        str = setting.GetConfigPath() + "bigthumb.jpg"
        If New System.IO.FileInfo(str).Exists = True Then
            UploadThumb.AddFileReference(title.Replace(" ", ""), str)
        End If

        Return UploadThumb.BlockingUpload()
    End Function

End Class
End Namespace
