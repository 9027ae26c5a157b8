''' <summary>
''' Paints an empty string in the system dark control colour at 2,2. With the base's transparent
''' style and unerased background, the panel therefore shows only what lies behind it.
''' </summary>
Class LandaliaPanel
    Inherits DrawingArea

    Protected Overrides Sub OnDraw()

        Dim fontSize As Single = Me.Font.Size
        Dim g As Graphics = Me.CreateGraphics()
        Dim myFont As Font = New Font("Tahoma", fontSize)
        Dim stringSize As SizeF = g.MeasureString("", myFont)


        Dim position As Point = New Point(2, 2)
        Dim mybrush As System.Drawing.Brush = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)

        DrawText("", "Tahoma", fontSize, FontStyle.Regular, mybrush, position)
        g.Dispose()
        myFont.Dispose()
        mybrush.Dispose()
    End Sub
End Class
