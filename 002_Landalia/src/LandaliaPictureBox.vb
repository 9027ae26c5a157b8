''' <summary>
''' Draws its image at native size from the top-left corner, without scaling it to the control, so
''' any part outside the control is clipped. The image defaults to a resource.
''' </summary>
Class LandaliaPictureBox

    Inherits DrawingArea

    Private _image As Image = My.Resources.PreferencesLandalia

    Protected Overrides Sub OnDraw()
        Dim width As Integer = _image.Size.Width
        Dim height As Integer = _image.Size.Height

        Dim bounds As New Rectangle(0, 0, width, height)
        graphics.DrawImage(_image, bounds)
    End Sub


    Property Image As Image
        Get
            Return _image
        End Get
        Set(ByVal value As Image)
            _image = value
        End Set
    End Property

End Class
