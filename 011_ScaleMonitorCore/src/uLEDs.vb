Namespace Global.CustomControls

    ''' <summary>
    ''' Seven-segment display of FormScale: shows Value right-aligned on ArrayCount digits, lit
    ''' segments in ColorLight, unlit ones in ColorDark; a "." or "," lights the decimal point of
    ''' the digit before it when DecimalShow is set.
    ''' </summary>
    Public Class uLEDs
        Inherits Control

        ' Segments a..g as bits 0..6: a top, b top right, c bottom right, d bottom, e bottom left,
        ' f top left, g middle.
        Private Shared ReadOnly _Segments As New Dictionary(Of Char, Integer) From {
            {"0"c, &H3F}, {"1"c, &H6}, {"2"c, &H5B}, {"3"c, &H4F}, {"4"c, &H66}, {"5"c, &H6D},
            {"6"c, &H7D}, {"7"c, &H7}, {"8"c, &H7F}, {"9"c, &H6F}, {"-"c, &H40}, {" "c, 0},
            {"A"c, &H77}, {"E"c, &H79}, {"R"c, &H50}, {"T"c, &H78}, {"O"c, &H3F}, {"P"c, &H73}}

        ''' <summary>
        ''' Number of digit cells. The setter keeps it at least 1, so the cell width division and
        ''' GetRange always have a valid count.
        ''' </summary>
        Private _ArrayCount As Integer = 7
        Private _ColorBackground As Color = Color.Black
        ''' <summary>
        ''' Colour of unlit segments. They are still drawn, so every digit shows its full eight
        ''' shape.
        ''' </summary>
        Private _ColorDark As Color = Color.FromArgb(36, 0, 0)
        Private _ColorLight As Color = Color.Red
        Private _DecimalShow As Boolean = True
        ''' <summary>
        ''' Space inside each cell. Vertical is taken from the height and Horizontal from the width
        ''' of the digit box.
        ''' </summary>
        Private _ElementPadding As New Padding(4)
        ''' <summary>
        ''' Segment thickness in pixels (t in DrawDigit). The same width is also left free at the
        ''' right of each cell for the decimal point. The setter keeps it at least 1.
        ''' </summary>
        Private _ElementWidth As Integer = 10
        ''' <summary>
        ''' 0 draws upright digits. Otherwise it is the rightward shift per pixel of height above
        ''' the digit's bottom.
        ''' </summary>
        Private _ItalicFactor As Single = 0
        Private _Value As String = ""
        Private _BorderStyle As BorderStyle = BorderStyle.None

        Public Sub New()
            ' User painting with double buffering avoids flicker, and ResizeRedraw repaints the
            ' whole control whenever its size changes.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public Property ArrayCount() As Integer
            Get
                Return _ArrayCount
            End Get
            Set(ByVal value As Integer)
                _ArrayCount = Math.Max(1, value)
                Invalidate()
            End Set
        End Property
        Public Property ColorBackground() As Color
            Get
                Return _ColorBackground
            End Get
            Set(ByVal value As Color)
                _ColorBackground = value
                Invalidate()
            End Set
        End Property
        Public Property ColorDark() As Color
            Get
                Return _ColorDark
            End Get
            Set(ByVal value As Color)
                _ColorDark = value
                Invalidate()
            End Set
        End Property
        Public Property ColorLight() As Color
            Get
                Return _ColorLight
            End Get
            Set(ByVal value As Color)
                _ColorLight = value
                Invalidate()
            End Set
        End Property
        Public Property DecimalShow() As Boolean
            Get
                Return _DecimalShow
            End Get
            Set(ByVal value As Boolean)
                _DecimalShow = value
                Invalidate()
            End Set
        End Property
        Public Property ElementPadding() As Padding
            Get
                Return _ElementPadding
            End Get
            Set(ByVal value As Padding)
                _ElementPadding = value
                Invalidate()
            End Set
        End Property
        Public Property ElementWidth() As Integer
            Get
                Return _ElementWidth
            End Get
            Set(ByVal value As Integer)
                _ElementWidth = Math.Max(1, value)
                Invalidate()
            End Set
        End Property
        Public Property ItalicFactor() As Single
            Get
                Return _ItalicFactor
            End Get
            Set(ByVal value As Single)
                _ItalicFactor = value
                Invalidate()
            End Set
        End Property
        Public Property BorderStyle() As BorderStyle
            Get
                Return _BorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                _BorderStyle = value
                Invalidate()
            End Set
        End Property
        Public Property Value() As String
            Get
                Return _Value
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as "", so GetDigits never has to test for it.
                _Value = If(value, "")
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The segment masks of the digits, right-aligned on ArrayCount places; bit 7 is the
        ''' decimal point. Characters with no segments show blank.
        ''' </summary>
        Private Function GetDigits() As Integer()
            Dim digits As New List(Of Integer)
            ' Upper-casing lets lowercase letters find their entries in _Segments.
            For Each c As Char In _Value.ToUpper
                If (c = "."c OrElse c = ","c) Then
                    If _DecimalShow Then
                        ' A separator before any digit adds a blank cell carrying only the point:
                        ' ".5" shows a lone point, then 5.
                        If digits.Count = 0 Then digits.Add(0)
                        ' Or keeps a single point when several separators follow one digit. With
                        ' DecimalShow off, separators are dropped and take no cell, so "12.34"
                        ' shows "1234".
                        digits(digits.Count - 1) = digits(digits.Count - 1) Or &H80
                    End If
                Else
                    Dim mask As Integer = 0
                    ' A character with no entry keeps mask 0 and shows as a blank cell.
                    _Segments.TryGetValue(c, mask)
                    digits.Add(mask)
                End If
            Next
            While digits.Count < _ArrayCount
                ' Short values are padded with blank cells on the left: "5" on 3 places gives
                ' blank, blank, 5.
                digits.Insert(0, 0)
            End While
            ' Long values keep only their rightmost cells. Example: "12.34" on 3 places gives four
            ' cells (1, 2 with point, 3, 4); GetRange(1, 3) shows "2.34".
            Return digits.GetRange(digits.Count - _ArrayCount, _ArrayCount).ToArray
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(_ColorBackground)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim digits() As Integer = GetDigits()
            ' Example: a width of 280 on 7 places gives 40 px cells. With the default padding of 4
            ' and width of 10, each box is 40 - 8 - 10 = 22 px wide.
            Dim cellW As Single = CSng(ClientSize.Width) / _ArrayCount
            Dim h As Single = ClientSize.Height - _ElementPadding.Vertical
            For i As Integer = 0 To digits.Length - 1
                Dim box As New RectangleF(i * cellW + _ElementPadding.Left, _ElementPadding.Top, cellW - _ElementPadding.Horizontal - _ElementWidth, h)
                DrawDigit(g, box, digits(i))
            Next
            ' The border is drawn last, so it lies over any digit that reaches the edge.
            If _BorderStyle = BorderStyle.FixedSingle Then
                ControlPaint.DrawBorder(g, ClientRectangle, ForeColor, ButtonBorderStyle.Solid)
            ElseIf _BorderStyle = BorderStyle.Fixed3D Then
                ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
            End If
        End Sub

        Private Sub DrawDigit(ByVal g As Graphics, ByVal box As RectangleF, ByVal mask As Integer)
            Dim t As Single = _ElementWidth
            Dim mid As Single = box.Top + box.Height / 2
            ' Each segment as a rectangle: a, b, c, d, e, f, g.
            Dim segs() As RectangleF = {
                New RectangleF(box.Left + t, box.Top, box.Width - 2 * t, t),
                New RectangleF(box.Right - t, box.Top + t, t, mid - box.Top - 1.5F * t),
                New RectangleF(box.Right - t, mid + t / 2, t, box.Bottom - mid - 1.5F * t),
                New RectangleF(box.Left + t, box.Bottom - t, box.Width - 2 * t, t),
                New RectangleF(box.Left, mid + t / 2, t, box.Bottom - mid - 1.5F * t),
                New RectangleF(box.Left, box.Top + t, t, mid - box.Top - 1.5F * t),
                New RectangleF(box.Left + t, mid - t / 2, box.Width - 2 * t, t)}
            ' Bit s of the mask lights segment s in the order a..g of segs. Vertical segments end
            ' half a thickness from the middle, where segment g spans mid ± t/2, so no segments
            ' overlap.
            For s As Integer = 0 To 6
                Using b As New SolidBrush(If((mask And (1 << s)) <> 0, _ColorLight, _ColorDark))
                    g.FillPolygon(b, Skew(segs(s), box))
                End Using
            Next
            ' The point sits in the ElementWidth gap right of the box: it starts 0.2t past
            ' box.Right and is 0.8t wide, ending exactly t past the box. It is drawn only when
            ' DecimalShow is set, lit by bit 7.
            If _DecimalShow Then
                Using b As New SolidBrush(If((mask And &H80) <> 0, _ColorLight, _ColorDark))
                    g.FillEllipse(b, box.Right + t * 0.2F, box.Bottom - t, t * 0.8F, t * 0.8F)
                End Using
            End If
        End Sub

        ''' <summary>Leans a segment to the right by ItalicFactor, measured from the digit's bottom.</summary>
        Private Function Skew(ByVal r As RectangleF, ByVal box As RectangleF) As PointF()
            ' The shift grows with height above the box bottom, so bottom edges stay in place.
            ' Example: factor 0.2, bottom 100 and top 20 move the top edge 16 px right, turning
            ' each rectangle into a parallelogram.
            Dim dx = Function(y As Single) (box.Bottom - y) * _ItalicFactor
            Return {New PointF(r.Left + dx(r.Top), r.Top), New PointF(r.Right + dx(r.Top), r.Top),
                    New PointF(r.Right + dx(r.Bottom), r.Bottom), New PointF(r.Left + dx(r.Bottom), r.Bottom)}
        End Function

    End Class

End Namespace
