' Stand-in web servers for Landalia: the accounts (accounts.txt beside the program, plus accounts.txt in the data
' folder for those registered through the bridge), the records kept in the data folder (one <name>.tsv each, a
' line per record of tab-separated name=value pairs, values url-encoded) and the uploaded files (uploads/).

Public Class Account
    Public Site As String
    Public User As String
    Public Password As String
    Public Token As String
    Public Id As String
    Public FirstName As String
    Public LastName As String
    Public Email As String

    Public Function ToLine() As String
        Return String.Join(vbTab, New String() {Site, User, Password, Token, Id, FirstName, LastName, Email})
    End Function
End Class

Public Class Store
    Public Shared DataFolder As String = If(Environment.GetEnvironmentVariable("LANDALIA_SITES_DATA"), "/var/lib/landalia-sites")
    Private Shared ReadOnly Lock As New Object

    Private Shared Function AccountFiles() As String()
        Return New String() {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.txt"), Path.Combine(DataFolder, "accounts.txt")}
    End Function

    Public Shared Function Accounts(ByVal site As String) As List(Of Account)
        Dim list As New List(Of Account)
        SyncLock Lock
            For Each file As String In AccountFiles()
                If Not IO.File.Exists(file) Then Continue For
                For Each line As String In IO.File.ReadAllLines(file)
                    If line.Trim().Length = 0 OrElse line.StartsWith("#") Then Continue For
                    Dim c As String() = line.Split(ControlChars.Tab)
                    If c.Length < 8 OrElse c(0) <> site Then Continue For
                    list.Add(New Account With {.Site = c(0), .User = c(1), .Password = c(2), .Token = c(3), .Id = c(4), .FirstName = c(5), .LastName = c(6), .Email = c(7)})
                Next
            Next
        End SyncLock
        Return list
    End Function

    ''' <summary>The account of that user name (any case), or Nothing.</summary>
    Public Shared Function FindUser(ByVal site As String, ByVal user As String) As Account
        For Each a As Account In Accounts(site)
            If String.Equals(a.User, user, StringComparison.OrdinalIgnoreCase) Then Return a
        Next
        Return Nothing
    End Function

    ''' <summary>The account when user and password match, else Nothing.</summary>
    Public Shared Function SignIn(ByVal site As String, ByVal user As String, ByVal password As String) As Account
        Dim a As Account = FindUser(site, user)
        If a IsNot Nothing AndAlso a.Password = password Then Return a
        Return Nothing
    End Function

    Public Shared Function ByToken(ByVal site As String, ByVal token As String) As Account
        If String.IsNullOrEmpty(token) Then Return Nothing
        For Each a As Account In Accounts(site)
            If a.Token = token Then Return a
        Next
        Return Nothing
    End Function

    Public Shared Function ById(ByVal site As String, ByVal id As String) As Account
        For Each a As Account In Accounts(site)
            If a.Id = id Then Return a
        Next
        Return Nothing
    End Function

    ''' <summary>Adds an account to the data folder's accounts.txt.</summary>
    Public Shared Sub AddAccount(ByVal a As Account)
        SyncLock Lock
            IO.File.AppendAllText(Path.Combine(DataFolder, "accounts.txt"), a.ToLine() & vbLf)
        End SyncLock
    End Sub

    ''' <summary>Appends one record to name.tsv: the time, then each name=value pair.</summary>
    Public Shared Sub Append(ByVal name As String, ByVal ParamArray pairs() As String)
        Dim sb As New StringBuilder("time=" & Uri.EscapeDataString(Now.ToString("s")))
        For i As Integer = 0 To pairs.Length - 2 Step 2
            sb.Append(vbTab).Append(pairs(i)).Append("=").Append(Uri.EscapeDataString(If(pairs(i + 1), "")))
        Next
        SyncLock Lock
            IO.File.AppendAllText(Path.Combine(DataFolder, name & ".tsv"), sb.ToString() & vbLf)
        End SyncLock
    End Sub

    ''' <summary>Every record of name.tsv, oldest first.</summary>
    Public Shared Function Records(ByVal name As String) As List(Of Dictionary(Of String, String))
        Dim list As New List(Of Dictionary(Of String, String))
        Dim file As String = Path.Combine(DataFolder, name & ".tsv")
        SyncLock Lock
            If Not IO.File.Exists(file) Then Return list
            For Each line As String In IO.File.ReadAllLines(file)
                Dim record As New Dictionary(Of String, String)
                For Each pair As String In line.Split(ControlChars.Tab)
                    Dim i As Integer = pair.IndexOf("="c)
                    If i > 0 Then record(pair.Substring(0, i)) = Uri.UnescapeDataString(pair.Substring(i + 1))
                Next
                list.Add(record)
            Next
        End SyncLock
        Return list
    End Function

    ''' <summary>The latest record of name.tsv whose field has that value, or Nothing.</summary>
    Public Shared Function FindRecord(ByVal name As String, ByVal field As String, ByVal value As String) As Dictionary(Of String, String)
        Dim found As Dictionary(Of String, String) = Nothing
        For Each r As Dictionary(Of String, String) In Records(name)
            If r.ContainsKey(field) AndAlso r(field) = value Then found = r
        Next
        Return found
    End Function

    ''' <summary>Saves an uploaded file as uploads/site/id/filename and returns its path.</summary>
    Public Shared Function SaveFile(ByVal site As String, ByVal id As String, ByVal file As UploadedFile) As String
        Dim folder As String = Path.Combine(DataFolder, "uploads", site, id)
        Directory.CreateDirectory(folder)
        Dim name As String = Path.GetFileName(If(file.FileName, "").Replace("\", "/"))
        If name.Length = 0 Then name = "file"
        Dim target As String = Path.Combine(folder, name)
        IO.File.WriteAllBytes(target, file.Data)
        Return target
    End Function

    ''' <summary>Stores an upload's file and its record in uploads.tsv (site, id, user, title, file, page, ...).</summary>
    Public Shared Function SaveUpload(ByVal site As String, ByVal id As String, ByVal user As String, ByVal file As UploadedFile, ByVal page As String, ByVal ParamArray more() As String) As String
        Dim saved As String = SaveFile(site, id, file)
        Dim pairs As New List(Of String)(New String() {"site", site, "id", id, "user", user, "file", saved, "size", CStr(file.Data.Length), "page", page})
        pairs.AddRange(more)
        Append("uploads", pairs.ToArray())
        Return saved
    End Function

    ''' <summary>A new random id of lower-case letters and digits.</summary>
    Public Shared Function NewId(ByVal length As Integer) As String
        Return Guid.NewGuid().ToString("N").Substring(0, length)
    End Function

    ''' <summary>Url-decodes until the text stops changing (the program encodes some values twice).</summary>
    Public Shared Function Clean(ByVal text As String) As String
        If text Is Nothing Then Return ""
        For i As Integer = 1 To 5
            Dim decoded As String = System.Web.HttpUtility.UrlDecode(text)
            If decoded = text Then Exit For
            text = decoded
        Next
        Return text
    End Function
End Class
