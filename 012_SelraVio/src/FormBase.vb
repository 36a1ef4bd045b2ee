' Draws a custom caption bar with icon, text and close button directly onto the form, and turns a
' click on that button into a cancellable close. Layout is computed lazily: OnSizeChanged only
' sets b_recalculate, and the next OnPaint calls Recalculate before drawing, so every rectangle,
' the font and the scaled icon come from the current ClientSize. The mouse handlers store the
' pointer position and call CheckSelected, which sets the hover flag read by both OnPaint and
' OnMouseUp.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms



Partial Public Class FormBase

    Private Enum eMouseStatus As Byte
        UP
        DOWN
    End Enum

    Private m_margin As Padding
    Private m_margin_caption As Padding
    Private m_margin_button As Padding
    Private m_caption_height As Integer

    Private m_rect, m_rect_Caption, m_rect_Button As Rectangle
    Private m_caption_font As Font

    Private m_buttonArcPixels As Integer

    Private m_text_Location As Point
    Private m_image As Bitmap
    Private m_image_location As Point
    Private b_recalculate As Boolean

    ''' <summary>
    ''' Set to DOWN by any press on the form and back to UP on release, so the close button reacts
    ''' only to a release that follows a press.
    ''' </summary>
    Private m_mouse_status As eMouseStatus
    Private m_mouse_Position As Point
    Private b_SelezionatoPulsanteEsci As Boolean

    ''' <summary>
    ''' Evento generato al click sul pulsante di chiusura
    ''' </summary>
    Public Event CloseButtonPressed(ByVal sender As Windows.Forms.Form, ByRef _CancelExit As Boolean)

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
    End Sub

    ''' <summary>
    ''' The bounds test includes the right and bottom edges, one pixel more than Rectangle.Contains
    ''' would accept.
    ''' </summary>
    Private Sub CheckSelected()

        Dim xPos As Integer = m_mouse_Position.X
        If xPos >= m_rect_Button.X AndAlso xPos <= m_rect_Button.X + m_rect_Button.Width Then
            Dim yPos As Integer = m_mouse_Position.Y
            If yPos >= m_rect_Button.Y AndAlso yPos <= m_rect_Button.Y + m_rect_Button.Height Then
                b_SelezionatoPulsanteEsci = True
            Else
                b_SelezionatoPulsanteEsci = False
            End If
        Else
            b_SelezionatoPulsanteEsci = False
        End If

        ' While hovering, only the button area is repainted; otherwise the whole form is, so that
        ' a pressed look left on the button is cleared.
        If b_SelezionatoPulsanteEsci Then
            ' disegna solo il pulsante
            Me.Invalidate(m_rect_Button)
        Else
            Me.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Lays out the caption bar across the top inside the margin, the close button at its right
    ''' end, the form's icon at its left and the text after the icon.
    ''' </summary>
    Private Sub Recalculate()
        m_margin = New Padding(7)
        m_margin_caption = New Padding(6, 4, 6, 4)
        m_margin_button = New Padding(4)
        m_caption_height = 36
        ' One pixel less than the client size, because DrawRectangle draws the frame's right and
        ' bottom edges at X+Width and Y+Height.
        m_rect = New Rectangle(0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        m_rect_Caption = New Rectangle(m_margin.Left, m_margin.Top, ClientSize.Width - m_margin.Horizontal, m_caption_height)
        Dim btnSize As Integer = m_caption_height - m_margin_button.Vertical
        ' With the fixed margins, btnSize is 36-8=28. For a ClientSize width of 400, the caption
        ' spans 7..393, so the button sits at (361, 11) and is 28 by 28.
        m_rect_Button = New Rectangle(m_rect_Caption.Right - m_margin_button.Right - btnSize, m_rect_Caption.Y + m_margin_button.Top, btnSize, btnSize)

        Dim innerHeight As Integer = m_caption_height - m_margin_caption.Vertical
        If m_caption_font IsNot Nothing Then m_caption_font.Dispose()
        ' The font and icon are rebuilt on each layout pass, so the previous ones are disposed
        ' first. A 28-pixel inner height gives a 16.8-pixel bold font.
        m_caption_font = New Font(Me.Font.FontFamily, CSng(innerHeight * 0.6), FontStyle.Bold, GraphicsUnit.Pixel)
        If m_image IsNot Nothing Then m_image.Dispose()
        m_image = Nothing
        Dim textX As Integer = m_rect_Caption.X + m_margin_caption.Left
        If Me.Icon IsNot Nothing Then
            Using ico As Bitmap = Me.Icon.ToBitmap()
                m_image = New Bitmap(ico, innerHeight, innerHeight)
            End Using
            m_image_location = New Point(textX, m_rect_Caption.Y + m_margin_caption.Top)
            ' With the icon at (13, 11), the text starts at 13+28+6=47.
            textX += innerHeight + m_margin_caption.Left
        End If
        ' Centres the text vertically in the 36-pixel caption using the font's actual line height.
        m_text_Location = New Point(textX, m_rect_Caption.Y + CInt((m_caption_height - m_caption_font.Height) / 2))
        b_recalculate = False
    End Sub

    ''' <summary>
    ''' Draws the caption bar, the icon, the text and the close button (pressed look while the
    ''' pointer is over it) above the controls' area, and a frame round the form.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' A null font means no layout has been made yet, for example on a first paint that no
        ' resize preceded.
        If b_recalculate OrElse m_caption_font Is Nothing Then Recalculate()
        Dim g As Graphics = e.Graphics
        ' Forms that set ControlStyles.Opaque get no background painted, so it is painted here.
        g.Clear(BackColor)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias

        ' A LinearGradientBrush cannot be built on an empty rectangle, and the width becomes zero
        ' or negative when the client area is 14 pixels wide or less.
        If m_rect_Caption.Width > 0 Then
            Using brush As New Drawing2D.LinearGradientBrush(m_rect_Caption, SystemColors.GradientActiveCaption, SystemColors.ActiveCaption, Drawing2D.LinearGradientMode.Vertical)
                g.FillRectangle(brush, m_rect_Caption)
            End Using
        End If
        If m_image IsNot Nothing Then g.DrawImage(m_image, m_image_location)
        Using brush As New SolidBrush(SystemColors.ActiveCaptionText)
            g.DrawString(Me.Text, m_caption_font, brush, m_text_Location)
        End Using

        If b_SelezionatoPulsanteEsci Then
            Using brush As New SolidBrush(Color.FromArgb(60, 0, 0, 0))
                g.FillRectangle(brush, m_rect_Button)
            End Using
        End If
        Dim img As Image = If(b_SelezionatoPulsanteEsci, My.Resources.close_pressed, My.Resources.close)
        If img IsNot Nothing Then g.DrawImage(img, m_rect_Button)

        Using pen As New Pen(SystemColors.ActiveBorder)
            g.DrawRectangle(pen, m_rect)
        End Using
        MyBase.OnPaint(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        m_mouse_Position = e.Location
        CheckSelected()
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        m_mouse_status = eMouseStatus.DOWN
        m_mouse_Position = e.Location
        CheckSelected()
    End Sub

    ''' <summary>
    ''' Releasing the button over the close button raises CloseButtonPressed, and the form closes
    ''' unless a handler sets _CancelExit.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' The press state must be read before it is reset to UP.
        Dim wasDown As Boolean = (m_mouse_status = eMouseStatus.DOWN)
        m_mouse_status = eMouseStatus.UP
        m_mouse_Position = e.Location
        CheckSelected()
        If wasDown AndAlso b_SelezionatoPulsanteEsci Then
            Dim cancelExit As Boolean = False
            RaiseEvent CloseButtonPressed(Me, cancelExit)
            If Not cancelExit Then Me.Close()
        End If
    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)

        ' Only marks the layout as stale; the work is deferred to OnPaint.
        b_recalculate = True
        Me.Invalidate()

        MyBase.OnSizeChanged(e)
    End Sub



End Class
