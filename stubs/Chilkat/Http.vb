' Stand-in for the Chilkat HTTP component (Chilkat.Http), which no package registry serves.
' A working replacement over System.Net with only the members the program calls. Like the library,
' it does not check server certificates, and UnlockComponent accepts no key.

Namespace Chilkat
    Public Class Http

        Public Function UnlockComponent(ByVal unlockCode As String) As Boolean
            Return False
        End Function

        Public Function UrlEncode(ByVal text As String) As String
            If text Is Nothing Then Return ""
            Return Uri.EscapeDataString(text)
        End Function

        Public Function UrlDecode(ByVal text As String) As String
            If text Is Nothing Then Return ""
            Return Uri.UnescapeDataString(text)
        End Function

        ' GETs the URL and returns the body, or Nothing when the request fails or the status is 400 or more.
        Public Function QuickGetStr(ByVal url As String) As String
            Try
                Using response As HttpWebResponse = DirectCast(CreateRequest(url).GetResponse(), HttpWebResponse)
                    Return ReadBody(response)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ' GETs the URL and loads the body as XML; Nothing when the request or the parse fails.
        Public Function HttpGet(ByVal url As String) As Xml
            Dim body As String = QuickGetStr(url)
            If body Is Nothing Then Return Nothing
            Dim result As New Xml
            If result.LoadXml(body) = False Then Return Nothing
            Return result
        End Function

        ' Sends the request to domain:port and returns the response whatever its status; Nothing only
        ' when no response was received.
        Public Function SynchronousRequest(ByVal domain As String, ByVal port As Integer, ByVal ssl As Boolean, ByVal req As HttpRequest) As HttpResponse
            Dim url As String = If(ssl, "https://", "http://") & domain & ":" & port & req.Path
            Dim query As String = req.EncodedParams()
            If req.Method = "GET" AndAlso query <> "" Then url &= If(url.Contains("?"), "&", "?") & query
            Try
                Dim request As HttpWebRequest = CreateRequest(url)
                request.Method = req.Method
                If req.Method = "POST" Then
                    Dim body As Byte() = System.Text.Encoding.UTF8.GetBytes(query)
                    request.ContentType = "application/x-www-form-urlencoded"
                    request.ContentLength = body.Length
                    Using stream As Stream = request.GetRequestStream()
                        stream.Write(body, 0, body.Length)
                    End Using
                End If
                Dim response As HttpWebResponse
                Try
                    response = DirectCast(request.GetResponse(), HttpWebResponse)
                Catch ex As WebException When ex.Response IsNot Nothing
                    response = DirectCast(ex.Response, HttpWebResponse)
                End Try
                Using response
                    Return New HttpResponse(ReadBody(response))
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Friend Shared Function CreateRequest(ByVal url As String) As HttpWebRequest
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.ServerCertificateValidationCallback = Function(sender, certificate, chain, errors) True
            Return request
        End Function

        Friend Shared Function ReadBody(ByVal response As HttpWebResponse) As String
            ' The charset the server names in Content-Type, else UTF-8.
            Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
            Dim at As Integer = If(response.ContentType, "").ToLowerInvariant().IndexOf("charset=")
            Try
                If at >= 0 Then enc = System.Text.Encoding.GetEncoding(response.ContentType.Substring(at + 8).Split(";"c)(0).Trim(""""c, " "c))
            Catch ex As ArgumentException
            End Try
            Using reader As New StreamReader(response.GetResponseStream(), enc)
                Return reader.ReadToEnd()
            End Using
        End Function
    End Class
End Namespace
