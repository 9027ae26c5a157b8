Imports System.Xml
Imports System.Text
Imports Chilkat
Imports Microsoft.VisualBasic.Strings
Imports System.DirectoryServices

Namespace Library
''' <summary>
''' Helpers that build XML fragments as plain strings, each starting on a new line indented with
''' tabs, instead of going through an XML writer.
''' </summary>
Public Class XML
    ''' <summary>
    ''' CrLf is two characters long, so padding it to Indent + 2 with tabs yields a line break
    ''' followed by exactly Indent tabs. For example, Indent 3 and Element "Video" give CrLf, three
    ''' tabs, then "&lt;Video&gt;". Indent 0, -1 or -2 give no tabs. Anything lower makes PadRight
    ''' throw.
    ''' </summary>
    Public Overloads Shared Function WriteElement(ByVal Element As String, ByVal Indent As Integer) As String
        ' The size is only a starting capacity for the builder, which grows if needed. Trim
        ' affects only this estimate, and Element is appended untrimmed.
        Dim strLengthIndication As Integer = Element.Trim.Length + 20
        Dim stringbuild As New System.Text.StringBuilder(strLengthIndication)
        stringbuild.Append(ControlChars.CrLf.PadRight(Indent + 2, ControlChars.Tab))
        stringbuild.Append("<").Append(Element).Append(">")
        Return stringbuild.ToString()
    End Function

    ''' <summary>
    ''' Writes a complete element with its closing tag on one indented line. ElementValue is
    ''' inserted verbatim, so any markup characters must be escaped by the caller. A Nothing value
    ''' throws at Trim before anything is built.
    ''' </summary>
    Public Overloads Shared Function WriteElement(ByVal Element As String, ByVal ElementValue As String, ByVal Indent As Integer) As String
        Dim strLengthIndication As Integer = Element.Trim.Length + ElementValue.Trim.Length + 20
        Dim stringbuild As New System.Text.StringBuilder(strLengthIndication)
        stringbuild.Append(ControlChars.CrLf.PadRight(Indent + 2, ControlChars.Tab))
        stringbuild.Append("<").Append(Element).Append(">")
        stringbuild.Append(ElementValue)
        stringbuild.Append("</").Append(Element).Append(">")
        Return stringbuild.ToString()
    End Function


End Class

''' <summary>
''' Shared wrappers around the bridge endpoint. Each one builds a GET query string, calls it through
''' a Chilkat Http object, and passes the XML reply through ReadResult before reading any
''' method-specific child element.
''' </summary>
Public Class LandaliaFunction


    ''' <summary>
    ''' Every request starts from this address and appends its own query string.
    ''' </summary>
    Public Shared ReadOnly BridgeSSLURL As String = "https://bridge.example/DesktopModules/myvarchive/bridge.aspx"
    ''' <summary>
    ''' Sent as the apikey parameter on every bridge call.
    ''' </summary>
    Public Shared ReadOnly APIKEYBridge As String = "YOUR_BRIDGE_API_KEY"

    ''' <summary>
    ''' Expects the reply's root to have a &lt;result&gt; child with code, message and completed. If
    ''' that child is missing, GetChildWithTag returns Nothing and the next line throws, which is
    ''' why every caller wraps this in a Try or lets the exception propagate.
    ''' </summary>
    Public Shared Function ReadResult(ByVal text As String) As InfoList.ResultInfo
        Dim resultInfo As New InfoList.ResultInfo

        Dim xml As New Chilkat.Xml
        xml.LoadXml(text)
        Dim xmlresult As Chilkat.Xml = xml.GetChildWithTag("result")
        resultInfo.Code = xmlresult.GetChildContent("code")
        resultInfo.Message = xmlresult.GetChildContent("message")
        ' Callers test Result as a Boolean, so the completed text must convert to one.
        resultInfo.Result = xmlresult.GetChildContent("completed")

        Return resultInfo
    End Function

    ''' <summary>
    ''' Fire-and-forget error report: the reply is ignored and every exception is swallowed, so
    ''' reporting can never raise an error in the caller.
    ''' </summary>
    Public Shared Sub SendErrorToLandalia(ByVal lblerror As String)
        Try
            ' This instance is used only to URL-encode the message; the request goes through the
            ' second instance.
            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim strurl As String = BridgeSSLURL & String.Format("?apikey={0}&method=error&message={1}", APIKEYBridge, myHttp.UrlEncode(lblerror))
            Dim httpcall As New Http
            httpcall.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            Dim strxml As String = httpcall.QuickGetStr(strurl)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the bridge's completed flag, or False if anything throws; the exception is logged.
    ''' It relies on SharedValue.UserID and a saved user, so a login must have happened first.
    ''' </summary>
    Public Shared Function SendEmail(ByVal ToEmail As String, ByVal Subject As String, ByVal Body As String, ByVal VideoID As String) As Boolean
        Dim sentemail As Boolean = False
        Try
            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            ' Only these three arguments are encoded. VideoID and the saved user name are appended
            ' unchanged, so they must already be safe inside a query string.
            ToEmail = myHttp.UrlEncode(ToEmail)
            Subject = myHttp.UrlEncode(Subject)
            Body = myHttp.UrlEncode(Body)

            Dim settings As New Software.Settings()
            Dim user As InfoList.UserInfo = settings.GetUser()

            Dim strurl As String = BridgeSSLURL & String.Format("?apikey={0}&userid={1}&method={2}&toemail={3}&subject={4}&emailbody={5}&videoid={6}&username={7}", APIKEYBridge, SharedValue.UserID, "emailvideo", ToEmail, Subject, Body, VideoID, user.LandaliaUserName)
            Dim strxml As String = myHttp.QuickGetStr(strurl)
            Dim result As InfoList.ResultInfo = LandaliaFunction.ReadResult(strxml)
            sentemail = result.Result
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)

        End Try

        Return sentemail
    End Function

    ''' <summary>
    ''' Asks the bridge to notify the user about a video. Only if the bridge reports both completion
    ''' and &lt;Email&gt;&lt;Sent&gt; as true is the local copy deleted through VideoLibrary. Any
    ''' exception is logged and returns False.
    ''' </summary>
    Public Shared Function NotifyClient(ByVal info As InfoList.NotificationInfo) As Boolean
        Dim sent As Boolean = False
        Try

            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            ' Title and Description are overwritten on the info object itself with their encoded
            ' forms.
            info.Title = myHttp.UrlEncode(info.Title)
            info.Description = myHttp.UrlEncode(info.Description)

            Dim myvideolibrary As New VideoLibrary.VideoLibrary
            Dim videoinfo As InfoList.VideoInfo = myvideolibrary.GetVideo(info.VideoGuidID)
            ' A zero status is replaced with 666 before sending, so this request never carries
            ' status 0.
            If videoinfo.Status = 0 Then
                videoinfo.Status = 666
            End If

            Dim url As String = BridgeSSLURL & String.Format("?apikey={0}&userid={1}&method={2}&vtiid={3}&VideoTitle={4}&VideoDescription={5}&status={6}", APIKEYBridge, info.UserID, "notification", info.VideoGuidID, info.Title, info.Description, videoinfo.Status)
            Dim strxml As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = ReadResult(strxml)
            ' Only a completed reply is parsed a second time for the <Email> element. If that
            ' element is missing, the resulting exception leaves sent at False.
            If result.Result Then

                Dim xml As New Chilkat.Xml
                xml.LoadXml(strxml)
                Dim xmlvideoinfo As Chilkat.Xml = xml.GetChildWithTag("Email")
                ' The Sent text is converted to the Boolean result here.
                sent = xmlvideoinfo.GetChildContent("Sent")
                If sent Then
                    'delete video after we have notified the user
                    myvideolibrary.DeleteVideo(info.VideoGuidID)
                End If

            Else
                'error notifying Landalia

            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)
        End Try

        Return sent
    End Function
    ''' <summary>
    ''' Unlike the other members, this is an instance method. It retries every queued log entry, and
    ''' an entry is removed only when AddVideoURL reports it saved, so failed entries stay for the
    ''' next call.
    ''' </summary>
    Public Sub SendLogToLandalia()
        Dim settings As New Software.Settings
        For Each log As InfoList.VideoLogInfo In settings.GetVideoLogList
            Dim addedvideo As Boolean = AddVideoURL(log)
            If addedvideo Then
                settings.DeleteVideoLogInfo(log)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies video and server details into a new log entry stamped with the current time and the
    ''' logged-in user ID, then submits it at once. The Boolean from AddVideoURL is discarded.
    ''' </summary>
    Public Shared Sub SaveURL(ByVal videoinfo As InfoList.VideoInfo, ByVal serverinfo As InfoList.ServerInfo, ByVal url As String, ByVal status As Integer, ByVal message As String)
        Dim log As New InfoList.VideoLogInfo
        log.DateSent = Now
        log.Message = message

        ' ServerGuid is stored as text because it is concatenated straight into the query string
        ' later.
        log.ServerGuid = serverinfo.ServerGuid.ToString
        log.ServerName = serverinfo.ServerName

        log.Status = status
        log.Type = serverinfo.ServerType
        log.UserID = SharedValue.UserID

        log.VideoDescription = videoinfo.VideoDescription
        log.VideoGuidID = videoinfo.VideoGuidID
        log.VideoKeywords = videoinfo.VideoKeywords
        log.VideoTitle = videoinfo.VideoTitle
        log.VideoURL = url

        AddVideoURL(log)
    End Sub


#Region "Get from Landalia"

    ''' <summary>
    ''' Sends one log entry to the bridge and returns the &lt;Video&gt;&lt;Saved&gt; flag from a
    ''' completed reply. It returns False when the reply is not completed or anything throws; only
    ''' ex.Message is logged.
    ''' </summary>
    Public Shared Function AddVideoURL(ByVal loginfo As InfoList.VideoLogInfo) As Boolean
        Dim added As Boolean = False
        Try

            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            ' These three fields are encoded in place on loginfo. ServerName, VideoURL and Message
            ' are encoded inline below, and the other fields go out as their default string
            ' conversions.
            loginfo.VideoDescription = myHttp.UrlEncode(loginfo.VideoDescription)
            loginfo.VideoTitle = myHttp.UrlEncode(loginfo.VideoTitle)
            loginfo.VideoKeywords = myHttp.UrlEncode(loginfo.VideoKeywords)
            ' DateSent is converted with the current culture's default date format and is not
            ' URL-encoded.
            Dim url As String = LandaliaFunction.BridgeSSLURL & "?userid=" & loginfo.UserID & "&method=addvideo" & _
            "&VTIID=" & loginfo.VideoGuidID & "&ServerName=" & myHttp.UrlEncode(loginfo.ServerName) & "&apikey=" & _
            LandaliaFunction.APIKEYBridge & "&ServerGuid=" & loginfo.ServerGuid & _
            "&VideoDescription=" & loginfo.VideoDescription & "&VideoKeywords=" & loginfo.VideoKeywords & _
            "&VideoTitle=" & loginfo.VideoTitle & "&DateSent=" & loginfo.DateSent & "&VideoURL=" & myHttp.UrlEncode(loginfo.VideoURL) & "&type=" & loginfo.Type & _
            "&status=" & loginfo.Status & "&message=" & myHttp.UrlEncode(loginfo.Message)
            Dim strxml As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = ReadResult(strxml)
            If result.Result Then
                Dim xml As New Chilkat.Xml
                xml.LoadXml(strxml)
                Dim xmlvideoinfo As Chilkat.Xml = xml.GetChildWithTag("Video")
                added = xmlvideoinfo.GetChildContent("Saved")
            End If
        Catch ex As Exception
            Library.General.LogError(ex.Message, General.LogFrom.LandaliaLibrary)
        End Try

        Return added
    End Function


    Public Shared Function GetCountry() As List(Of InfoList.CountryInfo)
        ' Passes the shared country list through unchanged.
        Return List.Countries
    End Function


    ''' <summary>
    ''' Maps 0, 1 and 2 to card names; any other value returns an empty string.
    ''' </summary>
    Public Shared Function GetCardType(ByVal cardtype As Integer) As String
        Dim c As String = ""
        Select Case cardtype
            'From bridge.aspx
            Case 0
                c = "Visa"
            Case 1
                C = "Master Card"
            Case 2
                c = "American Express"
        End Select
        Return c
    End Function

    ''' <summary>
    ''' Maps 0 to "Basic" and 1 to "Premium". Case 2 assigns nothing, so 2 and every unknown value
    ''' return an empty string.
    ''' </summary>
    Public Shared Function GetAccountType(ByVal type As Integer) As String
        Dim c As String = ""
        Select Case type
            'From bridge.aspx
            Case 0
                c = "Basic"
            Case 1
                c = "Premium"
            Case 2

        End Select
        Return c

    End Function
    Public Shared Function GetRegion(ByVal country As String) As List(Of InfoList.RegionInfo)
        ' Passes the country straight to the shared region lookup.
        Return List.GetRegion(country)
    End Function
    ''' <summary>
    ''' Has no Try, so network, XML and Guid errors reach the caller. It sends the stored user name,
    ''' password and user ID from SharedValue, which a login must have set. The dates are converted
    ''' to strings before encoding.
    ''' </summary>
    Public Shared Function GetMyVideos(ByVal DateFrom As Date, ByVal DateTo As Date) As List(Of InfoList.MyVideoInfo)

        Dim VideoList As New List(Of InfoList.MyVideoInfo)
        Dim httpcall As New Chilkat.Http
        httpcall.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
        Dim url As String = BridgeSSLURL & "?apikey=" & APIKEYBridge & "&df=" & httpcall.UrlEncode(DateFrom) & "&dt=" & httpcall.UrlEncode(DateTo) & _
        "&username=" & SharedValue.LandaliaUserName & "&passwd=" & SharedValue.Password & "&method=myvideo&userid=" & SharedValue.UserID

        Dim strxml As String = httpcall.QuickGetStr(url)
        Dim resultinfo As InfoList.ResultInfo = ReadResult(strxml)

        If resultinfo.Result Then

            Dim xml As New Chilkat.Xml
            xml.LoadXml(strxml)
            Dim XmlVideoList As Chilkat.Xml = xml.GetChildWithTag("VideoList")
            ' Starts at the first <Video> child and walks NextSibling until Nothing. NextSibling
            ' does not filter by tag, so every element after the first video is read as a video.
            Dim xmlvideo As Chilkat.Xml = XmlVideoList.GetChildWithTag("Video")
            While Not xmlvideo Is Nothing
                Dim Video As New InfoList.MyVideoInfo
                Video.Added = xmlvideo.GetChildContent("Added")
                Video.Description = xmlvideo.GetChildContent("Description")
                Video.FileName = xmlvideo.GetChildContent("FileName")
                Video.FilePath = xmlvideo.GetChildContent("FilePath")
                Video.FileSize = xmlvideo.GetChildContent("FileSize")
                Video.ImagePath = xmlvideo.GetChildContent("ImagePath")
                Video.Keywords = xmlvideo.GetChildContent("Keywords")
                Video.SendTo = xmlvideo.GetChildContent("SendTo")
                Video.Title = xmlvideo.GetChildContent("Title")
                ' New Guid throws FormatException on text that is not a GUID, which aborts the
                ' whole call rather than skipping that one entry.
                Video.TokenID = New Guid(xmlvideo.GetChildContent("TokenID"))
                Video.VTIID = New Guid(xmlvideo.GetChildContent("VTIID"))
                Video.VTITask = xmlvideo.GetChildContent("VTITask")

                VideoList.Add(Video)
                xmlvideo = xmlvideo.NextSibling
            End While
        Else
            ' On a non-completed reply, the message is logged and an empty list is returned, the
            ' same result as a user with no videos.
            Library.General.LogError(resultinfo.Message, General.LogFrom.LandaliaLibrary)
        End If

        Return VideoList
    End Function

    ''' <summary>
    ''' Linear search that stops at the first matching code. It returns an empty string when no
    ''' country matches or the list lookup throws.
    ''' </summary>
    Public Shared Function GetCountryNameByCountryCode(ByVal countrycode As String) As String
        Dim c As String = ""
        Try
            For Each country As Library.InfoList.CountryInfo In List.Countries()
                If country.CountryCode = countrycode Then
                    c = country.Country
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        Return c
    End Function

    Public Shared Function GetRegionNameByRegionCode(ByVal region As String) As String
        Return "Quebec111"
    End Function
