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
    ''' Recomputes the close-button hover flag from the stored mouse position, so that position must
    ''' be updated before this is called.
    ''' </summary>
    Private Sub CheckSelected()

        Dim xPos As Integer = m_mouse_Position.X
        ' The bounds include X + Width and Y + Height, so the pixel column and row just past the
        ' button also count as inside, unlike Rectangle.Contains.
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

        ' While the pointer is over the button only its area is repainted; otherwise the whole
        ' form is repainted so any highlight is cleared.
        If b_SelezionatoPulsanteEsci Then
            ' disegna solo il pulsante
            Me.Invalidate(New Region(m_rect_Button))
        Else
            Me.Invalidate()
        End If

    End Sub

    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)

        b_recalculate = True
        Me.Invalidate()

        MyBase.OnSizeChanged(e)
    End Sub



End Class
