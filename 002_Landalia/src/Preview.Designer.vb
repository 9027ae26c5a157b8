<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preview))
        Me.lblpreview = New System.Windows.Forms.Label()
        Me.button1 = New System.Windows.Forms.Button()
        Me.lblstarttime = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblendtime = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.tracklabel = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lbltotalendtime = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lkplay = New System.Windows.Forms.PictureBox()
        Me.lkstop = New System.Windows.Forms.PictureBox()
        Me.totalduration = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rangeBar1 = New Landalia.RangeBar()
        Me.AxWindowsMediaPlayer1 = New AxWMPLib.AxWindowsMediaPlayer()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lkstop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblpreview
        '
        Me.lblpreview.AutoSize = True
        Me.lblpreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblpreview.Location = New System.Drawing.Point(351, 298)
        Me.lblpreview.Name = "lblpreview"
        Me.lblpreview.Size = New System.Drawing.Size(89, 13)
        Me.lblpreview.TabIndex = 0
        Me.lblpreview.Text = "No preview ??"
        '
        'button1
        '
        Me.button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.button1.Location = New System.Drawing.Point(348, 316)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(92, 30)
        Me.button1.TabIndex = 4
        Me.button1.Text = "Save"
        Me.button1.UseVisualStyleBackColor = True
        '
        'lblstarttime
        '
        Me.lblstarttime.AutoSize = True
        Me.lblstarttime.Location = New System.Drawing.Point(15, 450)
        Me.lblstarttime.Name = "lblstarttime"
        Me.lblstarttime.Size = New System.Drawing.Size(51, 13)
        Me.lblstarttime.TabIndex = 7
        Me.lblstarttime.Text = "00:00:00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 434)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Start time :"
        '
        'lblendtime
        '
        Me.lblendtime.AutoSize = True
        Me.lblendtime.Location = New System.Drawing.Point(391, 450)
        Me.lblendtime.Name = "lblendtime"
        Me.lblendtime.Size = New System.Drawing.Size(51, 13)
        Me.lblendtime.TabIndex = 8
        Me.lblendtime.Text = "00:00:00"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(389, 434)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "End Time :"
        '
        'TrackBar1
        '
        Me.TrackBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar1.Location = New System.Drawing.Point(12, 387)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(435, 45)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'tracklabel
        '
        Me.tracklabel.AutoSize = True
        Me.tracklabel.Location = New System.Drawing.Point(12, 336)
        Me.tracklabel.Name = "tracklabel"
        Me.tracklabel.Size = New System.Drawing.Size(51, 13)
        Me.tracklabel.TabIndex = 3
        Me.tracklabel.Text = "00:00:00"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 200
        Me.ToolTip1.AutoPopDelay = 7000
        Me.ToolTip1.InitialDelay = 200
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 40
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "No preview ?"
        '
        'lbltotalendtime
        '
        Me.lbltotalendtime.AutoSize = True
        Me.lbltotalendtime.Location = New System.Drawing.Point(73, 336)
        Me.lbltotalendtime.Name = "lbltotalendtime"
        Me.lbltotalendtime.Size = New System.Drawing.Size(51, 13)
        Me.lbltotalendtime.TabIndex = 11
        Me.lbltotalendtime.Text = "00:00:00"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(62, 336)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "/"
        '
        'TrackBar2
        '
        Me.TrackBar2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TrackBar2.Location = New System.Drawing.Point(297, 292)
        Me.TrackBar2.Maximum = 100
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar2.Size = New System.Drawing.Size(45, 65)
        Me.TrackBar2.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(293, 358)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Volume"
        '
        'lkplay
        '
        Me.lkplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkplay.Location = New System.Drawing.Point(12, 292)
        Me.lkplay.Name = "lkplay"
        Me.lkplay.Size = New System.Drawing.Size(73, 31)
        Me.lkplay.TabIndex = 15
        Me.lkplay.TabStop = False
        '
        'lkstop
        '
        Me.lkstop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkstop.Location = New System.Drawing.Point(91, 292)
        Me.lkstop.Name = "lkstop"
        Me.lkstop.Size = New System.Drawing.Size(73, 31)
        Me.lkstop.TabIndex = 16
        Me.lkstop.TabStop = False
        '
        'totalduration
        '
        Me.totalduration.AutoSize = True
        Me.totalduration.Location = New System.Drawing.Point(73, 358)
        Me.totalduration.Name = "totalduration"
        Me.totalduration.Size = New System.Drawing.Size(51, 13)
        Me.totalduration.TabIndex = 17
        Me.totalduration.Text = "00:00:00"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 358)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Duration :"
        '
        'rangeBar1
        '
        Me.rangeBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rangeBar1.DivisionNum = 10
        Me.rangeBar1.HeightOfBar = 6
        Me.rangeBar1.HeightOfMark = 23
        Me.rangeBar1.HeightOfTick = 4
        Me.rangeBar1.InnerColor = System.Drawing.Color.SlateGray
        Me.rangeBar1.Location = New System.Drawing.Point(12, 478)
        Me.rangeBar1.Name = "rangeBar1"
        Me.rangeBar1.Orientation = Landalia.RangeBar.RangeBarOrientation.horizontal
        Me.rangeBar1.RangeMaximum = 10
        Me.rangeBar1.RangeMinimum = 0
        Me.rangeBar1.ScaleOrientation = Landalia.RangeBar.TopBottomOrientation.bottom
        Me.rangeBar1.Size = New System.Drawing.Size(435, 27)
        Me.rangeBar1.TabIndex = 1
        Me.rangeBar1.TotalMaximum = 100
        Me.rangeBar1.TotalMinimum = 0
        '
        'AxWindowsMediaPlayer1
        '
        Me.AxWindowsMediaPlayer1.Enabled = True
        Me.AxWindowsMediaPlayer1.Location = New System.Drawing.Point(12, 12)
        Me.AxWindowsMediaPlayer1.Name = "AxWindowsMediaPlayer1"
        Me.AxWindowsMediaPlayer1.OcxState = CType(resources.GetObject("AxWindowsMediaPlayer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWindowsMediaPlayer1.Size = New System.Drawing.Size(435, 274)
        Me.AxWindowsMediaPlayer1.TabIndex = 19
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Location = New System.Drawing.Point(348, 352)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(92, 30)
        Me.Button2.TabIndex = 20
        Me.Button2.Text = "Exit"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Preview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(459, 528)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.AxWindowsMediaPlayer1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.totalduration)
        Me.Controls.Add(Me.lkstop)
        Me.Controls.Add(Me.lkplay)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TrackBar2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbltotalendtime)
        Me.Controls.Add(Me.lblpreview)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.rangeBar1)
        Me.Controls.Add(Me.lblstarttime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tracklabel)
        Me.Controls.Add(Me.lblendtime)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preview"
        Me.Opacity = 0.98R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Crop my video"
        Me.TopMost = True
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lkstop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxWindowsMediaPlayer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents rangeBar1 As Landalia.RangeBar
    Private WithEvents button1 As System.Windows.Forms.Button
    Friend WithEvents lblpreview As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblendtime As System.Windows.Forms.Label
    Friend WithEvents lblstarttime As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents tracklabel As System.Windows.Forms.Label
    Private WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lbltotalendtime As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lkplay As System.Windows.Forms.PictureBox
    Friend WithEvents lkstop As System.Windows.Forms.PictureBox
    Friend WithEvents totalduration As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents AxWindowsMediaPlayer1 As AxWMPLib.AxWindowsMediaPlayer
    Private WithEvents Button2 As System.Windows.Forms.Button
End Class
