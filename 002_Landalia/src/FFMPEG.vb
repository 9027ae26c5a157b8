' Turns a source video into an H.264 MP4 by running ffmpeg.exe as a hidden child process, tags it
' with AtomicParsley.exe, and makes and uploads thumbnails. ConvertVideo drives the flow: a one-
' or two-pass encode, then GetThumbNail on a worker thread fed through the two GetThumbNail
' fields, then AtomicParsley and ReplaceVideoFile. The encoders read ffmpeg's standard error for
' the input duration and the current time to move the progress bar. GetFrameSize must run before
' GetVideoBit and watermark_parameters, because it sets the FrameWidth and FrameHeight they read,
' and GetDestination may rename the output in the shared VideoInfo that later steps use.
Imports System.Threading
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports Landalia.Library
Imports Landalia.Library.Software
Imports System.IO
Imports Landalia.Library.InfoList
Imports System.Drawing

Public Class FFMPEG
    ''' <summary>
    ''' Output frame size last computed by GetFrameSize. GetVideoBit picks a bitrate tier from the
    ''' height, and watermark_parameters picks a logo size from the width. Both hold zero until
    ''' GetFrameSize has run on this instance.
    ''' </summary>
    Private FrameHeight As Integer
    Private FrameWidth As Integer
    ''' <summary>
    ''' Preset file names for ffmpeg's -fpre option, resolved against the application folder. The
    ''' first-pass preset is used only by pass 1 of the two-pass encode, and the other by every run
    ''' that carries audio.
    ''' </summary>
    Private ReadOnly FFmpegPreset As String = "libx264-superfast"
    Private ReadOnly FFmpegPresetFirstPass As String = "libx264-superfast_firstpass"
    ''' <summary>
    ''' Inputs for GetThumbNail, which runs on its own thread through a parameterless ThreadStart,
    ''' so ConvertVideo must assign both before starting that thread.
    ''' </summary>
    Dim GetThumbNailVideoInfo As VideoInfo
    Dim GetThumbNailFrameSize As String

    ''' <summary>
    ''' Runs the whole job on the calling UI thread, pumping messages with DoEvents between steps.
    ''' Returns False without doing anything when the user has already cancelled. Returns True once
    ''' every step has run without throwing, even when the tagging step was skipped. Any exception
    ''' comes back as an ApplicationException whose message is the full text of the original.
    ''' </summary>
    Public Function ConvertVideo(ByVal videoinfo As VideoInfo, ByVal progress As ProgressBar, ByVal updatelabel As Label, ByVal progresslistview As ListView) As Boolean
        If SharedValue.UserCancel = True Then
            Exit Function
        End If
        Dim sucesses As Boolean = False
        Try
            Dim mySettings As New Settings
            ' Two-pass encoding needs both the Pro flag and the EnableMultiPass option; every
            ' other case encodes in one pass.
            If SharedValue.ProVersion = True Then
                Dim options = mySettings.GetOptions
                If options.EnableMultiPass = True Then
                    TwoPass(videoinfo, progress, updatelabel, progresslistview)
                Else
                    OnePass(videoinfo, progress, updatelabel, progresslistview)
                End If
            Else
                OnePass(videoinfo, progress, updatelabel, progresslistview)
            End If

            ' Assigned after encoding, so the thread sees the OutputVideoName that GetDestination
            ' may have changed. Calling GetFrameSize again yields the same scaled size the encoder
            ' used, given unchanged settings, and sets FrameWidth and FrameHeight once more.
            GetThumbNailVideoInfo = videoinfo
            GetThumbNailFrameSize = GetFrameSize(videoinfo.FrameSize)
            Dim startThread As New ThreadStart(AddressOf Me.GetThumbNail)
            Dim thumbnailThread As New System.Threading.Thread(startThread)
            thumbnailThread.Start()

            updatelabel.Text = "Making thumbnail..."
            updatelabel.Refresh()
            Landalia2.Panel2.Refresh()

            ' The bar here is driven by the clock alone over a 14-second span, not by the
            ' thumbnail work. Each pass through the loop finds how many whole seconds remain. At
            ' 3.5 seconds in, 10.5 remain, which satisfies the test against 10 and 11 and shows
            ' 28. After 14 seconds it shows 100 and stays there until the thread finishes.
            Dim testTime As Date = Now.AddSeconds(14)
            progress.Value = 0
            ' Polls the thread without sleeping; DoEvents keeps the window repainting and handling
            ' input, including a cancel request, while the thumbnails are made.
            While thumbnailThread.IsAlive
                If testTime >= Now.AddSeconds(13) Then
                    progress.Value = 7
                End If
                If testTime >= Now.AddSeconds(12) And testTime < Now.AddSeconds(13) Then
                    progress.Value = 14
                End If
                If testTime >= Now.AddSeconds(11) And testTime < Now.AddSeconds(12) Then
                    progress.Value = 21
                End If
                If testTime >= Now.AddSeconds(10) And testTime < Now.AddSeconds(11) Then
                    progress.Value = 28
                End If
                If testTime >= Now.AddSeconds(9) And testTime < Now.AddSeconds(10) Then
                    progress.Value = 35
                End If
                If testTime >= Now.AddSeconds(8) And testTime < Now.AddSeconds(9) Then
                    progress.Value = 42
                End If
                If testTime >= Now.AddSeconds(7) And testTime < Now.AddSeconds(8) Then
                    progress.Value = 49
                End If
                If testTime >= Now.AddSeconds(6) And testTime < Now.AddSeconds(7) Then
                    progress.Value = 56
                End If
                If testTime >= Now.AddSeconds(5) And testTime < Now.AddSeconds(6) Then
                    progress.Value = 63
                End If
                If testTime >= Now.AddSeconds(4) And testTime < Now.AddSeconds(5) Then
                    progress.Value = 70
                End If
                If testTime >= Now.AddSeconds(3) And testTime < Now.AddSeconds(4) Then
                    progress.Value = 70
                End If
                If testTime >= Now.AddSeconds(2) And testTime < Now.AddSeconds(3) Then
                    progress.Value = 80
                End If
                If testTime >= Now.AddSeconds(1) And testTime < Now.AddSeconds(2) Then
                    progress.Value = 90
                End If
                If testTime < Now Then
                    progress.Value = 100
                End If
                Application.DoEvents()
            End While
            progress.Value = 100
            Library.General.UpdateTaskList(progresslistview)
            ' ReplaceVideoFile runs only when AtomicParsley reports that the tagging tool ran to
            ' the end, since only then can a tagged temp copy be expected next to the output.
            If Me.AtomicParsley(videoinfo, updatelabel, progress) = True Then
                Me.ReplaceVideoFile(videoinfo)
                Library.General.UpdateTaskList(progresslistview)
            End If
            sucesses = True


        Catch ex As Exception
            ' Wraps any failure, including those already wrapped by the helpers, so the caller
            ' always receives an ApplicationException.
            Throw New ApplicationException(ex.ToString)
        End Try
        Return sucesses
    End Function
    ''' <summary>
    ''' Call the OnePass process
    ''' </summary>
    Private Sub OnePass(ByVal videoinfo As VideoInfo, ByVal progress As ProgressBar, ByVal updatelabel As Label, ByVal progresslistview As ListView)
        ' Refresh paints the label at once, because the encode that follows keeps the thread busy
        ' between DoEvents calls.
        updatelabel.Text = "Encoding..."
        updatelabel.Refresh()
        Me.OnePassVideoEncoding(videoinfo, False, progress)
        Library.General.UpdateTaskList(progresslistview)
    End Sub

    Private Sub TwoPass(ByVal videoinfo As VideoInfo, ByVal progress As ProgressBar, ByVal updatelabel As Label, ByVal progresslistview As ListView)
        Me.TwoPassVideoEncoding(videoinfo, False, progress, updatelabel, progresslistview)
    End Sub

    ''' <summary>
    ''' Pass 1 analyses video only (-an) with the first-pass preset. Pass 2 repeats the same
    ''' scaling, bitrate, frame rate and watermark with audio added and writes the real output. Both
    ''' passes reuse one ProcessStartInfo and one Process object, and both point at the same output
    ''' path, which -y lets ffmpeg overwrite.
    ''' </summary>
    Private Sub TwoPassVideoEncoding(ByVal videoinfo As VideoInfo, ByVal YouTube As Boolean, ByVal progressbar As ProgressBar, ByVal updatelabel As Label, ByVal progresslistview As ListView)

        '**************************
        '--FOR TWO PASS
        '**************************
        'Process#1
        Dim mySettings As New Settings
        Dim audioType As String
        audioType = "libfaac"

        ' Called before GetVideoBit and watermark_parameters, which read the FrameHeight and
        ' FrameWidth that this call sets.
        Dim framesize As String = GetFrameSize(videoinfo.FrameSize)
        Dim startsecond As Integer = videoinfo.VideoStart
        Dim duration As Integer = videoinfo.Duration
        Dim videobitrate As String = GetVideoBit(videoinfo)

        Dim fr As String = GetFrameRate(videoinfo.FrameRate)
        ' Resolved once for both passes. GetDestination may change videoinfo.OutputVideoName here,
        ' and the later tagging and thumbnail steps depend on that change.
        Dim output As String = GetDestination(videoinfo)
        Dim inputDuration As Single = 0.0
        Dim startInfoPass1 As New ProcessStartInfo
        startInfoPass1.FileName = mySettings.GetAPPPath & "ffmpeg.exe"
        ' Both passes run in this working directory, where ffmpeg keeps its pass statistics, so
        ' pass 2 finds what pass 1 wrote.
        startInfoPass1.WorkingDirectory = mySettings.GetConfigPath

        ' ffmpeg writes its banner, the input Duration line and the running time= lines to
        ' standard error, which is read line by line below.
        startInfoPass1.RedirectStandardError = True
        updatelabel.Text = "Encoding..."
        updatelabel.Refresh()

        ' -ss (start second) and -t (length) trim the clip, -s sets the scaled size, -r the capped
        ' frame rate and -b the bitrate in kbit/s, followed by the optional watermark filter.
        ' Chr(34) wraps paths in double quotes so spaces survive.
        startInfoPass1.Arguments = "-i " & Chr(34) & videoinfo.InputVideoPath & videoinfo.InputVideoName & Chr(34) & " -vcodec libx264 -fpre " & Chr(34) & mySettings.GetAPPPath & FFmpegPresetFirstPass & Chr(34) & " -me_method epzs -ss " & startsecond.ToString & " -t " & duration.ToString & " -s " & framesize & " -ar 44100 -ab 120K -r " & fr & " -b " & videobitrate & "K " & watermark_parameters(videoinfo) & " -y -an -pass 1 -threads 0 " & Chr(34) & output & Chr(34)

        startInfoPass1.UseShellExecute = False
        startInfoPass1.CreateNoWindow = True
        startInfoPass1.WindowStyle = ProcessWindowStyle.Hidden

        Dim processHandlePass1 As New Process
        processHandlePass1.StartInfo = startInfoPass1
        processHandlePass1.Start()

        inputDuration = 0
        While True

            ' Cancellation is seen only between stderr lines. The method marks the upload as
            ' failed and returns without waiting for ffmpeg.
            If SharedValue.UserCancel = True Then
                videoinfo.UploadSuccess = False
                Exit Sub
            End If


            Dim s As String
            ' ReadLine blocks until ffmpeg writes a line or closes the stream; Nothing marks the
            ' end of output and ends the loop.
            s = processHandlePass1.StandardError.ReadLine
            Dim isError As Boolean = False
            Try
                If s Is Nothing Then Exit While

                If inputDuration = 0 Then

                    ' inputDuration stays 0 until FFmpeg prints the input duration. "Duration:
                    ' 00:01:30.50," gives 0*3600 + 1*60 + 30.5 = 90.5 seconds. Until then, "time="
                    ' lines are ignored.
                    Dim d As New Regex("Duration: ([0-9]{2}):([0-9]{2}):([0-9.]+),")
                    Dim r As Match = d.Match(s)
                    If r.Success Then
                        inputDuration = Single.Parse(r.Groups(1).Value) * 3600
                        inputDuration += Single.Parse(r.Groups(2).Value) * 60
                        inputDuration += Single.Parse(r.Groups(3).Value, Globalization.CultureInfo.InvariantCulture)
                    End If
                Else

                    ' Matches a time in plain seconds followed by a space, such as "time=45.25 ".
                    ' With the 90.5-second duration above, that gives 0.5, which UpdateProgressbar
                    ' turns into half of the bar's range. Lines without such a value leave the bar
                    ' as it is.
                    Dim t As New Regex("time=([0-9.]+) ")
                    Dim m As Match = t.Match(s)
                    If m.Success Then
                        Dim time As Single = 0
                        If isError Then
                        Else
                            time = Single.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
                        End If

                        Dim percent As Single = time / inputDuration
                        UpdateProgressbar(percent, progressbar)
                    End If
                End If
                Application.DoEvents()
            Catch ex As Exception
                ' A parse failure does not stop the encode. The bar switches to marquee style to
                ' show activity without a figure, and the loop moves on to the next line.
                isError = True
                Application.DoEvents()
                progressbar.Style = ProgressBarStyle.Marquee
            End Try
        End While

        ' Fills the bar once ffmpeg has closed standard error; a failure to set it is ignored.
        Try
            progressbar.Value = progressbar.Maximum
        Catch ex As Exception
        End Try

        ' Waits for the process to exit fully before pass 2 starts and reads pass 1's statistics.
        processHandlePass1.WaitForExit()
        Library.General.UpdateTaskList(progresslistview)


        '****************************************************

        'Process#2

        updatelabel.Text = "Encoding..."
        updatelabel.Refresh()

        ' Pass 2 adds the AAC audio encoder and the normal preset and drops -an. Everything else
        ' matches pass 1, so the statistics fit.
        startInfoPass1.Arguments = "-i " & Chr(34) & videoinfo.InputVideoPath & videoinfo.InputVideoName & Chr(34) & " -acodec " & audioType & " -vcodec libx264 -fpre " & Chr(34) & mySettings.GetAPPPath & FFmpegPreset & Chr(34) & " -me_method epzs -ss " & startsecond.ToString & " -t " & duration.ToString & " -s " & framesize & " -ar 44100 -ab 120K -r " & fr & " -b " & videobitrate & "K " & watermark_parameters(videoinfo) & " -y -pass 2 -threads 0 " & Chr(34) & output & Chr(34)

        processHandlePass1.StartInfo = startInfoPass1
        processHandlePass1.Start()

        ' Reset so pass 2 reads the Duration line from its own output before mapping time= values.
        inputDuration = 0

        While True
            If SharedValue.UserCancel = True Then
                videoinfo.UploadSuccess = False
                Exit Sub
            End If
            Dim ss As String
            ss = processHandlePass1.StandardError.ReadLine

            Dim isError As Boolean = False
            Try
                If ss Is Nothing Then Exit While

                If inputDuration = 0 Then
                    Dim dd As New Regex("Duration: ([0-9]{2}):([0-9]{2}):([0-9.]+),")
                    Dim rr As Match = dd.Match(ss)
                    If rr.Success Then
                        inputDuration = Single.Parse(rr.Groups(1).Value) * 3600
                        inputDuration += Single.Parse(rr.Groups(2).Value) * 60
                        inputDuration += Single.Parse(rr.Groups(3).Value, Globalization.CultureInfo.InvariantCulture)
                    End If
                Else
                    Dim tt As New Regex("time=([0-9.]+) ")

                    Dim mm As Match = tt.Match(ss)
                    If mm.Success Then
                        Dim time As Single = 0
                        If isError Then
                        Else
                            time = Single.Parse(mm.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
                        End If

                        Dim percent As Single = time / inputDuration
                        UpdateProgressbar(percent, progressbar)
                    End If
                End If
                Application.DoEvents()
            Catch ex As Exception
                isError = True
                Application.DoEvents()
                progressbar.Style = ProgressBarStyle.Marquee
            End Try
        End While
        Try
            progressbar.Value = progressbar.Maximum
        Catch ex As Exception
        End Try

        processHandlePass1.WaitForExit()
        Library.General.UpdateTaskList(progresslistview)
        ' Returns a bar left in marquee style by a parse failure to continuous, so the fixed
        ' values ConvertVideo sets later show as a filled bar.
        If progressbar.Style = ProgressBarStyle.Marquee Then
            progressbar.Style = ProgressBarStyle.Continuous
        End If
    End Sub
    ''' <summary>
    ''' Deletes every .log and .mbtree file directly in the given folder, the kinds of files a
    ''' multi-pass x264 encode leaves behind. Any error stops the sweep silently, which can leave
    ''' some files in place.
    ''' </summary>
    Private Sub DeleteLogFile(ByVal path As String)
        Try
            Dim targetDirectory As DirectoryInfo = New DirectoryInfo(path)
            Dim files = targetDirectory.GetFiles("*.log")
            For Each file In files
                file.Delete()
            Next
            files = targetDirectory.GetFiles("*.mbtree")
            For Each file In files
                file.Delete()
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' One ffmpeg run with audio and without a pass flag. Otherwise it builds the same command and
    ''' reads progress the same way as pass 2 of TwoPassVideoEncoding.
    ''' </summary>
    Private Sub OnePassVideoEncoding(ByVal videoinfo As VideoInfo, ByVal YouTube As Boolean, ByVal progressbar As ProgressBar)
        Dim audioType As String
        audioType = "libfaac"
        Dim mySettings As New Settings
        ' Called first because GetVideoBit and watermark_parameters below read the frame size
        ' fields it sets.
        Dim framesize As String = GetFrameSize(videoinfo.FrameSize)
        Dim appPath As String = mySettings.GetAPPPath
        Dim startsecond As Integer = videoinfo.VideoStart
        Dim duration As Integer = videoinfo.Duration

        Dim videobit As String = GetVideoBit(videoinfo)
        Dim fr As String = GetFrameRate(videoinfo.FrameRate)
        Dim output As String = GetDestination(videoinfo)

        Dim startInfoPass1 As New ProcessStartInfo
        startInfoPass1.FileName = appPath & "ffmpeg.exe"
        startInfoPass1.Arguments = "-i " & Chr(34) & videoinfo.InputVideoPath & videoinfo.InputVideoName & Chr(34) & " -acodec " & audioType & " -vcodec libx264 -fpre " & Chr(34) & appPath & FFmpegPreset & Chr(34) & " -me_method epzs -ss " & startsecond.ToString & " -t " & duration.ToString & " -s " & framesize & " -ar 44100 -ab 120K -r " & fr & " -b " & videobit & "K " & watermark_parameters(videoinfo) & " -y -threads 0 " & Chr(34) & output & Chr(34)
        startInfoPass1.UseShellExecute = False
        startInfoPass1.CreateNoWindow = True
        startInfoPass1.WindowStyle = ProcessWindowStyle.Hidden
        startInfoPass1.RedirectStandardError = True


        Dim encoder As New Process
        encoder.StartInfo = startInfoPass1
        encoder.Start()

        Dim inputDuration As Single = 0
        While True
            If SharedValue.UserCancel = True Then
                videoinfo.UploadSuccess = False
                Exit Sub
            End If


            Dim s As String
            s = encoder.StandardError.ReadLine


            Dim isError As Boolean = False

            Try

                If s Is Nothing Then Exit While
                If inputDuration = 0 Then

                    Dim d As New Regex("Duration: ([0-9]{2}):([0-9]{2}):([0-9.]+),")
                    Dim r As Match = d.Match(s)


                    If r.Success Then
                        ' A number that will not parse leaves inputDuration at zero. The next
                        ' Duration line then gets another try, instead of the failure reaching the
                        ' outer handler.
                        Try
                            inputDuration = Single.Parse(r.Groups(1).Value) * 3600
                            inputDuration += Single.Parse(r.Groups(2).Value) * 60
                            inputDuration += Single.Parse(r.Groups(3).Value, Globalization.CultureInfo.InvariantCulture)
                        Catch ex As Exception

                        End Try
                    End If


                Else
                    Dim t As New Regex("time=([0-9.]+) ")
                    Dim m As Match = t.Match(s)


                    If m.Success Then
                        ' Only format and overflow errors are absorbed here. Any other exception
                        ' reaches the outer handler, which switches the bar to marquee style.
                        Try
                            Dim time As Single = 0
                            If isError Then
                            Else
                                time = Single.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture)
                            End If

                            Dim percent As Single = time / inputDuration
                            UpdateProgressbar(percent, progressbar)
                        Catch ex As FormatException
                        Catch ex As OverflowException
                        End Try

                    End If
                End If
                Application.DoEvents()
            Catch ex As Exception
                isError = True

                Application.DoEvents()
                progressbar.Style = ProgressBarStyle.Marquee
            End Try

        End While
        progressbar.Value = progressbar.Maximum
        encoder.WaitForExit()

        If progressbar.Style = ProgressBarStyle.Marquee Then
            progressbar.Style = ProgressBarStyle.Continuous
        End If
    End Sub

    ''' <summary>
    ''' Lets a call from a worker thread be marshalled onto the thread that owns the progress bar.
    ''' </summary>
    Public Delegate Sub UpdateProgressbarDelegate(ByVal value As Double, ByVal progressBar1 As ProgressBar)
    ''' <summary>
    ''' Takes a fraction of the bar's range, 0 for empty and 1 for full. With a 0 to 100 bar, 0.136
    ''' gives 13.6, which VB's conversion to the Integer Value rounds to 14. A fraction outside 0 to
    ''' 1 makes the Value setter throw; the empty Catch absorbs that and the bar keeps its old
    ''' value.
    ''' </summary>
    Public Sub UpdateProgressbar(ByVal value As Double, ByVal progressBar1 As ProgressBar)
        Try
            If IsNumeric(value) Then
                ' When called off the UI thread, the method re-enters itself through Invoke with
                ' the same arguments, so the Else branch always runs on the owning thread.
                If progressBar1.InvokeRequired Then
                    Dim d As New UpdateProgressbarDelegate(AddressOf UpdateProgressbar)
                    progressBar1.Invoke(d, New Object() {value, progressBar1})
                Else
                    progressBar1.Value = progressBar1.Minimum + (value * (progressBar1.Maximum - progressBar1.Minimum))
                    Application.DoEvents()
                End If

            End If
        Catch : End Try
    End Sub

    ''' <summary>
    ''' AtomicParsley writes its tagged copy beside the original as
    ''' "&lt;name&gt;-temp-&lt;digits&gt;.mp4". This finds that copy, deletes the untagged file and
    ''' gives the copy the original name. Stripping ".mp4" turns "clip.mp4" into the pattern
    ''' "clip-temp-*.mp4"; with several matches, the last one listed wins.
    ''' </summary>
    Private Sub ReplaceVideoFile(ByVal videoinfo As VideoInfo)
        Try
            Dim targetDirectory As DirectoryInfo = New DirectoryInfo(videoinfo.OutputVideoPath)
            Dim tempVideoName = videoinfo.OutputVideoName.Replace(".mp4", "")
            Dim files = targetDirectory.GetFiles(tempVideoName & "-temp-*.mp4")
            Dim tempName As String = ""

            For Each file In files
                tempName = file.Name
            Next

            ' VB compares a string with Nothing as with an empty string, so this holds only when a
            ' temp file was found. With none, the untagged file stays in place.
            If tempName <> Nothing Then
                System.IO.File.Delete(videoinfo.OutputVideoPath & videoinfo.OutputVideoName)
                My.Computer.FileSystem.RenameFile(videoinfo.OutputVideoPath & tempName, videoinfo.OutputVideoName)
            End If
        Catch ex As Exception
            ' Any failure is reported only as this fixed code; the original exception is not
            ' passed on.
            Throw New ApplicationException("Code : 100")
        End Try
    End Sub
    ''' <summary>
    ''' Applies the Windows command-line quoting rules for a value the caller will wrap in double
    ''' quotes. Each quote gets a backslash, any backslashes right before it are doubled, and
    ''' trailing backslashes are doubled so they cannot escape the closing quote. For example, say
    ''' "hi"\ becomes say \"hi\"\\.
    ''' </summary>
    Private Function EscapeArgument(ByVal value As String) As String
        Return Regex.Replace(Regex.Replace(value, "(\\*)""", "$1$1\"""), "(\\+)$", "$1$1")
    End Function
    ''' <summary>
    ''' Builds the AtomicParsley command line, with the output file first in double quotes and the
    ''' metadata options after it. Title, description and keywords are added only when set, and they
    ''' are escaped. The comment is fixed text, and the VideoGuidID value goes unquoted into the
    ''' encoding-tool field inside square brackets.
    ''' </summary>
    Private Function MakeArgumentsForAtomic(ByVal videoinfo As VideoInfo) As String
        Try
            Dim command As New System.Text.StringBuilder
            command.Append(Chr(34) & videoinfo.OutputVideoPath & videoinfo.OutputVideoName & Chr(34))
            If videoinfo.VideoTitle <> Nothing Then command.Append(" --title " & Chr(34) & EscapeArgument(videoinfo.VideoTitle) & Chr(34))
            command.Append(" --comment " & Chr(34) & "Video broadcasted with Landalia" & Chr(34))
            If videoinfo.VideoDescription <> Nothing Then command.Append(" --description " & Chr(34) & EscapeArgument(videoinfo.VideoDescription) & Chr(34))
            If videoinfo.VideoKeywords <> Nothing Then command.Append(" --keyword " & Chr(34) & EscapeArgument(videoinfo.VideoKeywords) & Chr(34))
            command.Append(" --encodingTool LandaliaID[" & videoinfo.VideoGuidID & "]")

            Return command.ToString
        Catch ex As Exception
            Throw New ApplicationException("Code : 101")
        End Try
    End Function
    ''' <summary>
    ''' Tries to open the file for reading and writing with both kinds of sharing locked. A failure
    ''' means another process holds it, and the function returns True. A missing file, or one that
    ''' opens, falls through to the default False.
    ''' </summary>
    Public Function FileInUse(ByVal sFile As String) As Boolean
        Dim i As Short
        If File.Exists(sFile) Then
            Try
                ' FreeFile supplies an unused VB file number, which FileClose releases straight
                ' after the test.
                i = FreeFile()
                FileOpen(i, sFile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(i)
            Catch
                Return True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Returns False without doing anything when the user has cancelled or the output file is
    ''' locked or missing. Otherwise it runs AtomicParsley.exe, waits for it, then plays an 8-second
    ''' timed animation on the bar. Cancelling during that animation also returns False. True tells
    ''' ConvertVideo to swap in the tagged temp copy.
    ''' </summary>
    Private Function AtomicParsley(ByVal videoinfo As VideoInfo, ByVal updatelabel As Label, ByVal progress As ProgressBar) As Boolean
        If SharedValue.UserCancel = True Then
            Exit Function
        End If
        If FileInUse(videoinfo.OutputVideoPath & videoinfo.OutputVideoName) = True Then
            Exit Function
        End If

        If System.IO.File.Exists(videoinfo.OutputVideoPath & videoinfo.OutputVideoName) = False Then
            Exit Function
        End If

        updatelabel.Text = "Updating video..."
        updatelabel.Refresh()
        Landalia2.Panel2.Refresh()

        progress.Value = 20

        Dim sucesses As Boolean = False
        Try

            Dim mySettings As New Settings
            Dim options = mySettings.GetOptions
            Dim AtomicProcess As New Process
            ' Unlike the ffmpeg runs, UseShellExecute keeps its default here and no output stream
            ' is redirected; the call only waits for the tool to exit.
            AtomicProcess.StartInfo.FileName = mySettings.GetAPPPath & "AtomicParsley.exe"
            AtomicProcess.StartInfo.Arguments = MakeArgumentsForAtomic(videoinfo)
            AtomicProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            AtomicProcess.Start()
            AtomicProcess.WaitForExit()
            AtomicProcess.Close()
            ' Uses the same clock-driven scheme as ConvertVideo, over 8 seconds after the tool
            ' exits. At 2.5 seconds in, 5.5 remain, which falls between 5 and 6 and shows 50. The
            ' loop ends once the time is up, and 100 is shown.
            Dim testTime As Date = Now.AddSeconds(8)
            While testTime > Now
                If SharedValue.UserCancel = True Then
                    videoinfo.UploadSuccess = False
                    Exit Function
                End If

                If testTime >= Now.AddSeconds(7) Then
                    progress.Value = 30
                End If
                If testTime >= Now.AddSeconds(6) And testTime < Now.AddSeconds(7) Then
                    progress.Value = 40
                End If
                If testTime >= Now.AddSeconds(5) And testTime < Now.AddSeconds(6) Then
                    progress.Value = 50
                End If
                If testTime >= Now.AddSeconds(4) And testTime < Now.AddSeconds(5) Then
                    progress.Value = 60
                End If
                If testTime >= Now.AddSeconds(3) And testTime < Now.AddSeconds(4) Then
                    progress.Value = 70
                End If
                If testTime >= Now.AddSeconds(2) And testTime < Now.AddSeconds(3) Then
                    progress.Value = 80
                End If
                If testTime >= Now.AddSeconds(1) And testTime < Now.AddSeconds(2) Then
                    progress.Value = 90
                End If
                Application.DoEvents()

            End While
            progress.Value = 100
            sucesses = True

        Catch ex As Exception
            Throw New ApplicationException("Code : 102")
        End Try
        Return sucesses

    End Function

    ''' <summary>
    ''' Runs on the worker thread started by ConvertVideo, reads only the two handoff fields and
    ''' touches no controls. It grabs a frame from the middle of the encoded output twice with
    ''' ffmpeg: thumb.jpg, 100 pixels high, and bigthumb.jpg, 480 pixels high, both in the config
    ''' folder. It then uploads when AuthenticateArchiveServer returns True.
    ''' </summary>
    Private Sub GetThumbNail()
        If SharedValue.UserCancel = True Then
            Exit Sub
        End If
        Try

            Dim vigleoserver As New UploadLibrary.LandaliaServerUpload
            ' The size has the form "WxH" and Chr(120) is "x", so "852x480" gives 852 and 480.
            Dim videowidth As Integer = GetThumbNailFrameSize.Split(Chr(120))(0)
            Dim videoheight As Integer = GetThumbNailFrameSize.Split(Chr(120))(1)

            Dim mySettings As New Settings
            Dim thumbpath As String = mySettings.GetAPPPath
            ' Half the duration, cut to a whole second at the "." (Chr(46)). A 91-second clip
            ' gives 45.5 and seeks to second 45.
            Dim seekSecond As Integer = (GetThumbNailVideoInfo.Duration / 2).ToString.Split(Chr(46))(0)
            Dim videofile As String = GetThumbNailVideoInfo.OutputVideoPath & GetThumbNailVideoInfo.OutputVideoName
            Dim thumbnail As String = mySettings.GetConfigPath & "thumb.jpg"

            Dim framesizesplit As Double
            framesizesplit = videoheight / 100
            ' Keeps the aspect ratio at a height of 100. For 852x480 the factor is 4.8 and 852 /
            ' 4.8 = 177.5, which GetWidth makes the even width 176, giving "176x100".
            Dim newFrameSize As String = GetWidth(videowidth / framesizesplit) & "x100"

            Dim startInfoPass1 As New ProcessStartInfo
            startInfoPass1.FileName = thumbpath & "ffmpeg.exe"
            startInfoPass1.Arguments = "-y -i " & Chr(34) & videofile & Chr(34) & " -ss " & seekSecond & " -vframes 1 -s " & newFrameSize & " -an " & Chr(34) & thumbnail & Chr(34)
            startInfoPass1.UseShellExecute = False
            startInfoPass1.CreateNoWindow = True
            startInfoPass1.WindowStyle = ProcessWindowStyle.Hidden

            Dim encoder As New Process
            encoder.StartInfo = startInfoPass1
            encoder.Start()
            encoder.WaitForExit()

            ' The same scaling at a height of 480; an 852x480 output keeps its size, since the
            ' factor is 1.
            framesizesplit = videoheight / 480
            thumbnail = mySettings.GetConfigPath & "bigthumb.jpg"
            newFrameSize = GetWidth(videowidth / framesizesplit) & "x480"
            startInfoPass1.FileName = thumbpath & "ffmpeg.exe"
            startInfoPass1.Arguments = "-y -i " & Chr(34) & videofile & Chr(34) & " -ss " & seekSecond & " -vframes 1 -s " & newFrameSize & " -an " & Chr(34) & thumbnail & Chr(34)
            startInfoPass1.UseShellExecute = False
            startInfoPass1.CreateNoWindow = True
            startInfoPass1.WindowStyle = ProcessWindowStyle.Hidden
            encoder.StartInfo = startInfoPass1
            encoder.Start()
            encoder.WaitForExit()
            thumbnail = mySettings.GetConfigPath & "thumb.jpg"

            ' The upload is attempted only after authentication succeeds; either call failing
            ' lands in the handler below and is logged.
            If vigleoserver.AuthenticateArchiveServer(Me.GetThumbNailVideoInfo) = True Then
                vigleoserver.UploadThumbToArchiveServer(Me.GetThumbNailVideoInfo)
            End If
        Catch ex As Exception
            ' This runs on its own thread, where a thrown exception would end the program.
            General.LogError("Code : 103 " & ex.ToString, General.LogFrom.LandaliaVideoServices)
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for no watermark, or a " -vfilters" option that loads an image with the movie
    ''' source and places it over the video with overlay=x:y. Non-Pro always gets the built-in logo
    ''' 7 pixels from the left and bottom. Pro picks by WatermarkType: 0 for none, 1 for the
    ''' built-in logo placed the same way, 2 for the user's image at a chosen corner, used only if
    ''' that file exists.
    ''' </summary>
    Private Function watermark_parameters(ByVal videoinfo As VideoInfo) As String
        Dim result As String = String.Empty
        Try
            Dim distance As String = ""
            Dim parameter As String = ""
            If SharedValue.ProVersion = True Then
                Dim options As New OptionsInfo()
                Dim mySettings As New Settings
                options = mySettings.GetOptions
                Select Case options.WatermarkType
                    Case 0
                        'do nothing
                    Case 1
                        distance = "7"
                        parameter = "main_h-overlay_h-7"
                        Dim s As IO.Stream
                        ' Reads FrameWidth, so GetFrameSize must have run. Outputs narrower than
                        ' 600 pixels get the 80x40 logo, and others get the 100x50 one.
                        If Me.FrameWidth < 600 Then
                            s = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & ".PoweredBy_80x40.png")
                        Else
                            s = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & ".PoweredBy_100x50.png")
                        End If
                        ' The embedded image is written out as logo.png in the config folder on
                        ' every call, because the filter loads the logo from a file path.
                        Dim bmpTemp As Bitmap = New Bitmap(Image.FromStream(s))
                        Dim logoSettings As New Settings
                        Dim path As String = logoSettings.GetConfigPath & "logo.png"
                        bmpTemp.Save(path)
                        Dim ext As String = "png"
                        ' Gives, for example, -vfilters "movie=0:png:'<config>logo.png' [logo];
                        ' [in][logo] overlay=7:main_h-overlay_h-7:1 [out]". Chr(39) puts the path
                        ' in single quotes inside the double-quoted filter.
                        result = " -vfilters " & Chr(34) & "movie=0:" & ext & ":" & Chr(39) & path & Chr(39) & " [logo]; [in][logo] overlay=" & distance & ":" & parameter & ":1 [out]" & Chr(34)
                    Case 2
                        ' Corner positions sit 10 pixels in from the edges. ffmpeg evaluates
                        ' main_w-overlay_w-10 and main_h-overlay_h-10 against the video and image
                        ' sizes.
                        Select Case options.WatermarkDisplay
                            Case 0 'left top
                                distance = "10"
                                parameter = "10"
                            Case 1 'right top
                                distance = "main_w-overlay_w-10"
                                parameter = "10"
                            Case 2 'left bottom
                                distance = "10"
                                parameter = "main_h-overlay_h-10"
                            Case 3 'right bottom
                                distance = "main_w-overlay_w-10"
                                parameter = "main_h-overlay_h-10"
                        End Select
                        If New FileInfo(options.WatermarkPath).Exists = True Then
                            Dim f_Info As New FileInfo(options.WatermarkPath)
                            Dim right As String = f_Info.Extension
                            ' The format name given to movie is the file extension without its
                            ' dot, for example "png" for logo.png.
                            Dim ext As String = right.Replace(".", "")
                            result = " -vfilters " & Chr(34) & "movie=0:" & ext & ":" & Chr(39) & options.WatermarkPath & Chr(39) & " [logo]; [in][logo] overlay=" & distance & ":" & parameter & ":1 [out]" & Chr(34)
                        End If
                End Select
            Else
                distance = "7"
                parameter = "main_h-overlay_h-7"
                Dim s As IO.Stream
                If Me.FrameWidth < 600 Then
                    s = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & ".PoweredBy_80x40.png")
                Else
                    s = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(My.Application.Info.ProductName & ".PoweredBy_100x50.png")
                End If
                Dim bmpTemp As Bitmap = New Bitmap(Image.FromStream(s))
                Dim mySettings As New Settings
                Dim path As String = mySettings.GetConfigPath & "logo.png"
                bmpTemp.Save(path)
                Dim ext As String = "png"
                result = " -vfilters " & Chr(34) & "movie=0:" & ext & ":" & Chr(39) & path & Chr(39) & " [logo]; [in][logo] overlay=" & distance & ":" & parameter & ":1 [out]" & Chr(34)
            End If
            Return result
        Catch ex As Exception
            Throw New ApplicationException("Code : 104")
        End Try
    End Function


    ''' <summary>
    ''' Caps the output frame rate by its whole-number part. Below 25 gives 25, 26 to 30 keeps the
    ''' original text with its decimals, above 30 gives 30, and exactly 25 keeps the starting value
    ''' 25. So "23.976" gives "25", "29.97" stays "29.97" and "59.94" gives "30".
    ''' </summary>
    Private Function GetFrameRate(ByVal rate As String) As String
        Dim result As String
        Try
            Dim strrate As Integer = rate.Split(Chr(46))(0)
            result = 25
            If strrate < 25 Then result = 25
            If strrate > 25 And strrate < 31 Then result = rate
            If strrate > 30 Then result = 30
            Return result
        Catch ex As Exception
            Throw New ApplicationException("Code : 105")
        End Try
    End Function
    ''' <summary>
    ''' Picks a file name not yet present in the output folder. If "clip.mp4" and "clip (2).mp4"
    ''' exist, the result is "clip (3).mp4". Each try is built from the original name, so the
    ''' suffixes never stack. A newly chosen name is written back into videoinfo.OutputVideoName,
    ''' which the tagging, replacement and thumbnail steps then use.
    ''' </summary>
    Private Function GetDestination(ByVal videoinfo As VideoInfo) As String
        Try
            Dim ext As String = ".mp4"
            Dim destination As String = videoinfo.OutputVideoPath & videoinfo.OutputVideoName
            Dim newOutputVideoName As String = ""
            Dim i As Integer = 1
            While New System.IO.FileInfo(destination).Exists
                i += 1
                destination = videoinfo.OutputVideoPath & videoinfo.OutputVideoName.Replace(ext, " (") & i & ")" & ext
                newOutputVideoName = videoinfo.OutputVideoName.Replace(ext, " (") & i & ")" & ext
            End While
            If newOutputVideoName <> Nothing Then videoinfo.OutputVideoName = newOutputVideoName
            Return destination
        Catch ex As Exception
            Throw New ApplicationException("Code : 106")
        End Try
    End Function
    ''' <summary>
    ''' Keeps the requested bitrate up to 800 kbit/s. Above that, it caps by the output height in
    ''' FrameHeight (so GetFrameSize must run first) and by whether the input size is widescreen.
    ''' For 2500 requested and an 852x480 output from a 1280x720 input, 480 falls in the 480 to 719
    ''' tier and 1280/720 is about 1.78, so the result is 1200.
    ''' </summary>
    Public Function GetVideoBit(ByVal videoinfo As VideoInfo) As String
        Try
            Dim VideoBit As Integer = videoinfo.VideoBitRate
            If videoinfo.VideoBitRate > 800 Then
                If FrameHeight < 479 Then
                    If Is169Ratio(videoinfo.FrameSize) = True Then
                        VideoBit = 800
                    Else
                        VideoBit = 600
                    End If
                End If
                If FrameHeight > 479 And FrameHeight < 720 Then
                    If Is169Ratio(videoinfo.FrameSize) = True Then
                        VideoBit = 1200
                    Else
                        VideoBit = 1000
                    End If
                End If
                If FrameHeight > 719 And FrameHeight < 1080 Then
                    If Is169Ratio(videoinfo.FrameSize) = True Then
                        VideoBit = 2000
                    Else
                        VideoBit = 1500
                    End If
                End If
                If FrameHeight >= 1080 Then
                    If Is169Ratio(videoinfo.FrameSize) = True Then
                        VideoBit = 3500
                    Else
                        VideoBit = 3000
                    End If
                End If
            End If
            Return VideoBit
        Catch ex As Exception
            Throw New ApplicationException("Code : 107")
        End Try
    End Function
    ''' <summary>
    ''' Treats a width-to-height ratio above 1.59 as widescreen. 1280x720 gives about 1.78 and is
    ''' True; 640x480 gives 1.33 and is False. A size that cannot be split and parsed gives False
    ''' instead of throwing.
    ''' </summary>
    Private Function Is169Ratio(ByVal framesize As String) As Boolean
        Try
            Dim sucesses As Boolean = False
            Try
                Dim ratioWidth As Integer = framesize.Split(Chr(120))(0)
                Dim ratioHeight As Integer = framesize.Split(Chr(120))(1)
                Dim result As String = ratioWidth / ratioHeight
                result.Replace(",", ".")
                If result > 1.59 Then
                    sucesses = True
                End If
            Catch ex As Exception
            End Try
            Return sucesses
        Catch ex As Exception
            Throw New ApplicationException("Code : 109")
        End Try
    End Function
    ''' <summary>
    ''' Scales the input "WxH" to a standard height band, keeping the aspect ratio and an even width
    ''' from GetWidth. By default: below 320 unchanged, 320 to 359 becomes 320, 360 to 479 becomes
    ''' 360, and 480 and up becomes 480. With the Pro 1080p option, 480 to 719 becomes 480, 720 to
    ''' 1079 becomes 720, and 1080 and up becomes 1080. So 1280x720 becomes 852x480 by default
    ''' (1280/1.5 = 853.3, made even) but stays 1280x720 with the option.
    ''' </summary>
    Private Function GetFrameSize(ByVal framesize As String) As String
        Try
            Dim result As String = framesize
            Dim inputWidth As Integer = framesize.Split(Chr(120))(0)
            Dim inputHeight As Integer = framesize.Split(Chr(120))(1)

            Dim value1080P As Boolean = False
            If SharedValue.ProVersion = True Then
                Dim mySettings As New Settings
                Dim options As OptionsInfo = mySettings.GetOptions
                If options.Enable1080P = True Then
                    value1080P = True
                End If
            End If
            If value1080P = False Then
                If inputHeight < 320 Then result = framesize
                If inputHeight > 319 And inputHeight < 360 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 320
                    result = GetWidth(inputWidth / sizesplit) & "x320"
                End If
                If inputHeight > 359 And inputHeight < 480 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 360
                    result = GetWidth(inputWidth / sizesplit) & "x360"
                End If

                If inputHeight > 479 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 480
                    result = GetWidth(inputWidth / sizesplit) & "x480"
                End If
            Else
                If inputHeight < 320 Then result = framesize
                If inputHeight > 319 And inputHeight < 360 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 320
                    result = GetWidth(inputWidth / sizesplit) & "x320"
                End If
                If inputHeight > 359 And inputHeight < 480 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 360
                    result = GetWidth(inputWidth / sizesplit) & "x360"
                End If

                If inputHeight > 479 And inputHeight < 720 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 480
                    result = GetWidth(inputWidth / sizesplit) & "x480"
                End If
                If inputHeight > 719 And inputHeight < 1080 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 720
                    result = GetWidth(inputWidth / sizesplit) & "x720"
                End If

                If inputHeight > 1079 Then
                    Dim sizesplit As Double
                    sizesplit = inputHeight / 1080
                    result = GetWidth(inputWidth / sizesplit) & "x1080"
                End If
            End If


            ' Every path that returns sets these fields, which GetVideoBit and
            ' watermark_parameters read afterwards.
            Me.FrameWidth = result.Split(Chr(120))(0)
            Me.FrameHeight = result.Split(Chr(120))(1)
            Return result
        Catch ex As Exception
            Throw New ApplicationException("Code : 110")
        End Try
    End Function
    ''' <summary>
    ''' Turns a computed width, passed as text, into an even whole number. A decimal comma from the
    ''' current culture becomes a point, the fraction is cut off, and an odd result drops by one, so
    ''' 853.33 gives 852. H.264 with 4:2:0 chroma needs even dimensions.
    ''' </summary>
    Private Function GetWidth(ByVal width As String) As String
        Try
            width = width.Replace(",", ".")
            width = width.Split(Chr(46))(0)
            If width Mod 2 = 0 Then Return width
            Return width - 1
        Catch ex As Exception
            Throw New ApplicationException("Code : 111")
        End Try
    End Function

End Class
