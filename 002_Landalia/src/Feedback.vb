' A feedback form that sends the user's free-text message as a FeedBackInfo of type 3, tagged with
' the shared user ID, through Library.LandaliaFunction.AddFeedBack. The constructor can prefill
' the text with a problem report that names a failing form and lists version, OS, language and
' screen details. The submit button and Alt+S or Ctrl+S in the text box all go through Send. Send
' checks the text, submits it, shows the result for a moment and then closes the form.
Option Explicit On
Imports Landalia.Library.InfoList

Public Class Feedback
    Private Sub submit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles submit.Click
        Send()
    End Sub

    ''' <summary>
    ''' When DebugDetail is True, FormError goes into the first sentence of the prefilled text, and
    ''' each environment detail follows on its own line.
    ''' </summary>
    Public Sub New(ByVal DebugDetail As Boolean, Optional ByVal FormError As String = "")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If DebugDetail = True Then
            txtdescription.Text = "Hi Landalia the " & FormError & " doesn't work on my computer." + vbNewLine + _
    "Landalia for Windows version : " + Library.General.GetVersion(My.Application.Info.Version.ToString()) + vbNewLine + _
    "Windows version : " + My.Computer.Info.OSFullName + vbNewLine + _
    "Windows service pack : " + Environment.OSVersion.ServicePack + vbNewLine + _
    "Windows language : " + My.Computer.Info.InstalledUICulture.EnglishName + vbNewLine + _
    "I have " + CStr(Screen.AllScreens.Length) + " screen(s)" + vbNewLine + _
    "Screen Resolution : " + My.Computer.Screen.WorkingArea.ToString

        End If

    End Sub

    Private Sub FeedBack_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Label1 appears only when UserID is -1, and Send hides it again after a successful
        ' submit.
        If Library.SharedValue.UserID = -1 Then
            Me.Label1.Visible = True
        Else
            Me.Label1.Visible = False
        End If
    End Sub

    Private Sub Send()
        ' When the button's text is "Close", Send only closes the form and submits nothing.
        If submit.Text = "Close" Then
            Me.Close()
        Else
            ' In VB, comparing a string to Nothing also matches an empty string, so a blank box
            ' shows the error.
            If txtdescription.Text = Nothing Then
                MsgBox("Please enter some text", MsgBoxStyle.Critical, "Feedback error")
            Else
                Dim info As New Library.InfoList.FeedBackInfo()
                info.Type = 3
                info.UserID = Library.SharedValue.UserID
                info.Question = txtdescription.Text

                If Library.LandaliaFunction.AddFeedBack(info) = True Then


                    Me.txtdescription.Visible = False
                    Me.result.Visible = True
                    Me.Label1.Visible = False
                    Me.submit.Visible = False
                    ' These Refresh calls repaint the controls at once, because the Sleep below
                    ' blocks the UI thread and no paint messages run while it waits.
                    Me.submit.Refresh()
                    Me.Label1.Refresh()
                    Me.result.Refresh()
                    Me.Panel1.Refresh()
                    Me.txtdescription.Refresh()

                    ' This two-second pause keeps the result message on screen before the form
                    ' closes.
                    System.Threading.Thread.Sleep(2000)

                    Me.Close()
                    Me.Dispose()
                Else
                    MsgBox("Error please try again later")
                End If
            End If
        End If
    End Sub
    Private Sub txtdescription_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtdescription.KeyDown
        If e.Alt = True And e.KeyCode = Keys.S Then
            Me.Send()
        End If

        If e.Control = True And e.KeyCode = Keys.S Then
            Me.Send()
        End If
    End Sub
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        ' Both panels paint using the form's client rectangle, not their own bounds.
        Global.Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub

    Private Sub Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint
        Global.Landalia.Paint.PaintMe(e, Me.ClientRectangle)
    End Sub
End Class
