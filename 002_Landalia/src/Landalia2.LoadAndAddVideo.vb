' Takes a video into the main window and prepares it for broadcasting. The file can come from a
' drag-drop, the Ctrl+A file dialog, a webcam recording (Ctrl+W) or the screen recorder (Ctrl+R).
' Every path reaches AddVideo. AddVideo probes the file, turns away unrecognised frame sizes and
' blocked extensions, and rebuilds the form's VideoInfo record with default title, keywords and
' output settings. It then starts thumbnail generation through PreparImage. Load runs VerifyFiles,
' SavePath, SaveUser and CheckOptions before reading OptionInfo, whose WorkingDirectory AddVideo
' uses as the output folder. Closing the form resets the SharedValue session fields.
Imports Landalia.Library
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.IO
Imports Facebook
Partial Public Class Landalia2
    Inherits System.Windows.Forms.Form

    ' ------------------------------------------------------------------------
    ' Event Handlers
    ' ------------------------------------------------------------------------
    Private Sub Landalia2_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        ' The handler tries each dropped path in turn and stops after the first call to AddVideo
        ' that does not throw. Only one video is ever added per drop. A file that AddVideo rejects
        ' without an exception still ends the loop.
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String()) 'get all the files that the user is about to drop in landalia
        For i As Integer = 0 To files.Length - 1 Step 1
            Try
                Me.AddVideo(files(i))
                Exit Sub
            Catch ex As Exception
                MessageBox.Show("Error reading the file video, make sure you file is a valid file", "Error reading video", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next i

    End Sub
    Private Sub Landalia2_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' The Move effect is set only when the data holds file paths. For other data the effect is
        ' left as the event supplied it.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Move

    End Sub
    Private Sub Landalia2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' These assignments clear the logged-in session. The -1 values are the "no user" markers
        ' that CheckOptions tests through SharedValue.UserID.
        SharedValue.Password = ""
        SharedValue.LandaliaUserName = ""
        SharedValue.ServerType = -1
        SharedValue.ServerGUID = Nothing
        SharedValue.UserID = -1
        SharedValue.VTITask = -1
        SharedValue._error = ""
    End Sub


    Private Sub Landalia2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The three checks are independent, but only one key code can match, so a keystroke
        ' triggers at most one action.
        If e.Control And e.KeyCode = Keys.A Then
            AddFiles()
        End If
        If e.Control And e.KeyCode = Keys.W Then
            StartWebcam()
        End If
        If e.Control And e.KeyCode = Keys.R Then
            StartScreenRecording()
        End If
    End Sub

#Region "Load Function"
    ''' <summary>
    ''' Save the curent path in the config file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SavePath()
        ' This stores the current directory as the config path. Load calls it after VerifyFiles,
        ' so VerifyFiles works on the path saved by an earlier run.
        Dim sett As New Library.Software.Settings
        Dim pathinfo As New Library.InfoList.ConfigInfo
        pathinfo.Path = Environment.CurrentDirectory
        sett.SaveConfigPath(pathinfo)
    End Sub
    ''' <summary>
    ''' Verify that every file we starts with existe
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerifyFiles()
        ' The outer Try swallows every failure, so an exception in any later step silently skips
        ' the remaining deletes and file creations.
        Try
            Try
                ' Removes the per-user VirtualStore copy of the program data. Any failure,
                ' including a missing folder, is ignored.
                Directory.Delete(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\ProgramData\Landalia", True)
            Catch ex As Exception

            End Try
            Dim Sett As New Library.Software.Settings
            ' File names are appended straight to this path with no separator. The files land
            ' inside the folder only when the returned path ends in one.
            Dim path As String = Sett.GetConfigPath
            Try
                Directory.CreateDirectory(Sett.GetConfigPath)
            Catch ex As Exception
            End Try
            ' These are session files that are cleared at every start. File.Delete does not throw
            ' when the file is already absent.
            File.Delete(path & "task")
            File.Delete(path & "Video")
            File.Delete(path & "Notifications")
            File.Delete(path & "Logs")
            File.Delete(path & "Tray")
            File.Delete(path & "PopupLogs")
            ' The options and Config files are created only when missing, as an empty XML root, so
            ' existing settings survive a restart.
            If File.Exists(path & "options") = False Then
                Dim xOptions As New Chilkat.Xml
                xOptions.Tag = "OptionsList"
                xOptions.Encoding = "iso-8859-1"
                xOptions.SaveXml(path & "options")
            End If
            If File.Exists(path & "Config") = False Then
                Dim xConfig As New Chilkat.Xml
                xConfig.Tag = "ConfigList"
                xConfig.Encoding = "iso-8859-1"
                xConfig.SaveXml(path & "Config")
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' This function is used for some color in the interface
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PanelVideo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelVideo.Paint
        Dim g As Graphics = e.Graphics
        ' The gradient runs over the form's height, not the panel's, and fills the form's client
        ' rectangle in panel coordinates. The brush is disposed after each paint.
        Dim brush As New LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), Color.FromArgb(51, 51, 51), Color.FromArgb(53, 53, 53))
        g.FillRectangle(brush, Me.ClientRectangle)
        brush.Dispose()
    End Sub
    ''' <summary>
    ''' This function is used for some color in the interface
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PanelTextView_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTextView.Paint
        Dim g As Graphics = e.Graphics
        Dim brush As New LinearGradientBrush(New Point(0, 0), New Point(0, Me.Height), Color.FromArgb(51, 51, 51), Color.FromArgb(53, 53, 53))
        g.FillRectangle(brush, Me.ClientRectangle)
        brush.Dispose()
    End Sub
    ''' <summary>
    ''' Get the duration in second from a h:m:s time
    ''' </summary>
    ''' <param name="time"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDuration(ByVal time As String) As Integer
        ' Relies on implicit string-to-number conversion of each part. "01:02:03" gives 3600 + 120
        ' + 3 = 3723. "1:30" gives 3600 + 1800, then indexing part 2 throws and the partial 5400
        ' is returned. Nothing or unparsable text returns whatever was summed before the failure,
        ' at least 0.
        Dim duration As Integer = 0
        Try
            duration = time.Split(":")(0) * 60 * 60
            duration = duration + (time.Split(":")(1) * 60)
            duration = duration + (time.Split(":")(2))
        Catch

        End Try
        Return duration
    End Function

    ''' <summary>
    ''' Ajoute un fichier video et essaie de lire les
    ''' informations du fichier.
    ''' </summary>
    ''' <param name="file">Nom du fichier a ajouter dans la liste</param>
    Sub AddVideo(ByVal file As String)
        Dim finfo As New IO.FileInfo(file)
        ' The file is probed through the AddVideo type. Its frame_size, duration, fps and bitrate
        ' fields fill the record below.
        Dim videoDetails As New AddVideo(file)

        ' The record is replaced before validation, so a rejected file still discards the
        ' previously selected video's details.
        VideoInfo = New InfoList.VideoInfo

        ' The frame-size check shows its own message when it fails. The extension check that
        ' follows rejects silently.
        If IsValidFrameSize(videoDetails.frame_size, file) = True Then

            If IsValidFile(finfo) Then
                With VideoInfo
                    .DateAdded = Now
                    ' Duration and VideoEnd both start as the full length and VideoStart as 0, so
                    ' a new clip is untrimmed until btncrop narrows it.
                    .Duration = GetDuration(videoDetails.duration)  'value in seconde
                    .VideoEnd = GetDuration(videoDetails.duration)
                    .FrameRate = videoDetails.fps
                    .FrameSize = videoDetails.frame_size

                    .InputVideoName = finfo.Name
                    ' The stored folder always ends in a backslash, so later code can join folder
                    ' and name directly to get the full path.
                    If finfo.DirectoryName.EndsWith("\") Then
                        .InputVideoPath = finfo.DirectoryName
                    Else
                        .InputVideoPath = finfo.DirectoryName & "\"
                    End If

                    ' The output keeps the input's base name with an .mp4 extension and goes to
                    ' the working directory loaded into OptionInfo at startup.
                    .OutputVideoName = Path.GetFileNameWithoutExtension(finfo.Name) & ".mp4"
                    .OutputVideoPath = OptionInfo.WorkingDirectory

                    .UserID = SharedValue.UserID
                    .UserName = SharedValue.LandaliaUserName

                    .VideoBitRate = videoDetails.bitrate
                    .VideoDescription = Path.GetFileNameWithoutExtension(finfo.Name)

                    ' Spaces become commas, so "my trip video.avi" yields the keywords
                    ' "my,trip,video".
                    .VideoKeywords = Path.GetFileNameWithoutExtension(finfo.Name).Replace(" ", ",")
                    .VideoStart = 0
                    .VideoGuidID = Guid.NewGuid.ToString

                    .VideoTitle = Path.GetFileNameWithoutExtension(finfo.Name)

                    ' Thumbnail extraction runs on a background thread while the panels are shown.
                    ' GetImagePreview only calls PreparImage again when the preview has the
                    ' loader's size, a path is set and IsFFMpegRunning returns False.
                    Dim thumbnailThread As New Thread(AddressOf PreparImage)
                    thumbnailThread.Start()
                    PanelInfoVideo.Visible = True
                    PreviewPicture.Visible = True
                    Call GetImagePreview()
                    PictureBox1.Enabled = True
                    lblselectedvideoname.Text = VideoInfo.InputVideoPath & VideoInfo.InputVideoName
                    FirstAddPanel.Visible = False
                    WelcomPanel.Visible = False
                    VerifyBroadCastButton()

                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' A frame size of "Not available" or Nothing fails. In VB, comparing a string with Nothing is
    ''' also true for an empty string. The two tests cannot both match, so at most one message
    ''' appears.
    ''' </summary>
    Private Function IsValidFrameSize(ByVal str As String, ByVal path As String) As Boolean
        Dim Isok As Boolean = True
        If str = "Not available" Then
            Dim fi As New IO.FileInfo(path)
            MessageBox.Show("This file " + fi.Name + " is not a video file recognize by Landalia", "Error adding video file", MessageBoxButtons.OK, MessageBoxIcon.None)
            Isok = False
        End If
        If str = Nothing Then
            Dim fi As New IO.FileInfo(path)
            MessageBox.Show("This file " + fi.Name + " is not a video file recognize by Landalia", "Error adding video file", MessageBoxButtons.OK, MessageBoxIcon.None)
            Isok = False
        End If
        Return Isok
    End Function
    ''' <summary>
    ''' Each unit applies only above 1024 of the smaller one, and the value is rounded to whole
    ''' numbers. Exactly 1024 bytes prints as bytes, and 3,000,000 bytes becomes about 2.86 MB,
    ''' shown as "3 MB".
    ''' </summary>
    Private Function GetFileSize(ByVal fileinfo As IO.FileInfo) As String
        If fileinfo.Length > 1024 Then
            If (fileinfo.Length / 1024) > 1024 Then
                If ((fileinfo.Length / 1024) / 1024) > 1024 Then
                    Return FormatNumber(((fileinfo.Length / 1024) / 1024) / 1024, 0) & " GB"
                Else
                    Return FormatNumber((fileinfo.Length / 1024) / 1024, 0) & " MB"
                End If
            Else
                Return FormatNumber((fileinfo.Length / 1024), 0) & " KB"
            End If
        Else
            Return FormatNumber((fileinfo.Length), 0) & " bytes"
        End If
    End Function
    ''' <summary>
    ''' Vérifie si le fichier ajouté est
    ''' un fichier valide
    ''' </summary>
    ''' <param name="file">Nom du fichier a vérifier</param>
    ''' <returns>Vrai si le fichier est valide</returns>
    ''' <remarks>
    ''' Cette fonction es en constante
    ''' modification. Rajouter le format
    ''' du fichier que vous pensez avoir
    ''' trouvés.
    ''' </remarks>
    Private Function IsValidFile(ByVal file As IO.FileInfo) As Boolean
        ' This is a blocklist: any extension not listed here, including none at all, counts as
        ' valid. The comparison ignores case.
        Dim rvalue As Boolean = True

        If file.Extension.ToLower = ".jpg" Then rvalue = False
        If file.Extension.ToLower = ".jpeg" Then rvalue = False
        If file.Extension.ToLower = ".png" Then rvalue = False
        If file.Extension.ToLower = ".wma" Then rvalue = False
        If file.Extension.ToLower = ".mp3" Then rvalue = False
        If file.Extension.ToLower = ".gif" Then rvalue = False
        If file.Extension.ToLower = ".tif" Then rvalue = False
        If file.Extension.ToLower = ".bmp" Then rvalue = False
        If file.Extension.ToLower = ".jpe" Then rvalue = False
        If file.Extension.ToLower = ".iso" Then rvalue = False
        If file.Extension.ToLower = ".nrg" Then rvalue = False

        Return rvalue
    End Function
    Private Sub StartScreenRecording()
        ' The recorder opens 270 pixels in from the right of the primary screen and 355 pixels
        ' above the bottom of the working area. The main form is hidden, not closed.
        Dim rv As New LandaliaScreenRecorder
        rv.Location = New Point(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - 270, My.Computer.Screen.WorkingArea.Height - 355)
        rv.Show()
        Me.Hide()

    End Sub
    Private Sub AddFiles()
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            AddVideo(OpenFileDialog1.FileName)
        End If
    End Sub
    Private Sub StartWebcam()
        ' The timer is paused while the modal recorder is open. Because the Catch swallows errors,
        ' the timer always restarts afterwards.
        webcamtimer.Stop()
        Try
            Dim vr As New RecordVideo
            vr.Parent = Me.MdiParent
            vr.ShowDialog()
            Dim fi As New System.IO.FileInfo(vr.VideoPath)
            ' A recording is added only if its file exists, so a cancelled recording adds nothing.
            If fi.Exists Then
                AddVideo(vr.VideoPath)
            End If
            vr.Dispose()
        Catch ex As Exception

        End Try
        webcamtimer.Start()
    End Sub
    ''' <summary>
    ''' Cette Fonction verifie si
    ''' les options on deja ete enregistre dans
    ''' se cas quelle n'on jamais ete mis flag elle leur
    ''' assigne leur valeur par defaut
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckOptions()
        Dim sett As New Library.Software.Settings
        Dim option_ As Library.InfoList.OptionsInfo = sett.GetOptions
        ' Defaults are written when the stored working directory is the literal "nothing" or
        ' empty. Otherwise only the file dialog's starting folder is set from it.
        If option_.WorkingDirectory = "nothing" Or option_.WorkingDirectory = Nothing Then

            Dim infoOption As New Library.InfoList.OptionsInfo
            Dim wrkingdir As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Landalia\"
            infoOption.WorkingDirectory = wrkingdir
            OpenFileDialog1.InitialDirectory = wrkingdir
            Directory.CreateDirectory(wrkingdir)
            ' Email notification and archives are turned on only when a user is logged in, meaning
            ' UserID is not the -1 marker.
            If SharedValue.UserID = -1 Then
                infoOption.EmailNotification = False
                infoOption.EnableVideoArchives = False
            Else
                infoOption.EmailNotification = True
                infoOption.EnableVideoArchives = True
            End If

            ' 1080p and multi-pass encoding default to on only in the pro version.
            If SharedValue.ProVersion Then

                infoOption.Enable1080P = True
                infoOption.EnableMultiPass = True
            Else
                infoOption.Enable1080P = False
                infoOption.EnableMultiPass = False
            End If

            infoOption.WatermarkDisplay = 2
            infoOption.WatermarkType = 1
            infoOption.EnablePopupNotification = True
            infoOption.KeepCopy = False
            infoOption.VideoCompression = "Microsoft Video 1"
            infoOption.InputVideoDevice = ""
            infoOption.InputAudioDevide = ""
            infoOption.InputAudioVolume = 100
            infoOption.AudioCompression = "PCM"

            sett.SaveOptions(infoOption)
        Else
            OpenFileDialog1.InitialDirectory = option_.WorkingDirectory
        End If
    End Sub
    Private Sub SaveUser()
        Dim sett As New Library.Software.Settings
        Dim userin As New Library.InfoList.UserInfo
        ' Every Load saves a fresh UserInfo whose only assigned field is FirstName.
        userin.FirstName = "1111111111111"
        sett.SaveUser(userin)
    End Sub
    ''' <summary>
    ''' Load function 
    ''' </summary>
    Private Sub Landalia2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' VerifyFiles must run before SavePath, so it sees the previous run's config path.
        ' CheckOptions must run before OptionInfo is read, so defaults exist by then.
        VerifyFiles()
        SavePath()
        OpenFileDialog1.Filter = "Video File|*.mp4;*avi;*.mpg;*.mpeg;*.wmv;*.ts;*.mov;*.flv;*.vob;*.swf;"
        PanelInfoVideo.Visible = False
        PreviewPicture.Visible = False
        Me.Text = CustomLandalia.GetMainFormTitle
        SaveUser()
        CheckOptions()
        Dim sett As New Library.Software.Settings
        OptionInfo = sett.GetOptions
        Me.ShowInTaskbar = True
    End Sub
    Private Sub LoadServers()
        'load gdi
        Dim gen As New Library.General
        Me.ListViewDestinations.Items.Clear()
        listcustomdestination.Items.Clear()
        Me.ListViewDestinations.SmallImageList = gen.GetImageList
        Me.listcustomdestination.SmallImageList = gen.GetImageList
        Dim li As New ListViewItem
        ' The two fixed entries use the custom code and the next value as both their image key and
        ' their stored code.
        li.ImageIndex = GetImage(InfoList.ServerInfo.eServerType.sCustomCode)
        li.SubItems.Add("Email Video")
        li.SubItems.Add(CInt(InfoList.ServerInfo.eServerType.sCustomCode))

        Dim se As New ListViewItem
        se.ImageIndex = GetImage(InfoList.ServerInfo.eServerType.sCustomCode + 1)
        se.SubItems.Add("Get Embed Code")
        se.SubItems.Add(CInt(InfoList.ServerInfo.eServerType.sCustomCode + 1))

        Me.listcustomdestination.Items.Add(li)
        Me.listcustomdestination.Items.Add(se)

        Dim sett As New Library.Software.Settings
        ' Saved servers with a type above 2000 go to the custom list, and the rest go to the main
        ' destinations list. For these items the third column holds the server GUID, while the
        ' fixed entries hold a type code there.
        For Each s As InfoList.ServerInfo In sett.GetServers
            Dim serverItem As New ListViewItem
            serverItem.ImageIndex = GetImage(s.ServerType)
            serverItem.SubItems.Add(s.ServerName)
            serverItem.SubItems.Add(s.ServerGuid.ToString)
            If s.ServerType > 2000 Then
                Me.listcustomdestination.Items.Add(serverItem)
            Else
                Me.ListViewDestinations.Items.Add(serverItem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Maps a server type to an index in the image list from General.GetImageList. For example,
    ''' Dailymotion maps to 8, and any unlisted type maps to 7.
    ''' </summary>
    Private Function GetImage(ByVal ServerType As Integer) As Integer
        Select Case ServerType
            Case InfoList.ServerInfo.eServerType.sYoutube
                Return 0
            Case InfoList.ServerInfo.eServerType.sFacebook
                Return 1
            Case InfoList.ServerInfo.eServerType.sVimeo
                Return 2
            Case InfoList.ServerInfo.eServerType.sViddler
                Return 3
            Case InfoList.ServerInfo.eServerType.sDailymotion
                Return 8
            Case InfoList.ServerInfo.eServerType.sTwitter
                Return 4
            Case InfoList.ServerInfo.eServerType.sBlipTV
                Return 5
            Case InfoList.ServerInfo.eServerType.sDotnetnuke
                Return 6
            Case InfoList.ServerInfo.eServerType.sCustomCode
                Return 9
            Case InfoList.ServerInfo.eServerType.sCustomCode + 1
                Return 10
            Case Else
                Return 7
        End Select

    End Function
#End Region

    Private Sub Landalia2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The video panel leaves 320 pixels of the form's width for the right-hand side. The
        ' layout table follows the panel's height minus 60.
        Me.TableLayoutPanel2.Height = PanelVideo.Height - 60
        Me.PanelVideo.Width = Me.Width - 320
        GetImagePreview()
        Paneltop.Refresh()
        Me.Panel2.Refresh()
        Me.PreviewPicture.Refresh()

        Me.MenuStrip1.Refresh()
        Me.notconnected.Refresh()

    End Sub

    Private Sub GetImagePreview()
        ' When no preview exists, the loader image is only stored in the record. The picture boxes
        ' display it on the next call.
        If VideoInfo.PreviewImage Is Nothing Then
            Me.PreviewPicture.SizeMode = PictureBoxSizeMode.CenterImage
            Me.previewprocessing.SizeMode = PictureBoxSizeMode.CenterImage
            VideoInfo.PreviewImage = My.Resources.loader
        Else
            ' Images wider than the box are stretched, and narrower ones are centred. Both preview
            ' boxes always get the same image and mode.
            If VideoInfo.PreviewImage.Width > Me.PreviewPicture.Width Then
                Me.PreviewPicture.SizeMode = PictureBoxSizeMode.StretchImage
                Me.PreviewPicture.Image = VideoInfo.PreviewImage
                Me.previewprocessing.SizeMode = PictureBoxSizeMode.StretchImage
                Me.previewprocessing.Image = VideoInfo.PreviewImage
            Else
                Me.PreviewPicture.SizeMode = PictureBoxSizeMode.CenterImage
                Me.PreviewPicture.Image = VideoInfo.PreviewImage
                Me.previewprocessing.SizeMode = PictureBoxSizeMode.CenterImage
                Me.previewprocessing.Image = VideoInfo.PreviewImage

            End If
            ' A preview with the loader's exact dimensions is treated as the placeholder, which
            ' triggers another thumbnail attempt.
            If VideoInfo.PreviewImage.Width = My.Resources.loader.Width And VideoInfo.PreviewImage.Height = My.Resources.loader.Height Then
                If VideoInfo.InputVideoPath <> Nothing Then
                    If Not IsFFMpegRunning() Then

                        PreparImage()

                    End If
                End If

            End If

        End If
    End Sub
    Private Sub btncrop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncrop.Click

        Dim duration As Integer = 0
        Dim start As Integer = 0
        Dim finish As Integer = 0
        ' Duration holds the trimmed length once the clip is cut, so the bar's total is read from the file.
        duration = GetDuration(New AddVideo(VideoInfo.InputVideoPath & VideoInfo.InputVideoName).duration)
        start = VideoInfo.VideoStart
        finish = VideoInfo.VideoEnd

        Dim p As New Preview(VideoInfo.InputVideoPath & VideoInfo.InputVideoName, duration, start, finish)
        ' The dialog is centred horizontally on the form and placed 20 pixels below its top.
        p.Location = New Point((CInt(Me.Location.X + ((Me.Width / 2) - (p.Width / 2)))), Me.Location.Y + 20)
        If p.ShowDialog() = Windows.Forms.DialogResult.OK Then
            VideoInfo.VideoStart = p.start
            VideoInfo.VideoEnd = p.[end]
            ' The stored duration becomes the trimmed length. For example, start 10 and end 70
            ' give 60.
            VideoInfo.Duration = p.[end] - p.start
        End If
        p.Dispose()

    End Sub

    ''' <summary>
    ''' Get the preview picture.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PreparImage()
        ' Runs on the background thread started by AddVideo and also on the UI thread from
        ' GetImagePreview. After a trim it receives the trimmed Duration, not the full length.
        GetThumbNail(VideoInfo.Duration, VideoInfo.InputVideoPath & VideoInfo.InputVideoName)
    End Sub

End Class
