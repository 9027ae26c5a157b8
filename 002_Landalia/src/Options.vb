' Lets the user edit the application's stored options and manage upload server accounts, showing
' one of three panels at a time (general, accounts, audio/video). Load copies the stored
' OptionsInfo into the shared OptionInfo field and the controls, then locks controls that need a
' signed-in user or the pro version. Shown runs after Load, picks the starting panel (possibly
' opening the add-account dialog at once), and then fills the device and codec combos from
' AxScreen2Video1 using OptionInfo. Save builds a fresh OptionsInfo from the controls, using
' OptionInfo or fixed values where a control is empty or locked. Account rows carry the server
' guid in sub-item 2, which the edit and delete handlers read back.
Imports Landalia.Library
Imports Landalia.Library.General
Imports System.IO
Imports System.Media
Imports Landalia.Library.InfoList
Public Class Options

    ''' <summary>
    ''' When True, Shown opens on the accounts panel and goes straight into the add-account dialog.
    ''' </summary>
    Dim isnewaccount As Boolean = False
    Public Sub New(ByVal newaccount As Boolean)
        MyBase.New()
        InitializeComponent()
        isnewaccount = newaccount
    End Sub

    ''' <summary>
    ''' Same as New(False): the form opens on the general panel.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        isnewaccount = False
    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        ' The dialog starts at the folder already typed, and the text box changes only when the
        ' user presses OK.
        With FolderBrowserDialog1
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = txtfolder.Text
            .Description = "Select the source directory"
            If .ShowDialog() = DialogResult.OK Then
                txtfolder.Text = .SelectedPath
                Dim dinfo As New DriveInfo(txtfolder.Text)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each combo holds ListItem objects whose Value strings ("0" to "3" for position, "0" to "2"
    ''' for watermark) are what the select helpers match and the Get helpers return. Load calls this
    ''' first, since those helpers search these items.
    ''' </summary>
    Private Sub LoadDisplayType()
        txtdisplaytype.Items.Add(New Web.UI.WebControls.ListItem("Top, Left", 0))
        txtdisplaytype.Items.Add(New Web.UI.WebControls.ListItem("Top, Right", 1))
        txtdisplaytype.Items.Add(New Web.UI.WebControls.ListItem("Bottom, Left", 2))
        txtdisplaytype.Items.Add(New Web.UI.WebControls.ListItem("Bottom, Right", 3))
        txtdisplaytype.SelectedIndex = 0

        watermarktype.Items.Add(New Web.UI.WebControls.ListItem("No Watermark", 0))
        watermarktype.Items.Add(New Web.UI.WebControls.ListItem("Landalia", 1))
        watermarktype.Items.Add(New Web.UI.WebControls.ListItem("Custom Watermark", 2))
        watermarktype.SelectedIndex = 1

    End Sub

    ''' <summary>
    ''' Forces the watermark type to value 1 ("Landalia") and unchecks multipass before locking the
    ''' premium controls, so the form shows what Save writes for non-pro users.
    ''' </summary>
    Private Sub DisablePremium()
        txt1080p.Enabled = False
        watermarktype.Enabled = False
        SelectWatermarkType(1)
        txtwatermark.Enabled = False
        Button1.Enabled = False
        txtdisplaytype.Enabled = False
        txtmultipass.Checked = False
        txtmultipass.Enabled = False

        lblyourwatermark.Enabled = False

    End Sub

    ''' <summary>
    ''' A click on the form background switches to the audio/video panel.
    ''' </summary>
    Private Sub Options_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        showvideoaudiooptions()
    End Sub

    Private Sub Options_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub

    ''' <summary>
    ''' Stays False until Load has copied the stored options into the controls; Save writes nothing
    ''' while it is False.
    ''' </summary>
    Dim FinishLoading As Boolean = False
    Private Sub Options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDisplayType()
        Dim _settings As New Software.Settings

        ' OptionInfo is read again later by LoadVideoAndAudioOptions in Shown and by Save as the
        ' fallback for empty device and codec lists.
        OptionInfo = _settings.GetOptions
        txtautoarchive.Checked = OptionInfo.EnableVideoArchives
        txtfolder.Text = OptionInfo.WorkingDirectory
        txtemailnotification.Checked = OptionInfo.EmailNotification
        txtkeepcopy.Checked = OptionInfo.KeepCopy
        txt1080p.Checked = OptionInfo.Enable1080P
        txtwatermark.Text = OptionInfo.WatermarkPath
        cbpopup.Checked = OptionInfo.EnablePopupNotification
        youtubeexpress.Checked = OptionInfo.YoutubeExpress
        txtmultipass.Checked = OptionInfo.EnableMultiPass

        SelectWatermarkDisplay(OptionInfo.WatermarkDisplay)
        SelectWatermarkType(OptionInfo.WatermarkType)

        ' A UserID of -1 locks the email and archive options; Save also writes both as False in
        ' that case.
        If (SharedValue.UserID = -1) Then
            txtemailnotification.Enabled = False
            txtautoarchive.Enabled = False
        End If

        ' This runs after SelectWatermarkType, so for non-pro users the stored watermark type is
        ' overridden by DisablePremium's value 1.
        If (SharedValue.ProVersion() = False) Then
            DisablePremium()
        End If

        FinishLoading = True
    End Sub

    ''' <summary>
    ''' The selected ListItem's Value is a string that is converted to Integer on return, for
    ''' example "3" for "Bottom, Right" gives 3.
    ''' </summary>
    Private Function GetWatermarkDisplay() As Integer
        Dim selectedItem As Web.UI.WebControls.ListItem = txtdisplaytype.SelectedItem
        Return selectedItem.Value
    End Function

    Private Function GetWatermarkType() As Integer
        Dim selectedItem As Web.UI.WebControls.ListItem = watermarktype.SelectedItem
        Return selectedItem.Value
    End Function

    ''' <summary>
    ''' Only the chosen file's path is kept in the text box; Save stores that text as WatermarkPath
    ''' for pro users.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If (OpenFileDialog1.ShowDialog = DialogResult.OK) Then
            txtwatermark.Text = OpenFileDialog1.FileName
        End If

    End Sub

    ''' <summary>
    ''' The item whose Value equals the given value is selected. An unknown value falls back to
    ''' index 0, for example 5 gives "No Watermark".
    ''' </summary>
    Private Sub SelectWatermarkType(ByVal value As Integer)
        Dim index As Integer = 0
        Dim count As Integer = 0
        For Each item As Web.UI.WebControls.ListItem In watermarktype.Items
            If value = CInt(item.Value) Then
                index = count
            End If
            count += 1
        Next
        watermarktype.SelectedIndex = index
    End Sub
    ''' <summary>
    ''' Same scan as SelectWatermarkType over the position combo: for example 2 selects index 2,
    ''' "Bottom, Left", and an unknown value such as 9 selects index 0, "Top, Left".
    ''' </summary>
    Private Sub SelectWatermarkDisplay(ByVal value As Integer)
        Dim index As Integer = 0
        Dim count As Integer = 0
        For Each item As Web.UI.WebControls.ListItem In txtdisplaytype.Items
            If value = CInt(item.Value) Then
                index = count
            End If
            count += 1
        Next
        txtdisplaytype.SelectedIndex = index
    End Sub

    ''' <summary>
    ''' Builds a new OptionsInfo from the current controls and hands it to Settings.SaveOptions;
    ''' fields not set here are not copied from OptionInfo.
    ''' </summary>
    Private Sub Save()

        If FinishLoading = True Then

            Dim setting As New Software.Settings
            Dim newoptions As New OptionsInfo

            ' The working directory is always saved with a trailing backslash: "C:\Videos" becomes
            ' "C:\Videos\", and an empty box becomes "\".
            If txtfolder.Text.EndsWith("\") Then
                newoptions.WorkingDirectory = txtfolder.Text
            Else
                newoptions.WorkingDirectory = txtfolder.Text & "\"
            End If

            ' Non-pro users get fixed values regardless of the controls: display 2 matches
            ' "Bottom, Left" and type 1 matches "Landalia".
            If SharedValue.ProVersion() Then
                newoptions.Enable1080P = txt1080p.Checked
                newoptions.WatermarkPath = txtwatermark.Text
                newoptions.WatermarkDisplay = GetWatermarkDisplay()
                newoptions.EnableMultiPass = txtmultipass.Checked
                newoptions.WatermarkType = GetWatermarkType()
            Else
                newoptions.Enable1080P = False
                newoptions.EnableMultiPass = False
                newoptions.WatermarkDisplay = 2
                newoptions.WatermarkType = 1
            End If
            newoptions.YoutubeExpress = youtubeexpress.Checked

            newoptions.KeepCopy = txtkeepcopy.Checked
            ' Update checking is saved as False every time, whatever was stored before.
            newoptions.EnableCheckUpdate = False
            newoptions.EnablePopupNotification = cbpopup.Checked

            newoptions.InputAudioVolume = volume.Value
            ' An empty codec combo means loading found no codecs or stopped early, so the stored
            ' codec name is kept instead of an empty one.
            newoptions.AudioCompression = If(cbaudiocompression.Items.Count = 0, OptionInfo.AudioCompression, CStr(cbaudiocompression.SelectedItem))
            newoptions.VideoCompression = If(cbvideocompression.Items.Count = 0, OptionInfo.VideoCompression, CStr(cbvideocompression.SelectedItem))

            ' With no devices listed, the stored device is copied only when it is non-empty,
            ' because comparing a string with Nothing in VB also treats "" as Nothing.
            If videodevice.Items.Count = 0 Then
                If OptionInfo.InputVideoDevice <> Nothing Then
                    newoptions.InputVideoDevice = OptionInfo.InputVideoDevice
                End If
            Else
                newoptions.InputVideoDevice = CStr(videodevice.SelectedItem)
            End If

            If cbaudioinput.Items.Count = 0 Then
                If OptionInfo.InputAudioDevide <> Nothing Then
                    newoptions.InputAudioDevide = OptionInfo.InputAudioDevide
                End If
            Else
                newoptions.InputAudioDevide = CStr(cbaudioinput.SelectedItem)
            End If

            If (SharedValue.UserID = -1) Then
                newoptions.EmailNotification = False
                newoptions.EnableVideoArchives = False
            Else
                newoptions.EmailNotification = txtemailnotification.Checked
                newoptions.EnableVideoArchives = txtautoarchive.Checked
            End If

            setting.SaveOptions(newoptions)

        End If
    End Sub

    ''' <summary>
    ''' CreateDirectory makes the folder and any missing parents and does nothing if it already
    ''' exists; it uses the typed text, not the backslash-terminated saved value.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Save()
        If (txtfolder.Text <> Nothing) Then
            Directory.CreateDirectory(txtfolder.Text)
        End If

        ' The window is closed before it is disposed, so a modal owner is enabled again.
        Me.Close()
        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' Each panel paint handler passes the form's ClientRectangle rather than the panel's own
    ''' bounds to PaintMe.
    ''' </summary>
    Private Sub PanelTop_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTop.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub PanelBottom_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelBottom.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)

    End Sub


    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)

    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)

    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)

    End Sub

    Private Sub Panel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ViewAccounts()
    End Sub

    ''' <summary>
    ''' The three view methods each show exactly one of PanelPro, PanelServers and VideoAudioOptions
    ''' and set the form title to match.
    ''' </summary>
    Private Sub ViewGeneral()
        PanelPro.Visible = True
        PanelServers.Visible = False
        VideoAudioOptions.Visible = False
        Me.Text = "General"
    End Sub

    ''' <summary>
    ''' The server list is rebuilt from storage every time the accounts panel is shown.
    ''' </summary>
    Private Sub ViewAccounts()
        PanelPro.Visible = False
        PanelServers.Visible = True
        VideoAudioOptions.Visible = False
        Me.Text = "Accounts"
        LoadServers()
    End Sub

    Private Sub showvideoaudiooptions()
        PanelPro.Visible = False
        PanelServers.Visible = False
        VideoAudioOptions.Visible = True
        Me.Text = "Audio\Video Options"
    End Sub

    ''' <summary>
    ''' Each row's own text stays empty; sub-item 1 holds the server name and sub-item 2 the guid
    ''' string, which delete and edit use to identify the server.
    ''' </summary>
    Private Sub LoadServers()
        listboxserverlist.Items.Clear()
        Dim _general As New Library.General
        listboxserverlist.SmallImageList = _general.GetImageList
        Dim _setting As New Library.Software.Settings
        For Each _ServerInfo As Library.InfoList.ServerInfo In _setting.GetAllServers
            Dim serveritem As New ListViewItem

            serveritem.ImageIndex = GetImage(_ServerInfo.ServerType)
            serveritem.SubItems.Add(_ServerInfo.ServerName)
            serveritem.SubItems.Add(_ServerInfo.ServerGuid.ToString)
            listboxserverlist.Items.Add(serveritem)
        Next
    End Sub
    ''' <summary>
    ''' Maps a server type to an index in the image list from General.GetImageList; the indexes do
    ''' not follow the enum order, for example sTwitter gives 4, sDailymotion gives 8 and any other
    ''' type gives 7.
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
            Case Else
                Return 7
        End Select

    End Function

    ''' <summary>
    ''' Repaints the listed panels on every move of the form.
    ''' </summary>
    Private Sub Options_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Panel3.Refresh()
        Panel4.Refresh()
        Panel5.Refresh()
        PanelBottom.Refresh()
        PanelTop.Refresh()
    End Sub

    Private Sub LandaliaButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaButton1.Click
        ViewGeneral()
    End Sub

    Private Sub LandaliaButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaButton2.Click
        ViewAccounts()
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    ''' <summary>
    ''' The new server's guid is created here before the dialog opens. Button2 is disabled while the
    ''' modal dialog is up and re-enabled after it closes, and the list is reloaded only when the
    ''' dialog returns OK.
    ''' </summary>
    Private Sub LandaliaAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaAdd.Click
        Dim addedit As New AddEditAccounts
        addedit.AddNew = True
        addedit.serverguid = System.Guid.NewGuid.ToString
        addedit.Location = New Point(Me.Location.X + 5, Me.Location.Y + 98)
        Me.Button2.Enabled = False
        If (addedit.ShowDialog() = DialogResult.OK) Then
            LoadServers()
        End If
        addedit.Dispose()
        Me.Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' With owner drawing, the item draws its own background and text; sub-items are handled in
    ''' DrawSubItem below.
    ''' </summary>
    Private Sub listboxserverlist_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles listboxserverlist.DrawItem
        e.DrawBackground()
        e.DrawText()
    End Sub

    ''' <summary>
    ''' Column 1 gets only its background painted, with no text; every other column is drawn by the
    ''' ListView itself.
    ''' </summary>
    Private Sub listboxserverlist_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles listboxserverlist.DrawSubItem
        If e.ColumnIndex = 1 Then
            e.DrawBackground()
        Else
            e.DrawDefault = True
        End If
    End Sub


    ''' <summary>
    ''' Edit and delete read SelectedItems(0), so they are enabled only while a row is selected.
    ''' </summary>
    Private Sub listboxserverlist_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listboxserverlist.SelectedIndexChanged
        If listboxserverlist.SelectedItems.Count > 0 Then
            LandaliaEdit.Enabled = True
            LandaliaDelete.Enabled = True
        Else
            LandaliaEdit.Enabled = False
            LandaliaDelete.Enabled = False
        End If
    End Sub

    Private Sub DeleteServer(ByVal serverguid As String)
        Dim _Setting As New Software.Settings
        _Setting.DeleteServer(serverguid)
    End Sub

    Private Sub LandaliaDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaDelete.Click
        ' The prompt shows the server name from sub-item 1; on Yes the stored server is deleted by
        ' the guid in sub-item 2 and the row is removed directly, without reloading the list.
        If MessageBox.Show("Are you sure you want to delete " & listboxserverlist.SelectedItems.Item(0).SubItems(1).Text & "?", "Landalia", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            DeleteServer(listboxserverlist.SelectedItems.Item(0).SubItems(2).Text)
            listboxserverlist.SelectedItems.Item(0).Remove()

        End If
    End Sub

    ''' <summary>
    ''' Opens the same dialog in edit mode, passing the selected row's guid so it can load that
    ''' server.
    ''' </summary>
    Private Sub LandaliaEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaEdit.Click
        Dim addedit As New AddEditAccounts
        addedit.AddNew = False
        addedit.serverguid = listboxserverlist.SelectedItems.Item(0).SubItems(2).Text
        addedit.Location = New Point(Me.Location.X + 3, Me.Location.Y + 90)
        Me.Button2.Enabled = False
        If (addedit.ShowDialog() = DialogResult.OK) Then
            LoadServers()
        End If
        addedit.Dispose()
        Me.Button2.Enabled = True
    End Sub

    ''' <summary>
    ''' For a new account, the add handler is called directly; it turns Button2 back on after its
    ''' dialog closes, so the Enabled = False here lasts only while that dialog is open.
    ''' </summary>
    Private Sub Options_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If isnewaccount Then
            PanelPro.Visible = False
            PanelServers.Visible = True
            Button2.Enabled = False
            LandaliaAdd_Click(New Object, New System.EventArgs)
        Else
            PanelPro.Visible = True
            PanelServers.Visible = False
        End If
        ' This runs in Shown rather than Load because it needs OptionInfo, which Load fills. For a
        ' new account it waits until the modal add dialog above is closed.
        LoadVideoAndAudioOptions()


    End Sub

    ''' <summary>
    ''' Any exception ends loading silently, which can leave later combos empty or unselected. Save
    ''' copes with empty device and codec lists by keeping the stored values.
    ''' </summary>
    Private Sub LoadVideoAndAudioOptions()
        Try
            Dim counter As Integer = 0
            Dim selectdefault As Boolean = False
            ' The stored volume is applied first; a value the control rejects throws and ends the
            ' whole load.
            volume.Value = OptionInfo.InputAudioVolume

            ' counter tracks the combo index of each added name, so a device whose name equals the
            ' stored one is selected. When nothing matches, the first device is selected, or the
            ' combo is disabled if there are none.
            For Each audiodevice As SCREEN2VIDEOLib.AudioDevice In AxScreen2Video1.AudioDevices

                cbaudioinput.Items.Add(audiodevice.Name)
                If (audiodevice.Name = OptionInfo.InputAudioDevide) Then
                    cbaudioinput.SelectedIndex = counter
                    selectdefault = True
                End If
                counter += 1
            Next
            If selectdefault = False Then
                If (cbaudioinput.Items.Count = 0) Then
                    cbaudioinput.Enabled = False
                Else
                    cbaudioinput.Enabled = True
                    cbaudioinput.SelectedIndex = 0
                End If
            End If

            ' MSPCMCompressioncounter records the combo index of the "PCM" entry as the fallback
            ' selection; if no "PCM" entry exists it stays 0 and the first codec is chosen.
            Dim audiocompressioncounter As Integer = 0
            Dim MSPCMCompressioncounter As Integer = 0
            selectdefault = False
            cbaudiocompression.Items.Clear()
            ' The loop runs from 0 to Count inclusive. Names that come back Nothing or empty are
            ' skipped, and the counter advances only for the names added, so it stays the combo index.
            For audiocompression As Integer = 0 To AxScreen2Video1.AudioCompressors.Count
                Dim audiocompressorname As String = AxScreen2Video1.AudioCompressors.FindAudioCompressorName(audiocompression)
                If Not (audiocompressorname = Nothing) Then
                    cbaudiocompression.Items.Add(audiocompressorname)

                    If (audiocompressorname = OptionInfo.AudioCompression) Then
                        cbaudiocompression.SelectedIndex = audiocompressioncounter
                        selectdefault = True
                    End If

                    If (audiocompressorname = "PCM") Then
                        MSPCMCompressioncounter = audiocompressioncounter
                    End If
                    audiocompressioncounter += 1
                End If
            Next

            If selectdefault = False Then
                If cbaudiocompression.Items.Count > 0 Then
                    cbaudiocompression.SelectedIndex = MSPCMCompressioncounter
                End If
            End If

            ' The same counters are reset and reused for the video list, where the fallback entry
            ' is "Microsoft Video 1" and audiocompressioncounter holds the video combo index.
            MSPCMCompressioncounter = 0
            selectdefault = False
            audiocompressioncounter = 0
            For videocompression As Integer = 0 To AxScreen2Video1.VideoCompressors.Count
                Dim videocompressorname As String = AxScreen2Video1.VideoCompressors.FindVideoCompressorName(videocompression)
                If Not (videocompressorname = Nothing) Then
                    cbvideocompression.Items.Add(videocompressorname)

                    If (videocompressorname = OptionInfo.VideoCompression) Then
                        selectdefault = True
                        cbvideocompression.SelectedIndex = audiocompressioncounter
                    End If

                    If (videocompressorname = "Microsoft Video 1") Then
                        MSPCMCompressioncounter = audiocompressioncounter
                    End If
                    audiocompressioncounter += 1
                End If
            Next

            If selectdefault = False Then
                If cbvideocompression.Items.Count > 0 Then
                    cbvideocompression.SelectedIndex = MSPCMCompressioncounter
                End If
            End If

            selectdefault = False
            Dim videocounter As Integer = 0
            ' Video devices are listed by their ToString text, and that text is compared with the
            ' stored device name. With no match, index 0 is selected; with no devices, the combo
            ' is disabled.
            For Each obj In GetVideoDeviceCollection()
                videodevice.Items.Add(obj.ToString)
                If (OptionInfo.InputVideoDevice = obj.ToString) Then
                    videodevice.SelectedIndex = videocounter
                    selectdefault = True
                End If
                videocounter += 1
            Next
            If (videodevice.Items.Count = 0) Then
                videodevice.Enabled = False
            Else
                If Not (selectdefault) Then
                    videodevice.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Holds the options read from storage in Load; Shown uses it to preselect devices and codecs,
    ''' and Save falls back on it.
    ''' </summary>
    Dim OptionInfo As OptionsInfo
    ''' <summary>
    ''' Shows the audio/video panel, the same view a click on the form background opens.
    ''' </summary>
    Private Sub LandaliaButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaButton3.Click
        showvideoaudiooptions()
    End Sub

    ''' <summary>
    ''' Like the other panel handlers, paints with the whole form's ClientRectangle.
    ''' </summary>
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub Panel6_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel6.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

End Class
