<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LandaliaScreenRecorder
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LandaliaScreenRecorder))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.AxScreen2Video1 = New AxSCREEN2VIDEOLib.AxScreen2Video()
        Me.LandaliaLiteTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.txtspecificapplication = New System.Windows.Forms.CheckBox()
        CType(Me.AxScreen2Video1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 48)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Start"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(93, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 48)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Stop"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(174, 12)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 48)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Done"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'AxScreen2Video1
        '
        Me.AxScreen2Video1.Enabled = True
        Me.AxScreen2Video1.Location = New System.Drawing.Point(376, 117)
        Me.AxScreen2Video1.Name = "AxScreen2Video1"
        Me.AxScreen2Video1.OcxState = CType(resources.GetObject("AxScreen2Video1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxScreen2Video1.Size = New System.Drawing.Size(100, 50)
        Me.AxScreen2Video1.TabIndex = 4
        '
        'LandaliaLiteTimer
        '
        Me.LandaliaLiteTimer.Interval = 30000
        '
        'TreeView1
        '
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(12, 90)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.ShowLines = False
        Me.TreeView1.Size = New System.Drawing.Size(237, 225)
        Me.TreeView1.TabIndex = 4
        '
        'txtspecificapplication
        '
        Me.txtspecificapplication.AutoSize = True
        Me.txtspecificapplication.Checked = True
        Me.txtspecificapplication.CheckState = System.Windows.Forms.CheckState.Checked
        Me.txtspecificapplication.Location = New System.Drawing.Point(12, 67)
        Me.txtspecificapplication.Name = "txtspecificapplication"
        Me.txtspecificapplication.Size = New System.Drawing.Size(154, 17)
        Me.txtspecificapplication.TabIndex = 8
        Me.txtspecificapplication.Text = "Record specific application"
        Me.txtspecificapplication.UseVisualStyleBackColor = True
        '
        'LandaliaScreenRecorder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 323)
        Me.Controls.Add(Me.txtspecificapplication)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.AxScreen2Video1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LandaliaScreenRecorder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Video Screen Recorder"
        Me.TopMost = True
        CType(Me.AxScreen2Video1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents AxScreen2Video1 As AxSCREEN2VIDEOLib.AxScreen2Video
    Friend WithEvents LandaliaLiteTimer As System.Windows.Forms.Timer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents txtspecificapplication As System.Windows.Forms.CheckBox
End Class
