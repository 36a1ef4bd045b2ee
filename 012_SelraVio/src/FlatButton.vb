Imports System.Drawing.Drawing2D

''' <summary>
''' A button drawn by hand, flat or with a Vista-like gloss, in BackColor, in BackColorHover while
''' the pointer is over it and in BackColorClick while it is pressed, with an optional image at its
''' left or in its middle. A BackgroundImage, when set, is shown instead of the colour.
''' </summary>
Public Class FlatButton
    Inherits Control

    ''' <summary>
    ''' Flat paints only the fill colour. Vista also lays a translucent white gradient over the
    ''' upper half of that fill. Either way the fill is drawn only when no BackgroundImage is set.
    ''' </summary>
    Public Enum eStyle
        Flat
        Vista
    End Enum

    ''' <summary>
    ''' With Left, the image sits at the start of the text area and the text moves to its right.
    ''' With Center, the image is centred on the whole control, the text area is left as it is, and
    ''' so centred text is drawn over the image.
    ''' </summary>
    Public Enum eImageAlign
        Left
        Center
    End Enum

    Public Enum eImageStyle
        Normal
    End Enum

    ''' <summary>
    ''' Left maps to StringAlignment.Near and Center to StringAlignment.Center. Vertical placement
    ''' is always centred, whichever value is chosen.
    ''' </summary>
    Public Enum eTextAlign
        Left
        Center
    End Enum

    ''' <summary>
    ''' These fields are read only in OnPaint, which is why each setter calls Invalidate: a change
    ''' shows on the next paint.
    ''' </summary>
    Private m_BackColorHover As Color = SystemColors.ControlLight
    Private m_BackColorClick As Color = SystemColors.ControlDark
    Private m_BorderColor As Color = Color.Black
    Private m_BorderWidth As Integer = 1
    Private m_ImageButton As Image = Nothing
    Private m_ImageAlign As eImageAlign = eImageAlign.Left
    Private m_Style As eStyle = eStyle.Flat
    Private m_TextAlign As eTextAlign = eTextAlign.Center
    ''' <summary>
    ''' The mouse overrides set these two flags. When OnPaint picks the fill, pressed wins over
    ''' hover.
    ''' </summary>
    Private m_Hover As Boolean = False
    Private m_Pressed As Boolean = False

    Public Sub New()
        ' UserPaint with AllPaintingInWmPaint sends all drawing through OnPaint, and double
        ' buffering keeps the repaint from flickering. ResizeRedraw is needed because the text
        ' rectangle, the image position and the border all depend on the size.
        ' SupportsTransparentBackColor lets BackColor carry alpha.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                 ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property BackColorHover() As Color
        Get
            Return m_BackColorHover
        End Get
        Set(ByVal value As Color)
            m_BackColorHover = value
            Invalidate()
        End Set
    End Property

    Public Property BackColorClick() As Color
        Get
            Return m_BackColorClick
        End Get
        Set(ByVal value As Color)
            m_BackColorClick = value
            Invalidate()
        End Set
    End Property

    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' 0 draws no border.
    ''' </summary>
    Public Property BorderWidth() As Integer
        Get
            Return m_BorderWidth
        End Get
        Set(ByVal value As Integer)
            ' Any value of 0 or below turns the border off, because OnPaint draws it only when the
            ' width is above 0.
            m_BorderWidth = value
            Invalidate()
        End Set
    End Property

    Public Property ImageButton() As Image
        Get
            Return m_ImageButton
        End Get
        Set(ByVal value As Image)
            m_ImageButton = value
            Invalidate()
        End Set
    End Property

    Public Property ImageAlign() As eImageAlign
        Get
            Return m_ImageAlign
        End Get
        Set(ByVal value As eImageAlign)
            m_ImageAlign = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Normal, the one style, draws the image at its own size.
    ''' </summary>
    Public Property ImageStyle() As eImageStyle = eImageStyle.Normal

    Public Property Style() As eStyle
        Get
            Return m_Style
        End Get
        Set(ByVal value As eStyle)
            m_Style = value
            Invalidate()
        End Set
    End Property

    Public Property TextAlign() As eTextAlign
        Get
            Return m_TextAlign
        End Get
        Set(ByVal value As eTextAlign)
            m_TextAlign = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        m_Hover = True
        Invalidate()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        m_Hover = False
        Invalidate()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Only the left button marks the control pressed, but every button press repaints it.
        If e.Button = MouseButtons.Left Then m_Pressed = True
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        ' Releasing any button clears the pressed state, including a release made after the
        ' pointer has left the control.
        m_Pressed = False
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' The text is drawn only in OnPaint, so a new Text needs a repaint to appear.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        Invalidate()
        MyBase.OnTextChanged(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim rect As Rectangle = ClientRectangle
        ' A zero-size client area has nothing to draw. Returning here also keeps the gradient
        ' brush from getting an empty rectangle, which LinearGradientBrush rejects.
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Exit Sub

        If BackgroundImage Is Nothing Then
            ' Example: pressing the button while the pointer is over it fills with BackColorClick,
            ' not BackColorHover.
            Dim back As Color = If(m_Pressed, m_BackColorClick, If(m_Hover, m_BackColorHover, BackColor))
            Using brush As New SolidBrush(back)
                g.FillRectangle(brush, rect)
            End Using
            If m_Style = eStyle.Vista Then
                ' A white gloss fading out over the upper half.
                Dim gloss As New Rectangle(rect.X, rect.Y, rect.Width, Math.Max(1, rect.Height \ 2))
                Using brush As New LinearGradientBrush(gloss, Color.FromArgb(150, Color.White), Color.FromArgb(30, Color.White), LinearGradientMode.Vertical)
                    g.FillRectangle(brush, gloss)
                End Using
            End If
        End If

        ' The text area is the padded client area minus a 2-pixel margin on each side. Example: a
        ' 100x30 control with no padding gives X 2 and width 96.
        Dim textRect As New Rectangle(rect.X + Padding.Left + 2, rect.Y + Padding.Top, rect.Width - Padding.Horizontal - 4, rect.Height - Padding.Vertical)
        If m_ImageButton IsNot Nothing Then
            ' Integer division centres the image vertically. An image taller than the control gets
            ' a negative offset and is cut equally at top and bottom.
            Dim y As Integer = rect.Y + (rect.Height - m_ImageButton.Height) \ 2
            If m_ImageAlign = eImageAlign.Left Then
                g.DrawImage(m_ImageButton, textRect.X, y, m_ImageButton.Width, m_ImageButton.Height)
                ' Example: a 16-pixel image moves the text start 18 pixels right and shrinks its
                ' width by 18.
                textRect.X += m_ImageButton.Width + 2
                textRect.Width -= m_ImageButton.Width + 2
            Else
                g.DrawImage(m_ImageButton, rect.X + (rect.Width - m_ImageButton.Width) \ 2, y, m_ImageButton.Width, m_ImageButton.Height)
            End If
        End If

        ' The image can use up the whole width, leaving zero or less. The text is then skipped
        ' rather than drawn into an empty rectangle.
        If Text.Length > 0 AndAlso textRect.Width > 0 Then
            ' A disabled button draws its text in GrayText whatever ForeColor is.
            Using brush As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText)), sf As New StringFormat()
                sf.Alignment = If(m_TextAlign = eTextAlign.Left, StringAlignment.Near, StringAlignment.Center)
                sf.LineAlignment = StringAlignment.Center
                ' NoWrap with an ellipsis keeps the text on one line and shortens it visibly when
                ' it does not fit.
                sf.Trimming = StringTrimming.EllipsisCharacter
                sf.FormatFlags = StringFormatFlags.NoWrap
                g.DrawString(Text, Font, brush, textRect, sf)
            End Using
        End If

        If m_BorderWidth > 0 Then
            Using pen As New Pen(m_BorderColor, m_BorderWidth)
                ' An inset pen keeps a wide border inside the rectangle instead of letting half of
                ' it fall outside the control.
                pen.Alignment = PenAlignment.Inset
                g.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
            End Using
        End If
        ' Calling the base last raises Paint after the drawing above, so Paint handlers draw on
        ' top of the button.
        MyBase.OnPaint(e)
    End Sub

End Class