#End Region

#Region "Login"
    ''' <summary>
    ''' Must run only on a reply that ReadResult marked completed; a missing &lt;user&gt; element
    ''' throws. It fills the SharedValue fields that later requests read, then persists the same
    ''' data through Software.Settings for offline login.
    ''' </summary>
    Private Shared Sub ProcessLogin(ByVal strxml As String, ByVal username As String, ByVal password As String, ByVal facebook As Boolean)
        Dim xml As New Chilkat.Xml
        xml.LoadXml(strxml)

        Dim [lib] As New General
        Dim xmluser As Chilkat.Xml = xml.GetChildWithTag("user")
        SharedValue.UserID = xmluser.GetChildContent("UserID")
        SharedValue.Password = password
        ' Joins first and last name with a single space.
        SharedValue.DisplayName = xmluser.GetChildContent("FirstName") & " " & xmluser.GetChildContent("LastName")
        SharedValue.LandaliaUserName = username
        Dim infouser As New InfoList.UserInfo
        infouser.LandaliaUserName = username
        infouser.Password = password
        infouser.UserID = SharedValue.UserID
        infouser.Displayname = SharedValue.DisplayName
        infouser.FirstName = xmluser.GetChildContent("FirstName")
        ' Stores the local OS account name, passed through General.SaveString, not the bridge user
        ' name.
        infouser.UserName = [lib].SaveString(My.User.Name)
        infouser.LastName = xmluser.GetChildContent("LastName")
        infouser.Email = xmluser.GetChildContent("Email")
        infouser.FacebookAccount = facebook
        Dim settings As New Software.Settings()
        settings.SaveUser(infouser)
    End Sub

    ''' <summary>
    ''' Tries the bridge first. Any exception in the request or in parsing the reply falls through
    ''' to a check against the saved credentials. A reply that is simply not completed is logged and
    ''' returns False without that fallback.
    ''' </summary>
    Public Shared Function LoginAuthorization(ByVal username As String, ByVal password As String, ByVal facebook As Boolean) As Boolean
        Dim valid As Boolean = False
        Try
            Dim url As String = BridgeSSLURL & String.Format("?username={0}&passwd={1}&apikey={2}&method={3}", System.Web.HttpUtility.UrlEncode(username), System.Web.HttpUtility.UrlEncode(password), APIKEYBridge, "login")
            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim html As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = ReadResult(html)
            If result.Result Then
                ' If ProcessLogin throws, the exception is swallowed and the result stays False,
                ' even though the bridge accepted the credentials.
                Try
                    ProcessLogin(html, username, password, facebook)
                    valid = True
                Catch expp As Exception
                End Try

            Else
                Library.General.LogError(result.Code & " : " & result.Message, General.LogFrom.LandaliaLibrary)

            End If

        Catch ex As Exception
            Library.General.LogError(ex.Message, General.LogFrom.LandaliaLibrary)
            ' Check if saved login information
            Dim settings As New Software.Settings()
            Dim user As InfoList.UserInfo = settings.GetUser()
            ' The offline path restores user ID, password and user name, but leaves DisplayName
            ' unset.
            If user.LandaliaUserName = username And user.Password = password Then
                SharedValue.UserID = user.UserID
                SharedValue.Password = password
                SharedValue.LandaliaUserName = username
                valid = True
            End If
        End Try
        Return valid
    End Function
