''' <summary>
''' Draws one line of text in the system dark control colour, either at the top-left or centred near
''' the bottom. LabelAlign selects the position and Normal selects regular or bold, giving four
''' branches. On every paint, each branch creates, uses and disposes a measuring Graphics, a font
''' and a brush.
''' </summary>
Public Class LandaliaLabel
    Inherits DrawingArea
    Private _align As String = ""
    Private _normal As Boolean
    Private _color As Brush = Brushes.Black


    Protected Overrides Sub OnDraw()
        Dim fontSize As Single = Me.Font.Size
        ' Only the exact string "Left" gives the top-left layout; any other value, including the
        ' empty default, centres the text.
        If LabelAlign = "Left" Then

            If _normal = True Then
                Dim g As Graphics = Me.CreateGraphics()
                Dim myFont As Font = New Font("Tahoma", fontSize)
                Dim stringSize As SizeF = g.MeasureString(_mytext, myFont)

                ' Left-aligned text starts 5 pixels in and 2 down, so its width does not affect
                ' the position.
                Dim position As Point = New Point(5, 2)
                Dim mybrush As System.Drawing.Brush = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)

                DrawText(_mytext, "Tahoma", fontSize, FontStyle.Regular, mybrush, position)
                g.Dispose()
                myFont.Dispose()
                mybrush.Dispose()
            Else

                Dim g As Graphics = Me.CreateGraphics()
                ' This font is one point larger than the bold font drawn below and is used only
                ' for measuring.
                Dim myFont As Font = New Font("Tahoma", fontSize + 1)
                Dim stringSize As SizeF = g.MeasureString(_mytext, myFont)


                Dim position As Point = New Point(5, 2)
                Dim mybrush As System.Drawing.Brush = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)

                DrawText(_mytext, "Tahoma", fontSize, FontStyle.Bold, mybrush, position)
                g.Dispose()
                myFont.Dispose()
                mybrush.Dispose()
            End If

        Else

            If _normal = True Then
                Dim g As Graphics = Me.CreateGraphics()
                Dim myFont As Font = New Font("Tahoma", fontSize)
                Dim stringSize As SizeF = g.MeasureString(_mytext, myFont)


                ' For a 200-pixel-wide label and text measuring 60, x is 100 - 30 = 70; the top
                ' sits 18 pixels above the bottom edge.
                Dim position As Point = New Point(Me.Width / 2 - stringSize.Width / 2, Me.Height - 18)
                Dim mybrush As System.Drawing.Brush = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)

                DrawText(_mytext, "Tahoma", fontSize, FontStyle.Regular, mybrush, position)
                g.Dispose()
                myFont.Dispose()
                mybrush.Dispose()

            Else
                Dim g As Graphics = Me.CreateGraphics()
                Dim myFont As Font = New Font("Tahoma", fontSize + 1)
                Dim stringSize As SizeF = g.MeasureString(_mytext, myFont)


                ' Centring here uses the width measured with the larger regular font, not the
                ' width of the bold font actually drawn.
                Dim position As Point = New Point(Me.Width / 2 - stringSize.Width / 2, Me.Height - 18)
                Dim mybrush As System.Drawing.Brush = New SolidBrush(System.Drawing.SystemColors.ControlDarkDark)

                DrawText(_mytext, "Tahoma", fontSize, FontStyle.Bold, mybrush, position)
                g.Dispose()
                myFont.Dispose()
                mybrush.Dispose()
            End If

        End If
    End Sub

    ''' <summary>
    ''' True draws regular text at the control's font size; False draws bold.
    ''' </summary>
    Public Property Normal As Boolean
        Get
            Return _normal
        End Get
        Set(ByVal value As Boolean)
            _normal = value
        End Set
    End Property

    Property LabelAlign As String
        Get
            Return _align
        End Get
        Set(ByVal value As String)
            _align = value
        End Set
    End Property

    Property Color As Brush
        Get
            Return _color
        End Get
        Set(ByVal value As Brush)
            _color = value
        End Set
    End Property

    Private _mytext As String
    Property LabelText As String
        Get
            Return _mytext
        End Get
        Set(ByVal value As String)
            _mytext = value
        End Set
    End Property
End Class
