' Lets the user add or edit a stored account for one of several video or social services, or for a
' partner website, and verifies the credentials before saving them. On load, the service list is
' filled and, when editing, the stored server found by serverguid is shown. Saving runs
' TestConnection first; several of its branches write tokens back into the user name and password
' boxes, and saveclick then reads those boxes into the saved ServerInfo. The form height of 315
' marks the expanded partner-site panel, and saveclick, Reduire and Agrandir all test or set that
' value.
Imports System
Imports System.Web.UI.WebControls
Imports System.Collections.Generic
Imports Landalia.Library

Public Class AddEditAccounts

    Inherits System.Windows.Forms.Form

#Region "Private Member Variables"

    ''' <summary>
    ''' Shared, so the partner application fetched by TestConnection stays readable from saveclick
    ''' afterwards and is shared by every instance of the form.
    ''' </summary>
    Public Shared APPInfo As InfoList.Landalia_APPInfo
    ''' <summary>
    ''' Set by the caller before showing the form. While it is False, Load reads the stored account
    ''' named by serverguid.
    ''' </summary>
    Public AddNew As Boolean = False
    ''' <summary>
    ''' Set by the caller. saveclick parses it with New Guid, so it must hold a GUID string even
    ''' when adding a new account.
    ''' </summary>
    Public serverguid As String

