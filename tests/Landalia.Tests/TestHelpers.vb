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
End Module
