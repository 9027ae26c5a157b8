Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Imports System.Security.Principal
Imports Landalia.Library

Imports DirectShowLib

Partial Public Class Landalia2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uploads one video to one destination and reports problems through error dialogs, the status
    ''' label and the task list rather than through exceptions. Every wait below reads and then
    ''' resets the one shared SharedValue.VideoStatus flag, so that flag can track only one transfer
    ''' at a time.
    ''' </summary>
    Private Function SendVideo(ByVal videoinfo As Library.InfoList.VideoInfo, ByVal ServerInfo As Library.InfoList.ServerInfo, ByVal options As Library.InfoList.OptionsInfo) As Boolean

        ' A cancel requested before this call skips the destination entirely; the same check is
        ' repeated before the archive step.
        If SharedValue.UserCancel = True Then
            Return False
        End If
        ' The shared flag is reset first, so a TransfertComplete left over from an earlier
        ' transfer cannot end the first wait loop at once.
        SharedValue.VideoStatus = FTPStatus.WaitingProgress
        ProgressBar1.Value = 0

        Dim UploadResult As Boolean = False
        Dim UploadedToArchive As Boolean = False

        Try

            Select Case ServerInfo.ServerType

                Case InfoList.ServerInfo.eServerType.sYoutube

                    ' Facebook uploads go through the YouTube uploader and are told apart only by
                    ' this fixed ServerGuid; only the status text differs.
                    If ServerInfo.ServerGuid.ToString = "00000000-0000-0000-0000-111111111111" Then
                        UpdateStatusLabel("Uploading video for Facebook!")
                    Else
                        UpdateStatusLabel("Uploading video on YouTube")
                    End If

                    ProgressBar1.Value = 0
                    Dim youtubeupload As New Landalia.UploadLibrary.YoutubeUpload
                    youtubeupload.UIProgressBar = ProgressBar1
                    youtubeupload.ServerInfo = ServerInfo
                    youtubeupload.VideoInfo = videoinfo

                    ' Authentication failure reports code 1001 and a failed transfer reports code
                    ' 1000, the same split used by the other destinations.
                    If youtubeupload.AuthenticateYouTube = True Then

                        ' A False return from SendToYouTube is the path that waits for the
                        ' transfer flag and then checks UploadResult; a True return skips both the
                        ' wait and the error check.
                        If youtubeupload.SendToYouTube() = False Then
                            ' Spins while pumping Windows messages so the form and ProgressBar1
                            ' keep repainting, and ends only once VideoStatus reads
                            ' TransfertComplete.
                            Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                                Application.DoEvents()
                            Loop
                            ' Resetting after each wait keeps a stale TransfertComplete from
                            ' letting the archive wait below pass immediately.
                            SharedValue.VideoStatus = FTPStatus.WaitingProgress
                            If youtubeupload.UploadResult = False Then
                                Dim errormessage As New ErrorMessage
                                ' The error text is stored and shown in the label alike; Show is
                                ' modeless, so this method carries on to refresh the task list
                                ' while the dialog is open.
                                errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.Show()
                            End If
                        End If

                    Else
                        Dim errormessage As New ErrorMessage
                        errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.Show()
                    End If

                    ' The task list is refreshed whatever the outcome, so the finished destination
                    ' is reflected before any archive step.
                    General.UpdateTaskList(Me.progresslistview)

                Case InfoList.ServerInfo.eServerType.sVimeo

                    UpdateStatusLabel("Uploading video on Vimeo")
                    Dim vimeoupload As New Landalia.UploadLibrary.VimeoUpload
                    ' Vimeo is started without checking a return value; the wait always follows,
                    ' and success is judged only by UploadResult afterwards.
                    vimeoupload.Upload(ServerInfo, videoinfo, ProgressBar1)
                    Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                        Application.DoEvents()
                    Loop
                    SharedValue.VideoStatus = FTPStatus.WaitingProgress
                    If vimeoupload.UploadResult = False Then
                        Dim errormessage As New ErrorMessage
                        errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                        errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                        errormessage.Show()
                    End If
                    General.UpdateTaskList(Me.progresslistview)

                Case InfoList.ServerInfo.eServerType.sViddler

                    UpdateStatusLabel("Uploading video to Viddler")
                    Dim viddlerupload As New Landalia.UploadLibrary.ViddlerUpload

                    ' Unlike YouTube and Blip.TV, a True return from Viddler's Upload is the path
                    ' that waits; a False return reports code 1000 at once without waiting.
                    If viddlerupload.GetAuthentification(ServerInfo) = True Then
                        If viddlerupload.Upload(videoinfo, ServerInfo, ProgressBar1) = True Then
                            Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                                Application.DoEvents()
                            Loop
                            SharedValue.VideoStatus = FTPStatus.WaitingProgress
                            If viddlerupload.UploadResult = False Then
                                Dim errormessage As New ErrorMessage
                                errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.Show()
                            End If
                        Else
                            Dim errormessage As New ErrorMessage
                            errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                            errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                            errormessage.Show()
                        End If
                    Else
                        Dim errormessage As New ErrorMessage
                        errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.Show()
                    End If

                    General.UpdateTaskList(Me.progresslistview)

                Case InfoList.ServerInfo.eServerType.sDailymotion

                    UpdateStatusLabel("Uploading video to Dailymotion")
                    Dim dailymotion As New Landalia.UploadLibrary.DailyMotion

                    If dailymotion.GetAuthentification(ServerInfo) Then
                        ' A True return waits for the transfer. On False the error dialog appears
                        ' only if UploadResult is also False, so a False return with UploadResult
                        ' True shows nothing.
                        If dailymotion.UploadFile(videoinfo, ProgressBar1, ServerInfo) = True Then
                            Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                                Application.DoEvents()
                            Loop
                            SharedValue.VideoStatus = FTPStatus.WaitingProgress
                        Else
                            If dailymotion.UploadResult = False Then
                                Dim errormessage As New ErrorMessage
                                errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.Show()
                            End If
                        End If
                    Else
                        Dim errormessage As New ErrorMessage
                        errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.Show()
                    End If

                    General.UpdateTaskList(Me.progresslistview)

                ' These server types, including the raw values 1008 and 1004, take no upload step
                ' here and go straight to the archive section below.
                Case InfoList.ServerInfo.eServerType.sTwitter, 1008, 1004

                Case InfoList.ServerInfo.eServerType.sBlipTV

                    UpdateStatusLabel("Uploading video to Blip.TV")
                    Dim bliptv As New Landalia.UploadLibrary.BlipUpload

                    ' This follows the YouTube convention: only a False return waits for the flag
                    ' and then checks UploadResult.
                    If bliptv.Upload(videoinfo, ServerInfo, ProgressBar1) = False Then

                        Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                            Application.DoEvents()
                        Loop

                        SharedValue.VideoStatus = FTPStatus.WaitingProgress

                        If bliptv.UploadResult = False Then
                            Dim errormessage As New ErrorMessage
                            errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                            errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                            errormessage.Show()
                        End If
                    End If
                    General.UpdateTaskList(Me.progresslistview)

                Case InfoList.ServerInfo.eServerType.sDotnetnuke

                    UpdateStatusLabel("Uploading video to Dotnetnuke web site")
                    Dim dotnetnuke As New Landalia.UploadLibrary.DotnetnukeUpload

                    ' Authenticate receives the video info as well as the server info; a failure
                    ' reports code 1001.
                    If dotnetnuke.Authenticate(ServerInfo, videoinfo) Then

                        If dotnetnuke.UploadToDotnetnuke(videoinfo, ServerInfo, ProgressBar1) = False Then

                            Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                                Application.DoEvents()
                            Loop
                            SharedValue.VideoStatus = FTPStatus.WaitingProgress

                            If dotnetnuke.UploadResult = False Then
                                Dim errormessage As New ErrorMessage
                                ' The stored error text adds APPID and APPName for this
                                ' destination, while the label shows only the short message.
                                errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & "Code (1000) " & ServerInfo.APPID.ToString & " " & ServerInfo.APPName
                                errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1000)"
                                errormessage.Show()
                            End If
                        End If
                    Else

                        Dim errormessage As New ErrorMessage
                        errormessage.strerror = "Error Sending video to " & ServerInfo.ServerName & "Code (1001) " & ServerInfo.APPID.ToString & " " & ServerInfo.APPName
                        errormessage.lblerror.Text = "Error Sending video to " & ServerInfo.ServerName & " Code (1001)"
                        errormessage.Show()
                    End If
                    General.UpdateTaskList(Me.progresslistview)

                Case InfoList.ServerInfo.eServerType.sCustomCode ' send by email

                    ' The flag is set before authentication, so even a failed archive login here
                    ' suppresses the optional archive upload below.
                    UploadedToArchive = True
                    Dim emailupload As New Landalia.UploadLibrary.LandaliaServerUpload
                    ' The upload, wait and flag reset happen only after a successful
                    ' AuthenticateArchiveServer; if it fails, nothing is uploaded and no error
                    ' dialog is shown.
                    If emailupload.AuthenticateArchiveServer(videoinfo) Then
                        UpdateStatusLabel("Uploading video for email")
                        emailupload.SendToArchiveServer(videoinfo, ProgressBar1)
                        Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                            Application.DoEvents()
                        Loop
                        SharedValue.VideoStatus = FTPStatus.WaitingProgress
                    End If
                    General.UpdateTaskList(Me.progresslistview)

                ' The case is matched as a computed value, so it follows whatever numeric value
                ' sCustomCode has in the enum.
                Case InfoList.ServerInfo.eServerType.sCustomCode + 1 ' embed code only

                    UploadedToArchive = True
                    Dim embedupload As New Landalia.UploadLibrary.LandaliaServerUpload
                    If embedupload.AuthenticateArchiveServer(videoinfo) Then
                        UpdateStatusLabel("Uploading video for embed code")
                        embedupload.SendToArchiveServer(videoinfo, ProgressBar1)
                        Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                            Application.DoEvents()
                        Loop
                        SharedValue.VideoStatus = FTPStatus.WaitingProgress
                    End If
                    General.UpdateTaskList(Me.progresslistview)

                ' Any other server type uploads nothing in this Select and falls through to the
                ' archive step.
                Case Else
            End Select

            ' Destinations 3000 and 3001 already upload to the archive server, so UploadedToArchive skips
            ' the second archive upload below for them.
            If Not UploadedToArchive Then

                ' This second cancel check means a cancel made during the destination upload also
                ' skips the archive upload.
                If SharedValue.UserCancel = True Then
                    Return False
                End If

                If options.EnableVideoArchives = True Then
                    ' upload video on archive server
                    Dim videoarchiveupload As New Landalia.UploadLibrary.LandaliaServerUpload
                    ' As with the archive-server destinations, a failed archive login skips the
                    ' upload silently.
                    If videoarchiveupload.AuthenticateArchiveServer(videoinfo) Then
                        UpdateStatusLabel("Archiving video on Landalia servers")
                        videoarchiveupload.SendToArchiveServer(videoinfo, ProgressBar1)
                        Do While Not SharedValue.VideoStatus = FTPStatus.TransfertComplete
                            Application.DoEvents()
                        Loop
                        SharedValue.VideoStatus = FTPStatus.WaitingProgress
                    End If
                End If
                General.UpdateTaskList(Me.progresslistview)

            Else
                ' For archive-server destinations the list is refreshed here only when archiving
                ' is enabled; the refresh after "Upload Finished" runs in every case.
                If options.EnableVideoArchives = True Then
                    General.UpdateTaskList(Me.progresslistview)
                End If
            End If


            UpdateStatusLabel("Upload Finished")
            General.UpdateTaskList(Me.progresslistview)

            ' Keeps "Upload Finished" visible for about four seconds while still processing
            ' messages; successtime is Now plus 4 seconds, and the loop ends once the clock passes
            ' it.
            Dim successtime As DateTime = Now.AddSeconds(4)
            Do While successtime > Now

                Application.DoEvents()

            Loop

        Catch ex As Exception
            ' Errors from any uploader or dialog are logged under LandaliaVideoServices and not
            ' rethrown, so the caller always gets a Boolean back.
            General.LogError(ex.ToString, General.LogFrom.LandaliaVideoServices)
        End Try

        Return UploadResult


    End Function

    ''' <summary>
    ''' Returns the form to the add-video state after a send run ends. UploadRunning must be cleared
    ''' before the closing VerifyBroadCastButton call, because that method does nothing while an
    ''' upload is running.
    ''' </summary>
    Public Sub UploadFinishedProcess()

        ProgressPanel.Visible = False
        FirstAddPanel.Visible = True
        UploadRunning = False
        TaskListCount = 0
        cancel.Enabled = True
        listcustomdestination.Refresh()
        listcustomdestination.SelectedItems.Clear()

        ' Metadata, preview and destination checks are cleared only after a successful upload, so
        ' a failed run leaves them in place for another try.
        If VideoInfo.UploadSuccess = True Then

            lblvideotitleprocessing.Text = ""
            txtdescription.Text = ""
            txtkeywords1.Text = ""
            txtkeywords2.Text = ""
            txtkeywords3.Text = ""
            txtkeywords4.Text = ""
            txtkeywords5.Text = ""
            txtkeywords6.Text = ""
            txtkeywords7.Text = ""
            txtkeywords8.Text = ""
            txtvideotitle.Text = ""
            ' A fresh VideoInfo replaces the sent one, so the next video starts without leftover
            ' fields such as ServerGuidList.
            VideoInfo = New Library.InfoList.VideoInfo

            Dim software As New Library.Software.Settings
            Dim previewfile As String = software.GetConfigPath & "temp_preview.jpg"

            Try
                ' Failures such as a locked preview file are ignored; File.Delete does not throw
                ' when the file is absent.
                File.Delete(previewfile)
            Catch ex As Exception
            End Try

            ' Each uncheck raises ItemChecked, which calls VerifyBroadCastButton once per item.
            For Each item As ListViewItem In ListViewDestinations.Items
                item.Checked = False
            Next

        End If

        VerifyBroadCastButton()

    End Sub

    ''' <summary>
    ''' Kills every local process named ffmpeg, not only ones started by this form, then deletes the
    ''' current output file so a half-written video is not left behind.
    ''' </summary>
    Public Sub KillFFMpeg()

        Try
            For Each ff As Process In Process.GetProcessesByName("ffmpeg")
                ' The inner Try keeps a process that cannot be killed or waited on from stopping
                ' the loop over the rest.
                Try
                    ff.Kill()
                    ' Waits for the process to exit before deleting, because the output file can
                    ' stay open until then; messages are pumped meanwhile.
                    Do While Not ff.HasExited
                        Application.DoEvents()
                    Loop
                    ' The same output path is deleted once per killed process.
                    File.Delete(VideoInfo.OutputVideoPath & VideoInfo.OutputVideoName)

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Copies the video's GUID, title and description, plus the signed-in user's ID from
    ''' SharedValue, into a NotificationInfo and hands it to LandaliaFunction.NotifyClient.
    ''' </summary>
    Private Sub SendNotification(ByVal videoinfo As Library.InfoList.VideoInfo)

        ' Send NOtification on Landalia server
        Dim notifyvideo As New Library.InfoList.NotificationInfo

        notifyvideo.VideoGuidID = videoinfo.VideoGuidID
        notifyvideo.UserID = Library.SharedValue.UserID
        notifyvideo.Title = videoinfo.VideoTitle
        notifyvideo.Description = videoinfo.VideoDescription
        Library.LandaliaFunction.NotifyClient(notifyvideo)

    End Sub

    Private Sub Panel4_Paint_1(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim g As Graphics = e.Graphics
        ' Draws a vertical gradient from RGB 51 grey to 53 grey over the form's height; the brush
        ' holds a GDI+ resource, hence the Dispose.
        Dim fillRect As LinearGradientBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), Color.FromArgb(51, 51, 51), Color.FromArgb(53, 53, 53))
        g.FillRectangle(fillRect, Me.ClientRectangle)
        fillRect.Dispose()

    End Sub

    ''' <summary>
    ''' Picks the starting panel from the saved server list, disables the webcam buttons when
    ''' DirectShow finds no video input device, then tries an automatic login with the stored
    ''' account.
    ''' </summary>
    Private Sub Landalia2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim software As New Library.Software.Settings
        Dim servers As List(Of Library.InfoList.ServerInfo) = software.GetServers

        ' With no saved servers the welcome panel is shown and LoadServers is not called.
        If servers.Count = 0 Then

            welcomtitle.Text = CustomLandalia.GetLandaliaText()
            welcomdescription.Text = CustomLandalia.GetWelcomText()
            WelcomPanel.Visible = True
            FirstAddPanel.Visible = False
            ProgressPanel.Visible = False
        Else

            WelcomPanel.Visible = False
            FirstAddPanel.Visible = True
            ProgressPanel.Visible = False
            PanelInfoVideo.Visible = False
            PreviewPicture.Visible = False
            LoadServers()
        End If

        ' Only the no-camera state is set here; webcamtimer_Tick handles later changes in either
        ' direction.
        If Not GetVideoDeviceCollection() Then
            ' no camera
            LandaliaStartMyWebcam.Image = My.Resources.webcam_30_none
            LandaliaStartMyWebcam.Enabled = False
            Paneltop.Refresh()

            webcambutton2.Image = My.Resources.webcam_30_none
            webcambutton2.Enabled = False
            webcambutton2.Refresh()
        End If


        ' Automatic connection with the saved user account
        Dim user As New Library.Software.Settings
        Dim userinfo As InfoList.UserInfo

        userinfo = user.GetUser()

        ' Facebook-linked accounts log in with the user name alone, passing the literal "none" as
        ' password and True as the third argument.
        If userinfo.FacebookAccount Then
            If Library.LandaliaFunction.LoginAuthorization(userinfo.LandaliaUserName, "none", True) = True Then

                ' Showlogin updates the notconnected label only when the login call returns True;
                ' on failure the label keeps its existing text.
                Showlogin(notconnected)

            End If
        Else

            ' In VB, a string compared with Nothing is compared as an empty string, so an empty
            ' user name or password also skips the automatic login.
            If userinfo.LandaliaUserName <> Nothing And userinfo.Password <> Nothing Then

                If Library.LandaliaFunction.LoginAuthorization(userinfo.LandaliaUserName, userinfo.Password, False) = True Then

                    Showlogin(notconnected)
                End If
            End If
        End If

        If Me.Focused = False Then
            Me.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Right-aligns the status label to its text: the width is the measured Tahoma 10pt text width
    ''' plus 20, and X is 760 minus the text width. For a 200-pixel text the label is 220 wide at X
    ''' 560, so its right edge sits at 780 for any text length.
    ''' </summary>
    Private Sub Showlogin(ByVal statusLabel As LandaliaLabel)

        statusLabel.LabelText = "Welcome " & SharedValue.DisplayName & " you are connected"

        ' A temporary Graphics from CreateGraphics is needed only for MeasureString and is
        ' disposed straight away.
        Dim g As Graphics = Me.CreateGraphics()
        Dim size As SizeF = g.MeasureString(statusLabel.LabelText, New Font("Tahoma", 10))
        g.Dispose()

        statusLabel.Width = CType(size.Width + 20, Integer)
        statusLabel.Location = New Point(CType(660 - size.Width + 100, Integer), 0)

    End Sub

    ''' <summary>
    ''' Returns True when DirectShow hands back an enumerator for the video input category;
    ''' DirectShow gives no enumerator when that category is empty, and hr is not consulted.
    ''' </summary>
    Function GetVideoDeviceCollection() As Boolean

        Dim result As Boolean = False

        Try

            Dim hr As Integer = 0
            Dim devices As System.Runtime.InteropServices.ComTypes.IEnumMoniker = Nothing
            Dim mons(0) As System.Runtime.InteropServices.ComTypes.IMoniker
            Dim pFetched As Object = Nothing

            ' Get the video input devices
            Dim devenum As ICreateDevEnum = New DirectShowLib.CreateDevEnum
            hr = devenum.CreateClassEnumerator(FilterCategory.VideoInputDevice, devices, CDef.None)

            ' Any returned enumerator is taken to mean a camera is present; no moniker is read
            ' from it.
            If Not devices Is Nothing Then
                result = True
            End If

            Marshal.ReleaseComObject(devenum)

            ' When devices is Nothing this call throws; the Catch swallows the exception, and
            ' result is already False at that point.
            Marshal.ReleaseComObject(devices)

        Catch ex As Exception
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Polls for a camera on each tick, using webcamtimer_lastresult as the last seen state, and
    ''' touches the buttons only when presence changes, so Paneltop is not refreshed on every tick.
    ''' </summary>
    Private Sub webcamtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles webcamtimer.Tick

        If Not GetVideoDeviceCollection() Then
            ' no camera
            If webcamtimer_lastresult = True Then
                webcamtimer_lastresult = False
                LandaliaStartMyWebcam.Image = My.Resources.webcam_30_none
                webcambutton2.Image = My.Resources.webcam_30_none
                webcambutton2.Enabled = False
                LandaliaStartMyWebcam.Enabled = False
                Paneltop.Refresh()
            End If
        Else
            If webcamtimer_lastresult = False Then
                webcamtimer_lastresult = True
                LandaliaStartMyWebcam.Enabled = True
                LandaliaStartMyWebcam.Image = My.Resources.Webcam_34
                webcambutton2.Image = My.Resources.Webcam_34
                webcambutton2.Enabled = True
                Paneltop.Refresh()
            End If
        End If

    End Sub

    Private Sub notconnected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles notconnected.Click

        ' UserID -1 means no user is signed in, so the click opens the login; otherwise it offers
        ' a logout.
        If Library.SharedValue.UserID = -1 Then
            Library.CustomLandalia.ShowLogin()
        Else
            If MessageBox.Show("Are you sure you want to logout ?", "Confirm logout", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Dim software As New Library.Software.Settings
                software.LogoutUser()
                notconnected.LabelText = "Not connected"
                ' Logout restores the label's fixed not-connected width and position, undoing the
                ' right-alignment that Showlogin applied.
                notconnected.Location = New Point(658, 0)
                notconnected.Width = 136
                notconnected.Update()
                MenuStrip1.Refresh()
            End If
        End If

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

    End Sub

    ''' <summary>
    ''' Handles the two archive-server entries by the code in the item's third column: "3000" sends
    ''' by email once EmailVideo returns OK, and "3001" uploads for embed code after a confirmation.
    ''' Each sets a fixed ServerGuidList and then calls StartSendingProcess.
    ''' </summary>
    Private Sub GetCustomSelectValue(ByVal Type As String)

        ' A hidden FirstAddPanel means a video has been added; otherwise the user is asked to add
        ' a file first.
        If FirstAddPanel.Visible = False Then
            Select Case Type
                Case "3000" ' Archive Server - Landalia
                    ' Both entries need a signed-in user. Without one, only the LoginFacebook
                    ' dialog is offered and nothing is sent, even if the login succeeds.
                    If Library.SharedValue.UserID = -1 Then
                        Dim result As DialogResult = MessageBox.Show("You must be connected to Landalia servers to send a video by email." & vbNewLine & "Do you want to connect now?", "Connect to Landalia server's", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If result = Windows.Forms.DialogResult.Yes Then
                            Dim loginform As New LoginFacebook
                            loginform.ShowDialog()
                            loginform.Dispose()
                        End If

                    Else

                        Dim emaildialog As New EmailVideo(VideoInfo.VideoGuidID)
                        ' Cancelling the email dialog sends nothing; the dialog is disposed in
                        ' both cases.
                        If emaildialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            VideoInfo.ServerGuidList = "00000000-0000-0000-0000-222222222222"
                            StartSendingProcess()
                        End If
                        emaildialog.Dispose()

                    End If

                Case "3001" 'Other Server - Landalia
                    If Library.SharedValue.UserID = -1 Then

                        Dim result As DialogResult = MessageBox.Show("You must be connected to Landalia servers to send a video by email." & vbNewLine & "Do you want to connect now?", "Connect to Landalia server's", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If result = Windows.Forms.DialogResult.Yes Then
                            Dim loginform As New LoginFacebook
                            loginform.ShowDialog()
                            loginform.Dispose()
                        End If

                    Else
                        Dim result As DialogResult = MessageBox.Show("Are you sur you want to upload this video to get Embed code only?", "Embed code only confimation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If result = Windows.Forms.DialogResult.Yes Then
                            VideoInfo.ServerGuidList = "00000000-0000-0000-0000-333333333333"
                            StartSendingProcess()
                        End If
                    End If

                ' Codes other than "3000" and "3001" do nothing.
                Case Else

            End Select
        Else
            MessageBox.Show("You must add a video file before sending!", "Add Video file", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

    End Sub

    Private Sub listcustomdestination_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles listcustomdestination.Click
        ' Reads LatestSelected rather than the selection, because SelectedIndexChanged clears the
        ' selection as soon as it records the index; SubItems(2) holds the code that
        ' GetCustomSelectValue switches on.
        GetCustomSelectValue(listcustomdestination.Items(LatestSelected).SubItems(2).Text)
    End Sub
    Private Sub listcustomdestination_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listcustomdestination.SelectedIndexChanged
        ' Clearing the selection raises this event again with nothing selected, which the Count
        ' check ignores; it also lets the same item be clicked again.
        If listcustomdestination.SelectedItems.Count > 0 Then
            Me.LatestSelected = listcustomdestination.SelectedItems(0).Index
            listcustomdestination.SelectedItems.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Enables Broadcast if any destination is checked: the loop sets it False for each unchecked
    ''' item and stops at the first checked one with True. For the list [unchecked, checked] it goes
    ''' False, then True; with no items it stays as it was. Nothing changes while an upload runs or
    ''' while FirstAddPanel is visible.
    ''' </summary>
    Private Sub VerifyBroadCastButton()
        ' verify if at least 1 server is checked
        If UploadRunning Then
        Else
            If FirstAddPanel.Visible = False Then

                For Each item As ListViewItem In ListViewDestinations.Items
                    If item.Checked Then
                        Me.Broadcast.Enabled = True
                        Exit For
                    Else
                        Me.Broadcast.Enabled = False
                    End If
                Next

            End If

        End If

    End Sub

    Private Sub ListViewDestinations_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListViewDestinations.ItemChecked
        VerifyBroadCastButton()
    End Sub
    Private Sub ListViewDestinations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewDestinations.SelectedIndexChanged

        ' Turns a selection into a check toggle; the toggle raises ItemChecked and so re-evaluates
        ' Broadcast.
        If ListViewDestinations.SelectedItems.Count > 0 Then
            If ListViewDestinations.SelectedItems(0).Checked Then
                ListViewDestinations.SelectedItems(0).Checked = False
            Else
                ListViewDestinations.SelectedItems(0).Checked = True
            End If
        End If

        ' Clearing raises SelectedIndexChanged again with nothing selected, which leads only to
        ' another Clear on an empty selection.
        ListViewDestinations.SelectedItems.Clear()

    End Sub

    Private Sub FirstAddPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FirstAddPanel.Paint

        Dim g As Graphics = e.Graphics
        ' Uses the same grey gradient as the other panel painters, sized to the form rather than
        ' to the panel.
        Dim fillRect As LinearGradientBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), Color.FromArgb(51, 51, 51), Color.FromArgb(53, 53, 53))
        g.FillRectangle(fillRect, Me.ClientRectangle)
        fillRect.Dispose()

    End Sub
    Private Sub WelcomPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles WelcomPanel.Paint

        Dim g As Graphics = e.Graphics
        Dim fillRect As LinearGradientBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), Color.FromArgb(51, 51, 51), Color.FromArgb(53, 53, 53))
        g.FillRectangle(fillRect, Me.ClientRectangle)
        fillRect.Dispose()

    End Sub

    ''' <summary>
    ''' Opens Options modally and reloads the destination list once it closes, so accounts added
    ''' there appear at once.
    ''' </summary>
    Private Sub btnaddaccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddaccount.Click
        Dim preference As New Landalia.Options(True)
        preference.Parent = Me.MdiParent
        preference.ShowDialog()
        LoadServers()
    End Sub
    ''' <summary>
    ''' Does the same as btnaddaccount_Click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim preference As New Landalia.Options(True)
        preference.Parent = Me.MdiParent
        preference.ShowDialog()
        LoadServers()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        AddFiles()
    End Sub

    Private Sub webcambutton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles webcambutton2.Click
        StartWebcam()
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        StartScreenRecording()
    End Sub

End Class
