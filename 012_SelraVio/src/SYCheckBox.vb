' Replaces the CheckBox glyph with a larger painted box whose size follows the font, unless
' Appearance is Button, in which case every override hands back to the base behaviour. The user's
' padding is kept in m_Padding, and the base Padding receives extra left padding equal to how much
' wider the drawn box is than 13 pixels. The box is recomputed on resize and on padding changes.
' Mouse enter and leave switch between two colour sets that OnPaint reads.
Partial Public Class SYCheckBox
    Inherits CheckBox

#Region "Variables"

    Dim _AddedPadding As Integer
    Dim _CheckRectangle As Rectangle
    ''' <summary>
    ''' Holds the padding as the caller set it. The base Padding carries this value plus
    ''' _AddedPadding on the left.
    ''' </summary>
    Dim m_Padding As Padding
    Dim _Border1Color As Color
    Dim _Border2Color As Color
    Dim _Border3Color1 As Color
    Dim _Border3Color2 As Color
    Dim _Border4Color1 As Color
    Dim _Border4Color2 As Color
    Dim _MouseOver As Boolean

#End Region

#Region "Propriétés"

    Public Overloads Property Padding() As Padding
        Get
            ' In Button appearance no custom box is drawn, so padding passes straight to the base
            ' with no extra offset.
            If Appearance = Windows.Forms.Appearance.Button Then
                Return MyBase.Padding
            Else
                Return m_Padding
            End If
        End Get
        Set(ByVal Value As Padding)
            If Appearance = Windows.Forms.Appearance.Button Then
                MyBase.Padding = Value
            Else
                m_Padding = Value
                ' ResizeWork calls GetCheckRect first because the base padding it sets depends on
                ' the _AddedPadding that GetCheckRect computes.
                ResizeWork()
            End If
        End Set
    End Property

#End Region

    Public Sub New()
        InitializeComponent()
        ' Fills the colour fields before the first paint.
        RefreshColors()
    End Sub

#Region "Redimensionnements"

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        ResizeWork()
    End Sub

    Private Sub ResizeWork()
        GetCheckRect()
        MyBase.Padding = New Padding(m_Padding.Left + _AddedPadding, m_Padding.Top, m_Padding.Right, m_Padding.Bottom)
    End Sub

    ''' <summary>
    ''' The drawn box is as tall as the font (13 px at least), at the left edge and centred
    ''' vertically. It is wider than the base glyph by _AddedPadding, which moves the base glyph
    ''' and text right so that the box covers the glyph.
    ''' </summary>
    Private Sub GetCheckRect()
        ' For example, a Font.Height of 17 gives _AddedPadding 4 and a 16-by-16 box, and an
        ' m_Padding.Left of 2 makes the base left padding 6.
        Dim size As Integer = Math.Max(13, Font.Height)
        _AddedPadding = size - 13
        _CheckRectangle = New Rectangle(m_Padding.Left, CInt((Height - size) / 2), size - 1, size - 1)
    End Sub

#End Region

#Region "Dessin"

    ''' <summary>
    ''' The base paints first and the box is drawn over its glyph: a thin border, a light fill,
    ''' two gradient layers and, when checked, a tick (a square when indeterminate).
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim r As Rectangle = _CheckRectangle
        ' For the minimum box (width 12), inset is max(1, 1) + 1 = 2, so the inner area is 9 by 9
        ' and the tick pen is 2 pixels wide.
        Dim inset As Integer = Math.Max(1, CInt(r.Width / 12)) + 1
        Using b As New SolidBrush(_Border2Color)
            g.FillRectangle(b, r)
        End Using
        Using p As New Pen(_Border1Color)
            g.DrawRectangle(p, r)
        End Using
        Dim inner As New Rectangle(r.X + inset, r.Y + inset, r.Width - inset * 2 + 1, r.Height - inset * 2 + 1)
        ' The gradient layers are skipped when the inner area would be too small to fill.
        If inner.Width > 2 AndAlso inner.Height > 2 Then
            Using b3 As New Drawing2D.LinearGradientBrush(inner, _Border3Color1, _Border3Color2, Drawing2D.LinearGradientMode.ForwardDiagonal)
                g.FillRectangle(b3, inner)
            End Using
            inner.Inflate(-1, -1)
            Using b4 As New Drawing2D.LinearGradientBrush(inner, _Border4Color1, _Border4Color2, Drawing2D.LinearGradientMode.ForwardDiagonal)
                g.FillRectangle(b4, inner)
            End Using
        End If
        Using p As New Pen(Color.FromArgb(255, 24, 51, 72), Math.Max(2, CInt(r.Width / 6)))
            Select Case CheckState
                Case CheckState.Checked
                    ' The three tick points are fixed fractions of the box, so the tick scales
                    ' with the font.
                    g.DrawLines(p, New PointF() {New PointF(r.X + r.Width * 0.22F, r.Y + r.Height * 0.5F), New PointF(r.X + r.Width * 0.42F, r.Y + r.Height * 0.72F), New PointF(r.X + r.Width * 0.8F, r.Y + r.Height * 0.26F)})
                Case CheckState.Indeterminate
                    g.FillRectangle(p.Brush, r.X + CInt(r.Width / 4), r.Y + CInt(r.Height / 4), CInt(r.Width / 2), CInt(r.Height / 2))
            End Select
        End Using
    End Sub

#End Region

#Region "Couleurs"

    Protected Overrides Sub OnMouseEnter(ByVal eventargs As EventArgs)
        MyBase.OnMouseEnter(eventargs)
        ' In Button appearance _MouseOver is left as it was.
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        _MouseOver = True
        RefreshColors()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal eventargs As EventArgs)
        MyBase.OnMouseLeave(eventargs)
        If Appearance = Windows.Forms.Appearance.Button Then Exit Sub
        _MouseOver = False
        RefreshColors()
    End Sub

    ''' <summary>
    ''' Only reassigns the fields and does not invalidate. The new colours show on the next paint of
    ''' the control.
    ''' </summary>
    Private Sub RefreshColors()
        If _MouseOver = True Then
            _Border1Color = Color.FromArgb(255, 85, 134, 163)
            _Border2Color = Color.FromArgb(255, 222, 249, 250)
            _Border3Color1 = Color.FromArgb(255, 121, 198, 249)
            _Border3Color2 = Color.FromArgb(255, 207, 236, 253)
            _Border4Color1 = Color.FromArgb(255, 177, 223, 253)
            _Border4Color2 = Color.FromArgb(255, 231, 247, 254)
        Else
            _Border1Color = Color.FromArgb(255, 142, 143, 143)
            _Border2Color = Color.FromArgb(255, 244, 244, 244)
            _Border3Color1 = Color.FromArgb(255, 174, 179, 185)
            _Border3Color2 = Color.FromArgb(255, 233, 233, 234)
            _Border4Color1 = Color.FromArgb(255, 203, 207, 213)
            _Border4Color2 = Color.FromArgb(255, 246, 246, 246)
        End If
    End Sub

#End Region

End Class
