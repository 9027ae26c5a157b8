' Paints a background over the given rectangle as a vertical gradient from gray 210 at the top to
' gray 186 at the bottom. It then draws one-pixel darker lines along the top and bottom, and
' swallows any exception.
Imports System.Drawing.Drawing2D
Public Class Paint

    Public Shared Sub PaintMe(ByVal e As PaintEventArgs, ByVal ClientRectangle As System.Drawing.Rectangle)
        Try
            Dim g As Graphics = e.Graphics
            Dim lgbGradient As LinearGradientBrush = New LinearGradientBrush(New Point(0, 0), New Point(0, ClientRectangle.Height), Color.FromArgb(210, 210, 210), Color.FromArgb(186, 186, 186))

            g.FillRectangle(lgbGradient, ClientRectangle)
            Dim p3 As New System.Drawing.Pen(Color.FromArgb(147, 147, 147), 1)
            ' The lines take their size from the clip rectangle, so they sit on the control edges
            ' only when the whole control is repainted.
            e.Graphics.DrawLine(p3, New Point(0, 0), New Point(e.ClipRectangle.Width, 0))
            e.Graphics.DrawLine(p3, New Point(0, e.ClipRectangle.Height - 1), New Point(e.ClipRectangle.Width, e.ClipRectangle.Height - 1))
            lgbGradient.Dispose()
            p3.Dispose()

        Catch : End Try
    End Sub
End Class
