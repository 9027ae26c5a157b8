' Base for panels that paint their own content over whatever lies behind them. OnPaint stores the
' paint Graphics in a field, sets smoothing and text quality, then calls the subclass's OnDraw.
' The protected DrawText overloads draw through that stored field, so they work only during
' OnDraw. Each overload fills in defaults of Tahoma 8.25 regular black and ends in the shared
' DrawText.
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public MustInherit Class DrawingArea
    Inherits Panel

    ''' <summary>
    ''' Set only in OnPaint; holds the Graphics of the paint in progress.
    ''' </summary>
    Protected graphics As Graphics

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams

            ' WS_EX_TRANSPARENT asks Windows to paint this window after its siblings, so content
            ' beneath it stays visible.
            Const WS_EX_TRANSPARENT As Integer = &H20
            cp.ExStyle = cp.ExStyle Or WS_EX_TRANSPARENT
            Return cp
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub DrawText(ByVal text As String, ByVal position As Point)
        DrawText(graphics, text, "Tahoma", 8.25F, FontStyle.Regular, Brushes.Black, position)
    End Sub
    Protected Sub DrawText(ByVal text As String, ByVal color As Brush, ByVal position As Point)
        DrawText(graphics, text, "Tahoma", 8.25F, FontStyle.Regular, color, position)
    End Sub

    Protected Sub DrawText(ByVal text As String, ByVal style As FontStyle, ByVal position As Point)
        DrawText(graphics, text, "Tahoma", 8.25F, style, Brushes.Black, position)
    End Sub

    Protected Sub DrawText(ByVal text As String, ByVal style As FontStyle, ByVal color As Brush, ByVal position As Point)
        DrawText(graphics, text, "Tahoma", 8.25F, style, color, position)
    End Sub

    Protected Sub DrawText(ByVal text As String, ByVal fontSize As Single, ByVal style As FontStyle, ByVal color As Brush, ByVal position As Point)
        DrawText(graphics, text, "Tahoma", fontSize, style, color, position)
    End Sub

    Protected Sub DrawText(ByVal text As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal style As FontStyle, ByVal color As Brush, ByVal position As Point)
        DrawText(graphics, text, fontFamily, fontSize, style, color, position)
    End Sub
    ''' <summary>
    ''' Measures the text, rounds the size up to whole pixels, e.g. 41.3 by 13.1 becomes 42 by 14,
    ''' and draws inside that rectangle at position; the font is created and disposed here, while
    ''' the brush stays the caller's.
    ''' </summary>
    Public Shared Sub DrawText(ByVal graphics As Graphics, ByVal text As String, ByVal fontFamily As String, ByVal fontSize As Single, ByVal style As FontStyle, ByVal color As Brush, ByVal position As Point)
        'Create font.

        Dim drawFont As New Font(fontFamily, fontSize, style)

        'Measure string.
        Dim stringSize As SizeF = graphics.MeasureString(text, drawFont)

        Dim width As Integer = CType(Math.Ceiling(stringSize.Width), Integer)
        Dim height As Integer = CType(Math.Ceiling(stringSize.Height), Integer)

        Dim size As New Size(width, height)

        'Draw string to screen.
        Dim bounds As New Rectangle(position, size)

        graphics.DrawString(text, drawFont, color, bounds)
        drawFont.Dispose()
    End Sub

    Protected MustOverride Sub OnDraw()

    ''' <summary>
    ''' Together with the transparent style, leaving this empty keeps what lies behind the control
    ''' from being painted over.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        ' Isn't required to erase the control's background
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        graphics = e.Graphics

        graphics.TextRenderingHint = TextRenderingHint.AntiAlias
        graphics.InterpolationMode = InterpolationMode.HighQualityBilinear
        graphics.PixelOffsetMode = PixelOffsetMode.HighQuality
        graphics.SmoothingMode = SmoothingMode.HighQuality

        OnDraw()
    End Sub
End Class