#End Region
#Region "Add feed back"
    ''' <summary>
    ''' Type and UserID are appended without encoding. The result is the completed flag, and
    ''' exceptions are logged and return False.
    ''' </summary>
    Public Shared Function AddFeedBack(ByVal feedbackinfo As InfoList.FeedBackInfo) As Boolean

        Dim added As Boolean = False
        Try
            Dim httpcall As New Http
            httpcall.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim url As String = BridgeSSLURL & String.Format("?type={0}&userid={1}&apikey={2}&question={3}&method={4}", _
                                 feedbackinfo.Type, feedbackinfo.UserID, APIKEYBridge, httpcall.UrlEncode(feedbackinfo.Question), "addfeedback")

            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim strxml As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = ReadResult(strxml)
            If result.Result Then
                added = True
            End If
        Catch ex As Exception
            Library.General.LogError(ex.Message, General.LogFrom.LandaliaLibrary)
        End Try

        Return added


    End Function

#End Region

#Region "Update Video"
    ''' <summary>
    ''' The video is identified by its TokenID. Title, description and keywords are encoded, and the
    ''' result is the completed flag, False on any exception.
    ''' </summary>
    Public Shared Function UpdateVideo(ByVal video As InfoList.MyVideoInfo, ByVal userid As Integer) As Boolean

        Dim updated As Boolean = False

        Try

            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            Dim url As String = BridgeSSLURL & String.Format("?tokenid={0}&userid={1}&apikey={2}&title={3}&method={4}" & _
              "&description={5}&keywords={6}", video.TokenID.ToString, userid, APIKEYBridge, myHttp.UrlEncode(video.Title), "updatevideo", myHttp.UrlEncode(video.Description), myHttp.UrlEncode(video.Keywords))

            Dim httpcall As New Http
            httpcall.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim strxml As String = httpcall.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = LandaliaFunction.ReadResult(strxml)
            If result.Result Then
                updated = True
            End If
        Catch ex As Exception
            Library.General.LogError(ex.Message, General.LogFrom.LandaliaLibrary)
        End Try
        Return updated

    End Function

