' Stand-in web servers for Landalia: the request and reply a site handler works with, and the parsing of
' query strings, form bodies and multipart uploads.

''' <summary>One file part of a multipart/form-data body.</summary>
Public Class UploadedFile
    Public FieldName As String
    Public FileName As String
    Public ContentType As String
    Public Data As Byte()
End Class

Public Class Request
    Public Method As String
    ''' <summary>Host header in lower case, without a port.</summary>
    Public Host As String
    ''' <summary>Path without the query, as sent (never decoded).</summary>
    Public Path As String
    Public RawQuery As String = ""
    Public Headers As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
    Public Query As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
    ''' <summary>Fields of an url-encoded form body, or the plain fields of a multipart body.</summary>
    Public Form As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
    Public Files As New List(Of UploadedFile)
    Public Body As Byte() = New Byte() {}

    ''' <summary>A form field, else a query field, else Nothing.</summary>
    Public Function Param(ByVal name As String) As String
        ' Form fields win over query fields here; the ASP.NET HttpRequest indexer searches the
        ' query string first.
        If Form(name) IsNot Nothing Then Return Form(name)
        Return Query(name)
    End Function

    Public Sub ParseBody()
        Dim mediaType As String = If(Headers("Content-Type"), "")
        If mediaType.StartsWith("application/x-www-form-urlencoded", StringComparison.OrdinalIgnoreCase) Then
            ParsePairs(Encoding.UTF8.GetString(Body), Form)
        ElseIf mediaType.StartsWith("multipart/form-data", StringComparison.OrdinalIgnoreCase) Then
            ParseMultipart(mediaType)
        End If
    End Sub

    ''' <summary>Splits a=b&amp;c=d, decoding each name and value once; a name without "=" gets "".</summary>
    Public Shared Sub ParsePairs(ByVal text As String, ByVal into As NameValueCollection)
        For Each pair As String In text.Split("&"c)
            If pair.Length = 0 Then Continue For
            Dim i As Integer = pair.IndexOf("="c)
            If i < 0 Then
                into.Add(System.Web.HttpUtility.UrlDecode(pair), "")
            Else
                into.Add(System.Web.HttpUtility.UrlDecode(pair.Substring(0, i)), System.Web.HttpUtility.UrlDecode(pair.Substring(i + 1)))
            End If
        Next
    End Sub

    Private Sub ParseMultipart(ByVal mediaType As String)
        Dim b As Integer = mediaType.IndexOf("boundary=", StringComparison.OrdinalIgnoreCase)
        If b < 0 Then Exit Sub
        Dim boundary As String = mediaType.Substring(b + 9).Split(";"c)(0).Trim().Trim(""""c)
        Dim delimiter As Byte() = Encoding.ASCII.GetBytes("--" & boundary)
        Dim pos As Integer = IndexOf(Body, delimiter, 0)
        While pos >= 0
            Dim start As Integer = pos + delimiter.Length
            ' "--" after the delimiter closes the body.
            If start + 1 < Body.Length AndAlso Body(start) = 45 AndAlso Body(start + 1) = 45 Then Exit While
            Dim headerEnd As Integer = IndexOf(Body, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), start)
            If headerEnd < 0 Then Exit While
            Dim nextPos As Integer = IndexOf(Body, delimiter, headerEnd + 4)
            If nextPos < 0 Then Exit While
            ' The part's data ends with the CRLF before the next delimiter.
            Dim dataEnd As Integer = nextPos - 2
            If dataEnd < headerEnd + 4 Then dataEnd = headerEnd + 4
            AddPart(Encoding.UTF8.GetString(Body, start, headerEnd - start), headerEnd + 4, dataEnd - headerEnd - 4)
            pos = nextPos
        End While
    End Sub

    Private Sub AddPart(ByVal headers As String, ByVal offset As Integer, ByVal count As Integer)
        Dim name As String = Nothing
        Dim filename As String = Nothing
        Dim partType As String = "application/octet-stream"
        For Each line As String In headers.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            If line.StartsWith("Content-Disposition:", StringComparison.OrdinalIgnoreCase) Then
                name = HeaderValue(line, "name")
                filename = HeaderValue(line, "filename")
            ElseIf line.StartsWith("Content-Type:", StringComparison.OrdinalIgnoreCase) Then
                partType = line.Substring(13).Trim()
            End If
        Next
        Dim data(count - 1) As Byte
        Array.Copy(Body, offset, data, 0, count)
        If filename Is Nothing Then
            Form.Add(name, Encoding.UTF8.GetString(data))
        Else
            Dim f As New UploadedFile
            f.FieldName = name
            f.FileName = filename
            f.ContentType = partType
            f.Data = data
            Files.Add(f)
        End If
    End Sub

    ''' <summary>The value of name="..." in a Content-Disposition line (filename= is not taken for name=).</summary>
    Private Shared Function HeaderValue(ByVal line As String, ByVal key As String) As String
        For Each item As String In line.Split(";"c)
            Dim t As String = item.Trim()
            If t.StartsWith(key & "=", StringComparison.OrdinalIgnoreCase) Then
                Return t.Substring(key.Length + 1).Trim(""""c)
            End If
        Next
        Return Nothing
    End Function

    Public Shared Function IndexOf(ByVal data As Byte(), ByVal pattern As Byte(), ByVal start As Integer) As Integer
        For i As Integer = start To data.Length - pattern.Length
            Dim j As Integer = 0
            While j < pattern.Length AndAlso data(i + j) = pattern(j)
                j += 1
            End While
            If j = pattern.Length Then Return i
        Next
        Return -1
    End Function
End Class

Public Class Response
    Public Status As Integer = 200
    Public ContentType As String = "text/plain; charset=utf-8"
    Public Body As Byte() = New Byte() {}

    Public Shared Function Text(ByVal body As String, Optional ByVal status As Integer = 200, Optional ByVal contentType As String = "text/plain; charset=utf-8") As Response
        Dim r As New Response
        r.Status = status
        r.ContentType = contentType
        r.Body = Encoding.UTF8.GetBytes(body)
        Return r
    End Function

    Public Shared Function Xml(ByVal body As String, Optional ByVal status As Integer = 200) As Response
        Return Text("<?xml version=""1.0"" encoding=""utf-8""?>" & body, status, "text/xml; charset=utf-8")
    End Function

    Public Shared Function Json(ByVal body As String, Optional ByVal status As Integer = 200) As Response
        Return Text(body, status, "application/json; charset=utf-8")
    End Function

    Public Shared Function Html(ByVal body As String, Optional ByVal status As Integer = 200) As Response
        Return Text(body, status, "text/html; charset=utf-8")
    End Function

    Public Shared Function NotFound() As Response
        Return Text("Not found", 404)
    End Function

    ''' <summary>&lt;tag&gt;value&lt;/tag&gt; with the value escaped.</summary>
    Public Shared Function X(ByVal tag As String, ByVal value As Object) As String
        Return "<" & tag & ">" & System.Security.SecurityElement.Escape(CStr(If(value, ""))) & "</" & tag & ">"
    End Function

    ''' <summary>Compact JSON object from name, value pairs: {"a":"b","c":"d"} (slashes are not escaped).</summary>
    Public Shared Function J(ByVal ParamArray pairs() As String) As String
        Dim sb As New StringBuilder("{")
        For i As Integer = 0 To pairs.Length - 2 Step 2
            If i > 0 Then sb.Append(",")
            sb.Append(JsonString(pairs(i))).Append(":").Append(JsonString(pairs(i + 1)))
        Next
        Return sb.Append("}").ToString()
    End Function

    Public Shared Function JsonString(ByVal s As String) As String
        Dim sb As New StringBuilder("""")
        For Each c As Char In If(s, "")
            Select Case c
                Case """"c : sb.Append("\""")
                Case "\"c : sb.Append("\\")
                Case ControlChars.Cr : sb.Append("\r")
                Case ControlChars.Lf : sb.Append("\n")
                Case ControlChars.Tab : sb.Append("\t")
                Case Else
                    If AscW(c) < 32 Then sb.Append("\u" & AscW(c).ToString("x4")) Else sb.Append(c)
            End Select
        Next
        Return sb.Append("""").ToString()
    End Function
End Class
