Imports System.Text
Namespace UploadLibrary
Public Class ViddlerUpload
    Public UploadResult As Boolean = False
    ''' <summary>
    ''' Session id stored by GetAuthentification; GetPrepareUploadURL and the upload path both
    ''' append it, so authentication must come first.
    ''' </summary>
    Private authCode As String
    ''' <summary>
    ''' Host part of the prepareUpload endpoint, filled in by GetUploadEndpoint together with path.
    ''' </summary>
    Private uploadhost As String
    Private path As String
    Private _timeout As Integer = 3600000
    Private parameters As Dictionary(Of String, Object)
    Private request As System.Net.HttpWebRequest
    Private _method As String
    ''' <summary>
    ''' Upload token returned by prepareUpload and sent as uploadtoken with the file.
    ''' </summary>
    Private token As String

    Private Shared APIkey As String = "YOUR_VIDDLER_API_KEY"


    Public Property Method() As String
        Get
            Return Me._method
        End Get
        Set(ByVal value As String)
            Me._method = value
        End Set
    End Property

    Public Property Timeout() As Integer
        Get
            Return Me._timeout
        End Get
        Set(ByVal value As Integer)
            Me._timeout = value
        End Set
    End Property

    Private Function GetAuthentificationUrl(ByVal serverinfo As Library.InfoList.ServerInfo) As String
        Return String.Format("https://api.viddler.com/api/v2/viddler.users.auth.xml?key={0}&user={1}&password={2}&get_record_token=1", APIkey, Uri.EscapeDataString(serverinfo.UserName), Uri.EscapeDataString(serverinfo.Password))
    End Function

    ''' <summary>
    ''' Issues one GET to the auth URL and reads the sessionid child of the XML reply. VB compares a
    ''' string with Nothing as if with "", so an empty sessionid also returns False. Exceptions are
    ''' logged and return False.
    ''' </summary>
    Public Function GetAuthentification(ByVal serverinfo As Library.InfoList.ServerInfo) As Boolean
        Dim result As Boolean = False

        Try
            Dim url As String
            Dim http As New Chilkat.Http()
            Dim xmlResult As New Chilkat.Xml()

            url = GetAuthentificationUrl(serverinfo)
            xmlResult = http.HttpGet(url)
            authCode = xmlResult.GetChildContent("sessionid")
            If authCode <> Nothing Then
                result = True
            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), Library.General.LogFrom.LandaliaLibrary)
        End Try

        Return result
    End Function

    Private Function GetPrepareUploadURL() As String
        ' authCode is appended without encoding and must already be set by GetAuthentification.
        Return String.Format("https://api.viddler.com/api/v2/viddler.videos.prepareUpload.xml?key={0}", APIkey) + "&sessionid=" + authCode
    End Function

    Public Function GetUploadEndpoint() As Boolean
        Dim result As Boolean = False

        Try

            Dim http As New Chilkat.Http()
            Dim xmlResult As New Chilkat.Xml()
            Dim url As String = GetPrepareUploadURL()
            xmlResult = http.HttpGet(url)
            Me.uploadhost = xmlResult.GetChildContent("endpoint").Replace("https://", "").Replace("http://", "").Split("/"c)(0)
            Me.path = xmlResult.GetChildContent("endpoint").Replace("https://", "").Replace("http://", "").Replace(Me.uploadhost, "")
            Me.token = xmlResult.GetChildContent("token")
            If uploadhost <> Nothing Then
                result = True
            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), Library.General.LogFrom.LandaliaLibrary)
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Needs a prior successful GetAuthentification. It fetches an endpoint once, then makes up to
    ''' 5 attempts with a five-second pause between them. An exception inside an attempt is logged
    ''' and counts as a failed attempt.
    ''' </summary>
    Public Function Upload(ByVal videoinfo As Library.InfoList.VideoInfo, ByVal serverinfo As Library.InfoList.ServerInfo, ByVal progress As ProgressBar) As Boolean
        If Library.SharedValue.UserCancel = True Then Exit Function
        If GetUploadEndpoint() = False Then Return False
        Dim UploadSuccess As Boolean = False
        Dim cont As Integer = 0
        While UploadSuccess = False
            cont = cont + 1
            If cont > 1 Then
                Dim Time As Date = DateAndTime.Now.AddSeconds(5)
                While Time > DateAndTime.Now

                    Application.DoEvents()
                End While
            End If

            Try
                Dim WaterMark As String = ""
                ' The PoweredBy text is added only for non-pro users and only when the description
                ' does not already end with it. Because the description is written back to
                ' videoinfo, a retry does not append it twice.
                If Library.SharedValue.ProVersion = False And Not videoinfo.VideoDescription.EndsWith(Library.SharedValue.PoweredBy) Then
                    WaterMark = Library.SharedValue.PoweredBy
                End If

                Dim http As New Chilkat.Http()
                http.UnlockComponent(Library.UnlockCode.GetHTTPUnlockCode())
                ' The decoded text is stored back into videoinfo and encoded again when the path
                ' is built, so each retry decodes values that were already decoded.
                videoinfo.VideoTitle = http.UrlDecode(videoinfo.VideoTitle)
                videoinfo.VideoKeywords = http.UrlDecode(videoinfo.VideoKeywords)
                videoinfo.VideoDescription = http.UrlDecode(videoinfo.VideoDescription + WaterMark)
                Dim UploadChilkat As New Chilkat.Upload
                UploadChilkat.IdleTimeoutMs = 3600000
                UploadChilkat.Hostname = Me.uploadhost
                UploadChilkat.Path = String.Format(Me.path + "?key={0}&sessionid={1}&title={2}&tags={3}&description={4}&make_public=0&uploadtoken={5}", APIkey, authCode, http.UrlEncode(videoinfo.VideoTitle), http.UrlEncode(videoinfo.VideoKeywords), http.UrlEncode(videoinfo.VideoDescription), token)
                UploadChilkat.AddFileReference("file", videoinfo.OutputVideoPath + videoinfo.OutputVideoName)

                ' Uses the same polling loop as the archive upload; on cancel it aborts and
                ' returns False without setting VideoStatus.
                Dim success As Boolean = UploadChilkat.BeginUpload

                While UploadChilkat.UploadInProgress
                    If Library.SharedValue.UserCancel = True Then
                        videoinfo.UploadSuccess = False
                        UploadChilkat.AbortUpload()
                        Exit Function
                    End If

                    progress.Value = UploadChilkat.PercentUploaded
                    UploadChilkat.SleepMs(100)
                    My.Application.DoEvents()
                End While

                If UploadChilkat.UploadSuccess Then
                    videoinfo.UploadSuccess = True
                    ' The response body is decoded as UTF-8 and handed to GetViddlerURL to record
                    ' the video's URL.
                    GetViddlerURL(System.Text.Encoding.UTF8.GetString(UploadChilkat.ResponseBody), videoinfo, serverinfo)
                    Me.UploadResult = True
                    UploadSuccess = True
                End If

                UploadSuccess = UploadChilkat.UploadSuccess
            Catch ex As Exception
                Library.General.LogError(ex.ToString(), Library.General.LogFrom.LandaliaLibrary)
            End Try
            ' Ends the retries after the fifth failed attempt.
            If cont = 5 Then
                Exit While
            End If
        End While
        Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return UploadSuccess
    End Function


    ''' <summary>
    ''' Parses the upload reply as XML and reads its url child. SaveURL is called only when that
    ''' child is non-empty.
    ''' </summary>
    Private Sub GetViddlerURL(ByVal strxml As String, ByVal videoinfo As Library.InfoList.VideoInfo, ByVal serverinfo As Library.InfoList.ServerInfo)
        Dim videoxml As New Chilkat.Xml
        videoxml.LoadXml(strxml)
        Dim videoURL As String = videoxml.GetChildContent("url")
        If videoURL <> Nothing Then
            Library.LandaliaFunction.SaveURL(videoinfo, serverinfo, videoURL, 2, "")
        End If
    End Sub

End Class
End Namespace
