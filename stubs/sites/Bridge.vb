' Stand-in for the Landalia bridge API (bridge.example/DesktopModules/myvarchive/bridge.aspx): method= picks a
' function marked <BridgeMethod("name")> (in any file); it returns the XML after <result>, or throws
' BridgeError for a reply that is not completed. Users are the "landalia" accounts.

<AttributeUsage(AttributeTargets.Method, AllowMultiple:=False)>
Public Class BridgeMethodAttribute
    Inherits Attribute
    Public ReadOnly Name As String
    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub
End Class

''' <summary>A bridge reply that is not completed: code and message go in &lt;result&gt;.</summary>
Public Class BridgeError
    Inherits Exception
    Public ReadOnly Code As Integer
    Public Sub New(ByVal code As Integer, ByVal message As String)
        MyBase.New(message)
        Me.Code = code
    End Sub
End Class

Public Class Bridge
    Private Shared Methods As Dictionary(Of String, Func(Of Request, String))

    <Site("bridge.example")>
    Public Shared Function Answer(ByVal req As Request) As Response
        If Not req.Path.EndsWith("/bridge.aspx", StringComparison.OrdinalIgnoreCase) Then Return Response.NotFound()
        If Methods Is Nothing Then FindMethods()
        Dim name As String = If(req.Param("method"), "")
        Dim method As Func(Of Request, String) = Nothing
        If Not Methods.TryGetValue(name, method) Then Return Reply(1, "Unknown method " & name, False, "")
        Try
            Return Reply(0, "OK", True, method(req))
        Catch ex As BridgeError
            Return Reply(ex.Code, ex.Message, False, "")
        End Try
    End Function

    Private Shared Function Reply(ByVal code As Integer, ByVal message As String, ByVal completed As Boolean, ByVal rest As String) As Response
        Return Response.Xml("<bridge><result>" & Response.X("code", code) & Response.X("message", message) & Response.X("completed", completed) & "</result>" & rest & "</bridge>")
    End Function

    Private Shared Sub FindMethods()
        Dim found As New Dictionary(Of String, Func(Of Request, String))(StringComparer.OrdinalIgnoreCase)
        For Each t As Type In GetType(Bridge).Assembly.GetTypes()
            For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                Dim a As BridgeMethodAttribute = CType(Attribute.GetCustomAttribute(m, GetType(BridgeMethodAttribute)), BridgeMethodAttribute)
                If a IsNot Nothing Then found(a.Name) = CType([Delegate].CreateDelegate(GetType(Func(Of Request, String)), m), Func(Of Request, String))
            Next
        Next
        Methods = found
    End Sub

    Public Shared Function UserXml(ByVal a As Account) As String
        Return "<user>" & Response.X("UserID", a.Id) & Response.X("FirstName", a.FirstName) & Response.X("LastName", a.LastName) & Response.X("Email", a.Email) & "</user>"
    End Function

    ''' <summary>The signed-in user of userid=, Nothing for -1 (not signed in); an unknown id is refused.</summary>
    Public Shared Function User(ByVal req As Request) As Account
        Dim id As String = If(req.Param("userid"), "-1")
        If id = "-1" Then Return Nothing
        Dim a As Account = Store.ById("landalia", id)
        If a Is Nothing Then Throw New BridgeError(1002, "Unknown user " & id)
        Return a
    End Function

    <BridgeMethod("login")>
    Public Shared Function Login(ByVal req As Request) As String
        Dim a As Account = Store.SignIn("landalia", req.Param("username"), req.Param("passwd"))
        If a Is Nothing Then Throw New BridgeError(1000, "Invalid user name or password")
        Return UserXml(a)
    End Function

    ''' <summary>
    ''' A new user, or the sign-in of a Facebook user (password "none", facebook=True) that is known already.
    ''' Refusals give code 1001 with the number GetRegistrationError reads as the message.
    ''' </summary>
    <BridgeMethod("registernewuser")>
    Public Shared Function RegisterNewUser(ByVal req As Request) As String
        Dim email As String = If(req.Param("username"), "").Trim()
        Dim password As String = If(req.Param("password"), "")
        Dim facebook As Boolean = String.Equals(req.Param("facebook"), "True", StringComparison.OrdinalIgnoreCase)
        Dim known As Account = Store.FindUser("landalia", email)
        If known IsNot Nothing Then
            If facebook AndAlso known.Password = "none" Then Return UserXml(known)
            Throw New BridgeError(1001, "100")
        End If
        Dim at As Integer = email.IndexOf("@"c)
        If at < 1 OrElse email.IndexOf("."c, at) < 0 OrElse email.Contains(" ") Then Throw New BridgeError(1001, "104")
        If facebook Then
            password = "none"
        ElseIf password.Length < 6 OrElse password = "none" Then
            Throw New BridgeError(1001, "105")
        End If
        Dim newId As Integer = 1000
        For Each a As Account In Store.Accounts("landalia")
            newId = Math.Max(newId, CInt(a.Id))
        Next
        Dim user As New Account With {.Site = "landalia", .User = email, .Password = password, .Token = Store.NewId(32), .Id = CStr(newId + 1),
            .FirstName = If(req.Param("ft"), ""), .LastName = If(req.Param("ln"), ""), .Email = email}
        Store.AddAccount(user)
        Return UserXml(user)
    End Function

    <BridgeMethod("addfeedback")>
    Public Shared Function AddFeedback(ByVal req As Request) As String
        Dim a As Account = User(req)
        Dim question As String = If(req.Param("question"), "")
        If question.Trim().Length = 0 Then Throw New BridgeError(1003, "No question")
        Store.Append("feedback", "type", req.Param("type"), "userid", If(req.Param("userid"), "-1"), "email", If(a Is Nothing, "", a.Email), "question", question)
        Return ""
    End Function

    <BridgeMethod("emailvideo")>
    Public Shared Function EmailVideo(ByVal req As Request) As String
        Dim a As Account = User(req)
        Dim toemail As String = If(req.Param("toemail"), "")
        If toemail.IndexOf("@"c) < 1 Then Throw New BridgeError(104, "Invalid e-mail address")
        Store.Append("mail", "from", If(a Is Nothing, "", a.Email), "to", toemail, "subject", req.Param("subject"), "body", req.Param("emailbody"),
                     "videoid", req.Param("videoid"), "username", req.Param("username"))
        Return ""
    End Function

    ''' <summary>Mails the signed-in user that the video was sent; &lt;Email&gt;&lt;Sent&gt; tells it was.</summary>
    <BridgeMethod("notification")>
    Public Shared Function Notification(ByVal req As Request) As String
        Dim a As Account = User(req)
        If a Is Nothing Then Throw New BridgeError(1002, "Not signed in")
        Dim title As String = Store.Clean(req.Param("VideoTitle"))
        Store.Append("mail", "from", "", "to", a.Email, "subject", "Your video " & title & " was sent", "body", Store.Clean(req.Param("VideoDescription")),
                     "videoid", req.Param("vtiid"), "status", req.Param("status"))
        Return "<Email>" & Response.X("Sent", True) & "</Email>"
    End Function

    <BridgeMethod("addvideo")>
    Public Shared Function AddVideo(ByVal req As Request) As String
        Dim url As String = If(req.Param("VideoURL"), "")
        If url.Length = 0 Then Throw New BridgeError(1004, "No video URL")
        Store.Append("videos", "userid", req.Param("userid"), "vtiid", req.Param("VTIID"), "server", req.Param("ServerName"), "serverguid", req.Param("ServerGuid"),
                     "title", Store.Clean(req.Param("VideoTitle")), "description", Store.Clean(req.Param("VideoDescription")), "keywords", Store.Clean(req.Param("VideoKeywords")),
                     "datesent", req.Param("DateSent"), "url", url, "type", req.Param("type"), "status", req.Param("status"), "message", req.Param("message"))
        Return "<Video>" & Response.X("Saved", True) & "</Video>"
    End Function

    <BridgeMethod("error")>
    Public Shared Function LogError(ByVal req As Request) As String
        Store.Append("errors", "message", req.Param("message"))
        Return ""
    End Function
End Class
