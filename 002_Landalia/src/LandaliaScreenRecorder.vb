' Records the whole screen, or one titled window picked from a list of running processes, to a
' numbered AVI file in a Recording folder under the configured working directory. Starting a
' recording reads the saved options and sets up the capture control. If Start throws, it retries
' with fewer features. Stopping, by the stop button or by the lite-version timer, re-enables the
' start and done buttons. The filename field links recording to closing: the close handler passes
' that file to Landalia2 when it exists on disk.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Landalia.Library

''' <summary>
''' Small top-most form that records either the whole screen or one window chosen from a list, then
''' hands the saved file to Landalia2 when it closes.
''' </summary>
Public Class LandaliaScreenRecorder
    ''' <summary>
    ''' Empty until a recording is started; the close handler only hands a file to Landalia2 when
    ''' this is non-empty.
    ''' </summary>
    Public filename As String = ""
    ''' <summary>
    ''' Builds "&lt;path&gt;\Recording\" whether or not path already ends with a backslash, creates
    ''' the folder (no error if it already exists) and returns the first free file name in it.
    ''' </summary>
    Public Shared Function GetVideoPath(path As String) As String
        If Not path.EndsWith("\") Then path += "\"
        path += "Recording\"
        Directory.CreateDirectory(path)
        Return GetFileName(path)
    End Function
    Private Shared Function GetFileName(path As String) As String
        Dim filename As String = path + "ScreenRecording.avi"
        ' count is raised before its first use, so the names tried are ScreenRecording.avi, then
        ' "ScreenRecording (2).avi", "(3)" and so on, until one is not on disk.
        Dim count As Integer = 1
        While (New FileInfo(filename).Exists)
            count += 1
            filename = path + "ScreenRecording (" & count & ").avi"
        End While
        Return filename
    End Function
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Recording a single window shrinks the form to a small panel at the bottom right of the
        ' screen, leaving the chosen window visible.
        If txtspecificapplication.Checked Then            'resize
            Me.Width = 265
            Me.Height = 110
            Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 270, My.Computer.Screen.WorkingArea.Height - 115)
        End If
        Try 'Get the settings from local settings
            Dim sw As Software.Settings
            sw = New Software.Settings()
            Dim optionsInfo As InfoList.OptionsInfo = sw.GetOptions()
            'Save the filename
            filename = GetVideoPath(optionsInfo.WorkingDirectory)
            'disable start button
            Button1.Enabled = False
            'enable stop button
            Button2.Enabled = True
            'disable done button
            Button4.Enabled = False
            'always stay on top
            Me.TopMost = True
            'Capture mouse
            AxScreen2Video1.Capture = True
            'choose the save path
            AxScreen2Video1.FileName = filename
            'License Key Needed for activation
            AxScreen2Video1.LicenseKey = "YOUR_LICENSE_KEY"
            'Video Frame Rate per second
            AxScreen2Video1.FPS = 25
            'Specify if the mouse cursor is to be captured
            AxScreen2Video1.CaptureCursor = True
            'Specify if avi file is to be generated or wmv file
            AxScreen2Video1.OutputWMV = False
            'Specify if Compression per frame is to be done. This is default true
            AxScreen2Video1.UseVideoCompressor = True
            'Specify is audio is to be compressed. This is default true
            AxScreen2Video1.UseAudioCompressor = True

            ' inputAudio ends as the zero-based position of the device whose name matches the
            ' saved setting; with no match it equals the device count, e.g. 3 for three devices.
            ' Errors while enumerating are ignored.
            Dim inputAudio As Integer = 0
            Dim found = False
            Try
                For Each audioDevice As SCREEN2VIDEOLib.AudioDevice In AxScreen2Video1.AudioDevices
                    found = True
                    If audioDevice.Name = optionsInfo.InputAudioDevide Then
                        Exit For
                    End If
                    inputAudio = inputAudio + 1
                Next
            Catch ex As Exception
            End Try

            'Video Compressor
            Try


                ' Comparing a String with Nothing in VB treats Nothing as an empty string, so an
                ' empty setting also falls back to the default compressor name. A failed lookup is
                ' swallowed and setup goes on.
                If optionsInfo.VideoCompression <> Nothing Then
                    AxScreen2Video1.VideoCompressor = AxScreen2Video1.VideoCompressors.FindVideoCompressor(optionsInfo.VideoCompression)
                Else
                    AxScreen2Video1.VideoCompressor = AxScreen2Video1.VideoCompressors.FindVideoCompressor("Microsoft Video 1")
                End If
            Catch ex As Exception
            End Try


            'Audio Compressor
            Try

                If optionsInfo.AudioCompression <> Nothing Then
                    AxScreen2Video1.AudioCompressor = AxScreen2Video1.AudioCompressors.FindAudioCompressor(optionsInfo.AudioCompression)
                Else
                    AxScreen2Video1.AudioCompressor = AxScreen2Video1.AudioCompressors.FindAudioCompressor("PCM")
                End If
            Catch ex As Exception
            End Try

            If txtspecificapplication.Checked Then
                ' A root node's FullPath equals its text, which is the window title; if the user
                ' picks Landalia2 itself, it is shown first so there is a visible window to
                ' capture.
                If TreeView1.SelectedNode.FullPath = Landalia2.Text Then
                    Landalia2.Show()
                End If
                ' The window is looked up again by title, so when two windows share a title
                ' FindWindow returns one of them; it is then shown without taking focus.
                AxScreen2Video1.CaptureHWND = FindWindow(Nothing, TreeView1.SelectedNode.FullPath)
                ShowWindow(FindWindow(Nothing, TreeView1.SelectedNode.FullPath), ShowWindowCommands.ShowNoActivate)
            Else
                AxScreen2Video1.CaptureArea(0, 0, 100, 100)
                AxScreen2Video1.CaptureHWND = 0
            End If


            'Start Recording 
            Try
                ' Each retry turns off one more feature: first audio compression, then audio
                ' capture, then video compression. The flags stay off on this control afterwards.
                ' Only when all four attempts throw is the user offered the feedback dialog.
                AxScreen2Video1.Start()
            Catch ex As Exception
                Try
                    AxScreen2Video1.UseAudioCompressor = False
                    AxScreen2Video1.Start()
                Catch
                    Try
                        AxScreen2Video1.CaptureAudio = False
                        AxScreen2Video1.Start()
                    Catch
                        Try
                            AxScreen2Video1.UseVideoCompressor = False
                            AxScreen2Video1.Start()
                        Catch
                            If MessageBox.Show("This feature is in beta and it is not working on your computer" & vbCrLf &
                                               "Please send us some feedback to let us know about that" & vbCrLf &
                                               "Would you like to gise us feedback now ?", "Screen Recorder error", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.Yes Then
                                Dim feed As Feedback = New Feedback(True, "Screen Recorder")
                                feed.ShowDialog()
                                feed.Dispose()
                            End If
                        End Try
                    End Try
                End Try
            End Try

            'start timer for the light version
            If SharedValue.ProVersion Then
            Else
                LandaliaLiteTimer.Start()
            End If


        Catch ex As Exception
            ' Any other failure during setup shows the full exception text and stack trace, then
            ' stops the recorder.
            Dim err As ErrorMessage = New ErrorMessage
            err.lblerror.Text = "Error trying to record you screen"
            err.strerror = ex.ToString & " | " & ex.StackTrace
            err.Show()
            AxScreen2Video1.Stop()


        End Try
    End Sub
    Private Declare Auto Function FindWindow Lib "user32.dll" Alias "FindWindow" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpWindowName As String) As IntPtr
    Private Declare Auto Function FindWindowEx Lib "user32.dll" Alias "FindWindowEx" (ByVal parentHandle As IntPtr, ByVal childAfter As IntPtr, ByVal lclassName As String, ByVal windowTitle As String) As IntPtr
    <DllImport("user32.dll")> _
    Private Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef rect As Rectangle) As Boolean
    End Function
    Public Const GW_HWNDPREV As Integer = 3
    Private Const SW_SHOW As Integer = 5
    Private Const SW_RESTORE As Integer = 9
    <DllImport("dwmapi.dll", PreserveSig:=False)> _
    Public Shared Function DwmEnableComposition(ByVal fEnable As Boolean) As Integer
    End Function
    Private Declare Auto Function ShowWindow Lib "user32" _
   (ByVal hwnd As IntPtr, _
    ByVal nCmdShow As ShowWindowCommands) As Boolean

    Private Function GetCapture(point As String, Rectangle As Rectangle) As Int16
        Dim value As Int16 = 0
        Select Case point
            Case "Left"
                value = (Rectangle.Left / AxScreen2Video1.ScreenWidth()) * 100
            Case "Top"
                value = (Rectangle.Top / AxScreen2Video1.ScreenHeight()) * 100
            Case "Widht"
                value = (Rectangle.Right / AxScreen2Video1.ScreenWidth()) * 100
            Case "Height"
                value = (Rectangle.Bottom / AxScreen2Video1.ScreenHeight()) * 100
        End Select
        Return value
    End Function
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Close()
    End Sub
    ''' <summary>
    ''' Ends the recording and restores the button states; for a window recording it also grows the
    ''' form back to the tall layout with the window list.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        LandaliaLiteTimer.Stop()
        AxScreen2Video1.Stop()
        Button1.Enabled = True
        Button2.Enabled = False
        Button4.Enabled = True
        If txtspecificapplication.Checked Then
            Me.Width = 270
            Me.Height = 355
            Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 270, My.Computer.Screen.WorkingArea.Height - 355)
        End If
    End Sub
    ''' <summary>
    ''' Every close stops the recorder. The file goes to Landalia2 only if a recording was started
    ''' and the file exists on disk.
    ''' </summary>
    Private Sub LandaliaScreenRecorder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AxScreen2Video1.Stop()
        Landalia2.Show()
        If filename.Length > 0 Then
            If System.IO.File.Exists(filename) Then
                Landalia2.AddVideo(filename)
            End If
        End If
        ' After Show, the Landalia2 window is found by its title and restored with the default
        ' show command.
        ShowWindow(FindWindow(Nothing, Landalia2.Text), ShowWindowCommands.ShowDefault)

    End Sub

    ''' <summary>
    ''' Does the same stop as the stop button, but the form keeps its compact size; the message then
    ''' offers to open the purchase page in the browser.
    ''' </summary>
    Private Sub LandaliaLiteTimer_Tick(sender As Object, e As EventArgs) Handles LandaliaLiteTimer.Tick
        LandaliaLiteTimer.Stop()
        AxScreen2Video1.Stop()
        Button1.Enabled = True
        Button2.Enabled = False
        Button4.Enabled = True

        If MessageBox.Show("Landalia 2.0 Lite version allow you only 30 secondes of recording." & vbCrLf &
                           "If you want unlimited recording time please buy the Landalia 2.0 Pro" & vbCrLf &
                           "Do you want to buy Landalia 2.0 Pro version now ?", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
            Library.General.OpenURL("http://www.videotool.example/Download.aspx")
        End If
    End Sub
    Private Sub LandaliaScreenRecorder_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
    End Sub
    Private Sub LandaliaScreenRecorder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadApplicationList()
    End Sub

    ''' <summary>
    ''' Lists only processes with a non-empty main window title, keyed by the window handle and
    ''' labelled with the title; selecting Nodes(0) requires at least one such window.
    ''' </summary>
    Private Sub LoadApplicationList()
        For Each pro As Process In Process.GetProcesses()
            If pro.MainWindowTitle <> vbNullString Then
                TreeView1.Nodes.Add(pro.MainWindowHandle, pro.MainWindowTitle)
            End If
        Next

        TreeView1.SelectedNode = TreeView1.Nodes(0)
        Me.Focus()
        TreeView1.Select()
    End Sub

    ''' <summary>
    ''' Both layouts keep the form 270 pixels wide and anchored to the right edge of the primary
    ''' screen and the bottom of the working area. Only the height changes: 355 with the window
    ''' list, 115 without.
    ''' </summary>
    Private Sub txtspecificapplication_CheckedChanged(sender As Object, e As EventArgs) Handles txtspecificapplication.CheckedChanged
        If txtspecificapplication.Checked Then
            Me.Width = 270
            Me.Height = 355
            Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 270, My.Computer.Screen.WorkingArea.Height - 355)
        Else
            Me.Width = 270
            Me.Height = 115
            Me.Location = New Point(Screen.PrimaryScreen.Bounds.Width - 270, My.Computer.Screen.WorkingArea.Height - 115)
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Values passed to ShowWindow as nCmdShow; Maximize and ShowMaximized share the value 3.
    ''' </summary>
    Enum ShowWindowCommands As Integer
        Hide = 0
        Normal = 1
        ShowMinimized = 2
        Maximize = 3
        ShowMaximized = 3
        ShowNoActivate = 4
        Show = 5
        Minimize = 6
        ShowMinNoActive = 7
        ShowNA = 8
        Restore = 9
        ShowDefault = 10
        ForceMinimize = 11
    End Enum
End Class
