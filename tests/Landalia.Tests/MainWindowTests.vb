Imports Landalia.Library.Software

''' <summary>
''' J1: the main window starts, and its Load leaves the default options in the options file.
''' </summary>
<Collection("Config folder")>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowLoadSavesTheDefaultOptions()
        Dim optionsFile As String = New Settings().GetConfigPath() & "options"
        Dim saved As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
        File.Delete(optionsFile)
        Try
            Dim main As New Landalia2
            main.Show()
            Application.DoEvents()
            main.Close()

            Dim options = New Settings().GetOptions()
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Landalia\", options.WorkingDirectory)
            Assert.Equal("Microsoft Video 1", options.VideoCompression)
            Assert.Equal("PCM", options.AudioCompression)
        Finally
            If saved Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, saved)
        End Try
    End Sub
End Class
