''' <summary>
''' Menu About: the program's name and version.
''' </summary>
Public Class AboutBox
    ''' <summary>
    ''' Fills the labels from the assembly's application info, so they follow the build without
    ''' edits here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Text = "About " & My.Application.Info.Title
        lblproductname.Text = My.Application.Info.ProductName
        lblversion.Text = "Version " & My.Application.Info.Version.ToString
        lblcopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Me.Close()
    End Sub
End Class
