' Confirms with the user, then marks the shared state as cancelled and the video transfer as
' complete, stops ffmpeg, waits about four seconds while still pumping window messages so the form
' stays responsive, and runs the normal upload-finished path. A separate check reports whether any
' process named ffmpeg is running.
Imports Landalia.Library

Partial Public Class Landalia2
    Inherits System.Windows.Forms.Form

    Private Sub cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel.Click
        If MessageBox.Show("Are you sure you want to cancel?", "Cancel this action", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ProgressBar1.Style = ProgressBarStyle.Marquee
            SharedValue.UserCancel = True
            SharedValue.VideoStatus = FTPStatus.TransfertComplete
            cancel.Enabled = False
            UpdateStatusLabel("Cancelling...")
            General.UpdateTaskListCancelAction(progresslistview)
            KillFFMpeg()
            Dim future As DateTime = Now.AddSeconds(4)
            While (future > Now)
                Application.DoEvents()
            End While
            UploadFinishedProcess()
        Else
            Exit Sub
        End If
    End Sub
    Public Function IsFFMpegRunning() As Boolean
        Dim rtn = False
        For Each curprocess In System.Diagnostics.Process.GetProcessesByName("ffmpeg")
            rtn = True
        Next
        Return rtn
    End Function
End Class
