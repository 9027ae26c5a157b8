''' <summary>
''' Signs the user in with a Facebook account stored in the program's settings. On load, the list is
''' filled with saved servers of Facebook type. The button or the Enter key runs StartLoginProcess,
''' which opens the options dialog when no account exists and otherwise calls DoLogin. DoLogin looks
''' up the selected server by its GUID, uses that server's Password as the access token to read the
''' profile, and registers the user. On success, Showlogin rewrites and resizes the
''' Landalia2.notconnected label, and the form closes with OK.
''' </summary>
Public Class LoginFacebook
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim registerForm As New Register()
        ' Only an OK result closes this form. The dialog is disposed whatever it returns.
        If registerForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Close()
        End If
        registerForm.Dispose()

    End Sub

    Private Sub loginwithfacebook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loginwithfacebook.Click
        StartLoginProcess()
    End Sub

    Private Sub StartLoginProcess()
        ' With an empty list the button acts as "Add account". Reloading afterwards cannot
        ' duplicate entries because the list is empty.
        If facebooklist.Items.Count = 0 Then
            Dim set_option As New Options(True)
            set_option.Parent = Landalia2.MdiParent
            set_option.ShowDialog()
            Me.LoadFacebookServers()
        Else
            If DoLogin() Then
                Showlogin(Landalia2.notconnected)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                MessageBox.Show("Login failed" & vbCrLf & "Please verify your username and your password", "Login failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub

    Private Function DoLogin() As Boolean
        ' Each item's Value holds the server GUID string set in LoadFacebookServers.
        Dim selectedServer As System.Web.UI.WebControls.ListItem = DirectCast(facebooklist.SelectedItem, System.Web.UI.WebControls.ListItem)
        Dim server As New Library.InfoList.ServerInfo
        Dim setting As New Library.Software.Settings
        server = setting.GetServer(selectedServer.Value)

        Dim prenom, nom, email As String
        Try
            Dim client As New Facebook.FacebookClient(server.Password)
            Dim result As Object = DirectCast(client.Get("me"), IDictionary(Of String, Object))
            ' A missing field or a refused token fails the login.
            prenom = result("first_name")
            nom = result("last_name")
            email = result("email")
        Catch ex As Exception
            Return False
        End Try
        Dim ret As Boolean
        ' On success, Showlogin runs here and again in StartLoginProcess, so the label is set
        ' twice.
        ret = Library.LandaliaFunction.RegisterNewUser(email, prenom, nom, "none", True)

        If ret Then
            Showlogin(Landalia2.notconnected)
        End If
        Return ret

    End Function

    Private Sub LoginFacebook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            StartLoginProcess()
        End If
    End Sub

    Private Sub LoginFacebook_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If facebooklist.Items.Count = 0 Then
            loginwithfacebook.Text = "Add account"
        End If
    End Sub

    Private Sub LoadFacebookServers()
        Dim setting As New Library.Software.Settings
        For Each j As Library.InfoList.ServerInfo In setting.GetServers
            ' Only Facebook entries are listed.
            If (j.ServerType = Library.InfoList.ServerInfo.eServerType.sFacebook) Then
                Dim item As New System.Web.UI.WebControls.ListItem
                item.Text = j.ServerName
                item.Value = j.ServerGuid.ToString
                facebooklist.Items.Add(item)
            End If

        Next

        ' Selecting the first entry keeps SelectedItem non-null for DoLogin. An empty list stays
        ' disabled.
        If facebooklist.Items.Count > 0 Then
            facebooklist.SelectedIndex = 0
            facebooklist.Enabled = True
        Else
            facebooklist.Enabled = False
        End If

    End Sub

    Private Sub LoginFacebook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LoadFacebookServers()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim log As New Login
        If log.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Close()
        End If
        log.Dispose()
    End Sub

#Region "show login"
    Private Sub Showlogin(ByVal statusLabel As LandaliaLabel)
        statusLabel.LabelText = "Welcome " + Library.SharedValue.DisplayName + " you are connected"
        Dim gra As Graphics = Me.CreateGraphics()
        Dim textSize As SizeF = gra.MeasureString(statusLabel.LabelText, New Font("Tahoma", 10))
        gra.Dispose()
        ' The width adds 20 pixels of padding, and x = 760 minus the text width. So the right edge
        ' always lands at 780. For example, text 300 wide gives x 460 and width 320.
        statusLabel.Width = textSize.Width + 20
        statusLabel.Location = New Point((660 - textSize.Width) + 100, 0)
    End Sub
#End Region
End Class
