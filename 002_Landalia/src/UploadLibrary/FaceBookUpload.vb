Imports Landalia.Library
Namespace UploadLibrary
''' <summary>
''' Posts the video's YouTube page on the Facebook wall of the account whose access token is kept
''' in ServerInfo.Password. Without a YouTube page for this video yet, it first uploads the video to
''' the user's YouTube account, or to the Landalia one when the user has none.
''' </summary>
Public Class FaceBookUpload
    Public UploadResult As Boolean = False

    Public Function Upload(ByVal serverinfo As InfoList.ServerInfo, ByVal videoinfo As InfoList.VideoInfo) As Boolean
        Try
            If SharedValue.UserCancel Then Exit Try

            If SharedValue.YoutubeURL = Nothing Then
                Dim settings As New Software.Settings
                Dim youtubeserver As InfoList.ServerInfo = settings.GetLandaliaYoutubeAccount
                For Each server As InfoList.ServerInfo In settings.GetServers
                    If server.ServerType = ServerType.Youtube Then
                        youtubeserver = server
                        Exit For
                    End If
                Next
                Dim youtube As New YoutubeUpload
                youtube.UIProgressBar = Landalia2.ProgressBar1
                youtube.ServerInfo = youtubeserver
                youtube.VideoInfo = videoinfo
                If youtube.AuthenticateYouTube Then youtube.SendToYouTube()
                If SharedValue.YoutubeURL = Nothing Or SharedValue.UserCancel Then Exit Try
            End If

            Dim http As New Chilkat.Http
            Dim parameters As New Dictionary(Of String, Object)
            parameters("message") = http.UrlDecode(videoinfo.VideoTitle)
            parameters("link") = SharedValue.YoutubeURL

            Dim client As New Facebook.FacebookClient(serverinfo.Password)
            Dim result As Object = DirectCast(client.Post("me/feed", parameters), IDictionary(Of String, Object))
            If result("id") <> Nothing Then
                Library.LandaliaFunction.SaveURL(videoinfo, serverinfo, SharedValue.YoutubeURL, InfoList.VideoTransactionType.Upload, "")
                videoinfo.UploadSuccess = True
                UploadResult = True
            End If
        Catch ex As Exception
            General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)
        End Try
        SharedValue.VideoStatus = 1
        Return UploadResult
    End Function

End Class
End Namespace
