Namespace UploadLibrary
''' <summary>
''' Posts the video's YouTube page on the Facebook wall of the account whose access token is kept
''' in ServerInfo.Password. Without a YouTube page for this video yet, it first uploads the video to
''' the user's YouTube account, or to the Landalia one when the user has none.
''' </summary>
Public Class FaceBookUpload
    Public UploadResult As Boolean = False

    Public Function Upload(ByVal serverinfo As Library.InfoList.ServerInfo, ByVal videoinfo As Library.InfoList.VideoInfo) As Boolean
        Try
            If Library.SharedValue.UserCancel Then Exit Try

            If Library.SharedValue.YoutubeURL = Nothing Then
                Dim settings As New Library.Software.Settings
                Dim youtubeserver As Library.InfoList.ServerInfo = settings.GetLandaliaYoutubeAccount
                For Each server As Library.InfoList.ServerInfo In settings.GetServers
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
                If Library.SharedValue.YoutubeURL = Nothing Or Library.SharedValue.UserCancel Then Exit Try
            End If

            Dim http As New Chilkat.Http
            Dim parameters As New Dictionary(Of String, Object)
            parameters("message") = http.UrlDecode(videoinfo.VideoTitle)
            parameters("link") = Library.SharedValue.YoutubeURL

            Dim client As New Facebook.FacebookClient(serverinfo.Password)
            Dim result As Object = DirectCast(client.Post("me/feed", parameters), IDictionary(Of String, Object))
            If result("id") <> Nothing Then
                Library.LandaliaFunction.SaveURL(videoinfo, serverinfo, Library.SharedValue.YoutubeURL, Library.InfoList.VideoTransactionType.Upload, "")
                videoinfo.UploadSuccess = True
                UploadResult = True
            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), Library.General.LogFrom.LandaliaLibrary)
        End Try
        Library.SharedValue.VideoStatus = FTPStatus.TransfertComplete
        Return UploadResult
    End Function

End Class
End Namespace
