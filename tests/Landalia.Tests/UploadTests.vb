''' <summary>
''' YouTube, Vimeo, the partner portal, Facebook and Twitter, against the stand-in sites that stubs/start-sites
''' starts (accounts of stubs/sites/accounts.txt; what they keep is read from their data folder).
''' </summary>
<Collection("Config folder")>
Public Class UploadTests
    Implements IDisposable

    Private ReadOnly settings As New Settings
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "landalia-upload-" & Guid.NewGuid.ToString("N"))
    Private Const PartnerAPP As String = "7d3f2b9e-4c1a-4e8b-9f6d-2a5c8e1b3d47"

    Public Sub New()
        Directory.CreateDirectory(folder)
        SharedValue.UserID = -1
        SharedValue.UserCancel = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub BroadcastReachesYouTubeVimeoPartnerFacebookAndTwitter()
        ' A new main window (its default instance), as at start, so that its Shown lists the accounts saved below.
        Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
        Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
        ' As it does at start-up: the app path (where the tools are) and this user's record.
        settings.SaveConfigPath(New ConfigInfo With {.Path = Environment.CurrentDirectory})
        settings.SaveUser(New UserInfo With {.FirstName = "1111111111111"})
        Dim options As OptionsInfo = settings.GetOptions()
        ' The pop-up notification stays on, as it starts.
        options.WorkingDirectory = folder & "\"
        options.EnableVideoArchives = False
        options.YoutubeExpress = False
        settings.SaveOptions(options)
        Dim twitter As New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Twitter", .ServerType = 1007, .UserName = "tw6b1e8c4f2a9d3071", .Password = "twsecret9c2e7a4f1b3d"}
        Dim accounts As ServerInfo() = {
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test YouTube", .ServerType = 1001, .UserName = "ytuser@landalia.example", .Password = "ytpass123"},
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Vimeo", .ServerType = 1003, .UserName = "vm8d2f4b6a1c9e3757", .Password = "vmsecret5a1e9c3d7b2f"},
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Partner", .ServerType = 2000, .UserName = "dnnuser", .Password = "dnnpass123", .APPID = New Guid(PartnerAPP)},
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Facebook", .ServerType = 1002, .UserName = "Facebook Access code", .Password = "FBTOKEN-fb-user-7c1e9a"},
            New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Test Blip", .ServerType = 1009, .UserName = "blipuser", .Password = "blip&pass#123", .SelectedTwitterServer = twitter.ServerGuid}}
        settings.SaveServer(twitter)
        For Each account As ServerInfo In accounts
            settings.SaveServer(account)
        Next
        Dim clip As String = Path.Combine(folder, "clip.avi")
        Process.Start(New ProcessStartInfo("/usr/bin/ffmpeg", "-v error -y -f lavfi -i testsrc=size=320x240:rate=25:duration=3 -f lavfi -i sine=duration=3 " & clip) With {.UseShellExecute = False}).WaitForExit()
        Dim title As String = "Upload test " & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim pages As String = RecordPagesOpened()

        Try
            main.Show()
            Application.DoEvents()
            main.AddVideo(clip)
            For Each item As ListViewItem In Find(Of ListView)(main, "ListViewDestinations").Items
                item.Checked = accounts.Any(Function(a) a.ServerGuid.ToString = item.SubItems(2).Text)
            Next
            Find(Of TextBox)(main, "txtvideotitle").Text = title
            Find(Of Button)(main, "Broadcast").PerformClick()
        Finally
            main.Hide()
            settings.DeleteServer(twitter.ServerGuid.ToString)
            For Each account As ServerInfo In accounts
                settings.DeleteServer(account.ServerGuid.ToString)
            Next
        End Try

        ' The program hands each site's page address on to the bridge.
        Dim sent As List(Of String) = Records("videos").Where(Function(v) v("title") = title).Select(Function(v) v("url")).ToList()
        Dim youtubePage As String = Nothing
        For Each site As String In {"youtube", "vimeo", "dotnetnuke"}
            Dim stored = Records("uploads").LastOrDefault(Function(r) r("site") = site AndAlso sent.Any(Function(url) url.StartsWith(r("page"))))
            Assert.True(stored IsNot Nothing, site)
            Assert.True(New FileInfo(stored("file")).Length > 1000, site)
            If site = "youtube" Then youtubePage = stored("page")
        Next
        ' Facebook gets the YouTube page, Twitter the title and the Blip page.
        Assert.Contains(Records("feed"), Function(r) r("link").StartsWith(youtubePage) AndAlso r("message") = title)
        Assert.Contains(Records("tweets"), Function(r) r("status").StartsWith(title & " http://blip.tv/"))
        ' The pop-up notification hands the video's portal page to the browser, and no error window shows.
        Assert.Contains(PagesOpened(pages), Function(page) page.StartsWith("http://www.videoportal.example/video.aspx?vidid="))
        Assert.Empty(Application.OpenForms.OfType(Of ErrorMessage)())
    End Sub
End Class
