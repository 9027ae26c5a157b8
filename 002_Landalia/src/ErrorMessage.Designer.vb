<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorMessage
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblerror = New System.Windows.Forms.Label
        Me.btnclose = New System.Windows.Forms.Button
        Me.btndetails = New System.Windows.Forms.Button
        Me.txtdetail = New System.Windows.Forms.TextBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = System.Drawing.SystemIcons.Error.ToBitmap
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblerror
        '
        Me.lblerror.Location = New System.Drawing.Point(56, 12)
        Me.lblerror.Name = "lblerror"
        Me.lblerror.Size = New System.Drawing.Size(332, 52)
        Me.lblerror.TabIndex = 1
        Me.lblerror.Text = "An error occurred"
        '
        'btnclose
        '
        Me.btnclose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnclose.Location = New System.Drawing.Point(313, 76)
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(75, 23)
        Me.btnclose.TabIndex = 2
        Me.btnclose.Text = "OK"
        Me.btnclose.UseVisualStyleBackColor = True
        '
        'btndetails
        '
        Me.btndetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btndetails.Location = New System.Drawing.Point(232, 76)
        Me.btndetails.Name = "btndetails"
        Me.btndetails.Size = New System.Drawing.Size(75, 23)
        Me.btndetails.TabIndex = 3
        Me.btndetails.Text = "Details"
        Me.btndetails.UseVisualStyleBackColor = True
        '
        'txtdetail
        '
        Me.txtdetail.Location = New System.Drawing.Point(12, 110)
        Me.txtdetail.Multiline = True
        Me.txtdetail.Name = "txtdetail"
        Me.txtdetail.ReadOnly = True
        Me.txtdetail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtdetail.Size = New System.Drawing.Size(376, 148)
        Me.txtdetail.TabIndex = 4
        Me.txtdetail.Visible = False
        Me.txtdetail.WordWrap = False
        '
        'ErrorMessage
        '
        Me.AcceptButton = Me.btnclose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(400, 110)
        Me.Controls.Add(Me.txtdetail)
        Me.Controls.Add(Me.btndetails)
        Me.Controls.Add(Me.btnclose)
        Me.Controls.Add(Me.lblerror)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ErrorMessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Landalia - Error"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblerror As System.Windows.Forms.Label
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents btndetails As System.Windows.Forms.Button
    Friend WithEvents txtdetail As System.Windows.Forms.TextBox
End Class
