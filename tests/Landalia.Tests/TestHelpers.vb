''' <summary>
''' What several test classes use: a control of a form by name, and the records the stand-in sites keep.
''' </summary>
Public Module TestHelpers

    Public Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The records the stand-in sites keep in name.tsv of their data folder: name=value pairs, values url-encoded.</summary>
    Public Function Records(name As String) As List(Of Dictionary(Of String, String))
        Dim file As String = Path.Combine(If(Environment.GetEnvironmentVariable("LANDALIA_SITES_DATA"), "/var/lib/landalia-sites"), name & ".tsv")
        If Not IO.File.Exists(file) Then Return New List(Of Dictionary(Of String, String))
        Return IO.File.ReadAllLines(file).Select(
            Function(line) line.Split(ControlChars.Tab).Where(Function(p) p.Contains("=")).ToDictionary(
                Function(p) p.Substring(0, p.IndexOf("="c)), Function(p) Uri.UnescapeDataString(p.Substring(p.IndexOf("="c) + 1)))).ToList()
    End Function

    ''' <summary>Handles the window messages for a while, as the program's message loop does.</summary>
    Public Sub Pump(milliseconds As Integer)
        Dim until = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Points BROWSER, where xdg-open hands the pages the program opens, at a script that keeps each address;
    ''' returns the file it keeps them in.
    ''' </summary>
    Public Function RecordPagesOpened() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "landalia-browser-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "browser"), "echo ""$1"" >> " & folder & "/pages" & vbLf)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & folder & "/browser")
        Return Path.Combine(folder, "pages")
    End Function

    ''' <summary>The addresses kept in pages, once the first has come (xdg-open runs beside the program), or none.</summary>
    Public Function PagesOpened(pages As String) As String()
        Dim until = Date.Now.AddSeconds(10)
        While Not File.Exists(pages) AndAlso Date.Now < until
            Threading.Thread.Sleep(100)
        End While
        Return If(File.Exists(pages), File.ReadAllLines(pages), New String() {})
    End Function
End Module
