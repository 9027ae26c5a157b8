''' <summary>
''' The program's own dialogs: the error window, the trim dialog and, against the stand-in bridge
''' (stubs/start-sites), sending by e-mail, signing in and registering.
''' </summary>
<Collection("Config folder")>
Public Class FormsTests
    Implements IDisposable

    ''' <summary>
    ''' The options file's path, read once per test because xUnit builds a new instance of this
    ''' class for each one.
    ''' </summary>
    Private ReadOnly optionsFile As String = New Settings().GetConfigPath() & "options"
    ''' <summary>
    ''' The bytes are kept so Dispose can undo what a test wrote; Nothing means there was no file,
    ''' and Dispose then deletes the one the test made.
    ''' </summary>
    Private ReadOnly savedOptions As Byte() = If(File.Exists(optionsFile), File.ReadAllBytes(optionsFile), Nothing)
    ''' <summary>Captions of the message boxes the last Press closed.</summary>
    Private ReadOnly messages As New List(Of String)

    Public Sub New()
        ' -1 is the signed-out value the tests assert, so a sign-in left by another test in the
        ' collection cannot leak into this one.
        SharedValue.UserID = -1
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SharedValue.UserID = -1
        If savedOptions Is Nothing Then File.Delete(optionsFile) Else File.WriteAllBytes(optionsFile, savedOptions)
    End Sub

    ''' <summary>
    ''' Shows the dialog, types the text boxes (name, text, ...), presses the button and returns what
    ''' ShowDialog gives. A message box the press opens is closed, its caption kept in messages; a
    ''' dialog still open after the press is closed (Cancel).
    ''' </summary>
    Private Function Press(dialog As Form, button As String, ParamArray boxes() As String) As DialogResult
        ' Shown fires once ShowDialog has displayed the dialog, so the typing and the click below
        ' run inside its modal loop while ShowDialog is still waiting.
        AddHandler dialog.Shown,
            Sub()
                ' The boxes come in pairs of name and text; for example "txtto", "", "txtsubject",
                ' "My clip" fills two boxes. An odd count throws at boxes(i + 1).
                For i As Integer = 0 To boxes.Length - 1 Step 2
                    Find(Of TextBox)(dialog, boxes(i)).Text = boxes(i + 1)
                Next
                ' This timer raises Tick through the message loop, so it still fires while a
                ' message box opened by the click runs its own modal loop.
                Dim closer As New Timer With {.Interval = 300}
                AddHandler closer.Tick,
                    Sub()
                        ' ToList takes a snapshot, because closing a form changes OpenForms during
                        ' the loop.
                        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            If open IsNot dialog AndAlso open.Modal Then
                                messages.Add(open.Text)
                                open.Close()
                            End If
                        Next
                    End Sub
                closer.Start()
                ' PerformClick runs the handler at once, so a message box it shows blocks here
                ' until the timer closes it.
                Find(Of Button)(dialog, button).PerformClick()
                ' The timer is stopped as soon as the click returns, so no later form is closed.
                closer.Stop()
                ' A refusal leaves the dialog open. Closing it without a DialogResult makes
                ' ShowDialog return Cancel, which the refusal tests expect.
                If dialog.Visible Then dialog.Close()
            End Sub
        Return dialog.ShowDialog()
    End Function

    <Fact>
    Public Sub ErrorWindowShowsItsMessage()
        Dim window As New ErrorMessage
        window.strerror = "System.IO.IOException: disk full"
        Find(Of Label)(window, "lblerror").Text = "Error Sending video to My Vimeo Code (1000)"
        window.Show()
        ' The details button reveals txtdetail holding strerror, while the label set before Show
        ' keeps its text.
        Find(Of Button)(window, "btndetails").PerformClick()

        Assert.True(Find(Of Label)(window, "lblerror").Visible)
        Assert.Equal("Error Sending video to My Vimeo Code (1000)", Find(Of Label)(window, "lblerror").Text)
        Assert.True(Find(Of TextBox)(window, "txtdetail").Visible)
        Assert.Equal("System.IO.IOException: disk full", Find(Of TextBox)(window, "txtdetail").Text)
        window.Close()
    End Sub

    <Fact>
    Public Sub TrimDialogReturnsTheRangeDraggedOnTheBar()
        Dim trim As New Preview("/nonexistent/clip.avi", 60, 5, 40)
        ' Formats whole seconds the way the labels do; for example time(5) passes 5000 ms to
        ' MiliSecondsToTime.
        Dim time As Func(Of Integer, String) = Function(s) New General().MiliSecondsToTime(s * 1000)
        ' Opened with the range saved before.
        Assert.Equal(time(5), Find(Of Label)(trim, "lblstarttime").Text)
        Assert.Equal(time(40), Find(Of Label)(trim, "lblendtime").Text)
        Dim bar As RangeBar = Find(Of RangeBar)(trim, "rangeBar1")
        Dim changing As Integer = 0
        AddHandler bar.RangeChanging, Sub() changing += 1
        AddHandler trim.Shown,
            Sub()
                ' For 0..60 s a mark sits at 4 + s * (Width - 9) / 60.
                Dim at As Func(Of Integer, Integer) = Function(s) 4 + CInt(s * (bar.Width - 9) / 60)
                ' With a bar 309 pixels wide, at(5) = 4 + CInt(5 * 300 / 60) = 29 and at(10) = 54,
                ' so the start mark moves from 5 s to 10 s.
                Drag(bar, at(5), at(10))
                Drag(bar, at(40), at(50))
                Find(Of Button)(trim, "button1").PerformClick()
            End Sub

        Assert.Equal(DialogResult.OK, trim.ShowDialog())
        ' start and end are read back in seconds, the unit the marks were placed in.
        Assert.Equal(10, trim.start)
        Assert.Equal(50, trim.end)
        Assert.Equal(time(50), Find(Of Label)(trim, "lblendtime").Text)
        ' Each of the two drags is expected to raise RangeChanging at least once.
        Assert.True(changing >= 2)
    End Sub

    ''' <summary>Presses the mouse at x on the bar, moves it to toX and lets it go.</summary>
    Private Shared Sub Drag(bar As RangeBar, x As Integer, toX As Integer)
        ' Each step is one protected mouse handler with its x position. y stays at 13 and the left
        ' button is held.
        For Each [step] In {New With {.Name = "OnMouseDown", .X = x}, New With {.Name = "OnMouseMove", .X = toX}, New With {.Name = "OnMouseUp", .X = toX}}
            ' The MethodInfo belongs to Control, but Invoke dispatches virtually, so RangeBar's
            ' own override is the one that runs.
            GetType(Control).GetMethod([step].Name, BindingFlags.NonPublic Or BindingFlags.Instance) _
                .Invoke(bar, New Object() {New MouseEventArgs(MouseButtons.Left, 1, [step].X, 13, 0)})
        Next
    End Sub

    <Fact>
    Public Sub EmailIsSentToAnAddressAndRefusedWithout()
        Assert.True(LandaliaFunction.LoginAuthorization("demo@landalia.example", "demo1234", False))
        Dim videoGuid As String = Guid.NewGuid.ToString

        ' An empty recipient is refused with a message box captioned "Email Video". The dialog
        ' stays open, so Press closes it and gets Cancel.
        Assert.Equal(DialogResult.Cancel, Press(New EmailVideo(videoGuid), "btnsend", "txtto", "", "txtsubject", "My clip"))
        Assert.Equal({"Email Video"}, messages)

        ' messages collects captions across Press calls, so it is cleared before the next one.
        messages.Clear()
        Assert.Equal(DialogResult.OK, Press(New EmailVideo(videoGuid), "btnsend", "txtto", "friend@example.org", "txtsubject", "My clip", "txtmessage", "Look"))
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub SignInWithTheRightPasswordOnly()
        ' A wrong password shows "Login failed" and leaves UserID at -1.
        Assert.Equal(DialogResult.Cancel, Press(New Login, "btnlogin", "txtusername", "demo@landalia.example", "txtpassword", "wrong"))
        Assert.Equal({"Login failed"}, messages)
        Assert.Equal(-1, SharedValue.UserID)

        messages.Clear()
        Assert.Equal(DialogResult.OK, Press(New Login, "btnlogin", "txtusername", "demo@landalia.example", "txtpassword", "demo1234"))
        Assert.Equal(1001, SharedValue.UserID)
        Assert.Equal("Demo User", SharedValue.DisplayName)

        ' With the bridge out of reach, the sign-in saved on this computer is taken.
        SharedValue.UserID = -1
        ' GetField with default flags finds a public field, and GetValue(Nothing) reads it as
        ' Shared.
        Dim bridge As FieldInfo = GetType(LandaliaFunction).GetField("BridgeSSLURL")
        Dim address As Object = bridge.GetValue(Nothing)
        ' Hosts under .invalid never resolve, so the bridge cannot be reached.
        bridge.SetValue(Nothing, "https://bridge.invalid/bridge.aspx")
        Try
            Assert.True(LandaliaFunction.LoginAuthorization("demo@landalia.example", "demo1234", False))
        Finally
            ' Restoring in Finally lets the later tests reach the bridge again.
            bridge.SetValue(Nothing, address)
        End Try
        Assert.Equal(1001, SharedValue.UserID)

        ' A Facebook account whose token the site no longer takes is a failed sign-in.
        Dim facebook As New ServerInfo With {.ServerGuid = Guid.NewGuid, .ServerName = "Old Facebook", .ServerType = 1002, .UserName = "Facebook Access code", .Password = "expired"}
        ' SaveServer writes into the options file, and Dispose restores that file afterwards.
        Call New Settings().SaveServer(facebook)
        messages.Clear()
        Assert.Equal(DialogResult.Cancel, Press(New LoginFacebook, "loginwithfacebook"))
        Assert.Equal({"Login failed"}, messages)
    End Sub

    <Fact>
    Public Sub RegistrationMakesAnAccountAndRefusesAnEmptyAddress()
        Assert.Equal(DialogResult.Cancel, Press(New Register, "btnregister", "txtemail", "", "txtfirstname", "Ann", "txtlastname", "Lee", "txtpassword", "secret99"))
        Assert.Single(messages)
        Assert.Equal(-1, SharedValue.UserID)

        ' The Guid gives an address not used on any earlier run.
        Dim email As String = "ann." & Guid.NewGuid.ToString("N") & "@example.org"
        ' Spaces, & and # in the name and password must come back intact, which the display name
        ' and the later sign-in both check.
        Assert.Equal(DialogResult.OK, Press(New Register, "btnregister", "txtemail", email, "txtfirstname", "Ann", "txtlastname", "Lee & Co", "txtpassword", "secret 99&#"))
        Assert.NotEqual(-1, SharedValue.UserID)
        Assert.Equal("Ann Lee & Co", SharedValue.DisplayName)
        Assert.True(LandaliaFunction.LoginAuthorization(email, "secret 99&#", False))
    End Sub
End Class
