''' <summary>
''' Sign-in with a Landalia user name and password.
''' </summary>
Public Class Login
    ''' <summary>
    ''' LoginAuthorization gets the name and password exactly as typed, untrimmed. Only on success
    ''' is the notconnected label of Landalia2 rewritten and the dialog closed with OK, so callers
    ''' can test DialogResult.
    ''' </summary>
    Private Sub btnlogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlogin.Click
        If Library.LandaliaFunction.LoginAuthorization(txtusername.Text, txtpassword.Text, False) Then
            Showlogin(Landalia2.notconnected)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' A failed sign-in leaves the dialog open so the user can correct the fields and try
            ' again.
            MessageBox.Show("Login failed" & vbCrLf & "Please verify your username and your password", "Login failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim registerForm As New Register()
        ' Register closes with OK only after it has created the account, signed in and updated the
        ' label, so Login closes with OK as well. A cancelled Register leaves Login open.
        If registerForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        registerForm.Dispose()
    End Sub

#Region "show login"
    ''' <summary>
    ''' The label is as wide as the text measured in Tahoma 10 plus 20 pixels, and its left edge
    ''' sits at 760 minus the text width. For text 200 wide that gives width 220 at x 560, so the
    ''' right end lands near 780 whatever the name's length.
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
