''' <summary>
''' Trim bar of Preview: a scale from TotalMinimum to TotalMaximum with two marks the user drags to
''' choose RangeMinimum and RangeMaximum. RangeChanging is raised each time a dragged mark moves,
''' RangeChanged when the mark is let go. Setting the properties in code raises neither.
''' </summary>
Public Class RangeBar
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Chooses which screen axis Length, Across, PosOf and MakeRect treat as "along" the bar.
    ''' </summary>
    Public Enum RangeBarOrientation
        horizontal
        vertical
    End Enum

    ''' <summary>
    ''' Side of the bar the scale ticks are drawn on (left for top, right for bottom when vertical).
    ''' </summary>
    Public Enum TopBottomOrientation
        top
        bottom
        both
    End Enum

    ''' <summary>
    ''' Raised from OnMouseMove only when a dragged mark actually changes value.
    ''' </summary>
    Public Event RangeChanging As EventHandler
    ''' <summary>
    ''' Raised once from OnMouseUp for every drag that began on a mark, even when no value changed.
    ''' </summary>
    Public Event RangeChanged As EventHandler

    ''' <summary>
    ''' Mark width in pixels. It also sets the pixel margin at each end of the bar and how close a
    ''' click must be to grab a mark.
    ''' </summary>
    Const MarkWidth As Integer = 8

    Private _totalminimum As Integer = 0
    Private _totalmaximum As Integer = 100
    Private _rangeminimum As Integer = 0
    Private _rangemaximum As Integer = 100
    Private _divisionnum As Integer = 10
    Private _heightofbar As Integer = 8
    Private _heightofmark As Integer = 24
    Private _heightoftick As Integer = 6
    Private _innercolor As Color = Color.SlateGray
    Private _orientation As RangeBarOrientation = RangeBarOrientation.horizontal
    Private _scaleorientation As TopBottomOrientation = TopBottomOrientation.bottom
    ''' <summary>
    ''' The mark being dragged: 0 none, 1 the minimum, 2 the maximum, 3 both marks lie under the
    ''' pointer and the first move decides.
    ''' </summary>
    Private dragging As Integer = 0

    Public Sub New()
        ' Positions depend on the control's size, so ResizeRedraw repaints the whole bar on
        ' resize. Double buffering avoids flicker while dragging.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
    End Sub

#Region "Properties"
    Public Property TotalMinimum() As Integer
        Get
            Return _totalminimum
        End Get
        Set(ByVal value As Integer)
            _totalminimum = value
            ' Pushing TotalMaximum up keeps TotalMinimum at or below TotalMaximum, before the
            ' range is clamped into the new span.
            If _totalmaximum < value Then _totalmaximum = value
            KeepRangeInside()
        End Set
    End Property

    Public Property TotalMaximum() As Integer
        Get
            Return _totalmaximum
        End Get
        Set(ByVal value As Integer)
            _totalmaximum = value
            ' The mirror of TotalMinimum's setter: a lower maximum drags the minimum down with it.
            If _totalminimum > value Then _totalminimum = value
            KeepRangeInside()
        End Set
    End Property

    ''' <summary>
    ''' Held between TotalMinimum and RangeMaximum.
    ''' </summary>
    Public Property RangeMinimum() As Integer
        Get
            Return _rangeminimum
        End Get
        Set(ByVal value As Integer)
            ' With a total of 0..100 and a range of 20..60, setting 80 gives 60 and setting -5
            ' gives 0.
            _rangeminimum = Math.Min(Math.Max(value, _totalminimum), _rangemaximum)
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Held between RangeMinimum and TotalMaximum.
    ''' </summary>
    Public Property RangeMaximum() As Integer
        Get
            Return _rangemaximum
        End Get
        Set(ByVal value As Integer)
            ' With a range of 20..60 and a total maximum of 100, setting 10 gives 20 and setting
            ' 150 gives 100.
            _rangemaximum = Math.Max(Math.Min(value, _totalmaximum), _rangeminimum)
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Number of parts the scale ticks divide the bar into.
    ''' </summary>
    Public Property DivisionNum() As Integer
        Get
            Return _divisionnum
        End Get
        Set(ByVal value As Integer)
            _divisionnum = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeightOfBar() As Integer
        Get
            Return _heightofbar
        End Get
        Set(ByVal value As Integer)
            _heightofbar = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeightOfMark() As Integer
        Get
            Return _heightofmark
        End Get
        Set(ByVal value As Integer)
            _heightofmark = value
            Me.Invalidate()
        End Set
    End Property

    Public Property HeightOfTick() As Integer
        Get
            Return _heightoftick
        End Get
        Set(ByVal value As Integer)
            _heightoftick = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Colour of the bar between the two marks.
    ''' </summary>
    Public Property InnerColor() As Color
        Get
            Return _innercolor
        End Get
        Set(ByVal value As Color)
            _innercolor = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Orientation() As RangeBarOrientation
        Get
            Return _orientation
        End Get
        Set(ByVal value As RangeBarOrientation)
            _orientation = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ScaleOrientation() As TopBottomOrientation
        Get
            Return _scaleorientation
        End Get
        Set(ByVal value As TopBottomOrientation)
            _scaleorientation = value
            Me.Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Order matters: RangeMinimum is clamped into the total span first, and RangeMaximum is then
    ''' clamped between the new minimum and TotalMaximum. This keeps TotalMinimum ≤ RangeMinimum ≤
    ''' RangeMaximum ≤ TotalMaximum.
    ''' </summary>
    Private Sub KeepRangeInside()
        _rangeminimum = Math.Min(Math.Max(_rangeminimum, _totalminimum), _totalmaximum)
        _rangemaximum = Math.Min(Math.Max(_rangemaximum, _rangeminimum), _totalmaximum)
        Me.Invalidate()
    End Sub

