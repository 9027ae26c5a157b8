''' <summary>
''' "Email Video": the Landalia servers e-mail the video to the address given here. OK means the
''' e-mail was accepted, and the caller then uploads the video.
''' </summary>
Public Class EmailVideo
    Dim videoGuid As String

    Public Sub New(ByVal videoGuid As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.videoGuid = videoGuid
    End Sub

    Private Sub btnsend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsend.Click
        ' An empty string equals Nothing in VB, so an empty address is refused here.
        If txtto.Text.Trim = Nothing Then
            MessageBox.Show("Please enter the email address to send the video to", "Email Video", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Library.LandaliaFunction.SendEmail(txtto.Text.Trim, txtsubject.Text, txtmessage.Text, videoGuid) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("The email could not be sent" & vbCrLf & "Please verify the address and try again", "Email Video", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
