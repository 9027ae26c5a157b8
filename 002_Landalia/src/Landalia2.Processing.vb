' Runs the main form's video workflow. The Broadcast button copies the title, description,
' keywords and checked destinations into the shared VideoInfo. MakeVideo then builds the list of
' clips, fills progresslistview with one row per step, and has PrepareVideo encode and send each
' clip in turn. With the YoutubeExpress option on, a clip longer than 600 seconds is first split
' into 600-second parts, and Facebook destinations are handled after the other uploads, sometimes
' after a YouTube upload. Shared state lives in VideoInfo, UploadRunning and Library.SharedValue,
' and the whole chain runs inside the Broadcast click handler.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Drawing.Drawing2D
Imports Landalia.Library.InfoList
Imports System.Security.Permissions
Imports Landalia.Library
Imports Landalia.Library.Actions
Imports Landalia.VideoActions
Imports Landalia.Library.Software
Imports System.Windows.Forms
Imports Landalia.UploadLibrary
Imports Landalia.VideoLibrary

Partial Public Class Landalia2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grabs one frame of the file at filepath with ffmpeg and stores it as VideoInfo.PreviewImage.
    ''' Any exception is swallowed, so on failure the earlier preview stays as it was.
    ''' </summary>
    Private Sub GetThumbNail(ByVal duration As Integer, ByVal filepath As String)
        Try

            Dim settings As New Settings
            Dim appath As String = settings.GetAPPPath
            Dim newThumbNailTime As Integer
            Dim myduration As String = duration.ToString.Replace(",", ".")
            duration = myduration.Split(".")(0)
            ' The frame is taken at 10 s for longer clips, or one second before the end otherwise.
            ' For example, a 45-second clip is sampled at 10 s and a 6-second clip at 5 s.
            If duration > 10 Then
                newThumbNailTime = 10
            Else
                newThumbNailTime = duration - 1
            End If

            Dim thumbnailfileName As String = settings.GetConfigPath & "temp_preview.jpg"
            ' The old preview is removed first because the Exists check below is the only sign
            ' that ffmpeg wrote a new frame; a leftover file would otherwise be loaded as this
            ' clip's preview.
            System.IO.File.Delete(thumbnailfileName)
            Dim process As Process
            Dim processinfo As ProcessStartInfo
            processinfo = New ProcessStartInfo
            processinfo.FileName = appath & "ffmpeg.exe"
            ' -y overwrites without asking, -ss seeks to the chosen second, -vframes 1 writes a
            ' single frame and -an drops audio. Both paths are quoted so spaces in them survive.
            processinfo.Arguments = "-y -i """ & filepath & """ -ss " & newThumbNailTime & " -vframes 1 -an """ & thumbnailfileName & """"
            processinfo.UseShellExecute = False
            processinfo.CreateNoWindow = True
            processinfo.WindowStyle = ProcessWindowStyle.Hidden
            process = New Process
            process.StartInfo = processinfo
            process.Start()
            ' Blocks until ffmpeg exits, so the JPEG is complete before it is read below.
            process.WaitForExit()
            process.Dispose()

            If New FileInfo(thumbnailfileName).Exists Then
                ' The file is read fully into memory and the image is built from that stream
                ' rather than from the path. This leaves no open handle on the JPEG, so the next
                ' call's File.Delete can remove it.
                Dim myimage As Image = New Bitmap(Image.FromStream(New MemoryStream(File.ReadAllBytes(thumbnailfileName))))
                VideoInfo.PreviewImage = CType(myimage.Clone, Image)

            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub statusbar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub Paneltop_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Paneltop.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub
    ''' <summary>
    ''' The webcam timer is paused while the modal Options dialog is open. The server list is
    ''' reloaded afterwards so any destination changes show up before the timer resumes.
    ''' </summary>
    Private Sub StartPreference()
        webcamtimer.Stop()
        Dim preference As New Options
        preference.Parent = Me.MdiParent
        preference.TopLevel = True
        preference.ShowDialog()
        LoadServers()
        webcamtimer.Start()
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub LandaliaAddVideoFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaAddVideoFile.Click
        ' While a video is being processed, a notice is shown instead of adding files; the webcam
        ' and screen-recording buttons below use the same guard.
        If UploadRunning Then
            MessageBox.Show("Landalia is processing a video!" & vbCrLf & "Please wait until Landalia is free", "Currently processing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            AddFiles()
        End If
    End Sub

    Private Sub LandaliaPreferences_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaPreferences.Click
        StartPreference()
    End Sub
    Private Sub LandaliaStartMyWebcam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaStartMyWebcam.Click
        If UploadRunning Then
            MessageBox.Show("Landalia is processing a video!" & vbCrLf & "Please wait until Landalia is free", "Currently processing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            StartWebcam()
        End If
    End Sub

    Private Sub LandaliaRecordMyScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LandaliaRecordMyScreen.Click
        If UploadRunning Then
            MessageBox.Show("Landalia is processing a video!" & vbCrLf & "Please wait until Landalia is free", "Currently processing", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            StartScreenRecording()
        End If
    End Sub
    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub FeedbackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FeedbackToolStripMenuItem.Click
        StartFeedback()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim about As New AboutBox
        about.ShowDialog()
    End Sub
    Private Sub StartFeedback()
        Dim feedback As New Feedback(False, "")
        feedback.ShowDialog()
        feedback.Dispose()
    End Sub
    Private Sub ExitToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Close()
        Dispose(True)
    End Sub
    ''' <summary>
    ''' Joins the eight keyword boxes into one comma-separated string. If every box is skipped, the
    ''' result is empty and, since VB treats "" as equal to Nothing, the output video name is used
    ''' instead.
    ''' </summary>
    Private Function GetKeywords() As String
        Dim str As String = ""
        str = GetKeyword(txtkeywords1, str)
        str = GetKeyword(txtkeywords2, str)
        str = GetKeyword(txtkeywords3, str)
        str = GetKeyword(txtkeywords4, str)
        str = GetKeyword(txtkeywords5, str)
        str = GetKeyword(txtkeywords6, str)
        str = GetKeyword(txtkeywords7, str)
        str = GetKeyword(txtkeywords8, str)
        If str = Nothing Then
            str = VideoInfo.OutputVideoName
        End If
        Return str
    End Function
    ''' <summary>
    ''' Appends the box's text to str with a comma separator, but only when it is longer than one
    ''' character. For example, "cat", "x" and "dog" yield "cat,dog".
    ''' </summary>
    Private Function GetKeyword(ByVal txt As TextBox, ByVal str As String) As String
        If txt.Text.Length > 1 Then
            If str.Length = 0 Then
                str = txt.Text
            Else
                str = str & "," & txt.Text
            End If
        End If
        Return str
    End Function
    ''' <summary>
    ''' Builds the comma-separated destination list from the third column of each checked row. Later
    ''' code splits this same string on commas and looks up each entry with Settings.GetServer.
    ''' </summary>
    Private Function GetServerList() As String
        Dim str As String = ""
        For i As Integer = 0 To ListViewDestinations.Items.Count - 1
            If ListViewDestinations.Items(i).Checked Then
                If str.Length = 0 Then
                    str = ListViewDestinations.Items(i).SubItems(2).Text
                Else
                    str = str & "," & ListViewDestinations.Items(i).SubItems(2).Text
                End If
            End If
        Next
        Return str
    End Function
    ''' <summary>
    ''' Fills VideoInfo from the form, switches the window to the progress view, and runs the whole
    ''' encode-and-upload chain synchronously before calling UploadFinishedProcess. The cancel flag
    ''' is cleared first so that an earlier cancel does not stop this run.
    ''' </summary>
    Private Sub StartSendingProcess()
        Library.SharedValue.UserCancel = False
        UploadRunning = True
        ProgressBar1.Style = ProgressBarStyle.Continuous
        ' An empty title box also matches Nothing, so an untitled video takes the output file name
        ' as its title; the description below follows the same rule.
        If txtvideotitle.Text = Nothing Then
            VideoInfo.VideoTitle = VideoInfo.OutputVideoName
        Else
            VideoInfo.VideoTitle = txtvideotitle.Text
        End If
        ' Titles are cut to their first 100 characters.
        If VideoInfo.VideoTitle.Length > 100 Then
            Try
                VideoInfo.VideoTitle = VideoInfo.VideoTitle.Remove(100)
            Catch ex As Exception
            End Try

        End If
        If txtdescription.Text = Nothing Then
            VideoInfo.VideoDescription = VideoInfo.OutputVideoName
        Else
            VideoInfo.VideoDescription = txtdescription.Text
        End If

        VideoInfo.VideoKeywords = GetKeywords()

        ' For a special action the existing ServerGuidList is kept, so the checked rows of the
        ' destination list are ignored.
        If Not ISSpecialAction() Then
            VideoInfo.ServerGuidList = GetServerList()
        End If

        Broadcast.Enabled = False
        ProgressBar1.Visible = True
        ' Refresh forces an immediate repaint because MakeVideo keeps this handler busy, and
        ' normal painting would otherwise wait until it returns.
        ProgressBar1.Refresh()
        lblupdatelabel.Visible = True
        lblupdatelabel.Refresh()
        FirstAddPanel.Visible = False
        WelcomPanel.Visible = False
        ProgressPanel.Visible = True
        lblvideotitleprocessing.Text = VideoInfo.InputVideoName
        MakeVideo()
        UploadFinishedProcess()

    End Sub

    Private Sub test()

    End Sub

    Private Sub Broadcast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Broadcast.Click
        StartSendingProcess()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        GetImagePreview()
    End Sub


    ''' <summary>
    ''' Returns how many 600-second parts a duration needs, rounding up. For example, 1500 / 600 =
    ''' 2.5 gives 2 from the text before the point, which differs from 2.5, so 3 is returned; 1200
    ''' gives exactly 2.
    ''' </summary>
    Private Function GetYoutubeExpressCount(ByVal duration As Integer) As Integer
        Dim count As Decimal = duration / 600
        ' The comma is replaced so the split on "." finds the integer part even where the current
        ' culture writes decimals with a comma.
        Dim number As String = count.ToString.Replace(",", ".")
        Dim intc As Integer = Nothing
        intc = number.Split(".")(0)
        If intc = count Then
            Return intc
        Else
            Return intc + 1
        End If
    End Function
    ''' <summary>
    ''' Splits a clip longer than 600 seconds into consecutive parts, each a field-by-field copy of
    ''' vid with its own start, duration and numbered title. A shorter clip is returned as the same
    ''' instance inside a one-item list.
    ''' </summary>
    Private Function MakeYoutubeExpressVideo(ByVal vid As VideoInfo) As System.Collections.Generic.List(Of VideoInfo)
        Dim newlist As New System.Collections.Generic.List(Of VideoInfo)
        If vid.Duration > 600 Then
            Dim DivideCount As Integer = GetYoutubeExpressCount(vid.Duration)

            For i As Integer = 1 To DivideCount
                Dim newvideo As New VideoInfo
                newvideo.DateAdded = vid.DateAdded
                newvideo.Duration = vid.Duration
                newvideo.ErrorMessage = vid.ErrorMessage
                newvideo.FrameRate = vid.FrameRate
                newvideo.FrameSize = vid.FrameSize
                newvideo.InputVideoName = vid.InputVideoName
                newvideo.InputVideoPath = vid.InputVideoPath
                newvideo.OutputVideoName = vid.OutputVideoName
                newvideo.OutputVideoPath = vid.OutputVideoPath
                newvideo.PreviewImage = vid.PreviewImage
                newvideo.ServerGuidList = vid.ServerGuidList
                newvideo.Status = vid.Status
                newvideo.UploadSuccess = vid.UploadSuccess
                newvideo.UserID = vid.UserID
                newvideo.UserName = vid.UserName
                newvideo.VideoBitRate = vid.VideoBitRate
                newvideo.VideoDescription = vid.VideoDescription
                newvideo.VideoEnd = vid.VideoEnd
                newvideo.VideoFormat = vid.VideoFormat
                newvideo.VideoGuidID = vid.VideoGuidID
                newvideo.VideoKeywords = vid.VideoKeywords
                newvideo.VideoStart = vid.VideoStart
                newvideo.VideoTitle = vid.VideoTitle
                newvideo.VideoURL = vid.VideoURL
                ' Only the last part keeps the original VideoEnd, and its length is whatever
                ' remains. With Duration 1500 and VideoEnd 1500, the parts are 0–600, 600–1200 and
                ' 1200–1500, the last one 300 s long.
                If i = DivideCount Then
                    newvideo.VideoStart = (i - 1) * 600
                    newvideo.Duration = vid.VideoEnd - newvideo.VideoStart

                Else
                    newvideo.Duration = 600
                    newvideo.VideoStart = (i - 1) * 600
                    newvideo.VideoEnd = i * 600
                End If
                ' The title gets "i x count" appended, so part two of three of "Trip" becomes
                ' "Trip 2x3".
                newvideo.VideoTitle = vid.VideoTitle & " " & i & "x" & DivideCount

                newlist.Add(newvideo)
            Next
        Else
            newlist.Add(vid)
        End If
        Return newlist
    End Function
    ''' <summary>
    ''' True when the current destination list contains either of two fixed GUID strings. An empty
    ''' or unset list compares equal to Nothing and yields False without searching.
    ''' </summary>
    Private Function ISSpecialAction() As Boolean
        Dim issp As Boolean = False
        If VideoInfo.ServerGuidList <> Nothing Then
            If VideoInfo.ServerGuidList.Contains("00000000-0000-0000-0000-222222222222") Then
                issp = True
            End If

            If VideoInfo.ServerGuidList.Contains("00000000-0000-0000-0000-333333333333") Then
                issp = True
            End If
        End If
        Return issp
    End Function
    ''' <summary>
    ''' Splitting into parts applies only to ordinary destinations with YoutubeExpress enabled;
    ''' every other case sends the shared VideoInfo as a single item. The preview picture is cleared
    ''' because the form switches to the progress view.
    ''' </summary>
    Private Function MakeVideoList(ByVal optioninfo As OptionsInfo) As System.Collections.Generic.List(Of VideoInfo)
        Dim videoList As New System.Collections.Generic.List(Of VideoInfo)
        If Not ISSpecialAction() Then
            If optioninfo.YoutubeExpress Then
                For Each vid As VideoInfo In MakeYoutubeExpressVideo(VideoInfo)
                    videoList.Add(vid)
                Next
            Else
                videoList.Add(VideoInfo)
            End If
        Else
            videoList.Add(VideoInfo)
        End If
        PreviewPicture.Image = Nothing
        Return videoList
    End Function
    ''' <summary>
    ''' Reads the options once and lists every task row before any encoding starts. It then
    ''' processes the clips in order, checking the shared cancel flag before each one so that a
    ''' cancel stops the clips not yet started.
    ''' </summary>
    Private Sub MakeVideo()
        Dim settings As New Settings
        Dim optioninfo As OptionsInfo = settings.GetOptions
        Dim VideoList As System.Collections.Generic.List(Of VideoInfo) = MakeVideoList(optioninfo)
        MakeTaskList(optioninfo, VideoList)
        Dim Ecount As Integer = Nothing

        For Each video As VideoInfo In VideoList
            If Library.SharedValue.UserCancel Then Exit For
            PrepareVideo(video, optioninfo, Ecount)
        Next

    End Sub
    ''' <summary>
    ''' Returns the first configured server of YouTube type, or an empty ServerInfo when there is
    ''' none.
    ''' </summary>
    Private Function GetMyYoutubeAccount() As ServerInfo
        Dim settings As New Settings
        Dim Youtubeserver As New ServerInfo
        For Each server As ServerInfo In settings.GetServers
            If server.ServerType = ServerType.Youtube Then
                Youtubeserver = server
                Exit For
            End If
        Next
        Return Youtubeserver
    End Function

    ''' <summary>
    ''' True when a destination of the clip is a YouTube server; failing that, true when any
    ''' configured server is one.
    ''' </summary>
    Private Function HaveYoutubeAccount(ByVal VideoInfo As VideoInfo) As Boolean
        Dim HaveAccount As Boolean = False
        Dim settings As New Settings
        For Each s As String In VideoInfo.ServerGuidList.Split(",")
            Dim server As ServerInfo = settings.GetServer(s)
            If server.ServerType = ServerType.Youtube Then
                HaveAccount = True
            End If
        Next
        If Not HaveAccount Then
            For Each server As ServerInfo In settings.GetServers
                If server.ServerType = ServerType.Youtube Then
                    HaveAccount = True
                    Exit For
                End If
            Next
        End If
        Return HaveAccount
    End Function
    ''' <summary>
    ''' Like HaveYoutubeAccount but limited to the clip's own destination list, with no fallback to
    ''' the configured servers.
    ''' </summary>
    Private Function YoutubeInTheList(ByVal VideoInfo As VideoInfo) As Boolean
        Dim HaveAccount As Boolean = False
        Dim settings As New Settings
        For Each s As String In VideoInfo.ServerGuidList.Split(",")
            Dim server As ServerInfo = settings.GetServer(s)
            If server.ServerType = ServerType.Youtube Then
                HaveAccount = True
            End If
        Next

        Return HaveAccount
    End Function
    ''' <summary>
    ''' Adds the progress rows for Facebook destinations. When YouTube is not among the
    ''' destinations, an extra YouTube-upload row comes first, which matches PrepareVideo uploading
    ''' to YouTube before posting to Facebook.
    ''' </summary>
    Private Sub AddFacebookTask(ByVal videoinfo As VideoInfo)
        Dim li As New ListViewItem
        Dim settings As New Settings
        If YoutubeInTheList(videoinfo) Then

            For Each s As String In videoinfo.ServerGuidList.Split(",")
                Dim server As ServerInfo = settings.GetServer(s)
                If server.ServerType = ServerType.Facebook Then
                    li.ImageIndex = ImageType.Waiting
                    li.SubItems.Add("Posting video on " & server.ServerName)
                    progresslistview.Items.Add(li)
                    ' A fresh item is made after each Add because one ListViewItem cannot be added
                    ' to a list view twice; the same pattern runs through MakeTaskList.
                    li = New ListViewItem
                End If

            Next
        Else
            li.ImageIndex = ImageType.Waiting
            li.SubItems.Add("Uploading video on Youtube for facebook")
            progresslistview.Items.Add(li)
            li = New ListViewItem
            For Each s As String In videoinfo.ServerGuidList.Split(",")
                Dim server As ServerInfo = settings.GetServer(s)
                If server.ServerType = ServerType.Facebook Then

                    li.ImageIndex = ImageType.Waiting
                    li.SubItems.Add("Posting video on " & server.ServerName)
                    progresslistview.Items.Add(li)
                    li = New ListViewItem
                End If

            Next
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds progresslistview with one row per step, in the order processing runs: encoding (one
    ''' or two passes), thumbnail, metadata, non-Facebook uploads, Facebook tasks, optional
    ''' archiving, and a final Finished row. Only the first encoding row starts as Working and the
    ''' rest as Waiting.
    ''' </summary>
    Private Sub MakeTaskList(ByVal options As OptionsInfo, ByVal VideoList As System.Collections.Generic.List(Of VideoInfo))
        Dim settings As New Settings
        Dim general As New General
        progresslistview.Items.Clear()
        progresslistview.SmallImageList = general.GetProgressImageList
        Dim li As New ListViewItem

        For Each vid As VideoInfo In VideoList
            If options.EnableMultiPass Then
                li.ImageIndex = ImageType.Working
                ' The label goes in a sub-item, so it sits in the second column while the item's
                ' own text stays empty.
                li.SubItems.Add("First pass video encoding")
                progresslistview.Items.Add(li)
                li = New ListViewItem
                li.ImageIndex = ImageType.Waiting
                li.SubItems.Add("Second pass video encoding")
                progresslistview.Items.Add(li)
                li = New ListViewItem
            Else
                li.ImageIndex = ImageType.Working
                li.SubItems.Add("Video encoding")
                progresslistview.Items.Add(li)
                li = New ListViewItem
            End If
            li.ImageIndex = ImageType.Waiting
            li.SubItems.Add("Making thumbnail")
            progresslistview.Items.Add(li)
            li = New ListViewItem

            li.ImageIndex = ImageType.Waiting
            li.SubItems.Add("Updating video meta description")
            progresslistview.Items.Add(li)
            li = New ListViewItem
            ' A comma marks several destinations. Each entry is looked up on its own, and every
            ' Facebook entry is left for the second loop so those rows follow the other uploads.
            If VideoInfo.ServerGuidList.Contains(",") Then

                For Each s As String In VideoInfo.ServerGuidList.Split(",")
                    Dim server As ServerInfo = settings.GetServer(s)
                    If server.ServerType <> ServerType.Facebook Then
                        li.ImageIndex = ImageType.Waiting
                        li.SubItems.Add("Uploading video on " & server.ServerName)
                        progresslistview.Items.Add(li)
                        li = New ListViewItem
                    End If

                Next
                For Each s As String In VideoInfo.ServerGuidList.Split(",")
                    Dim server As ServerInfo = settings.GetServer(s)
                    If server.ServerType = ServerType.Facebook Then

                        AddFacebookTask(VideoInfo)

                    End If

                Next

            Else
                ' With one destination, a special action is looked up with GetSpecialActionServer
                ' instead of GetServer.
                Dim destination As New ServerInfo
                If Not ISSpecialAction() Then
                    destination = settings.GetServer(vid.ServerGuidList)
                Else
                    destination = settings.GetSpecialActionServer(vid.ServerGuidList)
                End If
                If destination.ServerType = ServerType.Facebook Then
                    AddFacebookTask(VideoInfo)
                Else
                    li.ImageIndex = ImageType.Waiting
                    li.SubItems.Add("Uploading video on " & destination.ServerName)
                    progresslistview.Items.Add(li)
                    li = New ListViewItem
                End If
            End If

        Next
        If options.EnableVideoArchives Then
            li.ImageIndex = ImageType.Waiting
            li.SubItems.Add("Archiving video on Landalia servers")
            progresslistview.Items.Add(li)
            li = New ListViewItem
        End If

        li.ImageIndex = ImageType.Waiting
        li.SubItems.Add("Finished")
        progresslistview.Items.Add(li)
    End Sub
    ''' <summary>
    ''' Refresh repaints the label and Panel2 immediately, so the text shows even while a long step
    ''' blocks the message loop.
    ''' </summary>
    Private Sub UpdateStatusLabel(ByVal text As String)
        lblupdatelabel.Text = text
        lblupdatelabel.Refresh()
        Panel2.Refresh()
    End Sub
    ''' <summary>
    ''' Encodes one clip and, if that succeeds, sends it to each destination, then handles
    ''' notifications and clean-up. A failed conversion skips everything else, and any exception is
    ''' reported in an ErrorMessage window instead of being passed up to MakeVideo.
    ''' </summary>
    Private Sub PrepareVideo(ByVal videoinfo As VideoInfo, ByVal optioninfo As OptionsInfo, ByVal count As Integer)
        Dim settings As New Settings

        Try
            Dim ffmpeg As New FFMPEG
            If ffmpeg.ConvertVideo(videoinfo, ProgressBar1, lblupdatelabel, progresslistview) Then

                ' The flag is checked again because a cancel during encoding should prevent any
                ' upload.
                If Library.SharedValue.UserCancel Then Exit Sub
                Dim http As New Chilkat.Http
                http.UnlockComponent(UnlockCode.GetHTTPUnlockCode)
                ' Title, description and keywords are URL-encoded in place, so from here on
                ' videoinfo holds encoded text; the title is decoded again further down for
                ' display.
                videoinfo.VideoDescription = http.UrlEncode(videoinfo.VideoDescription)
                videoinfo.VideoKeywords = http.UrlEncode(videoinfo.VideoKeywords)
                videoinfo.VideoTitle = http.UrlEncode(videoinfo.VideoTitle)


                Dim UserSettings As New Settings
                ' With several destinations, every non-Facebook server gets the upload here, and
                ' Facebook servers are handled in the loop further down, after these uploads.
                If videoinfo.ServerGuidList.Contains(",") Then
                    For Each s As String In videoinfo.ServerGuidList.Split(",")
                        Dim server As ServerInfo = settings.GetServer(s)
                        If server.ServerType <> ServerType.Facebook Then
                            SendVideo(videoinfo, server, optioninfo)
                        End If
                    Next
                Else
                    Dim destination As New ServerInfo
                    If Not ISSpecialAction() Then
                        destination = settings.GetServer(videoinfo.ServerGuidList)
                    Else
                        destination = settings.GetSpecialActionServer(videoinfo.ServerGuidList)
                    End If
                    If destination.ServerType = ServerType.Facebook Then
                        If HaveYoutubeAccount(videoinfo) Then
                            destination = GetMyYoutubeAccount()
                        Else
                            destination = UserSettings.GetLandaliaYoutubeAccount
                        End If
                        destination = settings.GetServer(videoinfo.ServerGuidList)
                        ' When Upload returns False, the shared status is polled with DoEvents
                        ' until it reports TransfertComplete, then reset to WaitingProgress so the
                        ' next transfer starts from a known state.
                        Dim facebookUpload As New FaceBookUpload
                        If Not facebookUpload.Upload(destination, videoinfo) Then
                            Do While Library.SharedValue.VideoStatus <> FTPStatus.TransfertComplete
                                Application.DoEvents()
                            Loop
                            Library.SharedValue.VideoStatus = FTPStatus.WaitingProgress
                        End If
                        General.UpdateTaskList(progresslistview)
                    Else
                        SendVideo(videoinfo, destination, optioninfo)
                    End If
                End If
                If videoinfo.ServerGuidList.Contains(",") Then
                    For Each s As String In videoinfo.ServerGuidList.Split(",")
                        Dim server As ServerInfo = settings.GetServer(s)
                        If server.ServerType = ServerType.Facebook Then

                            ' If YouTube was already one of the destinations, the Facebook post
                            ' follows directly. Otherwise, when no YouTube URL is held yet, the
                            ' clip is sent to a YouTube account first.
                            If YoutubeInTheList(videoinfo) Then
                                Dim facebookUpload As New FaceBookUpload
                                If Not facebookUpload.Upload(server, videoinfo) Then
                                    Do While Library.SharedValue.VideoStatus <> FTPStatus.TransfertComplete
                                        Application.DoEvents()
                                    Loop
                                    Library.SharedValue.VideoStatus = FTPStatus.WaitingProgress
                                End If
                            Else
                                'We search for the youtube url
                                If Library.SharedValue.YoutubeURL = Nothing Then
                                    ' No YouTube URL is held for this clip yet. It is uploaded
                                    ' first to the user's own YouTube account, or to the account
                                    ' from GetLandaliaYoutubeAccount when none is configured.
                                    If HaveYoutubeAccount(videoinfo) Then
                                        SendVideo(videoinfo, GetMyYoutubeAccount, optioninfo)
                                    Else
                                        SendVideo(videoinfo, UserSettings.GetLandaliaYoutubeAccount, optioninfo)
                                    End If

                                End If

                                ' The Facebook post follows the YouTube upload and uses the same
                                ' wait-and-reset on SharedValue.VideoStatus when Upload returns
                                ' False.
                                Dim facebookUpload As New FaceBookUpload
                                If Not facebookUpload.Upload(server, videoinfo) Then
                                    Do While Library.SharedValue.VideoStatus <> FTPStatus.TransfertComplete
                                        Application.DoEvents()
                                    Loop
                                    Library.SharedValue.VideoStatus = FTPStatus.WaitingProgress
                                End If
                            End If
                            General.UpdateTaskList(progresslistview)

                        End If

                    Next
                End If
                ' Nothing below runs after a cancel: the output file is kept and no notification
                ' is sent.
                If Not Library.SharedValue.UserCancel Then
                    If videoinfo.UploadSuccess Then

                        ' Clips whose destination list holds the second fixed GUID string also
                        ' open an Iframe window that shows the video ID and the decoded title.
                        If videoinfo.ServerGuidList.Contains("00000000-0000-0000-0000-333333333333") Then
                            Dim frame As New Iframe()
                            frame.VideoID = videoinfo.VideoGuidID
                            frame.lbltitle.Text = http.UrlDecode(videoinfo.VideoTitle)
                            frame.Show()
                        End If

                        Dim optsettings As OptionsInfo = settings.GetOptions
                        ' The encoded output file is deleted unless the KeepCopy option asks to
                        ' keep it.
                        If Not optsettings.KeepCopy Then
                            System.IO.File.Delete(videoinfo.OutputVideoPath & videoinfo.OutputVideoName)
                        End If
                        ' The stored YouTube URL is cleared so the next clip's Facebook post does
                        ' not reuse it.
                        Library.SharedValue.YoutubeURL = Nothing
                        If videoinfo.UploadSuccess Then
                            If optsettings.EnablePopupNotification Then
                                Library.General.OpenURL("http://www.videoportal.example/video.aspx?vidid=" & videoinfo.VideoGuidID)
                            End If
                            If optsettings.EmailNotification Then
                                ' An e-mail is sent only when SharedValue.UserID is not -1.
                                If Library.SharedValue.UserID <> -1 Then
                                    SendNotification(videoinfo)
                                End If

                            End If

                        End If

                    Else
                        ' When the upload did not succeed, the video's entry is removed from the
                        ' video library by its GUID.
                        Dim videolib As New VideoLibrary.VideoLibrary
                        videolib.DeleteVideo(videoinfo.VideoGuidID)
                    End If

                End If

            End If
        Catch ex As Exception
            ' The full exception text goes to the error window's detail field, and the label shows
            ' a generic message.
            Dim errormessage As New ErrorMessage
            errormessage.strerror = ex.ToString
            errormessage.lblerror.Text = "A general error occurred"
            errormessage.Show()
        End Try
    End Sub

End Class
