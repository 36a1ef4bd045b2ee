' Draws its own gradient radio circle over the standard RadioButton glyph whenever Appearance is
' not Button; in Button appearance every override defers to the base control. Resizing or setting
' Padding runs ResizeWork, which sizes the circle from the font through GetCheckRect and writes
' the caller's padding plus the extra circle width into the base padding, so the text clears the
' larger circle. Mouse enter and leave flip _MouseOver and reload the six colour fields through
' RefreshColors, which OnPaint reads. The constructor loads the non-hover colours before any
' paint.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class SYRadioButton

#Region "My Area"

  ''' <summary>
  ''' Amount by which the circle exceeds 13 px. GetCheckRect sets it, and ResizeWork adds it to the
  ''' base left padding.
  ''' </summary>
  Private _AddedPadding As Integer

  ''' <summary>
  ''' Bounds of the drawn circle. GetCheckRect fills it and OnPaint reads it.
  ''' </summary>
  Private _CheckRectangle As Rectangle
  Private _Border1Color As Color
  Private _Border2Color As Color
  Private _Border3Color1 As Color
  Private _Border3Color2 As Color
  Private _Border4Color1 As Color
  Private _Border4Color2 As Color
  Private _MouseOver As Boolean

  ''' <summary>
  ''' Padding as the caller set it, without _AddedPadding. The base padding holds the enlarged
  ''' value.
  ''' </summary>
  Private m_Padding As Padding


  ''' <summary>
  ''' In non-button mode the getter returns the caller's value, so reading Padding and writing it
  ''' back does not add _AddedPadding twice.
  ''' </summary>
  Public Shadows Property Padding() As Padding
    Get
      If Me.Appearance = Windows.Forms.Appearance.Button Then
        Return MyBase.Padding
      Else
        Return m_Padding
      End If
    End Get
    Set(ByVal value As Padding)
      If Me.Appearance = Windows.Forms.Appearance.Button Then
        MyBase.Padding = value
      Else
        m_Padding = value
        Me.ResizeWork()
      End If
    End Set
  End Property


  Protected Overrides Sub OnPaint(ByVal pevent As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(pevent)
    If Appearance = Windows.Forms.Appearance.Button Then

    Else
      Dim g As Graphics = pevent.Graphics


      g.SmoothingMode = SmoothingMode.HighQuality

      ' Ring thickness is one twelfth of the circle width, with a minimum of 1. A width of 24
      ' gives 2, and a width of 12 gives 1.
      Dim BorderSize As Integer = CInt(_CheckRectangle.Width / 12)
      If BorderSize < 1 Then BorderSize = 1

      'Draw Thin Black Border
      Using p1 As New Pen(_Border1Color)
        g.DrawEllipse(p1, _CheckRectangle)
      End Using

      'Draw Solid White Interior
      Using b2 As New SolidBrush(_Border2Color)
        ' The fill is inset by one pixel so the thin border drawn just before stays visible.
        g.FillEllipse(b2, _CheckRectangle.X + 1, _CheckRectangle.Y + 1, _CheckRectangle.Width - 1, _CheckRectangle.Height - 1)
      End Using

      Dim x, y, width, height As Integer

      ' The gradient ellipse is inset by the ring plus one pixel on each side. With width 24 and
      ' border 2, x = X+3 and width = 24-4-2 = 18.
      x = _CheckRectangle.X + BorderSize + 1
      y = _CheckRectangle.Y + BorderSize + 1
      width = _CheckRectangle.Width - (BorderSize * 2) - 2
      height = _CheckRectangle.Height - (BorderSize * 2) - 2

      'Draw Outer Border of Button... a Blue/Gray Gradient
      Dim g3 As LinearGradientBrush = New LinearGradientBrush(New Point(x, y), New Point(x + width, y + height), _Border3Color1, _Border3Color2)
      g3.RotateTransform(0.25)
      g.FillEllipse(g3, x, y, width, height)
      g3.Dispose()

      'Draw Inner Cover of Button... an Inverse Blue/Gray Gradient
      Dim g4 As LinearGradientBrush = New LinearGradientBrush(New Point(x + 1, y + 1), New Point(x + width - 1, y + height - 1), _Border4Color1, _Border4Color2)
      g4.RotateTransform(0.25)
      g.FillEllipse(g4, x + 1, y + 1, width - 2, height - 2)
      g4.Dispose()

      'Draw Selected Button
      If Me.Checked Then
        'Draw Inner Black Border of Button Dot
        Using p2 As New Pen(Color.FromArgb(255, 24, 51, 72), 1)
          ' The dot outline and the dot fill below share one rectangle, 2 px inside the gradient
          ' ellipse.
          g.DrawEllipse(p2, x + 2, y + 2, width - 4, height - 4)
        End Using

        'Draw Inner Blue Dot
        Dim center As New Point(x + 2, y + 2)
        Dim center2 As New Point(x + width - 2, y + height - 2)

        Dim g2 As LinearGradientBrush = New LinearGradientBrush(center, center2, Color.FromArgb(255, 255, 255, 255), Color.DarkBlue)
        g2.RotateTransform(0.25)
        g.FillEllipse(g2, x + 2, y + 2, width - 4, height - 4)
        g2.Dispose()

      End If

    End If
  End Sub

  Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
    MyBase.OnResize(e)
    If Appearance = Windows.Forms.Appearance.Button Then
    Else
      Me.ResizeWork()
    End If
  End Sub

  Public Sub New()
    InitializeComponent()
    ' Sets the colour fields once so the first paint has colours even before any mouse event.
    Me.RefreshColors()
  End Sub

  ''' <summary>
  ''' The circle is as tall as the font (13 px at least), at the left edge and centred vertically.
  ''' It is wider than the base glyph by _AddedPadding, which moves the base glyph and text right
  ''' so that the circle covers the glyph.
  ''' </summary>
  Private Sub GetCheckRect()
    Dim size As Integer = Math.Max(13, Me.Font.Height)
    _AddedPadding = size - 13
    ' The circle is centred vertically and CInt rounds halves to even: Height 23 with size 16
    ' gives CInt(3.5) = 4. Width and height are size-1 because a 1 px DrawEllipse covers one pixel
    ' more than its rectangle.
    _CheckRectangle = New Rectangle(m_Padding.Left, CInt((Me.Height - size) / 2), size - 1, size - 1)
  End Sub

  ''' <summary>
  ''' GetCheckRect must run first, because the padding below depends on the _AddedPadding it sets.
  ''' </summary>
  Private Sub ResizeWork()
    Me.GetCheckRect()
    ' A font height of 16 and a left padding of 2 give a base left padding of 2 + 3 = 5.
    Dim p As Padding = New Padding(m_Padding.Left + _AddedPadding, m_Padding.Top, m_Padding.Right, m_Padding.Bottom)
    MyBase.Padding = p
  End Sub

  Protected Overrides Sub OnMouseEnter(ByVal eventargs As System.EventArgs)
    MyBase.OnMouseEnter(eventargs)
    If Appearance = Windows.Forms.Appearance.Button Then
    Else
      _MouseOver = True
      Me.RefreshColors()
    End If
  End Sub

  Protected Overrides Sub OnMouseLeave(ByVal eventargs As System.EventArgs)
    MyBase.OnMouseLeave(eventargs)
    If Appearance = Windows.Forms.Appearance.Button Then
    Else
      _MouseOver = False
      Me.RefreshColors()
    End If
  End Sub

  ''' <summary>
  ''' Only stores colours; OnPaint draws the hover or normal look from whichever set was last loaded
  ''' here.
  ''' </summary>
  Private Sub RefreshColors()
    If _MouseOver Then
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
