''' <summary>
''' The preferences (J6), the embed code (J10, against the stand-in archive server of stubs/start-sites) and
''' the About and Exit menu items (J14), each started from the main window as a user does.
''' </summary>
<Collection("Config folder")>
Public Class JobsTests
    Implements IDisposable

    Private ReadOnly settings As New Settings
    ''' <summary>
    ''' Built from the settings field declared above, which is initialised first.
    ''' </summary>
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
    ''' <summary>
    ''' A folder name unique to this test, deleted in Dispose.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "landalia-jobs-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        SharedValue.UserID = -1
        ' A new main window, which reads the preferences and accounts saved before it is shown.
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Setting the default instance to Nothing disposes that window, so the next test gets a
        ' fresh one.
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
        SharedValue.UserID = -1
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    ''' <summary>Runs work; the first form that matches while it runs gets act done to it.</summary>
    Private Shared Sub WhenOpen(work As Action, match As Func(Of Form, Boolean), act As Action(Of Form))
        ' The timer is driven by the message loop, which keeps running inside the modal dialog
        ' that work opens.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick,
            Sub()
                Dim open As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(match)
                If open IsNot Nothing Then
                    ' Stopping before act makes act run once, even if act itself opens another
                    ' modal loop.
                    timer.Stop()
                    act(open)
                End If
            End Sub
        timer.Start()
        Try
            ' work returns only once its dialog has closed.
            work()
        Finally
            ' Stopped in Finally, whether or not a form ever matched.
            timer.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub PreferencesAreSavedAndReadBack()
        ' The default instance is created on this access, after the constructor cleared it.
        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        main.Show()
        Application.DoEvents()
        ' Each check box is then set to the opposite of its saved value, so the change shows
        ' whatever the starting options were.
        Dim before As OptionsInfo = settings.GetOptions()

        ' OnClick is protected, so it is invoked by reflection; the call blocks until the options
        ' dialog closes.
        WhenOpen(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.LandaliaPreferences, {EventArgs.Empty}),
                 Function(f) TypeOf f Is Options,
                 Sub(f)
                     Dim dialog = CType(f, Options)
                     dialog.txtfolder.Text = folder
                     dialog.txtkeepcopy.Checked = Not before.KeepCopy
                     dialog.cbpopup.Checked = Not before.EnablePopupNotification
                     dialog.youtubeexpress.Checked = Not before.YoutubeExpress
                     dialog.Button2.PerformClick()
                 End Sub)

        ' Done closed the dialog, so the main window answers again.
        Assert.True(main.Enabled)
        Dim after As OptionsInfo = settings.GetOptions()
        ' The saved directory ends with "\" added to the folder that was typed.
        Assert.Equal(folder & "\", after.WorkingDirectory)
        Assert.True(Directory.Exists(folder))
        Assert.Equal(Not before.KeepCopy, after.KeepCopy)
        Assert.Equal(Not before.EnablePopupNotification, after.EnablePopupNotification)
        Assert.Equal(Not before.YoutubeExpress, after.YoutubeExpress)
    End Sub

    <Fact>
    Public Sub GetEmbedCodeArchivesTheVideoAndShowsItsCode()
        ' The preferences and one account, as the options dialog saves them, before the window starts.
        Directory.CreateDirectory(folder)
        settings.SaveUser(New UserInfo With {.FirstName = "1111111111111"})
        Dim options As OptionsInfo = settings.GetOptions()
        ' Written with the trailing "\" the options dialog itself stores.
        options.WorkingDirectory = folder & "\"
        options.EnablePopupNotification = False
        options.EmailNotification = False
        settings.SaveOptions(options)
        settings.SaveServer(New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Blip", .ServerType = 1009, .UserName = "blipuser", .Password = "blip&pass#123"})
        Dim clip As String = Path.Combine(folder, "clip.avi")
        ' ffmpeg writes a 3-second 320x240 test pattern with a sine tone; WaitForExit makes sure
        ' the file is finished before AddVideo reads it.
        Process.Start(New ProcessStartInfo("/usr/bin/ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25:duration=3 -f lavfi -i sine=duration=3 " & clip) With {.UseShellExecute = False}).WaitForExit()
        ' Eight hex characters from a Guid make the title unique, so the lookup in the upload
        ' records finds this run's upload.
        Dim title As String = "Embed test " & Guid.NewGuid.ToString("N").Substring(0, 8)

        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        main.Show()
        Application.DoEvents()
        Assert.True(LandaliaFunction.LoginAuthorization("demo@landalia.example", "demo1234", False))
        main.AddVideo(clip)
        main.txtvideotitle.Text = title
        ' Single throws if the destination list has no item, or more than one, with that text.
        Dim embed As ListViewItem = main.listcustomdestination.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = "Get Embed Code")
        embed.Selected = True
        ' "Are you sure you want to upload this video to get Embed code only?" is answered Yes.
        WhenOpen(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main.listcustomdestination, {EventArgs.Empty}),
                 Function(f) f.Modal AndAlso f.Controls.OfType(Of Button)().Any(Function(b) b.Text = "Yes"),
                 Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes").PerformClick())

        ' The embed window is still open after WhenOpen returns, so it is not modal.
        Dim frame As Iframe = Application.OpenForms.OfType(Of Iframe)().Single()
        Dim code As String = frame.txtembed.Text
        frame.Close()
        Assert.Equal(title, frame.lbltitle.Text)
        ' Takes the 36 hex-and-dash characters after "vidid=" up to the closing quote.
        Dim id As String = Regex.Match(code, "vidid=([0-9a-f-]{36})""").Groups(1).Value
        Assert.NotEmpty(id)
        ' The archive server keeps the encoded video under that id, sent by the signed-in user.
        Dim stored = Records("uploads").LastOrDefault(Function(r) r("site") = "landalia" AndAlso r("id") = id AndAlso r("file").EndsWith(".mp4"))
        Assert.NotNull(stored)
        Assert.Equal("demo@landalia.example", stored("user"))
        Assert.Equal(title, stored("title"))
        ' More than 1000 bytes shows the encoded file holds real content.
        Assert.True(New FileInfo(stored("file")).Length > 1000)
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersionAndExitClosesTheWindow()
        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        main.Show()
        Application.DoEvents()
        ' shown stays Nothing if the About box never opens, and the assertion below then fails.
        Dim shown As String() = Nothing

        WhenOpen(Sub() main.AboutToolStripMenuItem.PerformClick(),
                 Function(f) TypeOf f Is AboutBox,
                 Sub(f)
                     Dim about = CType(f, AboutBox)
                     ' Read before OK closes the box.
                     shown = {about.Text, about.lblproductname.Text, about.lblversion.Text}
                     about.btnok.PerformClick()
                 End Sub)
        Assert.Equal({"About Landalia", "Landalia", "Version " & GetType(Landalia2).Assembly.GetName().Version.ToString()}, shown)

        ' Exit must both close and dispose the main window.
        main.ExitToolStripMenuItem.PerformClick()
        Assert.True(main.IsDisposed)
        Assert.DoesNotContain(main, Application.OpenForms.Cast(Of Form)())
    End Sub
End Class
