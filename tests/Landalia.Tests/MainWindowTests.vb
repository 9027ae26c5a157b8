''' <summary>
''' J1: the main window starts, and its Load leaves the default options in the options file.
''' </summary>
<Collection("Config folder")>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindowLoadSavesTheDefaultOptions()
        Dim optionsFile As String = New Settings().GetConfigPath() & "options"
        Dim saved As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
        ' With no options file, Load has to write the defaults again.
        File.Delete(optionsFile)
        Try
            ' A new window, not the default instance, so the other tests' default window is
            ' untouched.
            Dim main As New Landalia2
            main.Show()
            Application.DoEvents()
            ' Closed before the options are read, after DoEvents has let Load finish.
            main.Close()

            Dim options = New Settings().GetOptions()
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Landalia\", options.WorkingDirectory)
            Assert.Equal("Microsoft Video 1", options.VideoCompression)
            Assert.Equal("PCM", options.AudioCompression)
        Finally
            ' Restored whether or not the assertions passed.
            If saved Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, saved)
        End Try
    End Sub

    ''' <summary>
    ''' J1 and J12: the user saved by a sign-in is signed in again when the main window starts (against the
    ''' stand-in bridge), and a click on the sign-in label, answered Yes, signs out.
    ''' </summary>
    <Fact>
    Public Sub SavedUserIsSignedInAtStartAndSignsOut()
        Dim settings As New Settings
        Dim optionsFile As String = settings.GetConfigPath() & "options"
        Dim saved As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
        Try
            ' A successful sign-in saves the user into the options file.
            Assert.True(LandaliaFunction.LoginAuthorization("demo@landalia.example", "demo1234", False))
            ' Sign-out is reset and the default window is cleared, so only the new window's Load
            ' can sign in again.
            SharedValue.UserID = -1
            Global.Landalia.My.MyProject.Forms.Landalia2 = Nothing
            Dim main As Landalia2 = Global.Landalia.My.MyProject.Forms.Landalia2
            main.Show()
            Application.DoEvents()
            Assert.Equal(1001, SharedValue.UserID)
            Assert.Equal("Welcome Demo User you are connected", main.notconnected.LabelText)

            Dim answer As New Timer With {.Interval = 500}
            AddHandler answer.Tick, Sub()
                                        ' Stopped first, so the answer is given only once.
                                        answer.Stop()
                                        ' Clicks the first "Yes" button on any open form, and
                                        ' throws if there is none.
                                        Application.OpenForms.Cast(Of Form)().SelectMany(Function(box) box.Controls.OfType(Of Button)()).First(Function(b) b.Text = "Yes").PerformClick()
                                    End Sub
            answer.Start()
            ' OnClick blocks in the confirmation box until the timer answers it.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main.notconnected, {EventArgs.Empty})
            Assert.Equal(-1, SharedValue.UserID)
            Assert.Equal("Not connected", main.notconnected.LabelText)
            ' Signing out also clears the saved user name.
            Assert.Equal("", settings.GetUser().LandaliaUserName)
            main.Close()
        Finally
            ' Leaves the program signed out even when an assertion fails.
            SharedValue.UserID = -1
            If saved Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, saved)
        End Try
    End Sub
End Class