#End Region

    ''' <summary>
    ''' Removes the video on the bridge by TokenID only; local library files are not touched here,
    ''' unlike in NotifyClient.
    ''' </summary>
    Public Shared Function DeleteVideo(ByVal video As InfoList.MyVideoInfo, ByVal userid As Integer) As Boolean

        Dim deleted As Boolean = False
        Try
            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            Dim url As String = BridgeSSLURL & String.Format("?tokenid={0}&userid={1}&apikey={2}&method={3}", video.TokenID.ToString, userid, APIKEYBridge, "deletevideo")

            Dim httpcall As New Http
            httpcall.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            Dim strxml As String = httpcall.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = LandaliaFunction.ReadResult(strxml)

            If result.Result Then
                deleted = True
            End If

        Catch ex As Exception
            Library.General.LogError(ex.Message, General.LogFrom.LandaliaLibrary)
        End Try
        Return deleted

    End Function

    Public Shared Function PayNow(ByVal strinfo As InfoList.BeanStreamRequestInfo) As InfoList.BeanStreamResponseInfo

        Dim responseinfo As New InfoList.BeanStreamResponseInfo()
        Try

        Catch ex As Exception
            responseinfo.trnApproved = 0
            responseinfo.messageText = ex.ToString()
        End Try
        Return responseinfo

    End Function