#End Region

    Private Sub AddEditAccounts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The advanced-option link is shown only when CustomLandalia reports the Landalia
        ' branding.
        lkadvance.Visible = CustomLandalia.IsLandaliaBranded

        CustomLandalia.GetServerList(technolist)


        ' The service list must be filled before LoadServer runs, because LoadServer selects an
        ' entry from it.
        If Not AddNew Then
            LoadServer(serverguid)
        End If

    End Sub

    Private Sub LoadServer(ByVal serverguid As String)

        Dim settings As New Library.Software.Settings
        Dim serveur As InfoList.ServerInfo = settings.GetServer(serverguid)
        Dim i As Integer = 0

        ' Walks the list with a manual counter to find the index whose numeric value equals the
        ' stored type. If nothing matches, the current selection is left as it is.
        For Each lsi As ListItem In technolist.Items
            If CInt(lsi.Value) = serveur.ServerType Then
                technolist.SelectedIndex = i
                Exit For
            End If
            i = i + 1
        Next

        txtaccountname.Text = serveur.ServerName
        txtusername.Text = serveur.UserName
        txtpassword.Text = serveur.Password

    End Sub

    Private Sub cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub saveclick()

        ' When the partner panel is open (height 315) and no application has been found yet,
        ' pressing save runs the domain search instead. The user must save again once the list is
        ' filled.
        If txtapplist.Items.Count = 0 Then
            If Me.Height = 315 Then
                Search()
                Exit Sub
            End If
        End If

        Dim t As ListItem = CType(technolist.SelectedItem, ListItem)

        ' This must run before the fields below are read, because the Facebook, Vimeo and Twitter
        ' branches replace the text box contents with the tokens they obtain.
        If Not TestConnection(CInt(t.Value)) Then
            MessageBox.Show("Connection denied, please verify your user name and password", "Landalia")
            Exit Sub
        End If

        Dim nws As New InfoList.ServerInfo
        nws.ServerType = CInt(t.Value)
        Dim name As String = t.Text
        ' The saved name defaults to the service's display text and is overridden only when an
        ' account name was typed.
        If txtaccountname.Text <> Nothing Then
            name = txtaccountname.Text
        End If

        nws.ServerName = name
        nws.UserName = txtusername.Text
        nws.Password = txtpassword.Text

        nws.ServerGuid = New Guid(Me.serverguid)

        ' The partner fields come from APPInfo, which the 2000 branch of TestConnection, run just
        ' above, fills.
        If nws.ServerType = InfoList.ServerInfo.eServerType.sDotnetnuke Then
            name = APPInfo.APPName
            If txtaccountname.Text <> Nothing Then
                name = txtaccountname.Text
            End If
            nws.ServerName = name
            nws.APPID = APPInfo.APPID
            ' Builds the partner link from the authentication URL with the portal, module and
            ' application-type values appended as query parameters.
            nws.Link = APPInfo.AuthentificationURL & "?portalid=" & CStr(APPInfo.PortalID) & "&moduleid=" & CStr(APPInfo.ModuleID) & "&moduletype=" & CStr(APPInfo.APPType)
            nws.APPName = APPInfo.APPName
        End If


        Dim settings As New Library.Software.Settings

        settings.SaveServer(nws)


        ' Returning OK lets the caller tell a saved account apart from a cancelled dialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles save.Click
        saveclick()
    End Sub

    Private Function TestConnection(ByVal type As Integer) As Boolean

        ' Stays False for any type not handled below, and for a partner application whose type
        ' falls outside the accepted range, so the save is refused in those cases.
        Dim connectioncorrect As Boolean = False
        ' A temporary ServerInfo built from the current text boxes. Only the YouTube, Viddler,
        ' Dailymotion, Blip.TV and partner branches pass it on.
        Dim server As New Landalia.Library.InfoList.ServerInfo
        server.UserName = txtusername.Text
        server.Password = txtpassword.Text

        Select Case type

            Case InfoList.ServerInfo.eServerType.sYoutube

                Dim you As New UploadLibrary.YoutubeUpload
                you.ServerInfo = server
                connectioncorrect = you.AuthenticateYouTube

            Case InfoList.ServerInfo.eServerType.sFacebook

                ' Facebook credentials come from the modal login window, not from the boxes. On
                ' success, the access token is stored as the password so that saveclick saves it.
                Dim loginWindow As New LoginFacebookWindow
                loginWindow.ShowDialog()
                If loginWindow.FacebookOAuthResult.IsSuccess Then
                    txtusername.Text = "Facebook Access code"
                    txtpassword.Text = loginWindow.FacebookOAuthResult.AccessToken
                    loginWindow.Dispose()
                    connectioncorrect = True
                Else
                    loginWindow.Dispose()
                    connectioncorrect = False
                End If

            Case InfoList.ServerInfo.eServerType.sVimeo

                Dim vimeo As New UploadLibrary.VimeoUpload
                ' The PIN returned by the Vimeo prompt is exchanged for a user name and token
                ' pair. The connection counts as correct only when both are non-empty.
                Dim pin As String = vimeo.ShowPinNumber.TrimEnd
                Dim userobj As InfoList.ServerInfo = vimeo.GetAccessToken(pin)
                If userobj.Password <> Nothing And userobj.UserName <> Nothing Then
                    txtusername.Text = userobj.UserName
                    txtpassword.Text = userobj.Password
                    connectioncorrect = True
                End If

            Case InfoList.ServerInfo.eServerType.sViddler

                Dim viddler As New UploadLibrary.ViddlerUpload
                connectioncorrect = viddler.GetAuthentification(server)

            Case InfoList.ServerInfo.eServerType.sDailymotion

                Dim dm As New UploadLibrary.DailyMotion
                connectioncorrect = dm.GetAuthentification(server)

            Case InfoList.ServerInfo.eServerType.sTwitter

                Dim twter As New UploadLibrary.TwitterUpdate

                ' Twitter follows the same PIN pattern, but the PIN is validated before the
                ' authentication code is requested.
                Dim ps As String = twter.ShowPINNumber.TrimEnd

                If twter.ValidPin(ps) Then
                    Dim userobj As InfoList.ServerInfo = twter.GetAuthenticationCode()
                    txtusername.Text = userobj.UserName
                    txtpassword.Text = userobj.Password
                    connectioncorrect = True
                End If

            Case InfoList.ServerInfo.eServerType.sBlipTV

                Dim se As New Library.Software.Settings
                ' Blip.TV verification needs a real file, so the video embedded in the assembly is
                ' copied into the config folder first. Its resource name is the product name
                ' followed by ".landalia.mp4".
                Dim path As String = se.GetConfigPath & "landalia.mp4"
                Dim stream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & ".landalia.mp4")
                Dim writer As New System.IO.FileStream(path, System.IO.FileMode.Create)
                stream.CopyTo(writer)
                writer.Close()
                stream.Close()

                Dim bliptv As New UploadLibrary.BlipUpload
                ' VerifyUser takes the file path, and the success message reports that a test
                ' video was uploaded to the account.
                connectioncorrect = bliptv.VerifyUser(server.UserName, server.Password, path)
                If connectioncorrect Then MessageBox.Show("Landalia uploaded a test video to your Blip.TV account", "Landalia", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Case InfoList.ServerInfo.eServerType.sDotnetnuke

                SharedValue.ServerType = InfoList.ServerInfo.eServerType.sDotnetnuke
                Dim mo As New APP
                Dim l As ListItem = CType(txtapplist.SelectedItem, ListItem)
                ' The application is looked up by the GUID stored as the value of the selected
                ' list entry, and the result is kept in the shared APPInfo.
                APPInfo = mo.GetAPPPublic(New Guid(l.Value))
                ' Both bounds are exclusive, so only application types 2001 to 2999 are
                ' authenticated. For example, a type of 2000 leaves the result False.
                If APPInfo.APPType > 2000 And APPInfo.APPType < 3000 Then
                    Dim dnn As New UploadLibrary.DotnetnukeUpload
                    Dim infovideo As New InfoList.VideoInfo
                    infovideo.UserName = SharedValue.LandaliaUserName
                    server.APPID = New Guid(l.Value)
                    connectioncorrect = dnn.Authenticate(server, infovideo)
                End If


        End Select

        Return connectioncorrect

    End Function

    Private Sub technolist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles technolist.SelectedIndexChanged

        Dim technoinfo As ListItem = CType(technolist.SelectedItem, ListItem)

        ' Collapses the panel first, so that only the partner-site choice below expands it again.
        Reduire()

        ' The list item value is a string and is compared against the numeric server types. The
        ' boxes are disabled for Facebook, Vimeo and Twitter because TestConnection fills them
        ' itself.
        Select Case technoinfo.Value
            Case InfoList.ServerInfo.eServerType.sYoutube
                txtusername.Enabled = True
                txtpassword.Enabled = True
            Case InfoList.ServerInfo.eServerType.sFacebook
                txtusername.Enabled = False
                txtpassword.Enabled = False
            Case InfoList.ServerInfo.eServerType.sVimeo
                txtusername.Enabled = False
                txtpassword.Enabled = False
            Case InfoList.ServerInfo.eServerType.sViddler
                txtusername.Enabled = True
                txtpassword.Enabled = True
            Case InfoList.ServerInfo.eServerType.sDailymotion
                txtusername.Enabled = True
                txtpassword.Enabled = True
            Case InfoList.ServerInfo.eServerType.sTwitter
                txtusername.Enabled = False
                txtpassword.Enabled = False
            Case InfoList.ServerInfo.eServerType.sBlipTV
                txtusername.Enabled = True
                txtpassword.Enabled = True
            Case InfoList.ServerInfo.eServerType.sDotnetnuke
                txtusername.Enabled = True
                txtpassword.Enabled = True
                Agrandir()
        End Select


    End Sub

    Private Sub Search()
        Dim act As New Library.APP
        Dim listapp As New List(Of Landalia.Library.InfoList.Landalia_APPInfo)
        listapp = act.GetAPPListByDomainName(txtdomainname.Text.Replace("http://", "").Replace("https://", ""))
        ' When nothing is found, the existing application list is left untouched.
        If listapp.Count = 0 Then
            MessageBox.Show("This website is NOT Landalia ready", "No connection found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        txtapplist.Items.Clear()

        For Each app As Landalia.Library.InfoList.Landalia_APPInfo In listapp
            txtapplist.Items.Add(New ListItem(app.APPName, app.APPID.ToString))
        Next

        ' Selects the first result so that TestConnection always finds a selected item after a
        ' successful search.
        txtapplist.SelectedIndex = 0

    End Sub

    Private Sub lkadvance_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkadvance.LinkClicked

        ' Toggles between the last entry and entry 1. Setting SelectedIndex raises
        ' SelectedIndexChanged, which collapses or expands the form.
        If technolist.SelectedIndex = technolist.Items.Count - 1 Then
            technolist.SelectedIndex = 1
        Else
            technolist.SelectedIndex = technolist.Items.Count - 1
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Search()
    End Sub

    Private Sub Agrandir()

        ' This height is the value that saveclick and Reduire test to know the panel is open.
        Me.Height = 315
        lkadvance.Text = "Close advance option"
        Me.Refresh()
        GroupBox2.Show()
        GroupBox2.Refresh()

    End Sub

    Private Sub Reduire()
        ' Shrinks the form only when it is expanded, and leaves any other height unchanged.
        If Me.Height = 315 Then
            lkadvance.Text = "Advance option"
            Me.Height = 170
        End If


    End Sub

    Private Sub txtdomainname_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtdomainname.Click
        ' Clears the placeholder text on the first click, so a real domain name is not erased.
        If txtdomainname.Text = "Type your domain name here" Then
            txtdomainname.Text = ""
        End If
    End Sub

    Private Sub txtdomainname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdomainname.KeyDown
        If e.KeyCode = Keys.Enter Then

            Search()

        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in any credential box saves, just like the save button.
    ''' </summary>
    Private Sub txtpassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtpassword.KeyDown
        If e.KeyCode = Keys.Enter Then

            saveclick()

        End If
    End Sub

    Private Sub txtusername_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtusername.KeyDown
        If e.KeyCode = Keys.Enter Then

            saveclick()

        End If
    End Sub

    Private Sub txtaccountname_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtaccountname.KeyDown
        If e.KeyCode = Keys.Enter Then

            saveclick()

        End If
    End Sub

End Class
