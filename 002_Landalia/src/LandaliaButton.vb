''' <summary>
''' Draws an image centred horizontally near the top and a caption centred near the bottom. Zoom
''' chooses between the image shrunk by four pixels in each dimension at y 5 and the full-size image
''' at y 3. The image defaults to a resource, and setting a property does not itself repaint the
''' control.
''' </summary>
Class LandaliaButton
    Inherits DrawingArea

    Private _zoom As Boolean
    Private _text As String
    Private _image As Image = My.Resources.PreferencesLandalia

    Protected Overrides Sub OnDraw()
        Dim fontSize As Single = Me.Font.Size
        If _zoom = False Then

            Dim width As Integer = _image.Size.Width - 4
            Dim height As Integer = _image.Size.Height - 4

            ' With a 100-pixel-wide button and a 48-pixel image, width is 44 and x is 50 - 22 =
            ' 28.
            Dim bounds As New Rectangle((Me.Width / 2 - width / 2), 5, width, height)
            graphics.DrawImage(_image, bounds)

            Dim g As Graphics = Me.CreateGraphics()
            Dim myFont As Font = New Font("Tahoma", fontSize)
            ' The caption is measured on a separate Graphics at the control's font size, only to
            ' centre it.
            Dim stringSize As SizeF = g.MeasureString(_text, myFont)


            ' The caption's top sits 18 pixels above the bottom edge; the Double centre is
            ' converted to Integer for the Point.
            Dim position As Point = New Point((Me.Width / 2 - stringSize.Width / 2), Me.Height - 18)
            Dim mybrush As System.Drawing.Brush = New SolidBrush(Color.Black)


            Me.DrawText(_text, "Tahoma", fontSize, FontStyle.Regular, mybrush, position)
            g.Dispose()
            myFont.Dispose()
            mybrush.Dispose()
        Else

            Dim width As Integer = _image.Size.Width
            Dim height As Integer = _image.Size.Height

            Dim bounds As New Rectangle((Me.Width / 2 - width / 2), 3, width, height)
            graphics.DrawImage(_image, bounds)

            Dim g As Graphics = Me.CreateGraphics()
            Dim myFont As Font = New Font("Tahoma", fontSize)
            Dim stringSize As SizeF = g.MeasureString(_text, myFont)

            Dim position As Point = New Point((Me.Width / 2 - stringSize.Width / 2), Me.Height - 18)
            Dim mybrush As System.Drawing.Brush = New SolidBrush(Color.Black)

            Me.DrawText(_text, "Tahoma", fontSize, FontStyle.Regular, mybrush, position)
            g.Dispose()
            myFont.Dispose()
            mybrush.Dispose()
        End If
    End Sub
    Property MyText As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    Public Property Zoom As Boolean
        Get
            Return _zoom
        End Get
        Set(ByVal value As Boolean)
            _zoom = value
        End Set
    End Property

    Property Image As Image
        Get
            Return _image
        End Get
        Set(ByVal value As Image)
            _image = value
        End Set
    End Property

End Class
