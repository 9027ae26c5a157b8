' Stand-in for the Chilkat HTTP request object (Chilkat.HttpRequest), which no package registry
' serves: a method, a path and the parameters Http.SynchronousRequest sends as a query or form body.

Namespace Chilkat
    Public Class HttpRequest
        Private ReadOnly m_params As New List(Of KeyValuePair(Of String, String))

        Public Property Path As String = "/"

        Friend Property Method As String = "GET"

        Public Sub UsePost()
            Method = "POST"
        End Sub

        Public Sub UseGet()
            Method = "GET"
        End Sub

        Public Sub AddParam(ByVal name As String, ByVal value As String)
            m_params.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

        Friend Function EncodedParams() As String
            Dim sb As New StringBuilder
            For Each p As KeyValuePair(Of String, String) In m_params
                If sb.Length > 0 Then sb.Append("&")
                sb.Append(Uri.EscapeDataString(p.Key)).Append("=").Append(Uri.EscapeDataString(If(p.Value, "")))
            Next
            Return sb.ToString
        End Function
    End Class
End Namespace
