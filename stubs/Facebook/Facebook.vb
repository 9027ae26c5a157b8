' Stand-in for the Facebook SDK (FacebookClient, FacebookOAuthResult): calls the Graph API at
' https://graph.facebook.com (the stand-in Graph server here) over HTTPS with System.Net and reads its
' JSON replies with JavaScriptSerializer; reads the sign-in result from the redirect URL.

Namespace Facebook

    Public Class FacebookClient
        Private Const GraphUrl As String = "https://graph.facebook.com/"
        Private ReadOnly accessToken As String

        Public Sub New(ByVal accessToken As String)
            Me.accessToken = accessToken
        End Sub

        ''' <summary>Reads a Graph object, e.g. "me"; a JSON object comes back as IDictionary(Of String, Object).</summary>
        Public Function [Get](ByVal path As String) As Object
            Return Send(WebRequest.Create(GraphUrl & path.TrimStart("/"c) & "?access_token=" & HttpUtility.UrlEncode(accessToken)), Nothing)
        End Function

        ''' <summary>Posts to a Graph edge, e.g. "me/feed"; parameters is a dictionary or an object whose properties are the fields.</summary>
        Public Function Post(ByVal path As String, ByVal parameters As Object) As Object
            Dim fields As New Dictionary(Of String, Object)
            If TypeOf parameters Is IDictionary(Of String, Object) Then
                fields = New Dictionary(Of String, Object)(DirectCast(parameters, IDictionary(Of String, Object)))
            ElseIf parameters IsNot Nothing Then
                For Each p As Reflection.PropertyInfo In parameters.GetType().GetProperties()
                    fields(p.Name) = p.GetValue(parameters, Nothing)
                Next
            End If
            fields("access_token") = accessToken
            Dim body As New StringBuilder
            For Each f As KeyValuePair(Of String, Object) In fields
                If body.Length > 0 Then body.Append("&")
                body.Append(HttpUtility.UrlEncode(f.Key)).Append("=").Append(HttpUtility.UrlEncode(Convert.ToString(f.Value)))
            Next
            Return Send(WebRequest.Create(GraphUrl & path.TrimStart("/"c)), body.ToString())
        End Function

        ''' <summary>An error answer (HTTP 400 with an "error" object) throws FacebookApiException with its message.</summary>
        Private Shared Function Send(ByVal request As WebRequest, ByVal form As String) As Object
            If form IsNot Nothing Then
                request.Method = "POST"
                request.ContentType = "application/x-www-form-urlencoded"
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(form)
                Using s As Stream = request.GetRequestStream()
                    s.Write(bytes, 0, bytes.Length)
                End Using
            End If
            Try
                Using response As WebResponse = request.GetResponse()
                    Return Parse(response)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                Dim reply As Object = Nothing
                Try
                    reply = Parse(ex.Response)
                Catch
                End Try
                Dim [error] As IDictionary(Of String, Object) = Nothing
                If TypeOf reply Is IDictionary(Of String, Object) AndAlso DirectCast(reply, IDictionary(Of String, Object)).ContainsKey("error") Then
                    [error] = TryCast(DirectCast(reply, IDictionary(Of String, Object))("error"), IDictionary(Of String, Object))
                End If
                If [error] Is Nothing OrElse Not [error].ContainsKey("message") Then Throw
                Throw New FacebookApiException(Convert.ToString([error]("message")))
            End Try
        End Function

        Private Shared Function Parse(ByVal response As WebResponse) As Object
            Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                Return New JavaScriptSerializer().DeserializeObject(reader.ReadToEnd())
            End Using
        End Function
    End Class

    ''' <summary>The Graph API refused a call; Message is the server's error message.</summary>
    Public Class FacebookApiException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>The outcome of the sign-in dialog, read from the page it redirects to.</summary>
    Public Class FacebookOAuthResult
        Private _accessToken As String
        Private _error As String

        Public ReadOnly Property AccessToken() As String
            Get
                Return _accessToken
            End Get
        End Property

        Public ReadOnly Property IsSuccess() As Boolean
            Get
                Return String.IsNullOrEmpty(_error) AndAlso Not String.IsNullOrEmpty(_accessToken)
            End Get
        End Property

        ''' <summary>
        ''' True when the URL carries a sign-in result: an access_token in its fragment, or an error
        ''' in its query or fragment.
        ''' </summary>
        Public Shared Function TryParse(ByVal url As Uri, ByRef result As FacebookOAuthResult) As Boolean
            result = Nothing
            If url Is Nothing Then Return False
            Dim values As NameValueCollection = HttpUtility.ParseQueryString(url.Query.TrimStart("?"c))
            values.Add(HttpUtility.ParseQueryString(url.Fragment.TrimStart("#"c)))
            If values("access_token") Is Nothing AndAlso values("error") Is Nothing Then Return False
            result = New FacebookOAuthResult
            result._accessToken = values("access_token")
            result._error = values("error")
            Return True
        End Function
    End Class

End Namespace
