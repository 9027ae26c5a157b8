Partial Class Landalia2
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Landalia2))
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.FirstAddPanel = New System.Windows.Forms.Panel
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.webcambutton2 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ProgressPanel = New System.Windows.Forms.Panel
        Me.lblvideotitleprocessing = New System.Windows.Forms.Label
        Me.lblupdatelabel = New System.Windows.Forms.Label
        Me.cancel = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.previewprocessing = New System.Windows.Forms.PictureBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.WelcomPanel = New System.Windows.Forms.Panel
        Me.btnaddaccount = New System.Windows.Forms.Button
        Me.welcomdescription = New System.Windows.Forms.Label
        Me.welcomtitle = New System.Windows.Forms.Label
        Me.PanelVideo = New System.Windows.Forms.Panel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.PreviewPicture = New System.Windows.Forms.PictureBox
        Me.PanelInfoVideo = New System.Windows.Forms.Panel
        Me.lblselectedvideoname = New System.Windows.Forms.Label
        Me.btncrop = New System.Windows.Forms.Button
        Me.PanelTextView = New System.Windows.Forms.Panel
        Me.lblkeywords = New System.Windows.Forms.Label
        Me.txtkeywords8 = New System.Windows.Forms.TextBox
        Me.txtkeywords7 = New System.Windows.Forms.TextBox
        Me.txtkeywords6 = New System.Windows.Forms.TextBox
        Me.txtkeywords5 = New System.Windows.Forms.TextBox
        Me.txtkeywords4 = New System.Windows.Forms.TextBox
        Me.txtkeywords3 = New System.Windows.Forms.TextBox
        Me.txtkeywords2 = New System.Windows.Forms.TextBox
        Me.lbldescription = New System.Windows.Forms.Label
        Me.lbltitle = New System.Windows.Forms.Label
        Me.txtdescription = New System.Windows.Forms.TextBox
        Me.txtvideotitle = New System.Windows.Forms.TextBox
        Me.txtkeywords1 = New System.Windows.Forms.TextBox
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.listcustomdestination = New System.Windows.Forms.ListView
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.webcamtimer = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.FeedbackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ListViewDestinations = New System.Windows.Forms.ListView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Broadcast = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Paneltop = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.notconnected = New Landalia.LandaliaLabel
        Me.LandaliaRecordMyScreen = New Landalia.LandaliaButton
        Me.LandaliaPreferences = New Landalia.LandaliaButton
        Me.LandaliaStartMyWebcam = New Landalia.LandaliaButton
        Me.LandaliaAddVideoFile = New Landalia.LandaliaButton
        Me.progresslistview = New System.Windows.Forms.ListView
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.FirstAddPanel.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.webcambutton2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProgressPanel.SuspendLayout()
        CType(Me.previewprocessing, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WelcomPanel.SuspendLayout()
        Me.PanelVideo.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInfoVideo.SuspendLayout()
        Me.PanelTextView.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Paneltop.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.fleche1
        Me.PictureBox2.Location = New System.Drawing.Point(328, 10)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(9, 14)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 43
        Me.PictureBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel1.Controls.Add(Me.ProgressPanel)
        Me.Panel1.Controls.Add(Me.FirstAddPanel)
        Me.Panel1.Controls.Add(Me.WelcomPanel)
        Me.Panel1.Controls.Add(Me.PanelVideo)
        Me.Panel1.Controls.Add(Me.PanelTextView)
        Me.Panel1.Location = New System.Drawing.Point(0, 99)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(790, 315)
        Me.Panel1.TabIndex = 41
        '
        'FirstAddPanel
        '
        Me.FirstAddPanel.AllowDrop = True
        Me.FirstAddPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FirstAddPanel.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FirstAddPanel.Controls.Add(Me.PictureBox7)
        Me.FirstAddPanel.Controls.Add(Me.PictureBox8)
        Me.FirstAddPanel.Controls.Add(Me.Label7)
        Me.FirstAddPanel.Controls.Add(Me.PictureBox5)
        Me.FirstAddPanel.Controls.Add(Me.webcambutton2)
        Me.FirstAddPanel.Controls.Add(Me.Label6)
        Me.FirstAddPanel.Controls.Add(Me.PictureBox4)
        Me.FirstAddPanel.Controls.Add(Me.PictureBox3)
        Me.FirstAddPanel.Controls.Add(Me.Label3)
        Me.FirstAddPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.FirstAddPanel.Location = New System.Drawing.Point(0, 0)
        Me.FirstAddPanel.Name = "FirstAddPanel"
        Me.FirstAddPanel.Size = New System.Drawing.Size(790, 317)
        Me.FirstAddPanel.TabIndex = 47
        '
        'PictureBox7
        '
        Me.PictureBox7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox7.Image = My.Resources.Resources.fleche
        Me.PictureBox7.Location = New System.Drawing.Point(268, 171)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(10, 14)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 8
        Me.PictureBox7.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox8.Image = My.Resources.Resources.StartRecording_34
        Me.PictureBox8.Location = New System.Drawing.Point(223, 161)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(33, 34)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox8.TabIndex = 7
        Me.PictureBox8.TabStop = False
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.Control
        Me.Label7.Location = New System.Drawing.Point(284, 165)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(165, 24)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Record my screen"
        '
        'PictureBox5
        '
        Me.PictureBox5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox5.Image = My.Resources.Resources.fleche
        Me.PictureBox5.Location = New System.Drawing.Point(268, 118)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(10, 14)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 5
        Me.PictureBox5.TabStop = False
        '
        'webcambutton2
        '
        Me.webcambutton2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.webcambutton2.BackColor = System.Drawing.Color.Transparent
        Me.webcambutton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.webcambutton2.Image = My.Resources.Resources.Webcam_34
        Me.webcambutton2.Location = New System.Drawing.Point(223, 108)
        Me.webcambutton2.Name = "webcambutton2"
        Me.webcambutton2.Size = New System.Drawing.Size(34, 29)
        Me.webcambutton2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.webcambutton2.TabIndex = 4
        Me.webcambutton2.TabStop = False
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.Control
        Me.Label6.Location = New System.Drawing.Point(284, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(158, 24)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Start my web cam"
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox4.Image = My.Resources.Resources.fleche
        Me.PictureBox4.Location = New System.Drawing.Point(268, 74)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(10, 14)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 2
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Image = My.Resources.Resources.film_add
        Me.PictureBox3.Location = New System.Drawing.Point(223, 64)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 1
        Me.PictureBox3.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.Control
        Me.Label3.Location = New System.Drawing.Point(284, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(318, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Add video file ( or Drag'n Drop here )"
        '
        'ProgressPanel
        '
        Me.ProgressPanel.AllowDrop = True
        Me.ProgressPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressPanel.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.ProgressPanel.Controls.Add(Me.progresslistview)
        Me.ProgressPanel.Controls.Add(Me.lblvideotitleprocessing)
        Me.ProgressPanel.Controls.Add(Me.lblupdatelabel)
        Me.ProgressPanel.Controls.Add(Me.cancel)
        Me.ProgressPanel.Controls.Add(Me.Label8)
        Me.ProgressPanel.Controls.Add(Me.previewprocessing)
        Me.ProgressPanel.Controls.Add(Me.ProgressBar1)
        Me.ProgressPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProgressPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressPanel.Name = "ProgressPanel"
        Me.ProgressPanel.Size = New System.Drawing.Size(790, 317)
        Me.ProgressPanel.TabIndex = 49
        Me.ProgressPanel.Visible = False
        '
        'lblvideotitleprocessing
        '
        Me.lblvideotitleprocessing.AutoSize = True
        Me.lblvideotitleprocessing.ForeColor = System.Drawing.SystemColors.Control
        Me.lblvideotitleprocessing.Location = New System.Drawing.Point(427, 4)
        Me.lblvideotitleprocessing.Name = "lblvideotitleprocessing"
        Me.lblvideotitleprocessing.Size = New System.Drawing.Size(110, 13)
        Me.lblvideotitleprocessing.TabIndex = 32
        Me.lblvideotitleprocessing.Text = "lblvideotitleprocessing"
        '
        'lblupdatelabel
        '
        Me.lblupdatelabel.AutoSize = True
        Me.lblupdatelabel.ForeColor = System.Drawing.SystemColors.Control
        Me.lblupdatelabel.Location = New System.Drawing.Point(427, 264)
        Me.lblupdatelabel.Name = "lblupdatelabel"
        Me.lblupdatelabel.Size = New System.Drawing.Size(39, 13)
        Me.lblupdatelabel.TabIndex = 31
        Me.lblupdatelabel.Text = "Label4"
        '
        'cancel
        '
        Me.cancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cancel.Location = New System.Drawing.Point(664, 225)
        Me.cancel.Name = "cancel"
        Me.cancel.Size = New System.Drawing.Size(88, 32)
        Me.cancel.TabIndex = 30
        Me.cancel.Text = "Cancel"
        Me.cancel.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.Control
        Me.Label8.Location = New System.Drawing.Point(424, 220)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(149, 31)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Processing"
        '
        'previewprocessing
        '
        Me.previewprocessing.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.previewprocessing.BackColor = System.Drawing.Color.Transparent
        Me.previewprocessing.Image = My.Resources.Resources.logo
        Me.previewprocessing.Location = New System.Drawing.Point(430, 24)
        Me.previewprocessing.Name = "previewprocessing"
        Me.previewprocessing.Size = New System.Drawing.Size(329, 187)
        Me.previewprocessing.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.previewprocessing.TabIndex = 2
        Me.previewprocessing.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ProgressBar1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ProgressBar1.Location = New System.Drawing.Point(430, 283)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(329, 23)
        Me.ProgressBar1.TabIndex = 0
        Me.ProgressBar1.Visible = False
        '
        'WelcomPanel
        '
        Me.WelcomPanel.AllowDrop = True
        Me.WelcomPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WelcomPanel.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.WelcomPanel.Controls.Add(Me.btnaddaccount)
        Me.WelcomPanel.Controls.Add(Me.welcomdescription)
        Me.WelcomPanel.Controls.Add(Me.welcomtitle)
        Me.WelcomPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.WelcomPanel.Location = New System.Drawing.Point(0, 0)
        Me.WelcomPanel.Name = "WelcomPanel"
        Me.WelcomPanel.Size = New System.Drawing.Size(790, 317)
        Me.WelcomPanel.TabIndex = 48
        Me.WelcomPanel.Visible = False
        '
        'btnaddaccount
        '
        Me.btnaddaccount.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnaddaccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnaddaccount.Location = New System.Drawing.Point(525, 231)
        Me.btnaddaccount.Name = "btnaddaccount"
        Me.btnaddaccount.Size = New System.Drawing.Size(118, 26)
        Me.btnaddaccount.TabIndex = 52
        Me.btnaddaccount.Text = "Add Accounts"
        Me.btnaddaccount.UseVisualStyleBackColor = True
        '
        'welcomdescription
        '
        Me.welcomdescription.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.welcomdescription.BackColor = System.Drawing.Color.Transparent
        Me.welcomdescription.Font = New System.Drawing.Font("Arial Narrow", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.welcomdescription.ForeColor = System.Drawing.SystemColors.Control
        Me.welcomdescription.Location = New System.Drawing.Point(141, 115)
        Me.welcomdescription.Name = "welcomdescription"
        Me.welcomdescription.Size = New System.Drawing.Size(532, 82)
        Me.welcomdescription.TabIndex = 51
        Me.welcomdescription.Text = "Landalia is an application that helps you share your videos on different social sha" & _
            "ring video sites easily.  You should start by adding your YouTube, Faceboox, Vidd" & _
            "ler, Vimeo or Blip.tv account"
        '
        'welcomtitle
        '
        Me.welcomtitle.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.welcomtitle.AutoSize = True
        Me.welcomtitle.BackColor = System.Drawing.Color.Transparent
        Me.welcomtitle.Font = New System.Drawing.Font("Arial Narrow", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.welcomtitle.ForeColor = System.Drawing.Color.White
        Me.welcomtitle.Location = New System.Drawing.Point(298, 49)
        Me.welcomtitle.Name = "welcomtitle"
        Me.welcomtitle.Size = New System.Drawing.Size(166, 24)
        Me.welcomtitle.TabIndex = 50
        Me.welcomtitle.Text = "Welcome to [landalia]!"
        '
        'PanelVideo
        '
        Me.PanelVideo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelVideo.BackColor = System.Drawing.Color.Transparent
        Me.PanelVideo.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelVideo.Controls.Add(Me.PanelInfoVideo)
        Me.PanelVideo.Location = New System.Drawing.Point(318, 0)
        Me.PanelVideo.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelVideo.Name = "PanelVideo"
        Me.PanelVideo.Size = New System.Drawing.Size(472, 315)
        Me.PanelVideo.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 86.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 7.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PreviewPicture, 1, 0)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(1, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90.28214!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(470, 262)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'PreviewPicture
        '
        Me.PreviewPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewPicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PreviewPicture.Location = New System.Drawing.Point(35, 3)
        Me.PreviewPicture.Name = "PreviewPicture"
        Me.PreviewPicture.Size = New System.Drawing.Size(398, 256)
        Me.PreviewPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PreviewPicture.TabIndex = 0
        Me.PreviewPicture.TabStop = False
        '
        'PanelInfoVideo
        '
        Me.PanelInfoVideo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelInfoVideo.Controls.Add(Me.lblselectedvideoname)
        Me.PanelInfoVideo.Controls.Add(Me.btncrop)
        Me.PanelInfoVideo.Location = New System.Drawing.Point(36, 263)
        Me.PanelInfoVideo.Margin = New System.Windows.Forms.Padding(5)
        Me.PanelInfoVideo.Name = "PanelInfoVideo"
        Me.PanelInfoVideo.Size = New System.Drawing.Size(398, 50)
        Me.PanelInfoVideo.TabIndex = 1
        '
        'lblselectedvideoname
        '
        Me.lblselectedvideoname.AutoSize = True
        Me.lblselectedvideoname.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblselectedvideoname.ForeColor = System.Drawing.Color.White
        Me.lblselectedvideoname.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblselectedvideoname.Location = New System.Drawing.Point(3, 29)
        Me.lblselectedvideoname.Name = "lblselectedvideoname"
        Me.lblselectedvideoname.Size = New System.Drawing.Size(38, 13)
        Me.lblselectedvideoname.TabIndex = 2
        Me.lblselectedvideoname.Text = "Label4"
        '
        'btncrop
        '
        Me.btncrop.AutoSize = True
        Me.btncrop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btncrop.BackColor = System.Drawing.Color.Transparent
        Me.btncrop.CausesValidation = False
        Me.btncrop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btncrop.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btncrop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btncrop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btncrop.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btncrop.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btncrop.ForeColor = System.Drawing.SystemColors.Control
        Me.btncrop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btncrop.Location = New System.Drawing.Point(3, 3)
        Me.btncrop.Name = "btncrop"
        Me.btncrop.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btncrop.Size = New System.Drawing.Size(133, 23)
        Me.btncrop.TabIndex = 1
        Me.btncrop.Text = "Crop Selected Video"
        Me.btncrop.UseMnemonic = False
        Me.btncrop.UseVisualStyleBackColor = False
        '
        'PanelTextView
        '
        Me.PanelTextView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PanelTextView.Controls.Add(Me.lblkeywords)
        Me.PanelTextView.Controls.Add(Me.txtkeywords8)
        Me.PanelTextView.Controls.Add(Me.txtkeywords7)
        Me.PanelTextView.Controls.Add(Me.txtkeywords6)
        Me.PanelTextView.Controls.Add(Me.txtkeywords5)
        Me.PanelTextView.Controls.Add(Me.txtkeywords4)
        Me.PanelTextView.Controls.Add(Me.txtkeywords3)
        Me.PanelTextView.Controls.Add(Me.txtkeywords2)
        Me.PanelTextView.Controls.Add(Me.lbldescription)
        Me.PanelTextView.Controls.Add(Me.lbltitle)
        Me.PanelTextView.Controls.Add(Me.txtdescription)
        Me.PanelTextView.Controls.Add(Me.txtvideotitle)
        Me.PanelTextView.Controls.Add(Me.txtkeywords1)
        Me.PanelTextView.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.PanelTextView.Location = New System.Drawing.Point(0, 0)
        Me.PanelTextView.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelTextView.Name = "PanelTextView"
        Me.PanelTextView.Size = New System.Drawing.Size(320, 318)
        Me.PanelTextView.TabIndex = 25
        '
        'lblkeywords
        '
        Me.lblkeywords.AutoSize = True
        Me.lblkeywords.BackColor = System.Drawing.Color.Transparent
        Me.lblkeywords.ForeColor = System.Drawing.SystemColors.Control
        Me.lblkeywords.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblkeywords.Location = New System.Drawing.Point(9, 177)
        Me.lblkeywords.Name = "lblkeywords"
        Me.lblkeywords.Size = New System.Drawing.Size(54, 13)
        Me.lblkeywords.TabIndex = 13
        Me.lblkeywords.Text = "Keywords"
        '
        'txtkeywords8
        '
        Me.txtkeywords8.Location = New System.Drawing.Point(166, 274)
        Me.txtkeywords8.MaxLength = 100
        Me.txtkeywords8.Name = "txtkeywords8"
        Me.txtkeywords8.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords8.TabIndex = 12
        '
        'txtkeywords7
        '
        Me.txtkeywords7.Location = New System.Drawing.Point(12, 274)
        Me.txtkeywords7.MaxLength = 100
        Me.txtkeywords7.Name = "txtkeywords7"
        Me.txtkeywords7.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords7.TabIndex = 11
        '
        'txtkeywords6
        '
        Me.txtkeywords6.Location = New System.Drawing.Point(166, 247)
        Me.txtkeywords6.MaxLength = 100
        Me.txtkeywords6.Name = "txtkeywords6"
        Me.txtkeywords6.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords6.TabIndex = 10
        '
        'txtkeywords5
        '
        Me.txtkeywords5.Location = New System.Drawing.Point(12, 247)
        Me.txtkeywords5.MaxLength = 100
        Me.txtkeywords5.Name = "txtkeywords5"
        Me.txtkeywords5.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords5.TabIndex = 9
        '
        'txtkeywords4
        '
        Me.txtkeywords4.Location = New System.Drawing.Point(166, 220)
        Me.txtkeywords4.MaxLength = 100
        Me.txtkeywords4.Name = "txtkeywords4"
        Me.txtkeywords4.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords4.TabIndex = 8
        '
        'txtkeywords3
        '
        Me.txtkeywords3.Location = New System.Drawing.Point(12, 220)
        Me.txtkeywords3.MaxLength = 100
        Me.txtkeywords3.Name = "txtkeywords3"
        Me.txtkeywords3.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords3.TabIndex = 7
        '
        'txtkeywords2
        '
        Me.txtkeywords2.Location = New System.Drawing.Point(166, 193)
        Me.txtkeywords2.MaxLength = 100
        Me.txtkeywords2.Name = "txtkeywords2"
        Me.txtkeywords2.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords2.TabIndex = 6
        '
        'lbldescription
        '
        Me.lbldescription.AutoSize = True
        Me.lbldescription.BackColor = System.Drawing.Color.Transparent
        Me.lbldescription.ForeColor = System.Drawing.SystemColors.Control
        Me.lbldescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbldescription.Location = New System.Drawing.Point(9, 48)
        Me.lbldescription.Name = "lbldescription"
        Me.lbldescription.Size = New System.Drawing.Size(60, 13)
        Me.lbldescription.TabIndex = 4
        Me.lbldescription.Text = "Description"
        '
        'lbltitle
        '
        Me.lbltitle.AutoSize = True
        Me.lbltitle.BackColor = System.Drawing.Color.Transparent
        Me.lbltitle.ForeColor = System.Drawing.SystemColors.Control
        Me.lbltitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lbltitle.Location = New System.Drawing.Point(9, 8)
        Me.lbltitle.Name = "lbltitle"
        Me.lbltitle.Size = New System.Drawing.Size(27, 13)
        Me.lbltitle.TabIndex = 0
        Me.lbltitle.Text = "Title"
        '
        'txtdescription
        '
        Me.txtdescription.Location = New System.Drawing.Point(12, 67)
        Me.txtdescription.MaxLength = 200
        Me.txtdescription.Multiline = True
        Me.txtdescription.Name = "txtdescription"
        Me.txtdescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtdescription.Size = New System.Drawing.Size(282, 107)
        Me.txtdescription.TabIndex = 5
        '
        'txtvideotitle
        '
        Me.txtvideotitle.Location = New System.Drawing.Point(12, 24)
        Me.txtvideotitle.MaxLength = 100
        Me.txtvideotitle.Name = "txtvideotitle"
        Me.txtvideotitle.Size = New System.Drawing.Size(282, 21)
        Me.txtvideotitle.TabIndex = 1
        '
        'txtkeywords1
        '
        Me.txtkeywords1.Location = New System.Drawing.Point(12, 193)
        Me.txtkeywords1.MaxLength = 100
        Me.txtkeywords1.Name = "txtkeywords1"
        Me.txtkeywords1.Size = New System.Drawing.Size(128, 21)
        Me.txtkeywords1.TabIndex = 3
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = ""
        Me.ColumnHeader3.Width = 30
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Destinations"
        Me.ColumnHeader4.Width = 200
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Width = 0
        '
        'listcustomdestination
        '
        Me.listcustomdestination.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listcustomdestination.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.listcustomdestination.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.listcustomdestination.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader6})
        Me.listcustomdestination.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.listcustomdestination.FullRowSelect = True
        Me.listcustomdestination.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.listcustomdestination.Location = New System.Drawing.Point(343, 27)
        Me.listcustomdestination.Margin = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.listcustomdestination.MultiSelect = False
        Me.listcustomdestination.Name = "listcustomdestination"
        Me.listcustomdestination.ShowGroups = False
        Me.listcustomdestination.Size = New System.Drawing.Size(288, 129)
        Me.listcustomdestination.TabIndex = 39
        Me.listcustomdestination.UseCompatibleStateImageBehavior = False
        Me.listcustomdestination.View = System.Windows.Forms.View.Details
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.LinkLabel1.Location = New System.Drawing.Point(650, 419)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(109, 13)
        Me.LinkLabel1.TabIndex = 38
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Get more destinations"
        Me.LinkLabel1.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.SystemColors.Control
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(344, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 17)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "CUSTOM DESTINATIONS"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.fleche1
        Me.PictureBox1.Location = New System.Drawing.Point(23, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(9, 14)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 36
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.SystemColors.Control
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(39, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 17)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "SHARED / PUBLIC DESTINATION"
        '
        'webcamtimer
        '
        Me.webcamtimer.Enabled = True
        Me.webcamtimer.Interval = 5000
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.FeedbackToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.Size = New System.Drawing.Size(790, 24)
        Me.MenuStrip1.TabIndex = 28
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 24)
        '
        'FeedbackToolStripMenuItem
        '
        Me.FeedbackToolStripMenuItem.Name = "FeedbackToolStripMenuItem"
        Me.FeedbackToolStripMenuItem.Size = New System.Drawing.Size(71, 24)
        Me.FeedbackToolStripMenuItem.Text = "Feedback"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(53, 24)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(39, 24)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 55
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Destinations"
        Me.ColumnHeader2.Width = 190
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Width = 0
        '
        'ListViewDestinations
        '
        Me.ListViewDestinations.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListViewDestinations.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListViewDestinations.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ListViewDestinations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewDestinations.CheckBoxes = True
        Me.ListViewDestinations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader5})
        Me.ListViewDestinations.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.ListViewDestinations.FullRowSelect = True
        Me.ListViewDestinations.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewDestinations.Location = New System.Drawing.Point(37, 27)
        Me.ListViewDestinations.Margin = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.ListViewDestinations.MultiSelect = False
        Me.ListViewDestinations.Name = "ListViewDestinations"
        Me.ListViewDestinations.ShowGroups = False
        Me.ListViewDestinations.Size = New System.Drawing.Size(260, 129)
        Me.ListViewDestinations.TabIndex = 0
        Me.ListViewDestinations.UseCompatibleStateImageBehavior = False
        Me.ListViewDestinations.View = System.Windows.Forms.View.Details
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Broadcast)
        Me.Panel2.Location = New System.Drawing.Point(0, 569)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(790, 30)
        Me.Panel2.TabIndex = 28
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(7, 4)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(105, 24)
        Me.Button1.TabIndex = 29
        Me.Button1.Text = "Add Accounts"
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Broadcast
        '
        Me.Broadcast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Broadcast.BackColor = System.Drawing.Color.Transparent
        Me.Broadcast.Enabled = False
        Me.Broadcast.Image = My.Resources.Resources.world_go
        Me.Broadcast.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Broadcast.Location = New System.Drawing.Point(696, 3)
        Me.Broadcast.Margin = New System.Windows.Forms.Padding(0)
        Me.Broadcast.Name = "Broadcast"
        Me.Broadcast.Size = New System.Drawing.Size(85, 24)
        Me.Broadcast.TabIndex = 27
        Me.Broadcast.Text = "Broadcast"
        Me.Broadcast.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Broadcast.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "mp4"
        Me.OpenFileDialog1.FileName = "Video File"
        Me.OpenFileDialog1.Title = "Add Video file to Landalia"
        '
        'Paneltop
        '
        Me.Paneltop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Paneltop.Controls.Add(Me.LandaliaRecordMyScreen)
        Me.Paneltop.Controls.Add(Me.LandaliaPreferences)
        Me.Paneltop.Controls.Add(Me.LandaliaStartMyWebcam)
        Me.Paneltop.Controls.Add(Me.LandaliaAddVideoFile)
        Me.Paneltop.Location = New System.Drawing.Point(0, 24)
        Me.Paneltop.Name = "Paneltop"
        Me.Paneltop.Size = New System.Drawing.Size(790, 76)
        Me.Paneltop.TabIndex = 26
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Panel3.Location = New System.Drawing.Point(776, 414)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(26, 155)
        Me.Panel3.TabIndex = 45
        '
        'ListPanel
        '
        Me.ListPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListPanel.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ListPanel.Controls.Add(Me.PictureBox1)
        Me.ListPanel.Controls.Add(Me.ListViewDestinations)
        Me.ListPanel.Controls.Add(Me.PictureBox2)
        Me.ListPanel.Controls.Add(Me.Label1)
        Me.ListPanel.Controls.Add(Me.Label2)
        Me.ListPanel.Controls.Add(Me.listcustomdestination)
        Me.ListPanel.Location = New System.Drawing.Point(4, 414)
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.Size = New System.Drawing.Size(648, 157)
        Me.ListPanel.TabIndex = 47
        '
        'notconnected
        '
        Me.notconnected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.notconnected.Cursor = System.Windows.Forms.Cursors.Hand
        Me.notconnected.LabelAlign = ""
        Me.notconnected.LabelText = "Not connected"
        Me.notconnected.Location = New System.Drawing.Point(654, 0)
        Me.notconnected.Name = "notconnected"
        Me.notconnected.Normal = False
        Me.notconnected.Size = New System.Drawing.Size(136, 24)
        Me.notconnected.TabIndex = 33
        '
        'LandaliaRecordMyScreen
        '
        Me.LandaliaRecordMyScreen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaRecordMyScreen.Image = My.Resources.Resources.StartRecording_34
        Me.LandaliaRecordMyScreen.Location = New System.Drawing.Point(199, 8)
        Me.LandaliaRecordMyScreen.MyText = "Record My Screen"
        Me.LandaliaRecordMyScreen.Name = "LandaliaRecordMyScreen"
        Me.LandaliaRecordMyScreen.Size = New System.Drawing.Size(105, 65)
        Me.LandaliaRecordMyScreen.TabIndex = 10
        Me.LandaliaRecordMyScreen.Zoom = False
        '
        'LandaliaPreferences
        '
        Me.LandaliaPreferences.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaPreferences.Image = CType(resources.GetObject("LandaliaPreferences.Image"), System.Drawing.Image)
        Me.LandaliaPreferences.Location = New System.Drawing.Point(310, 8)
        Me.LandaliaPreferences.MyText = "Preferences"
        Me.LandaliaPreferences.Name = "LandaliaPreferences"
        Me.LandaliaPreferences.Size = New System.Drawing.Size(73, 65)
        Me.LandaliaPreferences.TabIndex = 10
        Me.LandaliaPreferences.Zoom = False
        '
        'LandaliaStartMyWebcam
        '
        Me.LandaliaStartMyWebcam.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaStartMyWebcam.Image = My.Resources.Resources.Webcam_34
        Me.LandaliaStartMyWebcam.Location = New System.Drawing.Point(93, 8)
        Me.LandaliaStartMyWebcam.MyText = "Start My Webcam"
        Me.LandaliaStartMyWebcam.Name = "LandaliaStartMyWebcam"
        Me.LandaliaStartMyWebcam.Size = New System.Drawing.Size(100, 65)
        Me.LandaliaStartMyWebcam.TabIndex = 10
        Me.LandaliaStartMyWebcam.Zoom = False
        '
        'LandaliaAddVideoFile
        '
        Me.LandaliaAddVideoFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LandaliaAddVideoFile.Image = My.Resources.Resources.film_add
        Me.LandaliaAddVideoFile.Location = New System.Drawing.Point(3, 8)
        Me.LandaliaAddVideoFile.MyText = "Add Video File"
        Me.LandaliaAddVideoFile.Name = "LandaliaAddVideoFile"
        Me.LandaliaAddVideoFile.Size = New System.Drawing.Size(84, 65)
        Me.LandaliaAddVideoFile.TabIndex = 9
        Me.LandaliaAddVideoFile.Zoom = False
        '
        'progresslistview
        '
        Me.progresslistview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progresslistview.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.progresslistview.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.progresslistview.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8})
        Me.progresslistview.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.progresslistview.ForeColor = System.Drawing.SystemColors.Control
        Me.progresslistview.FullRowSelect = True
        Me.progresslistview.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.progresslistview.Location = New System.Drawing.Point(3, 4)
        Me.progresslistview.Margin = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.progresslistview.MultiSelect = False
        Me.progresslistview.Name = "progresslistview"
        Me.progresslistview.ShowGroups = False
        Me.progresslistview.Size = New System.Drawing.Size(420, 300)
        Me.progresslistview.TabIndex = 40
        Me.progresslistview.UseCompatibleStateImageBehavior = False
        Me.progresslistview.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = ""
        Me.ColumnHeader7.Width = 30
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Destinations"
        Me.ColumnHeader8.Width = 385
        '
        'Landalia2
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(790, 598)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.notconnected)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Paneltop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 630)
        Me.Name = "Landalia2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Landalia 2.0 for Windows"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.FirstAddPanel.ResumeLayout(False)
        Me.FirstAddPanel.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.webcambutton2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProgressPanel.ResumeLayout(False)
        Me.ProgressPanel.PerformLayout()
        CType(Me.previewprocessing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WelcomPanel.ResumeLayout(False)
        Me.WelcomPanel.PerformLayout()
        Me.PanelVideo.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.PreviewPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInfoVideo.ResumeLayout(False)
        Me.PanelInfoVideo.PerformLayout()
        Me.PanelTextView.ResumeLayout(False)
        Me.PanelTextView.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Paneltop.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        Me.ListPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