#Region "Geometry"
    ' Positions are measured along the bar (x when horizontal, y when vertical); across is the
    ' other direction.
    Private Function Length() As Integer
        If _orientation = RangeBarOrientation.horizontal Then Return Me.Width
        Return Me.Height
    End Function

    Private Function Across() As Integer
        If _orientation = RangeBarOrientation.horizontal Then Return Me.Height
        Return Me.Width
    End Function

    Private Function FirstPos() As Integer
        ' The first mark centre is half a mark in from the edge, so a mark at TotalMinimum is
        ' drawn from pixel 0 to 8.
        Return MarkWidth \ 2
    End Function

    Private Function LastPos() As Integer
        ' Leaves half a mark plus one pixel at the far end. The Max keeps LastPos at or after
        ' FirstPos on controls too small for the bar.
        Return Math.Max(Length() - MarkWidth \ 2 - 1, FirstPos())
    End Function

    Private Function ValueToPos(ByVal value As Integer) As Integer
        Dim span As Integer = _totalmaximum - _totalminimum
        ' An empty or inverted span would divide by zero, so every value maps to the first
        ' position.
        If span <= 0 Then Return FirstPos()
        ' With a width of 209 the pixel span is 4 to 204. Over a total of 0..100, the value 50
        ' gives 4 + 50×200/100 = 104.
        Return FirstPos() + CInt(CDbl(value - _totalminimum) * (LastPos() - FirstPos()) / span)
    End Function

    Private Function PosToValue(ByVal pos As Integer) As Integer
        Dim pixels As Integer = LastPos() - FirstPos()
        ' With no pixels to divide by, every position reads as TotalMinimum.
        If pixels <= 0 Then Return _totalminimum
        ' This is the inverse of ValueToPos: position 104 on a 209-wide bar over 0..100 gives
        ' 100×100/200 = 50. CInt rounds to the nearest integer, ties to even.
        Dim value As Integer = _totalminimum + CInt(CDbl(pos - FirstPos()) * (_totalmaximum - _totalminimum) / pixels)
        ' A pointer dragged past either end still yields a value inside the total span.
        Return Math.Min(Math.Max(value, _totalminimum), _totalmaximum)
    End Function

    Private Function PosOf(ByVal p As Point) As Integer
        If _orientation = RangeBarOrientation.horizontal Then Return p.X
        Return p.Y
    End Function

    ''' <summary>
    ''' Along values become x when the bar is horizontal and y when it is vertical, so the paint
    ''' code is written once for both orientations.
    ''' </summary>
    Private Function MakeRect(ByVal along As Integer, ByVal acrossStart As Integer, ByVal alongSize As Integer, ByVal acrossSize As Integer) As Rectangle
        If _orientation = RangeBarOrientation.horizontal Then
            Return New Rectangle(along, acrossStart, alongSize, acrossSize)
        End If
        Return New Rectangle(acrossStart, along, acrossSize, alongSize)
    End Function
