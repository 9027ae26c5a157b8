' Previews a media file in an embedded Windows Media Player control and lets the user choose a
' start and end time, in whole seconds, with a range bar. The constructor loads and plays the
' file, fills the time labels and sets the range bar and the position track bar from duration,
' starttime and endtime. While the file plays, a timer copies the player position onto TrackBar1
' and stops playback when the position leaves the chosen range. Dragging an edge of the range bar
' seeks the player to that edge so its frame shows. OK copies the range into the public start and
' end fields, and Cancel sets the range bar from those fields before closing.
Imports Landalia.Library
Imports System.Reflection
Imports System.IO


Public Class Preview

    ''' <summary>
    ''' Last range edges seen by RangeChanging, which compares against them to tell which edge
    ''' moved, so only the moved edge causes a seek.
    ''' </summary>
    Dim cur_min As Integer = 0
    Dim cur_max As Integer = 0
    Public Sub New(ByVal file As String, ByVal duration As Integer, ByVal starttime As Integer, ByVal endtime As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Hides the player's own controls, so playback is driven only by the form's links and
        ' track bars.
        AxWindowsMediaPlayer1.uiMode = "none"

        ' Add any initialization after the InitializeComponent() call.
        Try
            fileurl = file
            AxWindowsMediaPlayer1.URL = file
            AxWindowsMediaPlayer1.Ctlcontrols.play()
            lkplay.Text = "Pause"
            lkplay.Image = GetImage(2)
            lkstop.Image = GetImage(3)
            Timer1.Start()
        Catch ex As Exception
            ' If loading fails, the player is hidden and the transport controls are disabled. The
            ' range is still set up below, so a range can be chosen without a preview.
            Try
                AxWindowsMediaPlayer1.Visible = False
            Catch ex1 As Exception

            End Try
            lkplay.Enabled = False
            lkstop.Enabled = False
            TrackBar1.Enabled = False

        End Try
        Try

            Dim gen As New General
            ' Times are seconds, multiplied by 1000 for MiliSecondsToTime; for example, starttime
            ' 30 and endtime 90 give 60000 ms for the total label.
            lbltotalendtime.Text = gen.MiliSecondsToTime((endtime - starttime) * 1000)
            totalduration.Text = lbltotalendtime.Text
            lblendtime.Text = gen.MiliSecondsToTime(endtime * 1000)
            lblstarttime.Text = gen.MiliSecondsToTime(starttime * 1000)
            ' The volume slider starts at the player's volume; RangeChanging mutes the player and
            ' RangeChanged restores the volume from this slider.
            TrackBar2.Value = AxWindowsMediaPlayer1.settings.volume
            ' The range bar, TrackBar1 and the player position share one scale in seconds, so
            ' their values are assigned to each other directly.
            rangeBar1.TotalMaximum = duration
            rangeBar1.RangeMaximum = endtime
            rangeBar1.RangeMinimum = starttime
            strendtime = endtime
            TrackBar1.Maximum = duration
            cur_max = endtime
            cur_min = starttime


        Catch ex As Exception

        End Try

        ToolTip1.SetToolTip(lblpreview, "* Note: Not all video will have preview window," & vbNewLine & "if you don't see anything open the video in another" & vbNewLine & "player and set the start time and the end time")
    End Sub

    ''' <summary>
    ''' 1 gives the Play image, 2 the Pause image and any other value the Stop image, each read from
    ''' an embedded PNG named after the product name and copied into a new Bitmap.
    ''' </summary>
    Private Function GetImage(ByVal type As Integer) As Bitmap
        Select Case type
            Case 1
                Dim objStream As Stream = _
          [Assembly].GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & _
          ".Play.png")
                Return New Bitmap(Bitmap.FromStream(objStream))
            Case 2
                Dim objStream As Stream = _
          [Assembly].GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & _
          ".Pause.png")
                Return New Bitmap(Bitmap.FromStream(objStream))
            Case Else
                Dim objStream As Stream = _
          [Assembly].GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & _
          ".Stop.png")
                Return New Bitmap(Bitmap.FromStream(objStream))

        End Select
    End Function
    Private Sub Preview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AxWindowsMediaPlayer1.Ctlcontrols.stop()
        AxWindowsMediaPlayer1.Dispose()
        Timer1.Stop()
        Timer1.Dispose()
    End Sub
    Dim firstload As Boolean = True
    ''' <summary>
    ''' Selected range in seconds, set on OK for the caller to read; Cancel also reads them back
    ''' into the range bar.
    ''' </summary>
    Public start As Integer = 0
    Public [end] As Integer = 0
    Dim fileurl As String
    Dim strendtime As Integer
    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles button1.Click
        Me.start = rangeBar1.RangeMinimum
        Me.end = rangeBar1.RangeMaximum
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stops the timer so ticks don't move TrackBar1 while an edge is dragged; RangeChanged
    ''' restarts it.
    ''' </summary>
    Private Sub rangeBar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangeBar1.Click
        Timer1.Stop()

    End Sub

    Private Sub rangeBar1_RangeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangeBar1.RangeChanged
        AxWindowsMediaPlayer1.settings.volume = TrackBar2.Value
        Timer1.Start()

    End Sub

    ''' <summary>
    ''' Runs while an edge is dragged: it mutes the player and shows the range length, for example
    ''' 10 to 25 giving 15000 ms. Play followed by pause after the seek makes the player show the
    ''' frame at the new edge.
    ''' </summary>
    Private Sub rangeBar1_RangeChanging(ByVal sender As Object, ByVal e As System.EventArgs) Handles rangeBar1.RangeChanging
        Try
            Dim gen As New General
            AxWindowsMediaPlayer1.settings.volume = 0
            totalduration.Text = gen.MiliSecondsToTime((rangeBar1.RangeMaximum - rangeBar1.RangeMinimum) * 1000)
            If Not cur_min = rangeBar1.RangeMinimum Then
                TrackBar1.Value = rangeBar1.RangeMinimum
                lblstarttime.Text = gen.MiliSecondsToTime(rangeBar1.RangeMinimum * 1000)

                AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = rangeBar1.RangeMinimum
                AxWindowsMediaPlayer1.Ctlcontrols.play()
                AxWindowsMediaPlayer1.Ctlcontrols.pause()

                cur_min = rangeBar1.RangeMinimum
            End If

            If Not cur_max = rangeBar1.RangeMaximum Then
                TrackBar1.Value = rangeBar1.RangeMaximum
                lblendtime.Text = gen.MiliSecondsToTime(rangeBar1.RangeMaximum * 1000)
                AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = rangeBar1.RangeMaximum
                AxWindowsMediaPlayer1.Ctlcontrols.play()
                AxWindowsMediaPlayer1.Ctlcontrols.pause()
                cur_max = rangeBar1.RangeMaximum
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clamps the start point: a position below the range moves to its start, and one past the end
    ''' also returns to the start. For example, range 10–20 with value 25 plays from 10.
    ''' </summary>
    Private Sub Play()

        If TrackBar1.Value < rangeBar1.RangeMinimum Then TrackBar1.Value = rangeBar1.RangeMinimum
        If TrackBar1.Value > rangeBar1.RangeMaximum Then TrackBar1.Value = rangeBar1.RangeMinimum
        AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = TrackBar1.Value
        AxWindowsMediaPlayer1.Ctlcontrols.play()
        lkplay.Image = GetImage(2)

        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Keeps the play link and the timer in step with the player: paused or stopped shows Play and
    ''' stops the timer, and any other state shows Pause and runs the timer.
    ''' </summary>
    Private Sub AxWindowsMediaPlayer1_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles AxWindowsMediaPlayer1.PlayStateChange
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPaused Then
            lkplay.Text = "Play"
            lkplay.Image = GetImage(1)
            Timer1.Stop()
            Return
        End If
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsStopped Then
            lkplay.Text = "Play"
            lkplay.Image = GetImage(1)
            Timer1.Stop()
            Return
        End If
        Timer1.Start()
        lkplay.Text = "Pause"
        lkplay.Image = GetImage(2)
    End Sub
    Private Sub AxWindowsMediaPlayer1_RegionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TrackBar1.Value = CInt(AxWindowsMediaPlayer1.Ctlcontrols.currentPosition)
        If rangeBar1.RangeMaximum >= AxWindowsMediaPlayer1.Ctlcontrols.currentPosition Then AxWindowsMediaPlayer1.Ctlcontrols.stop()
    End Sub
    ''' <summary>
    ''' Stops the timer while the thumb is held, so ticks don't pull it back to the playing
    ''' position.
    ''' </summary>
    Private Sub TrackBar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar1.MouseDown
        Timer1.Stop()


    End Sub
    ''' <summary>
    ''' On release the player seeks to the chosen second and tracking resumes.
    ''' </summary>
    Private Sub TrackBar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar1.MouseUp
        AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = TrackBar1.Value
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Setting Value inside this handler raises it again, and the second pass then fails both
    ''' checks. Values above the range are allowed while playing, so Tick can see them and stop
    ''' playback.
    ''' </summary>
    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        If TrackBar1.Value < rangeBar1.RangeMinimum Then TrackBar1.Value = rangeBar1.RangeMinimum
        If TrackBar1.Value > rangeBar1.RangeMaximum Then
            If Not AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                TrackBar1.Value = rangeBar1.RangeMaximum
            End If
        End If
        Dim gen As New General
        tracklabel.Text = gen.MiliSecondsToTime(TrackBar1.Value * 1000)
    End Sub
    ''' <summary>
    ''' Errors from the player are swallowed so a failing tick doesn't stop the form.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Dim gen As New General
            tracklabel.Text = gen.MiliSecondsToTime(TrackBar1.Value * 1000)
            If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
                ' Leaving the range on either side stops the player and the timer; reaching
                ' RangeMaximum exactly counts as the end.
                TrackBar1.Value = CInt(AxWindowsMediaPlayer1.Ctlcontrols.currentPosition)
                If TrackBar1.Value < rangeBar1.RangeMinimum Then

                    AxWindowsMediaPlayer1.Ctlcontrols.stop()
                    Timer1.Stop()
                End If
                'endtime
                If TrackBar1.Value >= rangeBar1.RangeMaximum Then

                    AxWindowsMediaPlayer1.Ctlcontrols.stop()
                    Timer1.Stop()

                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Volume follows the slider directly; 0 to 100 is the player's volume scale.
    ''' </summary>
    Private Sub TrackBar2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.ValueChanged
        AxWindowsMediaPlayer1.settings.volume = TrackBar2.Value
    End Sub

    Private Sub Preview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Toggles playback; resuming goes through Play so the position is first clamped into the
    ''' range.
    ''' </summary>
    Private Sub lkplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkplay.Click
        If AxWindowsMediaPlayer1.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            AxWindowsMediaPlayer1.Ctlcontrols.pause()
        Else
            Play()
        End If
    End Sub

    ''' <summary>
    ''' Rewinds both the player and TrackBar1 to the range start before stopping.
    ''' </summary>
    Private Sub lkstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkstop.Click
        AxWindowsMediaPlayer1.Ctlcontrols.currentPosition = rangeBar1.RangeMinimum
        TrackBar1.Value = rangeBar1.RangeMinimum
        AxWindowsMediaPlayer1.Ctlcontrols.stop()
    End Sub

    ''' <summary>
    ''' The range bar is set from start and end, which hold 0 unless the caller or an earlier OK set
    ''' them.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        rangeBar1.RangeMinimum = start
        rangeBar1.RangeMaximum = [end]
        DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub
End Class
