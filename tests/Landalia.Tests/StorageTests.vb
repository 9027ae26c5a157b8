' Local storage (options, user, accounts) in the config folder, and the bridge reply reader.
' The options file is the user's own, so it is put back as it was after each test.
<Collection("Config folder")>
Public Class StorageTests
    Implements IDisposable

    Private ReadOnly settings As New Software.Settings
    Private ReadOnly optionsFile As String = settings.GetConfigPath() & "options"
    ''' <summary>
    ''' Field initializers run before the body of Sub New, so this snapshot is taken before the
    ''' constructor's SaveUser writes the file; Nothing means there was no file, and Dispose then
    ''' deletes it.
    ''' </summary>
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)

    Public Sub New()
        ' As the main window does at start-up: make sure this Windows user has a record.
        settings.SaveUser(New InfoList.UserInfo With {.FirstName = "1111111111111"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit builds a fresh instance for each test and disposes it afterwards, so each test
        ' starts from and leaves behind the same options bytes.
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
    End Sub

    <Fact>
    Public Sub SavedOptionsComeBack()
        ' Mixes string, Boolean and Integer settings so the round trip through the options file
        ' covers each kind of value.
        settings.SaveOptions(New InfoList.OptionsInfo With {.WorkingDirectory = "/tmp/landalia-videos/", .KeepCopy = True,
            .EnablePopupNotification = False, .YoutubeExpress = False, .InputVideoDevice = "Camera 2", .InputAudioVolume = 42})

        Dim options As InfoList.OptionsInfo = settings.GetOptions()
        Assert.Equal("/tmp/landalia-videos/", options.WorkingDirectory)
        Assert.True(options.KeepCopy)
        Assert.False(options.EnablePopupNotification)
        Assert.False(options.YoutubeExpress)
        Assert.Equal("Camera 2", options.InputVideoDevice)
        Assert.Equal(42, options.InputAudioVolume)
    End Sub

    <Fact>
    Public Sub AccountIsListedFoundAndDeleted()
        Dim account As New InfoList.ServerInfo With {.ServerGuid = Guid.NewGuid(), .ServerName = "My Dailymotion",
            .ServerType = 1006, .UserName = "bob", .Password = "s3cret", .ModDate = New Date(2024, 1, 2, 3, 4, 5)}
        settings.SaveServer(account)

        ' Matched by guid and name together, since accounts the user already has may be listed
        ' too.
        Assert.Contains(settings.GetServers(), Function(s) s.ServerGuid = account.ServerGuid AndAlso s.ServerName = "My Dailymotion")
        ' GetServer looks the account up by its guid in string form, the same key that
        ' DeleteServer takes.
        Dim found As InfoList.ServerInfo = settings.GetServer(account.ServerGuid.ToString)
        Assert.Equal("bob", found.UserName)
        Assert.Equal("s3cret", found.Password)
        Assert.Equal(1006, found.ServerType)

        settings.DeleteServer(account.ServerGuid.ToString)
        Assert.DoesNotContain(settings.GetServers(), Function(s) s.ServerGuid = account.ServerGuid)
        ' After deletion the lookup still returns a record, one whose ServerGuid is Guid.Empty,
        ' rather than Nothing.
        Assert.Equal(Guid.Empty, settings.GetServer(account.ServerGuid.ToString).ServerGuid)
    End Sub

    <Fact>
    Public Sub UserPasswordIsStoredEncryptedAndReadInClear()
        settings.SaveUser(New InfoList.UserInfo With {.LandaliaUserName = "alice@example.org", .Password = "pa55word",
            .UserID = 77, .FirstName = "Alice", .LastName = "Liddell", .Email = "alice@example.org"})

        Dim stored As String = File.ReadAllText(optionsFile)
        Assert.DoesNotContain("pa55word", stored)
        ' The stored text must be exactly what General.SaveString gives for the same password, so
        ' SaveString must give the same output each time for the same input.
        Assert.Contains(New General().SaveString("pa55word"), stored)

        Dim user As InfoList.UserInfo = settings.GetUser()
        Assert.Equal("pa55word", user.Password)
        Assert.Equal(77, user.UserID)
        Assert.Equal("alice@example.org", user.LandaliaUserName)
        Assert.Equal("Alice", user.FirstName)
    End Sub

    <Fact>
    Public Sub BridgeReplyIsRead()
        Dim result As InfoList.ResultInfo = LandaliaFunction.ReadResult(
            "<bridge><result><code>1001</code><message>104</message><completed>False</completed></result></bridge>")
        ' The code element becomes an Integer while message stays text, and completed "False"
        ' becomes a False Result.
        Assert.Equal(1001, result.Code)
        Assert.Equal("104", result.Message)
        Assert.False(result.Result)
    End Sub
End Class
