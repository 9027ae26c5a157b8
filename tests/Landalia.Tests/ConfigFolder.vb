''' <summary>
''' The tests share the program's config folder, so they run one after another, and only after the program
''' has started once, as a user's program has: its application object sets My.User.Name, the Windows user
''' whose record in the options file keeps the user, the preferences and the accounts, and its main window's
''' Load makes that record and the default options.
''' </summary>
<CollectionDefinition("Config folder")>
Public Class ConfigFolderCollection
    Implements ICollectionFixture(Of ProgramStart)
End Class

Public Class ProgramStart
    Public Sub New()
        Assert.NotNull(Global.Landalia.My.MyProject.Application)
        Using main As New Landalia2
            main.Show()
        End Using
    End Sub
End Class
