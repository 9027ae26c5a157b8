''' <summary>
''' Creates a Landalia account and signs in with it. RegisterNewUser tells the user why the
''' servers refused an account.
''' </summary>
Public Class Register
    Private Sub btnregister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnregister.Click
        ' Only the email is trimmed; names and password go to RegisterNewUser as typed. On refusal
        ' the dialog stays open, with RegisterNewUser having already told the user why.
        If Library.LandaliaFunction.RegisterNewUser(txtemail.Text.Trim, txtfirstname.Text, txtlastname.Text, txtpassword.Text, False) Then
            Showlogin(Landalia2.notconnected)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#Region "show login"
    ''' <summary>
    ''' Same layout as Login.Showlogin: the width is the Tahoma 10 text width plus 20, and the left
    ''' edge is 760 minus the text width, so the label's right end stays near 780.
    ''' </summary>
    Private Sub Showlogin(ByVal statusLabel As LandaliaLabel)
        statusLabel.LabelText = "Welcome " + Library.SharedValue.DisplayName + " you are connected"
        Dim gra As Graphics = Me.CreateGraphics()
        Dim textSize As SizeF = gra.MeasureString(statusLabel.LabelText, New Font("Tahoma", 10))
        statusLabel.Width = textSize.Width + 20
        statusLabel.Location = New Point((660 - textSize.Width) + 100, 0)
    End Sub
#End Region
End Class
