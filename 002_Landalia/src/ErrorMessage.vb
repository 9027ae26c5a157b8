''' <summary>
''' Error window of the other forms: lblerror holds the short text and strerror the full detail,
''' which Details shows.
''' </summary>
Public Class ErrorMessage
    Public strerror As String = ""

    Private Sub ErrorMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtdetail.Text = strerror
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    Private Sub btndetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndetails.Click
        txtdetail.Visible = Not txtdetail.Visible
        If txtdetail.Visible Then
            Me.ClientSize = New System.Drawing.Size(400, 270)
        Else
            Me.ClientSize = New System.Drawing.Size(400, 110)
        End If
    End Sub
End Class
