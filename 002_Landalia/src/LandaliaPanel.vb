''' <summary>
''' Draws an empty string at (2, 2), so only what lies beneath shows.
''' </summary>
Class LandaliaPanel
    Inherits DrawingArea

    Protected Overrides Sub OnDraw()

        Dim SizeF As Single = Me.Font.Size
        Dim g As Graphics = Me.CreateGraphics()
        Dim mySizeF As Font = New Font("Tahoma", SizeF)
        Dim stringSize As SizeF = g.MeasureString("", mySizeF)


        Dim position As Point = New Point(2, 2)
        Dim mybrush As System.Drawing.Brush = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)

        DrawText("", "Tahoma", SizeF, FontStyle.Regular, mybrush, position)
        g.Dispose()
        mySizeF.Dispose()
        mybrush.Dispose()
    End Sub
End Class
