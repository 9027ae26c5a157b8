''' <summary>
''' The video sites' account test, a broadcast to them and the feedback, against the stand-in sites that
''' stubs/start-sites starts: their accounts are those of stubs/sites/accounts.txt, and what they keep is read
''' from their data folder.
''' </summary>
<Collection("Config folder")>
Public Class SitesTests
    Implements IDisposable

    Private ReadOnly settings As New Settings
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "landalia-sites-" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        SharedValue.UserID = -1
        SharedValue.UserCancel = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Runs work, closing each message box shown meanwhile (a refusal shows in what the sites keep).</summary>
    Private Shared Sub Answering(work As Action)
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If open.Modal AndAlso open.GetType().Name.Contains("MessageBox") Then open.Close()
                Next
            End Sub
        closer.Start()
        Try
            work()
        Finally
            closer.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' AddEditAccounts.TestConnection for a site type, with the user name and password typed; for the partner
    ''' type, after the domain search picked its module.
    ''' </summary>
    Private Function TestConnection(type As Integer, user As String, password As String) As Boolean
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Using form As New AddEditAccounts
            If type = 2000 Then
                Find(Of TextBox)(form, "txtdomainname").Text = "dnnpartner.example"
                GetType(AddEditAccounts).GetMethod("Search", flags).Invoke(form, Nothing)
            End If
            Find(Of TextBox)(form, "txtusername").Text = user
            Find(Of TextBox)(form, "txtpassword").Text = password
            Dim passed As Boolean
            Answering(Sub() passed = CBool(GetType(AddEditAccounts).GetMethod("TestConnection", flags).Invoke(form, New Object() {type})))
            Return passed
        End Using
    End Function

    <Theory>
    <InlineData(1006, "dmuser", "dmpass123")>
    <InlineData(1005, "vduser", "vdpass123")>
    <InlineData(1009, "blipuser", "blip&pass#123")>
    <InlineData(1001, "ytuser@landalia.example", "ytpass123")>
    <InlineData(2000, "dnnuser", "dnnpass123")>
    Public Sub AccountTestPassesWithTheSiteAccountOnly(type As Integer, user As String, password As String)
        Assert.True(TestConnection(type, user, password))
        If type = 1009 Then
            ' The test video reaches Blip byte for byte.
            Dim sent As New MemoryStream
            GetType(AddEditAccounts).Assembly.GetManifestResourceStream("Landalia.landalia.mp4").CopyTo(sent)
            Assert.Equal(sent.ToArray(), File.ReadAllBytes(Records("uploads").Last(Function(r) r("site") = "blip")("file")))
        End If
        Assert.False(TestConnection(type, user, password & "x"))
    End Sub

    ''' <summary>
    ''' Vimeo is linked as a user links it: its authorisation page goes to the browser, the account allows
    ''' Landalia there, and the PIN that page then shows is typed into the program.
    ''' </summary>
    <Fact>
    Public Sub VimeoAccountIsLinkedWithThePinOfItsAuthorisationPage()
        Dim pages As String = RecordPagesOpened()
        Dim account As String = Guid.NewGuid.ToString
        Dim started As Date = Date.Now
        Dim answered As Boolean
        Dim answer As New Timer With {.Interval = 300}
        AddHandler answer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                    Dim pin As TextBox = open.Controls.OfType(Of TextBox)().FirstOrDefault()
                    If pin Is Nothing OrElse answered Then
                        open.Close()
                    ElseIf File.Exists(pages) OrElse Date.Now > started.AddSeconds(20) Then
                        answered = True
                        If File.Exists(pages) Then
                            Using web As New Net.WebClient
                                web.Headers(Net.HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                                pin.Text = Regex.Match(web.UploadString(File.ReadAllLines(pages).Last(), "username=vmuser&password=vmpass123"), "id=""pin"">(\d+)<").Groups(1).Value
                            End Using
                        End If
                        open.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                    End If
                Next
            End Sub
        Using form As New AddEditAccounts With {.AddNew = True, .serverguid = account}
            form.Show()
            Dim sites As ComboBox = Find(Of ComboBox)(form, "technolist")
            sites.SelectedItem = sites.Items.Cast(Of Web.UI.WebControls.ListItem)().Single(Function(i) i.Value = "1003")
            answer.Start()
            Find(Of Button)(form, "save").PerformClick()
            answer.Stop()
        End Using

        Dim saved As ServerInfo = settings.GetServer(account)
        settings.DeleteServer(account)
        Assert.StartsWith("https://vimeo.com/oauth/authorize?", PagesOpened(pages).Single())
        Assert.Equal("vm8d2f4b6a1c9e3757", saved.UserName)
        Assert.Equal("vmsecret5a1e9c3d7b2f", saved.Password)
    End Sub

    ''' <summary>
    ''' An account added as a new user adds it: the main window's "Add Accounts" opens the add dialog, which
    ''' refuses a wrong password with a message box and saves with the right one, and Done closes the options.
    ''' The account is then a destination, and the add dialog, which owns that box, is disposed once closed: the
    ''' closed dialogs, collected and finalized, leave the program running.
    ''' </summary>
    <Fact>
    Public Sub AccountAddedWithAddAccountsIsADestinationAndItsDialogsAreFinalizedSafely()
        Dim name As String = "Test Viddler " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim added As AddEditAccounts = Nothing
        Dim driver As New Timer With {.Interval = 300}
        AddHandler driver.Tick,
            Sub()
                Dim open As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If TypeOf open Is AddEditAccounts AndAlso added Is Nothing Then
                    Dim dialog = CType(open, AddEditAccounts)
                    added = dialog
                    dialog.technolist.SelectedItem = dialog.technolist.Items.Cast(Of Web.UI.WebControls.ListItem)().Single(Function(i) i.Value = "1005")
                    dialog.txtaccountname.Text = name
                    dialog.txtusername.Text = "vduser"
                    dialog.txtpassword.Text = "vdpass123x"
                    dialog.save.PerformClick()
                    dialog.txtpassword.Text = "vdpass123"
                    dialog.save.PerformClick()
                ElseIf TypeOf open Is Options AndAlso added IsNot Nothing Then
                    CType(open, Options).Button2.PerformClick()
                End If
            End Sub
        ' A partner account was tested earlier in this session.
        SharedValue.ServerType = 2000
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        Dim listed, disposed As Boolean
        Try
            main.Show()
            Application.DoEvents()
            driver.Start()
            Answering(Sub() main.Button1.PerformClick())
            driver.Stop()
            listed = Find(Of ListView)(main, "ListViewDestinations").Items.Cast(Of ListViewItem)().Any(Function(item) item.SubItems(1).Text = name)
            disposed = added.IsDisposed
            added = Nothing
            For round As Integer = 1 To 3
                GC.Collect()
                GC.WaitForPendingFinalizers()
            Next
        Finally
            main.Hide()
            For Each account As ServerInfo In settings.GetServers().Where(Function(s) s.ServerName = name)
                settings.DeleteServer(account.ServerGuid.ToString)
            Next
        End Try

        Assert.True(listed)
        Assert.True(disposed)
    End Sub

    <Fact>
    Public Sub BroadcastStoresTheVideoOnDailymotionViddlerAndBlip()
        Dim options As OptionsInfo = settings.GetOptions()
        options.WorkingDirectory = folder & "\"
        options.EnablePopupNotification = False
        options.EnableVideoArchives = False
        options.YoutubeExpress = False
        settings.SaveOptions(options)
        Dim accounts As ServerInfo() = {
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Dailymotion", .ServerType = 1006, .UserName = "dmuser", .Password = "dmpass123"},
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Viddler", .ServerType = 1005, .UserName = "vduser", .Password = "vdpass123"},
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Blip & Co", .ServerType = 1009, .UserName = "blipuser", .Password = "blip&pass#123"}}
        Dim clip As String = Path.Combine(folder, "clip.avi")
        Process.Start(New ProcessStartInfo("/usr/bin/ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25:duration=3 -f lavfi -i sine=duration=3 " & clip) With {.UseShellExecute = False}).WaitForExit()
        Dim title As String = "Sites test " & Guid.NewGuid.ToString("N").Substring(0, 8) & " & more"

        ' A new main window (its default instance), as at start, which lists the accounts saved here.
        For Each account As ServerInfo In accounts
            settings.SaveServer(account)
        Next
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        Try
            main.Show()
            Application.DoEvents()
            main.AddVideo(clip)
            For Each item As ListViewItem In Find(Of ListView)(main, "ListViewDestinations").Items
                item.Checked = accounts.Any(Function(a) a.ServerGuid.ToString = item.SubItems(2).Text)
            Next
            Find(Of TextBox)(main, "txtvideotitle").Text = title
            Answering(Sub() Find(Of Button)(main, "Broadcast").PerformClick())
        Finally
            main.Hide()
            For Each account As ServerInfo In accounts
                settings.DeleteServer(account.ServerGuid.ToString)
            Next
        End Try

        For Each site As String In {"dailymotion", "viddler", "blip"}
            Dim stored = Records("uploads").LastOrDefault(Function(r) r.ContainsKey("title") AndAlso r("title") = title AndAlso r("site") = site)
            Assert.NotNull(stored)
            Assert.True(New FileInfo(stored("file")).Length > 1000, site)
            ' The program hands each site's page address on to the bridge, with the account's name.
            Assert.Contains(Records("videos"), Function(r) r("url") = stored("page") AndAlso r("title") = title AndAlso accounts.Any(Function(a) a.ServerName = r("server")))
        Next
    End Sub

    <Fact>
    Public Sub FeedbackIsSentAndKept()
        Dim question As String = "Feedback test " & Guid.NewGuid.ToString("N") & vbCrLf & "100% & more"
        Dim window As New Feedback(False)
        ' Typed and sent once the dialog runs, as a user does.
        AddHandler window.Shown,
            Sub() window.BeginInvoke(New Action(
                Sub()
                    Find(Of TextBox)(window, "txtdescription").Text = question
                    Answering(Sub() Find(Of Button)(window, "submit").PerformClick())
                    If Not window.IsDisposed Then window.Close()
                End Sub))
        window.ShowDialog()

        Assert.True(window.IsDisposed)
        Dim kept = Records("feedback").Last()
        Assert.Equal(question, kept("question"))
        Assert.Equal("3", kept("type"))
        Assert.Equal("-1", kept("userid"))
    End Sub
End Class
