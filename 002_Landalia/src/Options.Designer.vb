<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options))
        Me.txtemailnotification = New System.Windows.Forms.CheckBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnbrowse = New System.Windows.Forms.Button()
        Me.DirectorySearcher1 = New System.DirectoryServices.DirectorySearcher()
        Me.txtfolder = New System.Windows.Forms.TextBox()
        Me.txtkeepcopy = New System.Windows.Forms.CheckBox()
        Me.cbpopup = New System.Windows.Forms.CheckBox()
        Me.txtmultipass = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblyourwatermark = New System.Windows.Forms.Label()
        Me.txtdisplaytype = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtwatermark = New System.Windows.Forms.TextBox()
        Me.txt1080p = New System.Windows.Forms.CheckBox()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.AxScreen2Video1 = New AxSCREEN2VIDEOLib.AxScreen2Video()
        Me.LandaliaButton3 = New Landalia.LandaliaButton()
        Me.LandaliaButton2 = New Landalia.LandaliaButton()
        Me.LandaliaButton1 = New Landalia.LandaliaButton()
        Me.PanelServers = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LandaliaEdit = New Landalia.LandaliaPictureBox()
        Me.LandaliaAdd = New Landalia.LandaliaPictureBox()
        Me.LandaliaDelete = New Landalia.LandaliaPictureBox()
        Me.LandaliaLabel4 = New Landalia.LandaliaLabel()
        Me.listboxserverlist = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType((New System.Windows.Forms.ColumnHeader()), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType((New System.Windows.Forms.ColumnHeader()), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType((New System.Windows.Forms.ColumnHeader()), System.Windows.Forms.ColumnHeader)
        Me.txtautoarchive = New System.Windows.Forms.CheckBox()
        Me.PanelPro = New System.Windows.Forms.Panel()
        Me.youtubeexpress = New System.Windows.Forms.CheckBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LandaliaLabel3 = New Landalia.LandaliaLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LandaliaLabel2 = New Landalia.LandaliaLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.watermarktype = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LandaliaLabel1 = New Landalia.LandaliaLabel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.VideoAudioOptions = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.videodevice = New System.Windows.Forms.ComboBox()
        Me.cbvideocompression = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.volume = New System.Windows.Forms.TrackBar()
        Me.cbaudioinput = New System.Windows.Forms.ComboBox()
        Me.cbaudiocompression = New System.Windows.Forms.ComboBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.LandaliaLabel6 = New Landalia.LandaliaLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LandaliaLabel5 = New Landalia.LandaliaLabel()
        Me.PanelTop.SuspendLayout()
        CType(Me.AxScreen2Video1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelServers.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelPro.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.VideoAudioOptions.SuspendLayout()
        CType(Me.volume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtemailnotification
        '
        Me.txtemailnotification.AutoSize = True
        Me.txtemailnotification.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtemailnotification.Location = New System.Drawing.Point(12, 380)
        Me.txtemailnotification.Name = "txtemailnotification"
        Me.txtemailnotification.Size = New System.Drawing.Size(146, 17)
        Me.txtemailnotification.TabIndex = 0
        Me.txtemailnotification.Text = "Enable email notification?"
        Me.txtemailnotification.UseVisualStyleBackColor = True
        '
        'btnbrowse
        '
        Me.btnbrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnbrowse.Location = New System.Drawing.Point(227, 107)
        Me.btnbrowse.Name = "btnbrowse"
        Me.btnbrowse.Size = New System.Drawing.Size(75, 20)
        Me.btnbrowse.TabIndex = 11
        Me.btnbrowse.Text = "Browse"
        Me.btnbrowse.UseVisualStyleBackColor = True
        '
        'DirectorySearcher1
        '
        Me.DirectorySearcher1.ClientTimeout = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerPageTimeLimit = System.TimeSpan.Parse("-00:00:01")
        Me.DirectorySearcher1.ServerTimeLimit = System.TimeSpan.Parse("-00:00:01")
        '
        'txtfolder
        '
        Me.txtfolder.Location = New System.Drawing.Point(14, 106)
        Me.txtfolder.Name = "txtfolder"
        Me.txtfolder.Size = New System.Drawing.Size(211, 21)
        Me.txtfolder.TabIndex = 12
        '
        'txtkeepcopy
        '
        Me.txtkeepcopy.AutoSize = True
        Me.txtkeepcopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtkeepcopy.Location = New System.Drawing.Point(12, 29)
        Me.txtkeepcopy.Name = "txtkeepcopy"
        Me.txtkeepcopy.Size = New System.Drawing.Size(245, 17)
        Me.txtkeepcopy.TabIndex = 18
        Me.txtkeepcopy.Text = "Keep a copy of the video in my output folder?"
        Me.txtkeepcopy.UseVisualStyleBackColor = True
        '
        'cbpopup
        '
        Me.cbpopup.AutoSize = True
        Me.cbpopup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbpopup.Location = New System.Drawing.Point(12, 49)
        Me.cbpopup.Name = "cbpopup"
        Me.cbpopup.Size = New System.Drawing.Size(145, 17)
        Me.cbpopup.TabIndex = 19
        Me.cbpopup.Text = "Enable Growl Notification"
        Me.cbpopup.UseVisualStyleBackColor = True
        '
        'txtmultipass
        '
        Me.txtmultipass.AutoSize = True
        Me.txtmultipass.Location = New System.Drawing.Point(12, 182)
        Me.txtmultipass.Name = "txtmultipass"
        Me.txtmultipass.Size = New System.Drawing.Size(233, 17)
        Me.txtmultipass.TabIndex = 2
        Me.txtmultipass.Text = "Enable Multi-Pass Encoding (recommended)"
        Me.txtmultipass.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'lblyourwatermark
        '
        Me.lblyourwatermark.AutoSize = True
        Me.lblyourwatermark.Location = New System.Drawing.Point(19, 53)
        Me.lblyourwatermark.Name = "lblyourwatermark"
        Me.lblyourwatermark.Size = New System.Drawing.Size(44, 13)
        Me.lblyourwatermark.TabIndex = 16
        Me.lblyourwatermark.Text = "Position"
        '
        'txtdisplaytype
        '
        Me.txtdisplaytype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtdisplaytype.FormattingEnabled = True
        Me.txtdisplaytype.Location = New System.Drawing.Point(77, 50)
        Me.txtdisplaytype.Name = "txtdisplaytype"
        Me.txtdisplaytype.Size = New System.Drawing.Size(220, 21)
        Me.txtdisplaytype.TabIndex = 15
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(220, 92)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Browse"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtwatermark
        '
        Me.txtwatermark.Location = New System.Drawing.Point(7, 94)
        Me.txtwatermark.Name = "txtwatermark"
        Me.txtwatermark.Size = New System.Drawing.Size(211, 21)
        Me.txtwatermark.TabIndex = 14
        '
        'txt1080p
        '
        Me.txt1080p.AutoSize = True
        Me.txt1080p.Location = New System.Drawing.Point(12, 160)
        Me.txt1080p.Name = "txt1080p"
        Me.txt1080p.Size = New System.Drawing.Size(120, 17)
        Me.txt1080p.TabIndex = 0
        Me.txt1080p.Text = "Enable 1080P video"
        Me.txt1080p.UseVisualStyleBackColor = True
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.AxScreen2Video1)
        Me.PanelTop.Controls.Add(Me.LandaliaButton3)
        Me.PanelTop.Controls.Add(Me.LandaliaButton2)
        Me.PanelTop.Controls.Add(Me.LandaliaButton1)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(328, 74)
        Me.PanelTop.TabIndex = 26
        '
        'AxScreen2Video1
        '
        Me.AxScreen2Video1.Enabled = True
        Me.AxScreen2Video1.Location = New System.Drawing.Point(315, 56)
        Me.AxScreen2Video1.Name = "AxScreen2Video1"
        Me.AxScreen2Video1.OcxState = CType(resources.GetObject("AxScreen2Video1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxScreen2Video1.Size = New System.Drawing.Size(1, 1)
        Me.AxScreen2Video1.TabIndex = 37
        '
        'LandaliaButton3
        '
        Me.LandaliaButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaButton3.Image = CType(resources.GetObject("LandaliaButton3.Image"), System.Drawing.Image)
        Me.LandaliaButton3.Location = New System.Drawing.Point(183, 6)
        Me.LandaliaButton3.MyText = "Audio/Video options"
        Me.LandaliaButton3.Name = "LandaliaButton3"
        Me.LandaliaButton3.Size = New System.Drawing.Size(118, 60)
        Me.LandaliaButton3.TabIndex = 36
        Me.LandaliaButton3.Zoom = False
        '
        'LandaliaButton2
        '
        Me.LandaliaButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaButton2.Image = My.Resources.Resources.Account_34
        Me.LandaliaButton2.Location = New System.Drawing.Point(105, 6)
        Me.LandaliaButton2.MyText = "Accounts"
        Me.LandaliaButton2.Name = "LandaliaButton2"
        Me.LandaliaButton2.Size = New System.Drawing.Size(67, 60)
        Me.LandaliaButton2.TabIndex = 36
        Me.LandaliaButton2.Zoom = False
        '
        'LandaliaButton1
        '
        Me.LandaliaButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaButton1.Image = CType(resources.GetObject("LandaliaButton1.Image"), System.Drawing.Image)
        Me.LandaliaButton1.Location = New System.Drawing.Point(28, 6)
        Me.LandaliaButton1.MyText = "General"
        Me.LandaliaButton1.Name = "LandaliaButton1"
        Me.LandaliaButton1.Size = New System.Drawing.Size(67, 60)
        Me.LandaliaButton1.TabIndex = 35
        Me.LandaliaButton1.Zoom = False
        '
        'PanelServers
        '
        Me.PanelServers.Controls.Add(Me.Panel1)
        Me.PanelServers.Controls.Add(Me.listboxserverlist)
        Me.PanelServers.Location = New System.Drawing.Point(0, 72)
        Me.PanelServers.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelServers.Name = "PanelServers"
        Me.PanelServers.Size = New System.Drawing.Size(328, 404)
        Me.PanelServers.TabIndex = 23
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LandaliaEdit)
        Me.Panel1.Controls.Add(Me.LandaliaAdd)
        Me.Panel1.Controls.Add(Me.LandaliaDelete)
        Me.Panel1.Controls.Add(Me.LandaliaLabel4)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(328, 35)
        Me.Panel1.TabIndex = 0
        '
        'LandaliaEdit
        '
        Me.LandaliaEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaEdit.Enabled = False
        Me.LandaliaEdit.Image = My.Resources.Resources.EDIT_50X25
        Me.LandaliaEdit.Location = New System.Drawing.Point(174, 5)
        Me.LandaliaEdit.Margin = New System.Windows.Forms.Padding(0)
        Me.LandaliaEdit.Name = "LandaliaEdit"
        Me.LandaliaEdit.Size = New System.Drawing.Size(51, 26)
        Me.LandaliaEdit.TabIndex = 2
        '
        'LandaliaAdd
        '
        Me.LandaliaAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaAdd.Image = My.Resources.Resources.Plus_25
        Me.LandaliaAdd.Location = New System.Drawing.Point(290, 5)
        Me.LandaliaAdd.Margin = New System.Windows.Forms.Padding(0)
        Me.LandaliaAdd.Name = "LandaliaAdd"
        Me.LandaliaAdd.Size = New System.Drawing.Size(29, 26)
        Me.LandaliaAdd.TabIndex = 2
        '
        'LandaliaDelete
        '
        Me.LandaliaDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaDelete.Enabled = False
        Me.LandaliaDelete.Image = My.Resources.Resources.Moins_25
        Me.LandaliaDelete.Location = New System.Drawing.Point(247, 5)
        Me.LandaliaDelete.Margin = New System.Windows.Forms.Padding(0)
        Me.LandaliaDelete.Name = "LandaliaDelete"
        Me.LandaliaDelete.Size = New System.Drawing.Size(29, 26)
        Me.LandaliaDelete.TabIndex = 1
        '
        'LandaliaLabel4
        '
        Me.LandaliaLabel4.LabelAlign = ""
        Me.LandaliaLabel4.LabelText = "Accounts"
        Me.LandaliaLabel4.Location = New System.Drawing.Point(8, 8)
        Me.LandaliaLabel4.Name = "LandaliaLabel4"
        Me.LandaliaLabel4.Normal = False
        Me.LandaliaLabel4.Size = New System.Drawing.Size(79, 20)
        Me.LandaliaLabel4.TabIndex = 0
        '
        'listboxserverlist
        '
        Me.listboxserverlist.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listboxserverlist.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.listboxserverlist.FullRowSelect = True
        Me.listboxserverlist.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.listboxserverlist.HideSelection = False
        Me.listboxserverlist.Location = New System.Drawing.Point(0, 40)
        Me.listboxserverlist.Margin = New System.Windows.Forms.Padding(5)
        Me.listboxserverlist.MultiSelect = False
        Me.listboxserverlist.Name = "listboxserverlist"
        Me.listboxserverlist.Size = New System.Drawing.Size(325, 359)
        Me.listboxserverlist.TabIndex = 1
        Me.listboxserverlist.UseCompatibleStateImageBehavior = False
        Me.listboxserverlist.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Accounts"
        Me.ColumnHeader1.Width = 35
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Width = 285
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "serverguid"
        Me.ColumnHeader3.Width = 0
        '
        'txtautoarchive
        '
        Me.txtautoarchive.AutoSize = True
        Me.txtautoarchive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtautoarchive.Location = New System.Drawing.Point(12, 358)
        Me.txtautoarchive.Name = "txtautoarchive"
        Me.txtautoarchive.Size = New System.Drawing.Size(126, 17)
        Me.txtautoarchive.TabIndex = 1
        Me.txtautoarchive.Text = "Enable Video Archive"
        Me.txtautoarchive.UseVisualStyleBackColor = True
        '
        'PanelPro
        '
        Me.PanelPro.Controls.Add(Me.youtubeexpress)
        Me.PanelPro.Controls.Add(Me.Panel5)
        Me.PanelPro.Controls.Add(Me.Panel4)
        Me.PanelPro.Controls.Add(Me.GroupBox1)
        Me.PanelPro.Controls.Add(Me.Label4)
        Me.PanelPro.Controls.Add(Me.btnbrowse)
        Me.PanelPro.Controls.Add(Me.txtautoarchive)
        Me.PanelPro.Controls.Add(Me.txtfolder)
        Me.PanelPro.Controls.Add(Me.cbpopup)
        Me.PanelPro.Controls.Add(Me.txtkeepcopy)
        Me.PanelPro.Controls.Add(Me.txtemailnotification)
        Me.PanelPro.Controls.Add(Me.txt1080p)
        Me.PanelPro.Controls.Add(Me.txtmultipass)
        Me.PanelPro.Controls.Add(Me.Panel3)
        Me.PanelPro.Location = New System.Drawing.Point(0, 72)
        Me.PanelPro.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPro.Name = "PanelPro"
        Me.PanelPro.Size = New System.Drawing.Size(328, 404)
        Me.PanelPro.TabIndex = 28
        '
        'youtubeexpress
        '
        Me.youtubeexpress.AutoSize = True
        Me.youtubeexpress.Cursor = System.Windows.Forms.Cursors.Hand
        Me.youtubeexpress.Location = New System.Drawing.Point(12, 70)
        Me.youtubeexpress.Name = "youtubeexpress"
        Me.youtubeexpress.Size = New System.Drawing.Size(142, 17)
        Me.youtubeexpress.TabIndex = 26
        Me.youtubeexpress.Text = "Enable Youtube Express"
        Me.youtubeexpress.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LandaliaLabel3)
        Me.Panel5.Location = New System.Drawing.Point(0, 131)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(330, 26)
        Me.Panel5.TabIndex = 22
        '
        'LandaliaLabel3
        '
        Me.LandaliaLabel3.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.LandaliaLabel3.LabelAlign = ""
        Me.LandaliaLabel3.LabelText = "Pro version options"
        Me.LandaliaLabel3.Location = New System.Drawing.Point(21, 4)
        Me.LandaliaLabel3.Name = "LandaliaLabel3"
        Me.LandaliaLabel3.Normal = False
        Me.LandaliaLabel3.Size = New System.Drawing.Size(127, 20)
        Me.LandaliaLabel3.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.LandaliaLabel2)
        Me.Panel4.Location = New System.Drawing.Point(0, 327)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(330, 26)
        Me.Panel4.TabIndex = 21
        '
        'LandaliaLabel2
        '
        Me.LandaliaLabel2.LabelAlign = ""
        Me.LandaliaLabel2.LabelText = "Landalia onlines options"
        Me.LandaliaLabel2.Location = New System.Drawing.Point(21, 5)
        Me.LandaliaLabel2.Name = "LandaliaLabel2"
        Me.LandaliaLabel2.Normal = False
        Me.LandaliaLabel2.Size = New System.Drawing.Size(138, 20)
        Me.LandaliaLabel2.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtwatermark)
        Me.GroupBox1.Controls.Add(Me.lblyourwatermark)
        Me.GroupBox1.Controls.Add(Me.txtdisplaytype)
        Me.GroupBox1.Controls.Add(Me.watermarktype)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 203)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 121)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Watermark settings"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Watermark"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(241, 13)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Click the ""Browse"" button to pick your watermark" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'watermarktype
        '
        Me.watermarktype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.watermarktype.FormattingEnabled = True
        Me.watermarktype.Location = New System.Drawing.Point(77, 20)
        Me.watermarktype.Name = "watermarktype"
        Me.watermarktype.Size = New System.Drawing.Size(220, 21)
        Me.watermarktype.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Converted videos output folder"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LandaliaLabel1)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(330, 26)
        Me.Panel3.TabIndex = 20
        '
        'LandaliaLabel1
        '
        Me.LandaliaLabel1.LabelAlign = ""
        Me.LandaliaLabel1.LabelText = "General"
        Me.LandaliaLabel1.Location = New System.Drawing.Point(21, 5)
        Me.LandaliaLabel1.Name = "LandaliaLabel1"
        Me.LandaliaLabel1.Normal = False
        Me.LandaliaLabel1.Size = New System.Drawing.Size(57, 20)
        Me.LandaliaLabel1.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.Location = New System.Drawing.Point(227, 3)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 29
        Me.Button2.Text = "Done"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.Button2)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 476)
        Me.PanelBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(328, 28)
        Me.PanelBottom.TabIndex = 30
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Image file"
        Me.OpenFileDialog1.Filter = "Image file |*.jpg;*.jpeg;*gif;*.png;"
        '
        'VideoAudioOptions
        '
        Me.VideoAudioOptions.Controls.Add(Me.Label7)
        Me.VideoAudioOptions.Controls.Add(Me.Label8)
        Me.VideoAudioOptions.Controls.Add(Me.videodevice)
        Me.VideoAudioOptions.Controls.Add(Me.cbvideocompression)
        Me.VideoAudioOptions.Controls.Add(Me.Label3)
        Me.VideoAudioOptions.Controls.Add(Me.Label2)
        Me.VideoAudioOptions.Controls.Add(Me.Label1)
        Me.VideoAudioOptions.Controls.Add(Me.volume)
        Me.VideoAudioOptions.Controls.Add(Me.cbaudioinput)
        Me.VideoAudioOptions.Controls.Add(Me.cbaudiocompression)
        Me.VideoAudioOptions.Controls.Add(Me.Panel6)
        Me.VideoAudioOptions.Controls.Add(Me.Panel2)
        Me.VideoAudioOptions.Location = New System.Drawing.Point(0, 72)
        Me.VideoAudioOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.VideoAudioOptions.Name = "VideoAudioOptions"
        Me.VideoAudioOptions.Size = New System.Drawing.Size(328, 404)
        Me.VideoAudioOptions.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(20, 343)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label7.Size = New System.Drawing.Size(99, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Select video device"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 279)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label8.Size = New System.Drawing.Size(127, 13)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Select video compression"
        '
        'videodevice
        '
        Me.videodevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.videodevice.FormattingEnabled = True
        Me.videodevice.Location = New System.Drawing.Point(20, 370)
        Me.videodevice.Name = "videodevice"
        Me.videodevice.Size = New System.Drawing.Size(284, 21)
        Me.videodevice.TabIndex = 29
        '
        'cbvideocompression
        '
        Me.cbvideocompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbvideocompression.FormattingEnabled = True
        Me.cbvideocompression.Location = New System.Drawing.Point(20, 305)
        Me.cbvideocompression.Name = "cbvideocompression"
        Me.cbvideocompression.Size = New System.Drawing.Size(284, 21)
        Me.cbvideocompression.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(21, 178)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Input Volume"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label2.Size = New System.Drawing.Size(126, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Select audio input device"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Select audio compression"
        '
        'volume
        '
        Me.volume.Location = New System.Drawing.Point(21, 194)
        Me.volume.Maximum = 100
        Me.volume.Name = "volume"
        Me.volume.Size = New System.Drawing.Size(284, 45)
        Me.volume.TabIndex = 25
        Me.volume.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.volume.Value = 90
        '
        'cbaudioinput
        '
        Me.cbaudioinput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbaudioinput.FormattingEnabled = True
        Me.cbaudioinput.Location = New System.Drawing.Point(21, 131)
        Me.cbaudioinput.Name = "cbaudioinput"
        Me.cbaudioinput.Size = New System.Drawing.Size(284, 21)
        Me.cbaudioinput.TabIndex = 24
        '
        'cbaudiocompression
        '
        Me.cbaudiocompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbaudiocompression.FormattingEnabled = True
        Me.cbaudiocompression.Location = New System.Drawing.Point(21, 66)
        Me.cbaudiocompression.Name = "cbaudiocompression"
        Me.cbaudiocompression.Size = New System.Drawing.Size(284, 21)
        Me.cbaudiocompression.TabIndex = 23
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.LandaliaLabel6)
        Me.Panel6.Location = New System.Drawing.Point(0, 241)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(330, 26)
        Me.Panel6.TabIndex = 22
        '
        'LandaliaLabel6
        '
        Me.LandaliaLabel6.LabelAlign = ""
        Me.LandaliaLabel6.LabelText = "Video Options"
        Me.LandaliaLabel6.Location = New System.Drawing.Point(21, 5)
        Me.LandaliaLabel6.Name = "LandaliaLabel6"
        Me.LandaliaLabel6.Normal = False
        Me.LandaliaLabel6.Size = New System.Drawing.Size(100, 20)
        Me.LandaliaLabel6.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LandaliaLabel5)
        Me.Panel2.Location = New System.Drawing.Point(0, 2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(330, 26)
        Me.Panel2.TabIndex = 21
        '
        'LandaliaLabel5
        '
        Me.LandaliaLabel5.LabelAlign = ""
        Me.LandaliaLabel5.LabelText = "Audio Options"
        Me.LandaliaLabel5.Location = New System.Drawing.Point(21, 5)
        Me.LandaliaLabel5.Name = "LandaliaLabel5"
        Me.LandaliaLabel5.Normal = False
        Me.LandaliaLabel5.Size = New System.Drawing.Size(100, 20)
        Me.LandaliaLabel5.TabIndex = 0
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(328, 504)
        Me.Controls.Add(Me.PanelPro)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelServers)
        Me.Controls.Add(Me.VideoAudioOptions)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "General"
        Me.PanelTop.ResumeLayout(False)
        CType(Me.AxScreen2Video1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelServers.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelPro.ResumeLayout(False)
        Me.PanelPro.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.VideoAudioOptions.ResumeLayout(False)
        Me.VideoAudioOptions.PerformLayout()
        CType(Me.volume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private LandaliaLabel1 As Landalia.LandaliaLabel
    Friend WithEvents txtemailnotification As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnbrowse As System.Windows.Forms.Button
    Friend WithEvents DirectorySearcher1 As System.DirectoryServices.DirectorySearcher
    Friend WithEvents txtfolder As System.Windows.Forms.TextBox
    Friend WithEvents txtkeepcopy As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txt1080p As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtwatermark As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtdisplaytype As System.Windows.Forms.ComboBox
    Friend WithEvents lblyourwatermark As System.Windows.Forms.Label
    Friend WithEvents txtmultipass As System.Windows.Forms.CheckBox
    Friend WithEvents cbpopup As System.Windows.Forms.CheckBox
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelPro As System.Windows.Forms.Panel
    Friend WithEvents txtautoarchive As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents PanelServers As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents watermarktype As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Private WithEvents LandaliaLabel3 As Landalia.LandaliaLabel
    Private WithEvents LandaliaLabel2 As Landalia.LandaliaLabel
    Friend WithEvents LandaliaButton2 As Landalia.LandaliaButton
    Friend WithEvents LandaliaButton1 As Landalia.LandaliaButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents listboxserverlist As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LandaliaDelete As Landalia.LandaliaPictureBox
    Friend WithEvents LandaliaLabel4 As Landalia.LandaliaLabel
    Friend WithEvents LandaliaEdit As Landalia.LandaliaPictureBox
    Friend WithEvents LandaliaAdd As Landalia.LandaliaPictureBox
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents youtubeexpress As System.Windows.Forms.CheckBox
    Friend WithEvents VideoAudioOptions As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Private WithEvents LandaliaLabel6 As Landalia.LandaliaLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents LandaliaLabel5 As Landalia.LandaliaLabel
    Friend WithEvents volume As System.Windows.Forms.TrackBar
    Friend WithEvents cbaudioinput As System.Windows.Forms.ComboBox
    Friend WithEvents cbaudiocompression As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents videodevice As System.Windows.Forms.ComboBox
    Friend WithEvents cbvideocompression As System.Windows.Forms.ComboBox
    Friend WithEvents LandaliaButton3 As Landalia.LandaliaButton
    Friend WithEvents AxScreen2Video1 As AxSCREEN2VIDEOLib.AxScreen2Video
End Class
