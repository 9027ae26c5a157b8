''' <summary>
''' Facebook sign-in dialog. The browser shows Facebook's sign-in page; the page it redirects to
''' carries the result, read into FacebookOAuthResult (a refusal when the dialog is closed before
''' Facebook answers).
''' </summary>
Public Class LoginFacebookWindow
    Const FacebookAppID As String = "YOUR_FACEBOOK_APP_ID"
    Const RedirectURL As String = "https://www.facebook.com/connect/login_success.html"

    Private _result As Facebook.FacebookOAuthResult

    Public ReadOnly Property FacebookOAuthResult() As Facebook.FacebookOAuthResult
        Get
            Return _result
        End Get
    End Property

    Private Sub LoginFacebookWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The token comes back in the redirect; email is read at sign-in and publish_stream
        ' lets FaceBookUpload post the video.
        webBrowser.Navigate("https://www.facebook.com/dialog/oauth?client_id=" & FacebookAppID & _
            "&redirect_uri=" & RedirectURL & "&response_type=token&display=popup&scope=email,publish_stream")
    End Sub

    Private Sub webBrowser_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles webBrowser.Navigated
        Dim result As Facebook.FacebookOAuthResult = Nothing
        If Facebook.FacebookOAuthResult.TryParse(e.Url, result) Then
            _result = result
            If result.IsSuccess Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
            End If
            Me.Close()
        End If
    End Sub

    Private Sub LoginFacebookWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closed before Facebook answered: the same result as Facebook's own "cancel" redirect.
        If _result Is Nothing Then Facebook.FacebookOAuthResult.TryParse(New Uri(RedirectURL & "?error=access_denied"), _result)
    End Sub
End Class
