''' <summary>
''' Shows the embed code of a video sent to the Landalia servers ("Get Embed Code").
''' </summary>
Public Class Iframe
    ''' <summary>
    ''' The VideoGuidID the video was archived under.
    ''' </summary>
    Public VideoID As String

    Private Sub Iframe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtembed.Text = "<iframe src=""http://www.videoportal.example/video.aspx?vidid=" & VideoID & """ width=""480"" height=""385"" frameborder=""0"" scrolling=""no""></iframe>"
        txtembed.SelectAll()
    End Sub

    Private Sub btncopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncopy.Click
        Clipboard.SetText(txtembed.Text)
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
End Class