#Region "ChangePassword"
    ''' <summary>
    ''' Uses the stored user name and ID. Success requires both a completed reply and
    ''' &lt;Password&gt;&lt;Changed&gt; converting to True. SharedValue.Password and the saved user
    ''' keep their previous values here.
    ''' </summary>
    Public Shared Function ChangePassword(ByVal password As String, ByVal newpassword As String) As Boolean
        Dim changed As Boolean = False
        Try
            Dim url As String = BridgeSSLURL & "?username=" & System.Web.HttpUtility.UrlEncode(SharedValue.LandaliaUserName) & "&method=changepassword" & _
            "&passwd=" & System.Web.HttpUtility.UrlEncode(password) & "&apikey=" & APIKEYBridge & "&userid=" & SharedValue.UserID & _
            "&newpasswd=" & System.Web.HttpUtility.UrlEncode(newpassword)

            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim html As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = ReadResult(html)
            If result.Result Then
                Dim xml As New Chilkat.Xml
                xml.LoadXml(html)
                Dim xmluser As Chilkat.Xml = xml.GetChildWithTag("Password")
                changed = xmluser.GetChildContent("Changed")

            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)
        End Try

        Return changed
    End Function

#End Region
    ''' <summary>
    ''' On success the new account is logged in through ProcessLogin. On failure a message box is
    ''' shown instead of logging, and only exceptions are logged.
    ''' </summary>
    Public Shared Function RegisterNewUser(ByVal username As String, ByVal firstname As String, ByVal lastname As String, ByVal password As String, ByVal facebook As Boolean) As Boolean
        Dim newuser As Boolean = False
        Try
            'Create new User
            Dim url As String = BridgeSSLURL & "?username=" & System.Web.HttpUtility.UrlEncode(username) & "&method=registernewuser" & _
            "&password=" & System.Web.HttpUtility.UrlEncode(password) & "&apikey=" & APIKEYBridge & "&ft=" & System.Web.HttpUtility.UrlEncode(firstname) & "&ln=" & System.Web.HttpUtility.UrlEncode(lastname) & "&facebook=" & facebook

            Dim myHttp As New Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())

            Dim html As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = ReadResult(html)
            If result.Result Then
                ' In VB an empty string also equals Nothing, so both cases reuse the saved
                ' settings password for the local login.
                If password = Nothing Then
                    Dim settings As New Software.Settings()
                    Dim user As InfoList.UserInfo = settings.GetUser()
                    ProcessLogin(html, username, user.Password, facebook)
                Else
                    ProcessLogin(html, username, password, facebook)
                End If

                newuser = True
            Else
                ' For code 1001 the message text is converted to an Integer for
                ' GetRegistrationError. A non-numeric message throws, and the catch below logs it.
                If result.Code = 1001 Then
                    'user already Exist
                    MsgBox(GetRegistrationError(result.Message))
                Else
                    MsgBox("Login failed")
                End If

            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)
        End Try
        Return newuser
    End Function
    ''' <summary>
    ''' Maps bridge registration codes to user text. For example, 102 falls in the 100 To 103 range
    ''' and gives the two-line "already in use" text, while any code outside 100–106 returns an
    ''' empty string.
    ''' </summary>
    Private Shared Function GetRegistrationError(ByVal code As Integer) As String
        Dim c As String = ""
        Select Case code
            Case 100 To 103
                c = "Email address already in use" & ControlChars.CrLf & _
                    "Your email address must be unique"

            Case 104
                c = "Your email address is invalid"

            Case 105  'Password that does not meet the requirements.
                c = "Your password is invalid"

            Case 106 'error page.
                c = "A error occured" & ControlChars.CrLf & "Please try again later"

        End Select
        Return c
    End Function
End Class

End Namespace
