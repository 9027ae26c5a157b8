Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

Namespace Library.Software
    ''' <summary>
    ''' Settings keeps per-user state in XML files under GetConfigPath. The "options" file holds one
    ''' Options element per Windows account, keyed by a UserName child that holds
    ''' General.SaveString(My.User.Name), plus option fields, user fields and a Servers list. The
    ''' "Logs" and "PopupLogs" files hold video log records, "Notifications" holds notification
    ''' records, and "Config" holds one Config element. Every method reloads its file, so nothing is
    ''' cached between calls and every save rewrites the whole file.
    ''' </summary>
    Public Class Settings
        ''' <summary>
        ''' Writes each field of Options into the current Windows user's record, adding a child tag
        ''' when it is absent and overwriting it otherwise. Values are stored as given, not through
        ''' General.SaveString, so GetOptions reads them back without General.GetString. The record
        ''' must already exist: if no UserName matches, the loop ends without saving and the options
        ''' are dropped. SaveUser therefore has to have run once for this account first.
        ''' </summary>
        Sub SaveOptions(ByVal Options As InfoList.OptionsInfo)
            Dim General As New General
            ' This is the same file that SaveUser, GetUser and the server methods use, and all of
            ' them work on the one Options record kept per account.
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            ' FirstChild2 moves MyXml itself from the root onto the first record, so the loop
            ' walks the root's children. NextSibling returns Nothing after the last one, which
            ' ends the loop.
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                ' Records are matched on their stored form, so the current account name is passed
                ' through General.SaveString instead of converting each stored value back.
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    ' Every field below follows the same pattern: look the tag up, add it with
                    ' NewChild2 when it is absent, otherwise replace its content. Non-string
                    ' values become text through implicit VB conversion, e.g. a Boolean True is
                    ' stored as "True".
                    MyXml2 = MyXml.GetChildWithTag("EmailNotification")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("EmailNotification", Options.EmailNotification)
                    Else
                        MyXml2.Content = Options.EmailNotification
                    End If
                    MyXml2 = MyXml.GetChildWithTag("AudioCompression")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("AudioCompression", Options.AudioCompression)
                    Else
                        MyXml2.Content = Options.AudioCompression
                    End If
                    MyXml2 = MyXml.GetChildWithTag("VideoCompression")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("VideoCompression", Options.VideoCompression)
                    Else
                        MyXml2.Content = Options.VideoCompression
                    End If
                    ' The tag is spelled InputAudioDevide here and in GetOptions. Both sides must
                    ' keep the same spelling or the value stops round-tripping.
                    MyXml2 = MyXml.GetChildWithTag("InputAudioDevide")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("InputAudioDevide", Options.InputAudioDevide)
                    Else
                        MyXml2.Content = Options.InputAudioDevide
                    End If
                    MyXml2 = MyXml.GetChildWithTag("InputAudioVolume")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("InputAudioVolume", Options.InputAudioVolume)
                    Else
                        MyXml2.Content = Options.InputAudioVolume
                    End If
                    MyXml2 = MyXml.GetChildWithTag("InputVideoDevice")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("InputVideoDevice", Options.InputVideoDevice)
                    Else
                        MyXml2.Content = Options.InputVideoDevice
                    End If

                    MyXml2 = MyXml.GetChildWithTag("YoutubeExpress")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("YoutubeExpress", Options.YoutubeExpress)
                    Else
                        MyXml2.Content = Options.YoutubeExpress
                    End If

                    MyXml2 = MyXml.GetChildWithTag("EnableMultiPass")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("EnableMultiPass", Options.EnableMultiPass)
                    Else
                        MyXml2.Content = Options.EnableMultiPass
                    End If

                    MyXml2 = MyXml.GetChildWithTag("EnableCheckUpdate")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("EnableCheckUpdate", Options.EnableCheckUpdate)
                    Else
                        MyXml2.Content = Options.EnableCheckUpdate
                    End If
                    MyXml2 = MyXml.GetChildWithTag("EnableVideoArchives")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("EnableVideoArchives", Options.EnableVideoArchives)
                    Else
                        MyXml2.Content = Options.EnableVideoArchives
                    End If
                    MyXml2 = MyXml.GetChildWithTag("WorkingDirectory")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("WorkingDirectory", Options.WorkingDirectory)
                    Else
                        MyXml2.Content = Options.WorkingDirectory
                    End If

                    MyXml2 = MyXml.GetChildWithTag("WatermarkDisplay")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("WatermarkDisplay", Options.WatermarkDisplay)
                    Else
                        MyXml2.Content = Options.WatermarkDisplay
                    End If
                    MyXml2 = MyXml.GetChildWithTag("WatermarkPath")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("WatermarkPath", Options.WatermarkPath)
                    Else
                        MyXml2.Content = Options.WatermarkPath
                    End If
                    MyXml2 = MyXml.GetChildWithTag("WatermarkType")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("WatermarkType", Options.WatermarkType)
                    Else
                        MyXml2.Content = Options.WatermarkType
                    End If

                    MyXml2 = MyXml.GetChildWithTag("Enable1080P")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("Enable1080P", Options.Enable1080P)
                    Else
                        MyXml2.Content = Options.Enable1080P
                    End If
                    MyXml2 = MyXml.GetChildWithTag("KeepCopy")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("KeepCopy", Options.KeepCopy)
                    Else
                        MyXml2.Content = Options.KeepCopy
                    End If


                    MyXml2 = MyXml.GetChildWithTag("EnablePopupNotification")
                    If MyXml2 Is Nothing Then
                        MyXml.NewChild2("EnablePopupNotification", Options.EnablePopupNotification)
                    Else
                        MyXml2.Content = Options.EnablePopupNotification
                    End If
                    ' At this point the cursor sits on a record. GetRoot2 moves it back to the
                    ' root so that SaveXml starts from the whole document rather than that one
                    ' record.
                    MyXml.GetRoot2()
                    MyXml.SaveXml(ConfigFile)
                    ' Only the first matching record is updated. Any later records with the same
                    ' UserName keep their old values.
                    Exit While
                End If

                MyXml = MyXml.NextSibling()
            End While
        End Sub
        ''' <summary>
        ''' Builds a fixed ServerInfo in memory and never reads or writes the options file. ModDate
        ''' is set to the time of the call, so two calls return objects that differ only in ModDate.
        ''' </summary>
        Function GetLandaliaYoutubeAccount() As InfoList.ServerInfo
            Dim server As New InfoList.ServerInfo
            server.ServerName = "Youtube - Landalia.example"
            server.ServerGuid = New Guid("00000000-0000-0000-0000-111111111111")
            server.AutoArchive = False
            server.ModDate = Now
            server.Password = "YOUR_PASSWORD"
            server.ServerType = InfoList.ServerInfo.eServerType.sYoutube
            server.UserName = "demo_account"
            Return server
        End Function
        ''' <summary>
        ''' Clears the signed-in account. It reads the current record through GetUser and blanks the
        ''' identity fields. UserID becomes -1, the same value GetUser returns when no UserID is
        ''' stored. The cleared values are mirrored into SharedValue and written back with SaveUser.
        ''' </summary>
        Sub LogoutUser()
            Dim userinfo As InfoList.UserInfo = GetUser()
            userinfo.Displayname = ""
            userinfo.Email = ""
            userinfo.FacebookAccount = False
            userinfo.FirstName = ""
            userinfo.LastName = ""
            userinfo.Password = ""
            userinfo.UserID = -1
            userinfo.LandaliaUserName = ""
            SharedValue.DisplayName = ""
            SharedValue.Password = ""
            SharedValue.UserID = -1
            SharedValue.LandaliaUserName = ""
            ' SaveUser writes every field set above through General.SaveString. The file therefore
            ' ends up holding blank values and -1 rather than missing tags.
            SaveUser(userinfo)
        End Sub
        ''' <summary>
        ''' Reads the current account's options. Stored text is converted to each field's type by
        ''' implicit VB conversion, e.g. "True" becomes True and "75" becomes 75 for a numeric
        ''' field. When no record matches, the loop runs out and the freshly constructed OptionsInfo
        ''' is returned unchanged. The per-tag defaults below therefore apply only to a matching
        ''' record that lacks a tag.
        ''' </summary>
        Function GetOptions() As InfoList.OptionsInfo
            Dim General As New General
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim MyXml As New Chilkat.Xml
            Dim OptionsInfo As New InfoList.OptionsInfo
            MyXml.LoadXmlFile(ConfigFile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                ' The match uses the same SaveString form that SaveUser wrote into UserName, so
                ' records created by SaveUser are found here.
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    MyXml2 = MyXml.GetChildWithTag("EmailNotification")
                    If MyXml2 Is Nothing Then
                        ' Defaults for missing tags differ by field. Most flags fall back to
                        ' False, but YoutubeExpress, KeepCopy and EnablePopupNotification fall
                        ' back to True.
                        OptionsInfo.EmailNotification = False
                    Else
                        OptionsInfo.EmailNotification = MyXml2.Content
                    End If
                    
                    MyXml2 = MyXml.GetChildWithTag("EnableMultiPass")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.EnableMultiPass = False
                    Else
                        OptionsInfo.EnableMultiPass = MyXml2.Content
                    End If

                    MyXml2 = MyXml.GetChildWithTag("YoutubeExpress")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.YoutubeExpress = True
                    Else
                        OptionsInfo.YoutubeExpress = MyXml2.Content
                    End If

                    MyXml2 = MyXml.GetChildWithTag("InputVideoDevice")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.InputVideoDevice = ""
                    Else
                        OptionsInfo.InputVideoDevice = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("InputAudioVolume")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.InputAudioVolume = 0
                    Else
                        ' The stored text is converted to the volume field's type, so a value
                        ' written by SaveOptions as "50" comes back as 50.
                        OptionsInfo.InputAudioVolume = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("InputAudioDevide")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.InputAudioDevide = 0
                    Else
                        OptionsInfo.InputAudioDevide = MyXml2.Content
                    End If

                    MyXml2 = MyXml.GetChildWithTag("VideoCompression")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.VideoCompression = ""
                    Else
                        OptionsInfo.VideoCompression = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("AudioCompression")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.AudioCompression = ""
                    Else
                        OptionsInfo.AudioCompression = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("EnableCheckUpdate")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.EnableCheckUpdate = False
                    Else
                        OptionsInfo.EnableCheckUpdate = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("EnableVideoArchives")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.EnableVideoArchives = False
                    Else
                        OptionsInfo.EnableVideoArchives = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("WorkingDirectory")
                    If MyXml2 Is Nothing Then
                        ' A missing WorkingDirectory yields the literal text nothing, not an empty
                        ' string or Nothing. Callers testing for the default must compare against
                        ' that exact text.
                        OptionsInfo.WorkingDirectory = "nothing"
                    Else
                        OptionsInfo.WorkingDirectory = MyXml2.Content
                    End If

                    MyXml2 = MyXml.GetChildWithTag("KeepCopy")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.KeepCopy = True
                    Else
                        OptionsInfo.KeepCopy = MyXml2.Content
                    End If


                    MyXml2 = MyXml.GetChildWithTag("Enable1080P")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.Enable1080P = False
                    Else
                        OptionsInfo.Enable1080P = MyXml2.Content
                    End If

                    MyXml2 = MyXml.GetChildWithTag("WatermarkDisplay")
                    If MyXml2 Is Nothing Then
                        ' Missing watermark settings default to 2 for WatermarkDisplay and 1 for
                        ' WatermarkType, not to 0.
                        OptionsInfo.WatermarkDisplay = 2
                    Else
                        OptionsInfo.WatermarkDisplay = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("WatermarkType")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.WatermarkType = 1
                    Else
                        OptionsInfo.WatermarkType = MyXml2.Content
                    End If
                    MyXml2 = MyXml.GetChildWithTag("WatermarkPath")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.WatermarkPath = ""
                    Else
                        OptionsInfo.WatermarkPath = MyXml2.Content
                    End If


                    MyXml2 = MyXml.GetChildWithTag("EnablePopupNotification")
                    If MyXml2 Is Nothing Then
                        OptionsInfo.EnablePopupNotification = True
                    Else
                        OptionsInfo.EnablePopupNotification = MyXml2.Content
                    End If
                    ' Reading stops at the first matching record, which is also the only one
                    ' SaveOptions updates.
                    Exit While
                End If


                MyXml = MyXml.NextSibling()
            End While

            Return OptionsInfo
        End Function
        ''' <summary>
        ''' Returns the Path from the Config file with a backslash appended when it lacks one. For
        ''' example, C:\Apps\landalia becomes C:\Apps\landalia\, while a path that already ends in a
        ''' backslash is returned as is. When no Path is stored, GetConfig's default is used.
        ''' </summary>
        Function GetAPPPath() As String
            Dim Config As InfoList.ConfigInfo = GetConfig()
            Dim result As String = Config.Path
            If Not result.EndsWith("\") Then result &= "\"
            Return result
        End Function
        ''' <summary>
        ''' Builds the folder that every file in this class lives in, under the all-users
        ''' application data folder. For example, C:\ProgramData gives C:\ProgramData\Landalia\. The
        ''' result always ends in a backslash, so callers can append a bare file name such as
        ''' options.
        ''' </summary>
        Function GetConfigPath() As String
            Dim result As String = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
            ' The branch avoids a doubled separator when the system folder path already ends in a
            ' backslash.
            If result.EndsWith("\") Then
                result &= "Landalia\"

            Else
                result &= "\Landalia\"
            End If
            ' CreateDirectory does nothing when the folder already exists. Calling it on every
            ' access therefore costs only a check and ensures the folder exists before any file in
            ' it is loaded or saved.
            IO.Directory.CreateDirectory(result)
            Return result
        End Function
        ''' <summary>
        ''' Writes the identity fields of userinfo into the current Windows user's record, each
        ''' through General.SaveString; GetUser and GetUserByuserID pass them back through
        ''' General.GetString. If no record exists yet, the method only appends an Options element
        ''' holding UserName. The other fields of userinfo are not written on that call, so a second
        ''' call stores them. Any exception is swallowed and the file stays as last saved.
        ''' </summary>
        Sub SaveUser(ByVal userinfo As InfoList.UserInfo)
            Try
                Dim ConfigFile As String = GetConfigPath() & "options"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)
                MyXml.FirstChild2()
                Dim General As New General
                Dim AllreadyExist As Boolean = False
                While Not MyXml Is Nothing
                    Dim MyXml2 As New Chilkat.Xml
                    ' The scan stops at the first element without a UserName child, so
                    ' GetChildWithTag below never returns Nothing. Elements after that point are
                    ' not examined.
                    If MyXml.HasChildWithTag("UserName") = False Then Exit While
                    MyXml2 = MyXml.GetChildWithTag("UserName")
                    If MyXml2.Content = General.SaveString(My.User.Name) Then
                        AllreadyExist = True
                        ' When FirstName is exactly this literal, the method only confirms the
                        ' record exists. The loop ends with AllreadyExist True and nothing is
                        ' written or saved.
                        If userinfo.FirstName = "1111111111111" Then
                            Exit While
                        End If
                        MyXml2 = MyXml.GetChildWithTag("Displayname")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("Displayname", General.SaveString(userinfo.Displayname))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.Displayname)
                        End If

                        MyXml2 = MyXml.GetChildWithTag("Password")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("Password", General.SaveString(userinfo.Password))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.Password)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("UserID")
                        If MyXml2 Is Nothing Then
                            ' GetUserByuserID matches records against SaveString of an integer id,
                            ' so this stored form of UserID is what that lookup compares to.
                            MyXml.NewChild2("UserID", General.SaveString(userinfo.UserID))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.UserID)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("LandaliaUserName")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("LandaliaUserName", General.SaveString(userinfo.LandaliaUserName))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.LandaliaUserName)
                        End If

                        MyXml2 = MyXml.GetChildWithTag("FacebookAccount")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("FacebookAccount", General.SaveString(userinfo.FacebookAccount))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.FacebookAccount)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("LastName")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("LastName", General.SaveString(userinfo.LastName))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.LastName)
                        End If

                        MyXml2 = MyXml.GetChildWithTag("FirstName")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("FirstName", General.SaveString(userinfo.FirstName))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.FirstName)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("Email")
                        If MyXml2 Is Nothing Then
                            MyXml.NewChild2("Email", General.SaveString(userinfo.Email))
                        Else
                            MyXml2.Content = General.SaveString(userinfo.Email)
                        End If
                        MyXml.GetRoot2()
                        MyXml.SaveXml(ConfigFile)
                        ' Only the first record for this account is written, and AllreadyExist
                        ' stays True so the append branch below is skipped.
                        Exit While
                    End If

                    MyXml = MyXml.NextSibling()
                End While


                ' This branch is reached when the scan found no record for this account. The file
                ' is reloaded into a fresh object because MyXml is either Nothing or positioned on
                ' a record after the loop. NewChild on the root then appends the new Options
                ' element after the existing ones.
                If AllreadyExist = False Then
                    Dim NewXml As New Chilkat.Xml
                    NewXml.LoadXmlFile(ConfigFile)
                    Dim MyChild As Chilkat.Xml = NewXml.NewChild("Options", "")
                    MyChild.NewChild2("UserName", General.SaveString(My.User.Name))
                    NewXml.GetRoot2()
                    NewXml.SaveXml(ConfigFile)
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Reads the current Windows user's record into a new UserInfo. Missing tags get defaults:
        ''' Password "empty", UserID -1, FacebookAccount False and empty text for the names and
        ''' Email. Displayname is not read here, so it keeps UserInfo's initial value. Exceptions
        ''' are swallowed and whatever was filled before the failure is returned. With no matching
        ''' record, the blank object comes back.
        ''' </summary>
        Function GetUser() As InfoList.UserInfo
            Dim userinfo As New InfoList.UserInfo
            Try
                Dim ConfigFile As String = GetConfigPath() & "options"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)
                MyXml.FirstChild2()
                Dim General As New General
                While Not MyXml Is Nothing
                    Dim MyXml2 As New Chilkat.Xml
                    MyXml2 = MyXml.GetChildWithTag("UserName")
                    If MyXml2.Content = General.SaveString(My.User.Name) Then

                        ' UserName is set from the matched stored value passed through
                        ' General.GetString, the reverse of the SaveString used for the match.
                        userinfo.UserName = General.GetString(MyXml2.Content)
                        MyXml2 = MyXml.GetChildWithTag("Password")
                        If MyXml2 Is Nothing Then
                            userinfo.Password = "empty"
                        Else
                            userinfo.Password = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("UserID")
                        If MyXml2 Is Nothing Then
                            userinfo.UserID = -1
                        Else
                            ' The integer field receives GetString's text through implicit
                            ' conversion. Non-numeric content throws, the Catch below swallows it,
                            ' and the fields after this one keep their initial values.
                            userinfo.UserID = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("FacebookAccount")
                        If MyXml2 Is Nothing Then
                            userinfo.FacebookAccount = False
                        Else
                            userinfo.FacebookAccount = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("LastName")
                        If MyXml2 Is Nothing Then
                            userinfo.LastName = ""
                        Else
                            userinfo.LastName = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("FirstName")
                        If MyXml2 Is Nothing Then
                            userinfo.FirstName = ""
                        Else
                            userinfo.FirstName = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("Email")
                        If MyXml2 Is Nothing Then
                            userinfo.Email = ""
                        Else
                            userinfo.Email = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("LandaliaUserName")
                        If MyXml2 Is Nothing Then
                            userinfo.LandaliaUserName = ""
                        Else
                            userinfo.LandaliaUserName = General.GetString(MyXml2.Content)
                        End If
                        Exit While
                    End If

                    MyXml = MyXml.NextSibling()
                End While


            Catch ex As Exception

            End Try
            Return userinfo
        End Function
        ''' <summary>
        ''' Works like GetUser but searches every record in the options file, not just the current
        ''' account's. It matches the UserID child against SaveString of userid, and it fills
        ''' neither Displayname nor UserName. A record without a UserID child ahead of the match
        ''' makes reading Content throw, and the Catch then returns the blank or partly filled
        ''' object.
        ''' </summary>
        Function GetUserByuserID(ByVal userid As Integer) As InfoList.UserInfo
            Dim userinfo As New InfoList.UserInfo
            Try
                Dim ConfigFile As String = GetConfigPath() & "options"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)
                MyXml.FirstChild2()
                Dim General As New General
                While Not MyXml Is Nothing
                    Dim MyXml2 As New Chilkat.Xml
                    MyXml2 = MyXml.GetChildWithTag("UserID")
                    If MyXml2.Content = General.SaveString(userid) Then

                        ' UserID is copied from the matched child through General.GetString, so it
                        ' holds the stored text converted back to the integer field.
                        userinfo.UserID = General.GetString(MyXml2.Content)
                        MyXml2 = MyXml.GetChildWithTag("Password")
                        If MyXml2 Is Nothing Then
                            userinfo.Password = "empty"
                        Else
                            userinfo.Password = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("LandaliaUserName")
                        If MyXml2 Is Nothing Then
                            userinfo.LandaliaUserName = ""
                        Else
                            userinfo.LandaliaUserName = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("FacebookAccount")
                        If MyXml2 Is Nothing Then
                            userinfo.FacebookAccount = False
                        Else
                            userinfo.FacebookAccount = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("LastName")
                        If MyXml2 Is Nothing Then
                            userinfo.LastName = ""
                        Else
                            userinfo.LastName = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("FirstName")
                        If MyXml2 Is Nothing Then
                            userinfo.FirstName = ""
                        Else
                            userinfo.FirstName = General.GetString(MyXml2.Content)
                        End If
                        MyXml2 = MyXml.GetChildWithTag("Email")
                        If MyXml2 Is Nothing Then
                            userinfo.Email = ""
                        Else
                            userinfo.Email = General.GetString(MyXml2.Content)
                        End If
                        Exit While
                    End If

                    MyXml = MyXml.NextSibling()
                End While


            Catch ex As Exception

            End Try
            Return userinfo
        End Function
        ''' <summary>
        ''' Adds or updates one server entry under the current account's Servers element, matched by
        ''' the text of ServerGuid. Link, APPID, Password and UserName are stored through
        ''' General.SaveString, and the read methods pass exactly these four back through
        ''' General.GetString. The other fields are stored as plain text. Nothing is saved when no
        ''' record matches the current account.
        ''' </summary>
        Sub SaveServer(ByVal serverinfo As InfoList.ServerInfo)
            Dim General As New General
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    ' Servers is created on first use so the lookup below never returns Nothing.
                    ' It reaches the disk through one of the saves later in this branch.
                    If MyXml.HasChildWithTag("Servers") = False Then MyXml.NewChild("Servers", "")
                    MyXml2 = MyXml.GetChildWithTag("Servers")
                    Dim Foundit As Boolean = False
                    Dim NewOneNotSave As Boolean = False
                    ' NewOneNotSave only records that the list is empty. That lets the code skip
                    ' the search and fall through to the append branch with Foundit still False.
                    If MyXml2.HasChildWithTag("Server") = False Then NewOneNotSave = True
                    If NewOneNotSave = False Then

                        ' MyXml2 now steps through the Server children of Servers, and the
                        ' NextSibling at the bottom of the loop moves it to the next one until
                        ' none remain.
                        MyXml2 = MyXml2.GetChildWithTag("Server")
                        While Not MyXml2 Is Nothing
                            Dim MyXml3 As New Chilkat.Xml
                            MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                            ' The comparison uses Guid.ToString, the lowercase hyphenated form.
                            ' Entries must have been written with the same ToString to match.
                            If MyXml3.Content = serverinfo.ServerGuid.ToString Then
                                Foundit = True
                                MyXml3 = MyXml2.GetChildWithTag("AutoArchive")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("AutoArchive", serverinfo.AutoArchive)
                                Else
                                    MyXml3.Content = serverinfo.AutoArchive
                                End If
                                MyXml3 = MyXml2.GetChildWithTag("Link")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("Link", General.SaveString(serverinfo.Link))
                                Else
                                    MyXml3.Content = General.SaveString(serverinfo.Link)
                                End If

                                MyXml3 = MyXml2.GetChildWithTag("APPName")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("APPName", serverinfo.APPName)
                                Else
                                    MyXml3.Content = serverinfo.APPName
                                End If

                                MyXml3 = MyXml2.GetChildWithTag("APPID")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("APPID", General.SaveString(serverinfo.APPID.ToString))
                                Else
                                    MyXml3.Content = General.SaveString(serverinfo.APPID.ToString)
                                End If
                                MyXml3 = MyXml2.GetChildWithTag("ModDate")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("ModDate", serverinfo.ModDate)
                                Else
                                    ' ModDate is written through implicit conversion to text, and
                                    ' the read methods convert it back with CType to Date.
                                    MyXml3.Content = serverinfo.ModDate
                                End If
                                MyXml3 = MyXml2.GetChildWithTag("Password")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("Password", General.SaveString(serverinfo.Password))
                                Else
                                    MyXml3.Content = General.SaveString(serverinfo.Password)
                                End If
                                MyXml3 = MyXml2.GetChildWithTag("SelectedTwitterServer")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("SelectedTwitterServer", serverinfo.SelectedTwitterServer.ToString)
                                Else
                                    MyXml3.Content = serverinfo.SelectedTwitterServer.ToString()
                                End If

                                ' ServerGuid is rewritten with the value it was just matched on,
                                ' so its content stays the same.
                                MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("ServerGuid", serverinfo.ServerGuid.ToString)
                                Else
                                    MyXml3.Content = serverinfo.ServerGuid.ToString
                                End If
                                MyXml3 = MyXml2.GetChildWithTag("ServerName")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("ServerName", serverinfo.ServerName)
                                Else
                                    MyXml3.Content = serverinfo.ServerName
                                End If
                                MyXml3 = MyXml2.GetChildWithTag("ServerType")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("ServerType", serverinfo.ServerType)
                                Else
                                    MyXml3.Content = serverinfo.ServerType
                                End If

                                MyXml3 = MyXml2.GetChildWithTag("UserName")
                                If MyXml3 Is Nothing Then
                                    MyXml2.NewChild2("UserName", General.SaveString(serverinfo.UserName))
                                Else
                                    MyXml3.Content = General.SaveString(serverinfo.UserName)
                                End If
                                ' MyXml2 and MyXml3 point into the same tree as MyXml. Moving
                                ' MyXml to the root and saving therefore writes these edits too.
                                MyXml.GetRoot2()
                                MyXml.SaveXml(ConfigFile)
                                ' Exit While leaves only the inner loop over servers. The outer
                                ' loop then continues with Foundit set, which skips the append
                                ' branch.
                                Exit While
                            End If
                            MyXml2 = MyXml2.NextSibling()
                        End While
                    End If
                    ' Appends a complete Server element with every field when the GUID was not
                    ' found, either because the list was empty or because no entry matched.
                    If Foundit = False Then
                        MyXml2 = MyXml.GetChildWithTag("Servers")
                        Dim ServerChild As Chilkat.Xml = MyXml2.NewChild("Server", "")
                        ServerChild.NewChild2("AutoArchive", serverinfo.AutoArchive)
                        ServerChild.NewChild2("Link", General.SaveString(serverinfo.Link))
                        ServerChild.NewChild2("APPID", General.SaveString(serverinfo.APPID.ToString))
                        ServerChild.NewChild2("ModDate", serverinfo.ModDate)
                        ServerChild.NewChild2("Password", General.SaveString(serverinfo.Password))
                        ServerChild.NewChild2("SelectedTwitterServer", serverinfo.SelectedTwitterServer.ToString)
                        ServerChild.NewChild2("ServerGuid", serverinfo.ServerGuid.ToString)
                        ServerChild.NewChild2("ServerName", serverinfo.ServerName)
                        ServerChild.NewChild2("ServerType", serverinfo.ServerType)
                        ServerChild.NewChild2("APPName", serverinfo.APPName)
                        ServerChild.NewChild2("UserName", General.SaveString(serverinfo.UserName))
                        MyXml.GetRoot2()
                        MyXml.SaveXml(ConfigFile)
                    End If
                End If

                ' The outer loop continues after handling a matching record rather than exiting.
                ' Every record for this account therefore gets the server added or updated.
                MyXml = MyXml.NextSibling()
            End While
        End Sub

        ''' <summary>
        ''' Returns a ServerInfo for the two GUID strings handled here without reading any file.
        ''' Each entry is identified only by its exact string, and any other string returns the
        ''' blank ServerInfo.
        ''' </summary>
        Function GetSpecialActionServer(ByVal ServerGUIDID As String) As InfoList.ServerInfo
            Dim Server As New InfoList.ServerInfo
            Select Case ServerGUIDID
                Case "00000000-0000-0000-0000-222222222222"
                    Server.ServerType = InfoList.ServerInfo.eServerType.sCustomCode
                    Server.APPName = "Email Video"
                    Server.ServerName = "Email Video"
                Case "00000000-0000-0000-0000-333333333333"
                    ' This entry's type is one past sCustomCode, so code comparing ServerType with
                    ' sCustomCode can tell the two entries apart.
                    Server.ServerType = InfoList.ServerInfo.eServerType.sCustomCode + 1
                    Server.APPName = "Get embed code"
                    Server.ServerName = "Get embed code"

            End Select
            Return Server
        End Function
        ''' <summary>
        ''' Looks up one server entry of the current account by the exact text of its ServerGuid, so
        ''' ServerGUIDID must be in the form Guid.ToString wrote. It fills a ServerInfo from that
        ''' entry and returns the blank ServerInfo when nothing matches. There is no handler, so a
        ''' malformed stored GUID or date throws to the caller.
        ''' </summary>
        Function GetServer(ByVal ServerGUIDID As String) As InfoList.ServerInfo
            Dim General As New General
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim Server As New InfoList.ServerInfo
            ' When no id is given there is nothing to look up, so the blank object is returned
            ' before the file is opened.
            If ServerGUIDID = Nothing Then
                Return Server
            End If
            ' This literal also returns the blank object without opening the file.
            If ServerGUIDID = "00000000-0000-0000-0000-000000000000" Then
                Return Server
            End If

            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    ' Servers is added only to the in-memory tree. This method never saves, so the
                    ' file on disk is not changed.
                    If MyXml.HasChildWithTag("Servers") = False Then MyXml.NewChild("Servers", "")
                    MyXml2 = MyXml.GetChildWithTag("Servers")
                    ' Exit While here leaves the outer loop, so an account with no servers returns
                    ' the blank object at once.
                    If MyXml2.HasChildWithTag("Server") = False Then Exit While
                    MyXml2 = MyXml2.GetChildWithTag("Server")
                    While Not MyXml2 Is Nothing
                        Dim MyXml3 As New Chilkat.Xml
                        MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                        If MyXml3.Content = ServerGUIDID Then
                            MyXml3 = MyXml2.GetChildWithTag("AutoArchive")
                            If MyXml3 Is Nothing Then
                                Server.AutoArchive = False
                            Else
                                Server.AutoArchive = MyXml3.Content
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("APPID")
                            If MyXml3 Is Nothing Then
                                Server.APPID = New Guid
                            Else
                                ' APPID was stored through General.SaveString, so it passes
                                ' through General.GetString before being parsed as a Guid.
                                ' SelectedTwitterServer and ServerGuid were stored as plain text
                                ' and are parsed directly.
                                Server.APPID = New Guid(General.GetString(MyXml3.Content))
                            End If


                            MyXml3 = MyXml2.GetChildWithTag("APPName")
                            If MyXml3 Is Nothing Then
                                Server.APPName = ""
                            Else
                                Server.APPName = MyXml3.Content
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("Link")
                            If MyXml3 Is Nothing Then
                                Server.Link = ""
                            Else
                                Server.Link = General.GetString(MyXml3.Content)
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("ModDate")
                            If MyXml3 Is Nothing Then
                                ' A missing ModDate becomes fifty years before now, which places
                                ' it well before dates that SaveServer writes.
                                Server.ModDate = Now.AddYears(-50)
                            Else
                                Server.ModDate = CType(MyXml3.Content, Date)
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("Password")
                            If MyXml3 Is Nothing Then
                                Server.Password = "empty"
                            Else
                                Server.Password = General.GetString(MyXml3.Content)
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("SelectedTwitterServer")
                            If MyXml3 Is Nothing Then
                                Server.SelectedTwitterServer = New Guid
                            Else
                                Server.SelectedTwitterServer = New Guid(MyXml3.Content)
                            End If

                            MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                            If MyXml3 Is Nothing Then
                                Server.ServerGuid = New Guid()
                            Else
                                Server.ServerGuid = New Guid(MyXml3.Content)
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("ServerName")
                            If MyXml3 Is Nothing Then
                                Server.ServerName = "NoName"
                            Else
                                Server.ServerName = MyXml3.Content
                            End If
                            MyXml3 = MyXml2.GetChildWithTag("ServerType")
                            If MyXml3 Is Nothing Then
                                ' A missing ServerType becomes 0, which GetServers leaves out
                                ' because it keeps only types above 1000.
                                Server.ServerType = 0
                            Else
                                Server.ServerType = MyXml3.Content
                            End If

                            MyXml3 = MyXml2.GetChildWithTag("UserName")
                            If MyXml3 Is Nothing Then
                                Server.UserName = "NoUserID"
                            Else
                                Server.UserName = General.GetString(MyXml3.Content)
                            End If
                            ' Only the first entry with this GUID is read. Duplicates further down
                            ' the list are ignored.
                            Exit While
                        End If
                        MyXml2 = MyXml2.NextSibling()
                    End While
                End If

                MyXml = MyXml.NextSibling()
            End While
            Return Server
        End Function
        ''' <summary>
        ''' Returns the current account's server entries whose ServerType equals sTwitter, in file
        ''' order. Each entry is read in full with the same defaults as GetServer before the filter
        ''' is applied. An account with no record or no servers gives an empty list.
        ''' </summary>
        Function GetTwitterServerList() As List(Of InfoList.ServerInfo)
            Dim Serverlist As New List(Of InfoList.ServerInfo)
            Dim General As New General
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    If MyXml.HasChildWithTag("Servers") = False Then MyXml.NewChild("Servers", "")
                    MyXml2 = MyXml.GetChildWithTag("Servers")
                    If MyXml2.HasChildWithTag("Server") = False Then Exit While
                    MyXml2 = MyXml2.GetChildWithTag("Server")
                    While Not MyXml2 Is Nothing
                        Dim NewServerInfo As New InfoList.ServerInfo
                        Dim MyXml3 As New Chilkat.Xml
                        MyXml3 = MyXml2.GetChildWithTag("AutoArchive")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.AutoArchive = False
                        Else
                            NewServerInfo.AutoArchive = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("APPID")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.APPID = New Guid
                        Else
                            NewServerInfo.APPID = New Guid(General.GetString(MyXml3.Content))
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("APPName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.APPName = ""
                        Else
                            NewServerInfo.APPName = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("Link")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.Link = ""
                        Else
                            NewServerInfo.Link = General.GetString(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ModDate")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ModDate = Now.AddYears(-50)
                        Else
                            NewServerInfo.ModDate = CType(MyXml3.Content, Date)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("Password")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.Password = "empty"
                        Else
                            NewServerInfo.Password = General.GetString(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("SelectedTwitterServer")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.SelectedTwitterServer = New Guid
                        Else
                            NewServerInfo.SelectedTwitterServer = New Guid(MyXml3.Content)
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerGuid = New Guid()
                        Else
                            NewServerInfo.ServerGuid = New Guid(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ServerName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerName = "NoName"
                        Else
                            NewServerInfo.ServerName = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ServerType")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerType = 0
                        Else
                            NewServerInfo.ServerType = MyXml3.Content
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("UserName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.UserName = "NoUserID"
                        Else
                            NewServerInfo.UserName = General.GetString(MyXml3.Content)
                        End If
                        If NewServerInfo.ServerType = InfoList.ServerInfo.eServerType.sTwitter Then
                            Serverlist.Add(NewServerInfo)
                        End If
                        MyXml2 = MyXml2.NextSibling()
                    End While
                End If


                MyXml = MyXml.NextSibling()
            End While
            Return Serverlist
        End Function
        ''' <summary>
        ''' Uses the same reader as GetTwitterServerList but keeps entries whose ServerType is above
        ''' 1000 and is not sTwitter.
        ''' </summary>
        Function GetServers() As List(Of InfoList.ServerInfo)
            Dim Serverlist As New List(Of InfoList.ServerInfo)
            Dim General As New General
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    If MyXml.HasChildWithTag("Servers") = False Then MyXml.NewChild("Servers", "")
                    MyXml2 = MyXml.GetChildWithTag("Servers")
                    If MyXml2.HasChildWithTag("Server") = False Then Exit While
                    MyXml2 = MyXml2.GetChildWithTag("Server")
                    While Not MyXml2 Is Nothing
                        Dim NewServerInfo As New InfoList.ServerInfo
                        Dim MyXml3 As New Chilkat.Xml
                        MyXml3 = MyXml2.GetChildWithTag("AutoArchive")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.AutoArchive = False
                        Else
                            NewServerInfo.AutoArchive = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("APPID")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.APPID = New Guid
                        Else
                            NewServerInfo.APPID = New Guid(General.GetString(MyXml3.Content))
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("APPName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.APPName = ""
                        Else
                            NewServerInfo.APPName = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("Link")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.Link = ""
                        Else
                            NewServerInfo.Link = General.GetString(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ModDate")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ModDate = Now.AddYears(-50)
                        Else
                            NewServerInfo.ModDate = CType(MyXml3.Content, Date)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("Password")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.Password = "empty"
                        Else
                            NewServerInfo.Password = General.GetString(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("SelectedTwitterServer")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.SelectedTwitterServer = New Guid
                        Else
                            NewServerInfo.SelectedTwitterServer = New Guid(MyXml3.Content)
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerGuid = New Guid()
                        Else
                            NewServerInfo.ServerGuid = New Guid(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ServerName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerName = "NoName"
                        Else
                            NewServerInfo.ServerName = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ServerType")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerType = 0
                        Else
                            NewServerInfo.ServerType = MyXml3.Content
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("UserName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.UserName = "NoUserID"
                        Else
                            NewServerInfo.UserName = General.GetString(MyXml3.Content)
                        End If
                        ' Both conditions must hold. For example, type 0 (the default for a
                        ' missing tag) fails the first test, and an sTwitter entry fails the
                        ' second. VB's And evaluates both sides, which has no effect here because
                        ' neither side changes state.
                        If NewServerInfo.ServerType > 1000 And Not NewServerInfo.ServerType = InfoList.ServerInfo.eServerType.sTwitter Then
                            Serverlist.Add(NewServerInfo)
                        End If
                        MyXml2 = MyXml2.NextSibling()
                    End While
                End If

                MyXml = MyXml.NextSibling()
            End While
            Return Serverlist
        End Function
        ''' <summary>
        ''' Returns every server entry of the current account with no type filter. The result
        ''' includes all entries that GetServers and GetTwitterServerList return, each read with the
        ''' same defaults as GetServer.
        ''' </summary>
        Function GetAllServers() As List(Of InfoList.ServerInfo)
            Dim Serverlist As New List(Of InfoList.ServerInfo)
            Dim General As New General
            Dim ConfigFile As String = GetConfigPath() & "options"
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("UserName")
                If MyXml2.Content = General.SaveString(My.User.Name) Then
                    If MyXml.HasChildWithTag("Servers") = False Then MyXml.NewChild("Servers", "")
                    MyXml2 = MyXml.GetChildWithTag("Servers")
                    If MyXml2.HasChildWithTag("Server") = False Then Exit While
                    MyXml2 = MyXml2.GetChildWithTag("Server")
                    While Not MyXml2 Is Nothing
                        Dim NewServerInfo As New InfoList.ServerInfo
                        Dim MyXml3 As New Chilkat.Xml
                        MyXml3 = MyXml2.GetChildWithTag("AutoArchive")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.AutoArchive = False
                        Else
                            NewServerInfo.AutoArchive = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("APPID")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.APPID = New Guid
                        Else
                            NewServerInfo.APPID = New Guid(General.GetString(MyXml3.Content))
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("Link")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.Link = ""
                        Else
                            NewServerInfo.Link = General.GetString(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("APPName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.APPName = ""
                        Else
                            NewServerInfo.APPName = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ModDate")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ModDate = Now.AddYears(-50)
                        Else
                            NewServerInfo.ModDate = CType(MyXml3.Content, Date)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("Password")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.Password = "empty"
                        Else
                            NewServerInfo.Password = General.GetString(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("SelectedTwitterServer")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.SelectedTwitterServer = New Guid
                        Else
                            NewServerInfo.SelectedTwitterServer = New Guid(MyXml3.Content)
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("ServerGuid")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerGuid = New Guid()
                        Else
                            NewServerInfo.ServerGuid = New Guid(MyXml3.Content)
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ServerName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerName = "NoName"
                        Else
                            NewServerInfo.ServerName = MyXml3.Content
                        End If
                        MyXml3 = MyXml2.GetChildWithTag("ServerType")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.ServerType = 0
                        Else
                            NewServerInfo.ServerType = MyXml3.Content
                        End If

                        MyXml3 = MyXml2.GetChildWithTag("UserName")
                        If MyXml3 Is Nothing Then
                            NewServerInfo.UserName = "NoUserID"
                        Else
                            NewServerInfo.UserName = General.GetString(MyXml3.Content)
                        End If

                        ' Every Server child is added, including entries whose ServerType fell
                        ' back to 0.
                        Serverlist.Add(NewServerInfo)
                        MyXml2 = MyXml2.NextSibling()
                    End While
                End If

                MyXml = MyXml.NextSibling()
            End While
            Return Serverlist
        End Function
        ''' <summary>
        ''' Removes the current account's server entries whose ServerGuid child matches the given
        ''' text, saving the file after each removal. Exceptions are logged through General.LogError
        ''' instead of reaching the caller.
        ''' </summary>
        Sub DeleteServer(ByVal ServerGuid As String)
            Try
                Dim General As New General
                Dim ConfigFile As String = GetConfigPath() & "options"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)
                MyXml.FirstChild2()
                While Not MyXml Is Nothing
                    Dim MyXml2 As New Chilkat.Xml
                    MyXml2 = MyXml.GetChildWithTag("UserName")
                    If MyXml2.Content = General.SaveString(My.User.Name) Then
                        ' As in the read methods, Servers is only created in memory here. The file
                        ' is saved only if an entry is actually removed below.
                        If MyXml.HasChildWithTag("Servers") = False Then MyXml.NewChild("Servers", "")
                        MyXml2 = MyXml.GetChildWithTag("Servers")
                        If MyXml2.HasChildWithTag("Server") = False Then Exit While
                        MyXml2 = MyXml2.GetChildWithTag("Server")
                        While Not MyXml2 Is Nothing
                            ' FindNextRecord searches from MyXml2 onward for a record whose
                            ' ServerGuid child matches. Nothing means there are no further matches
                            ' and ends the loop.
                            Dim Result As Chilkat.Xml = MyXml2.FindNextRecord("ServerGuid", ServerGuid)
                            If Result Is Nothing Then Exit While
                            MyXml.GetRoot2()
                            ' The matched node is detached from the tree before the save. MyXml
                            ' was moved to the root just before, so SaveXml writes the whole
                            ' document.
                            Result.RemoveFromTree()
                            MyXml.SaveXml(ConfigFile)
                            MyXml2 = MyXml2.NextSibling()
                        End While
                    End If

                    MyXml = MyXml.NextSibling()
                End While
            Catch ex As Exception
                General.LogError(ex.ToString, General.LogFrom.LandaliaVideoServices)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the PopupLogs file into VideoLogInfo objects and returns those whose VideoGuidID
        ''' text equals vguid exactly. Every record is read in full before the filter is applied.
        ''' Unlike the delete methods, this has no handler, so a failure reaches the caller.
        ''' </summary>
        Function GetVideoLogListByVideoGuidForPopup(ByVal vguid As String) As List(Of InfoList.VideoLogInfo)
            Dim General As New General
            Dim logfile = GetConfigPath() & "PopupLogs"
            Dim VideoLogInfoList As New List(Of InfoList.VideoLogInfo)
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(logfile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                ' The scan ends at the first element without a DateSent child, so records after it
                ' are never read. A file with no records ends the loop at once.
                If MyXml.HasChildWithTag("DateSent") = False Then
                    Exit While
                End If
                Dim VideoLogInfo As New InfoList.VideoLogInfo
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("DateSent")

                ' The check above ensures DateSent exists at this point, so this default is not
                ' reached while that check stays in place.
                If MyXml2 Is Nothing Then
                    VideoLogInfo.DateSent = Now.AddYears(-50)
                Else
                    ' DateSent receives the text content through implicit conversion to the
                    ' field's type.
                    VideoLogInfo.DateSent = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("ServerGuid")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.ServerGuid = New Guid().ToString
                Else
                    VideoLogInfo.ServerGuid = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Status")
                If MyXml2 Is Nothing Then
                    ' Missing numeric fields default to -1 for Status and Type and to -50 for
                    ' UserID. All three log readers use these same values.
                    VideoLogInfo.Status = -1
                Else
                    VideoLogInfo.Status = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("Message")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Message = ""
                Else
                    VideoLogInfo.Message = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("ServerName")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.ServerName = ""
                Else
                    VideoLogInfo.ServerName = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Type")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Type = -1
                Else
                    VideoLogInfo.Type = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("UserID")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.UserID = -50
                Else
                    ' UserID is the only log field passed through General.GetString, matching how
                    ' user ids are stored elsewhere in this class.
                    VideoLogInfo.UserID = General.GetString(MyXml2.Content)
                End If

                MyXml2 = MyXml.GetChildWithTag("VideoDescription")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoDescription = ""
                Else
                    VideoLogInfo.VideoDescription = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoGuidID")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoGuidID = New Guid().ToString
                Else
                    VideoLogInfo.VideoGuidID = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoKeywords")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoKeywords = ""
                Else
                    VideoLogInfo.VideoKeywords = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoTitle")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoTitle = ""
                Else
                    VideoLogInfo.VideoTitle = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoURL")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoURL = ""
                Else
                    VideoLogInfo.VideoURL = MyXml2.Content
                End If
                ' The filter is an exact string comparison, so vguid must be in the same text form
                ' as the stored VideoGuidID.
                If VideoLogInfo.VideoGuidID = vguid Then
                    VideoLogInfoList.Add(VideoLogInfo)

                End If
                MyXml = MyXml.NextSibling()
            End While
            Return VideoLogInfoList
        End Function
        ''' <summary>
        ''' Reads every record from the Logs file in file order, without filtering, using the same
        ''' field mapping and defaults as the popup reader.
        ''' </summary>
        Function GetVideoLogList() As List(Of InfoList.VideoLogInfo)
            Dim General As New General
            Dim logfile = GetConfigPath() & "Logs"
            Dim VideoLogInfoList As New List(Of InfoList.VideoLogInfo)
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(logfile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                If MyXml.HasChildWithTag("DateSent") = False Then
                    Exit While
                End If
                Dim VideoLogInfo As New InfoList.VideoLogInfo
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("DateSent")

                If MyXml2 Is Nothing Then
                    VideoLogInfo.DateSent = Now.AddYears(-50)
                Else
                    VideoLogInfo.DateSent = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Status")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Status = -1
                Else
                    VideoLogInfo.Status = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("Message")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Message = ""
                Else
                    VideoLogInfo.Message = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("ServerGuid")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.ServerGuid = New Guid().ToString
                Else
                    VideoLogInfo.ServerGuid = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("ServerName")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.ServerName = ""
                Else
                    VideoLogInfo.ServerName = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Type")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Type = -1
                Else
                    VideoLogInfo.Type = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("UserID")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.UserID = -50
                Else
                    VideoLogInfo.UserID = General.GetString(MyXml2.Content)
                End If

                MyXml2 = MyXml.GetChildWithTag("VideoDescription")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoDescription = ""
                Else
                    VideoLogInfo.VideoDescription = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoGuidID")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoGuidID = New Guid().ToString
                Else
                    VideoLogInfo.VideoGuidID = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoKeywords")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoKeywords = ""
                Else
                    VideoLogInfo.VideoKeywords = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoTitle")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoTitle = ""
                Else
                    VideoLogInfo.VideoTitle = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoURL")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoURL = ""
                Else
                    VideoLogInfo.VideoURL = MyXml2.Content
                End If
                ' Every record up to the first one without DateSent is added. The list length
                ' therefore equals the number of leading records that carry DateSent.
                VideoLogInfoList.Add(VideoLogInfo)
                MyXml = MyXml.NextSibling()
            End While
            Return VideoLogInfoList
        End Function
        ''' <summary>
        ''' Works like GetVideoLogList but keeps only records whose VideoGuidID text equals vguid.
        ''' GetVideoLogListByVideoGuidForPopup does the same over PopupLogs.
        ''' </summary>
        Function GetVideoLogListByVideoGuid(ByVal vguid As String) As List(Of InfoList.VideoLogInfo)
            Dim General As New General
            Dim logfile = GetConfigPath() & "Logs"
            Dim VideoLogInfoList As New List(Of InfoList.VideoLogInfo)
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(logfile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                If MyXml.HasChildWithTag("DateSent") = False Then
                    Exit While
                End If
                Dim VideoLogInfo As New InfoList.VideoLogInfo
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("DateSent")

                If MyXml2 Is Nothing Then
                    VideoLogInfo.DateSent = Now.AddYears(-50)
                Else
                    VideoLogInfo.DateSent = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("ServerGuid")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.ServerGuid = New Guid().ToString
                Else
                    VideoLogInfo.ServerGuid = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Status")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Status = -1
                Else
                    VideoLogInfo.Status = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("Message")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Message = ""
                Else
                    VideoLogInfo.Message = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("ServerName")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.ServerName = ""
                Else
                    VideoLogInfo.ServerName = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Type")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.Type = -1
                Else
                    VideoLogInfo.Type = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("UserID")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.UserID = -50
                Else
                    VideoLogInfo.UserID = General.GetString(MyXml2.Content)
                End If

                MyXml2 = MyXml.GetChildWithTag("VideoDescription")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoDescription = ""
                Else
                    VideoLogInfo.VideoDescription = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoGuidID")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoGuidID = New Guid().ToString
                Else
                    VideoLogInfo.VideoGuidID = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoKeywords")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoKeywords = ""
                Else
                    VideoLogInfo.VideoKeywords = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoTitle")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoTitle = ""
                Else
                    VideoLogInfo.VideoTitle = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("VideoURL")
                If MyXml2 Is Nothing Then
                    VideoLogInfo.VideoURL = ""
                Else
                    VideoLogInfo.VideoURL = MyXml2.Content
                End If
                If VideoLogInfo.VideoGuidID = vguid Then
                    VideoLogInfoList.Add(VideoLogInfo)
                End If

                MyXml = MyXml.NextSibling()
            End While
            Return VideoLogInfoList
        End Function
        ''' <summary>
        ''' Removes one record from PopupLogs whose key child equals the log's ServerGuid text
        ''' followed directly by its VideoGuidID text, e.g. "abc" and "123" give "abc123". Only the
        ''' first match is removed. With no match, result is Nothing and RemoveFromTree throws. That
        ''' and any other failure are logged through General.LogError, and the file is not saved.
        ''' </summary>
        Sub DeleteVideoLogInfoForPopup(ByVal loginfo As InfoList.VideoLogInfo)
            Try
                Dim logfile = GetConfigPath() & "PopupLogs"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(logfile)
                MyXml.FirstChild2()
                Dim result As Chilkat.Xml = MyXml.FindNextRecord("key", loginfo.ServerGuid & loginfo.VideoGuidID)
                ' GetRoot2 moves MyXml, not result. result still points at the matched record when
                ' it is removed, and the save then starts from the root.
                MyXml.GetRoot2()
                result.RemoveFromTree()
                MyXml.SaveXml(logfile)
            Catch ex As Exception
                General.LogError(ex.ToString, General.LogFrom.LandaliaVideoServices)
            End Try
        End Sub
        ''' <summary>
        ''' Performs the same removal as DeleteVideoLogInfoForPopup, applied to the Logs file.
        ''' </summary>
        Sub DeleteVideoLogInfo(ByVal loginfo As InfoList.VideoLogInfo)
            Try
                Dim logfile = GetConfigPath() & "Logs"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(logfile)
                MyXml.FirstChild2()
                Dim result As Chilkat.Xml = MyXml.FindNextRecord("key", loginfo.ServerGuid & loginfo.VideoGuidID)
                MyXml.GetRoot2()
                result.RemoveFromTree()
                MyXml.SaveXml(logfile)
            Catch ex As Exception
                General.LogError(ex.ToString, General.LogFrom.LandaliaVideoServices)
            End Try
        End Sub
        ''' <summary>
        ''' Appends a Notification element on every call without checking for an existing one with
        ''' the same VideoGuidId. Repeated calls therefore add duplicates, of which
        ''' DeleteNotification removes only the first. UserID goes through General.SaveString and
        ''' the other three fields are stored as given. Exceptions are swallowed, so a failed save
        ''' is silent.
        ''' </summary>
        Sub SaveNotification(ByVal notification As InfoList.NotificationInfo)
            Dim http As New Chilkat.Http()
            http.UnlockComponent(UnlockCode.GetHTTPUnlockCode)
            Try
                Dim ConfigFile = GetConfigPath() & "Notifications"
                Dim General As New General
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)

                ' NewChild returns the new element, so its children can be added to it directly
                ' while MyXml stays on the root for the save.
                Dim MyChild As Chilkat.Xml = MyXml.NewChild("Notification", "")
                ' The tag is spelled VideoGuidId, and GetNotificationList and DeleteNotification
                ' look it up with the same spelling.
                MyChild.NewChild2("VideoGuidId", notification.VideoGuidID)
                MyChild.NewChild2("UserID", General.SaveString(notification.UserID))
                MyChild.NewChild2("Description", notification.Description)
                MyChild.NewChild2("Title", notification.Title)
                MyXml.GetRoot2()
                MyXml.SaveXml(ConfigFile)

            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Reads Notifications into NotificationInfo objects in file order, stopping at the first
        ''' element without a VideoGuidId child. UserID is passed back through General.GetString and
        ''' the other fields are taken as stored. There is no handler, so a failure reaches the
        ''' caller.
        ''' </summary>
        Function GetNotificationList() As List(Of InfoList.NotificationInfo)
            Dim General As New General
            Dim logfile = GetConfigPath() & "Notifications"
            Dim NotificationInfoList As New List(Of InfoList.NotificationInfo)
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(logfile)
            MyXml.FirstChild2()
            While Not MyXml Is Nothing
                If MyXml.HasChildWithTag("VideoGuidId") = False Then
                    Exit While
                End If
                Dim NotificationInfo As New InfoList.NotificationInfo
                Dim MyXml2 As New Chilkat.Xml

                MyXml2 = MyXml.GetChildWithTag("VideoGuidId")
                If MyXml2 Is Nothing Then
                    NotificationInfo.VideoGuidID = ""
                Else
                    NotificationInfo.VideoGuidID = MyXml2.Content
                End If

                MyXml2 = MyXml.GetChildWithTag("UserID")
                If MyXml2 Is Nothing Then
                    NotificationInfo.UserID = -50
                Else
                    ' A missing UserID yields -50, the same value the log readers use.
                    NotificationInfo.UserID = General.GetString(MyXml2.Content)
                End If

                MyXml2 = MyXml.GetChildWithTag("Description")
                If MyXml2 Is Nothing Then
                    NotificationInfo.Description = ""
                Else
                    NotificationInfo.Description = MyXml2.Content
                End If
                MyXml2 = MyXml.GetChildWithTag("Title")
                If MyXml2 Is Nothing Then
                    NotificationInfo.Title = ""
                Else
                    NotificationInfo.Title = MyXml2.Content
                End If


                NotificationInfoList.Add(NotificationInfo)

                MyXml = MyXml.NextSibling()
            End While
            Return NotificationInfoList
        End Function
        ''' <summary>
        ''' Removes the first Notification whose VideoGuidId child matches. When nothing matches,
        ''' result is Nothing, RemoveFromTree throws, and the error is logged with nothing saved.
        ''' </summary>
        Sub DeleteNotification(ByVal notification As InfoList.NotificationInfo)
            Try
                Dim ConfigFile = GetConfigPath() & "Notifications"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)
                MyXml.FirstChild2()
                Dim result As Chilkat.Xml = MyXml.FindNextRecord("VideoGuidId", notification.VideoGuidID)
                MyXml.GetRoot2()
                result.RemoveFromTree()
                MyXml.SaveXml(ConfigFile)
            Catch ex As Exception
                General.LogError(ex.ToString, General.LogFrom.LandaliaVideoServices)
            End Try
        End Sub

        ''' <summary>
        ''' Sets Version inside the Config element of the Config file and keeps any other fields
        ''' there. Both the presence check and the update look only at direct children of the root.
        ''' Exceptions are swallowed.
        ''' </summary>
        Sub SaveConfigVersion(ByVal Config As InfoList.ConfigInfo)
            Try
                Dim ConfigFile = GetConfigPath() & "Config"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)

                ' When Config is absent, the file is reloaded into a new object and a Config
                ' element holding only Version is appended. LatestVersion, NeedUpdate and Path are
                ' added later by their own save methods, and GetConfig supplies defaults until
                ' then.
                If MyXml.HasChildWithTag("Config") = False Then
                    Dim NewMyXml As New Chilkat.Xml
                    NewMyXml.LoadXmlFile(ConfigFile)
                    Dim MyChild As Chilkat.Xml = NewMyXml.NewChild("Config", "")
                    MyChild.NewChild2("Version", Config.Version)
                    NewMyXml.GetRoot2()
                    NewMyXml.SaveXml(ConfigFile)
                Else
                    Dim MyXml2 As New Chilkat.Xml
                    MyXml2 = MyXml.GetChildWithTag("Config")
                    Dim MyXml3 As New Chilkat.Xml
                    MyXml3 = MyXml2.GetChildWithTag("Version")
                    If MyXml3 Is Nothing Then
                        MyXml2.NewChild2("Version", Config.Version)
                    Else
                        MyXml3.Content = Config.Version
                    End If
                    MyXml.GetRoot2()
                    MyXml.SaveXml(ConfigFile)
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Follows the same pattern as SaveConfigVersion for the Path field, which GetAPPPath reads
        ''' through GetConfig.
        ''' </summary>
        Sub SaveConfigPath(ByVal Config As InfoList.ConfigInfo)
            Try
                Dim ConfigFile = GetConfigPath() & "Config"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)

                If MyXml.HasChildWithTag("Config") = False Then
                    Dim NewMyXml As New Chilkat.Xml
                    NewMyXml.LoadXmlFile(ConfigFile)
                    Dim MyChild As Chilkat.Xml = NewMyXml.NewChild("Config", "")
                    MyChild.NewChild2("Path", Config.Path)
                    NewMyXml.GetRoot2()
                    NewMyXml.SaveXml(ConfigFile)
                Else
                    Dim MyXml2 As New Chilkat.Xml
                    MyXml2 = MyXml.GetChildWithTag("Config")
                    Dim MyXml3 As New Chilkat.Xml
                    MyXml3 = MyXml2.GetChildWithTag("Path")
                    If MyXml3 Is Nothing Then
                        MyXml2.NewChild2("Path", Config.Path)
                    Else
                        MyXml3.Content = Config.Path
                    End If
                    MyXml.GetRoot2()
                    MyXml.SaveXml(ConfigFile)
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Follows the same pattern for LatestVersion and NeedUpdate together. Both are written in
        ''' one save, so the file holds them from the same call.
        ''' </summary>
        Sub SaveConfigLatestVersion(ByVal Config As InfoList.ConfigInfo)
            Try
                Dim ConfigFile = GetConfigPath() & "Config"
                Dim MyXml As New Chilkat.Xml
                MyXml.LoadXmlFile(ConfigFile)

                If MyXml.HasChildWithTag("Config") = False Then
                    Dim NewMyXml As New Chilkat.Xml
                    NewMyXml.LoadXmlFile(ConfigFile)
                    Dim MyChild As Chilkat.Xml = NewMyXml.NewChild("Config", "")
                    MyChild.NewChild2("LatestVersion", Config.LatestVersion)
                    ' NeedUpdate is written through implicit conversion to text, e.g. True as
                    ' "True", and GetConfig converts it back the same way.
                    MyChild.NewChild2("NeedUpdate", Config.NeedUpdate)
                    NewMyXml.GetRoot2()
                    NewMyXml.SaveXml(ConfigFile)
                Else
                    Dim MyXml2 As New Chilkat.Xml
                    MyXml2 = MyXml.GetChildWithTag("Config")
                    Dim MyXml3 As New Chilkat.Xml
                    MyXml3 = MyXml2.GetChildWithTag("LatestVersion")
                    If MyXml3 Is Nothing Then
                        MyXml2.NewChild2("LatestVersion", Config.LatestVersion)
                    Else
                        MyXml3.Content = Config.LatestVersion

                    End If
                    MyXml3 = MyXml2.GetChildWithTag("NeedUpdate")
                    If MyXml3 Is Nothing Then
                        MyXml2.NewChild2("NeedUpdate", Config.NeedUpdate)
                    Else
                        MyXml3.Content = Config.NeedUpdate
                    End If
                    MyXml.GetRoot2()
                    MyXml.SaveXml(ConfigFile)
                End If
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Reads the Config element into a ConfigInfo field by field, replacing each missing field
        ''' with a default; a file without a Config element gives all defaults. Unlike the save
        ''' methods, this has no handler, so a stored NeedUpdate that cannot be converted throws to
        ''' the caller.
        ''' </summary>
        Function GetConfig() As InfoList.ConfigInfo
            Dim ConfigFile = GetConfigPath() & "Config"
            Dim Config As New InfoList.ConfigInfo
            Dim MyXml As New Chilkat.Xml
            MyXml.LoadXmlFile(ConfigFile)
            If MyXml.HasChildWithTag("Config") = True Then
                Dim MyXml2 As New Chilkat.Xml
                MyXml2 = MyXml.GetChildWithTag("Config")
                If MyXml2.HasChildWithTag("LatestVersion") = False Then
                    Config.LatestVersion = ""
                Else
                    ' GetChildContent returns the child's text directly. The HasChildWithTag
                    ' checks only decide whether a default is used instead.
                    Config.LatestVersion = MyXml2.GetChildContent("LatestVersion")
                End If
                If MyXml2.HasChildWithTag("NeedUpdate") = False Then
                    Config.NeedUpdate = False
                Else
                    Config.NeedUpdate = MyXml2.GetChildContent("NeedUpdate")
                End If
                If MyXml2.HasChildWithTag("Version") = False Then
                    Config.Version = ""
                Else
                    Config.Version = MyXml2.GetChildContent("Version")
                End If
                If MyXml2.HasChildWithTag("Path") = False Then
                    ' The default Path already ends with a backslash, so GetAPPPath returns it
                    ' unchanged.
                    Config.Path = "C:\Program Files (x86)\landalia\"
                Else
                    Config.Path = MyXml2.GetChildContent("Path")
                End If

            Else
                Config.Version = ""
                Config.NeedUpdate = False
                Config.LatestVersion = ""
                Config.Path = "C:\Program Files (x86)\landalia\"
            End If
            Return Config
        End Function

        ''' <summary>
        ''' Counts the running processes with the given name as GetUpperBound(0) + 1. For example,
        ''' three matches give an upper bound of 2 and a count of 3, while no matches give an empty
        ''' array with upper bound -1 and a count of 0. Any exception also yields 0.
        ''' </summary>
        Private Function ProcessesRunning(ByVal ProcessName As String) As Integer
            Try
                Return System.Diagnostics.Process.GetProcessesByName(ProcessName).GetUpperBound(0) + 1
            Catch
                Return 0
            End Try
        End Function
    End Class
End Namespace
