Partial Class RecordVideo

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecordVideo))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripComboBox2 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripStartRecordingBtn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripStopRecordingBtn = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelRecordStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LandaliaLiteTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBox1, Me.ToolStripComboBox2, Me.ToolStripStartRecordingBtn, Me.ToolStripStopRecordingBtn})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(624, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "Set File"
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripComboBox2
        '
        Me.ToolStripComboBox2.Name = "ToolStripComboBox2"
        Me.ToolStripComboBox2.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripStartRecordingBtn
        '
        Me.ToolStripStartRecordingBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStartRecordingBtn.Image = CType(resources.GetObject("ToolStripStartRecordingBtn.Image"), System.Drawing.Image)
        Me.ToolStripStartRecordingBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripStartRecordingBtn.Name = "ToolStripStartRecordingBtn"
        Me.ToolStripStartRecordingBtn.Size = New System.Drawing.Size(75, 22)
        Me.ToolStripStartRecordingBtn.Text = "Start Record"
        Me.ToolStripStartRecordingBtn.ToolTipText = "Start Recording"
        '
        'ToolStripStopRecordingBtn
        '
        Me.ToolStripStopRecordingBtn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStopRecordingBtn.Image = CType(resources.GetObject("ToolStripStopRecordingBtn.Image"), System.Drawing.Image)
        Me.ToolStripStopRecordingBtn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripStopRecordingBtn.Name = "ToolStripStopRecordingBtn"
        Me.ToolStripStopRecordingBtn.Size = New System.Drawing.Size(75, 22)
        Me.ToolStripStopRecordingBtn.Text = "Stop Record"
        Me.ToolStripStopRecordingBtn.ToolTipText = "Stop Recording"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelRecordStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 440)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(624, 22)
        Me.StatusStrip1.TabIndex = 6
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabelRecordStatus
        '
        Me.ToolStripStatusLabelRecordStatus.Name = "ToolStripStatusLabelRecordStatus"
        Me.ToolStripStatusLabelRecordStatus.Size = New System.Drawing.Size(84, 17)
        Me.ToolStripStatusLabelRecordStatus.Text = "Not Recording"
        '
        'LandaliaLiteTimer
        '
        Me.LandaliaLiteTimer.Interval = 30000
        '
        'RecordVideo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(624, 462)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(640, 500)
        Me.MinimumSize = New System.Drawing.Size(640, 500)
        Me.Name = "RecordVideo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Webam Recorder"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripStartRecordingBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStopRecordingBtn As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelRecordStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LandaliaLiteTimer As System.Windows.Forms.Timer

End Class