#End Region

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        ' The bar and the marks are both centred across the control, so taller marks stick out
        ' equally on each side of the bar.
        Dim bartop As Integer = (Across() - _heightofbar) \ 2
        Dim marktop As Integer = (Across() - _heightofmark) \ 2
        Dim minpos As Integer = ValueToPos(_rangeminimum)
        Dim maxpos As Integer = ValueToPos(_rangemaximum)

        ' bar, then the chosen range on it
        Dim bar As Rectangle = MakeRect(FirstPos(), bartop, LastPos() - FirstPos(), _heightofbar)
        g.FillRectangle(SystemBrushes.ControlLight, bar)
        Using inner As New SolidBrush(_innercolor)
            ' The range fill runs from the minimum mark to the maximum mark. It has zero length
            ' when the two coincide.
            g.FillRectangle(inner, MakeRect(minpos, bartop, maxpos - minpos, _heightofbar))
        End Using
        g.DrawRectangle(SystemPens.ControlDark, bar)

        ' scale ticks
        If _divisionnum > 0 Then
            For i As Integer = 0 To _divisionnum
                ' There are DivisionNum + 1 ticks, one at each end included; 10 divisions draw 11
                ' ticks. A value of 0 or below draws none.
                Dim pos As Integer = FirstPos() + CInt(CDbl(i) * (LastPos() - FirstPos()) / _divisionnum)
                ' Ticks are drawn below the bar for bottom or both, 2 pixels clear of it.
                If _scaleorientation <> TopBottomOrientation.top Then
                    g.FillRectangle(SystemBrushes.ControlDarkDark, MakeRect(pos, bartop + _heightofbar + 2, 1, _heightoftick))
                End If
                ' Ticks are drawn above the bar for top or both, 2 pixels clear of it.
                If _scaleorientation <> TopBottomOrientation.bottom Then
                    g.FillRectangle(SystemBrushes.ControlDarkDark, MakeRect(pos, bartop - 2 - _heightoftick, 1, _heightoftick))
                End If
            Next
        End If

        ' the two marks
        For Each pos As Integer In New Integer() {minpos, maxpos}
            ' Each mark is centred on its value's position.
            Dim mark As Rectangle = MakeRect(pos - MarkWidth \ 2, marktop, MarkWidth, _heightofmark)
            g.FillRectangle(SystemBrushes.Control, mark)
            g.DrawRectangle(SystemPens.ControlDarkDark, mark)
            ' A one-pixel line marks the exact value position, inset 3 pixels from each end of the
            ' mark.
            g.FillRectangle(SystemBrushes.ControlDarkDark, MakeRect(pos, marktop + 3, 1, _heightofmark - 6))
        Next
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> Windows.Forms.MouseButtons.Left Then Return
        Dim pos As Integer = PosOf(e.Location)
        ' Only the distance along the bar counts, so a click anywhere across the control can grab
        ' a mark.
        Dim tomin As Integer = Math.Abs(pos - ValueToPos(_rangeminimum))
        Dim tomax As Integer = Math.Abs(pos - ValueToPos(_rangemaximum))
        ' A click more than MarkWidth pixels from both marks starts no drag.
        If Math.Min(tomin, tomax) > MarkWidth Then Return
        ' When both marks share one pixel they cannot be told apart, so the choice waits for the
        ' first move (state 3). When the pointer sits exactly midway between two separate marks,
        ' the minimum mark wins.
        If tomin = tomax And ValueToPos(_rangeminimum) = ValueToPos(_rangemaximum) Then
            dragging = 3
        ElseIf tomin <= tomax Then
            dragging = 1
        Else
            dragging = 2
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' The mouse button is not checked here; the drag lasts until OnMouseUp clears the state.
        If dragging = 0 Then Return
        Dim value As Integer = PosToValue(PosOf(e.Location))
        ' Moving below the shared value takes the minimum mark and moving above it takes the
        ' maximum. Moving inside it changes nothing yet.
        If dragging = 3 Then
            If value < _rangeminimum Then
                dragging = 1
            ElseIf value > _rangemaximum Then
                dragging = 2
            Else
                Return
            End If
        End If
        If dragging = 1 Then
            ' The clamp stops the marks from crossing: the minimum cannot pass RangeMaximum, and
            ' the maximum cannot go below RangeMinimum.
            value = Math.Min(value, _rangemaximum)
            ' An unchanged value returns early, so no repaint or RangeChanging is raised for
            ' pointer jitter within one value.
            If value = _rangeminimum Then Return
            _rangeminimum = value
        Else
            value = Math.Max(value, _rangeminimum)
            If value = _rangemaximum Then Return
            _rangemaximum = value
        End If
        Me.Invalidate()
        RaiseEvent RangeChanging(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' A release that did not start on a mark raises nothing.
        If dragging = 0 Then Return
        dragging = 0
        RaiseEvent RangeChanged(Me, EventArgs.Empty)
    End Sub
End Class
