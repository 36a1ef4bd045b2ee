' Paints a Label-derived control itself: a top-to-bottom gradient between two colours, the text
' inside the padding at TextAlign, and an optional flat border. Each appearance setter stores its
' value in a private field and, except Font, invalidates the control, so the next OnPaint redraws
' everything from those fields. Font and ForeColor also pass the value on to the base Label.
Imports System.Drawing.Imaging.ColorMatrix
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.ToolBarState
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles
Imports System.Drawing.Text

Public Class UCGradientLabel
    Inherits Label
#Region "Variabili Private"
    Private m_text_Location As Point
    Private m_text_rect As RectangleF
    Private m_rect As Rectangle
    Private b_recalculate As Boolean
    Private m_ColorFrom As Color
    Private m_ColorTo As Color
    Private m_BorderStyle As BorderStyle
    Private m_BorderColor As Color
    Private m_BorderWidth As Integer
    Private m_font As Font
    Private m_ForeColor As Color
#End Region
#Region "Propriet Overrides"
    Public Shadows Property TextAlignment() As ContentAlignment
        Get
            Return MyBase.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            Me.TextAlign = value
        End Set
    End Property
    Public Property ColorFrom() As Color
        Get
            Return m_ColorFrom
        End Get
        Set(ByVal value As Color)
            m_ColorFrom = value
            Me.Invalidate()
        End Set
    End Property

    Public Property ColorTo() As Color
        Get
            Return m_ColorTo
        End Get
        Set(ByVal value As Color)
            m_ColorTo = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only the field is set and the base Label property is left alone, so the base never draws its
    ''' own border; OnPaint checks only for None, so FixedSingle and Fixed3D give the same flat
    ''' rectangle.
    ''' </summary>
    Public Overrides Property BorderStyle() As BorderStyle

        Get
            Return m_BorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            m_BorderStyle = value
            Me.Invalidate()
        End Set
    End Property
    Public Property BorderColor() As Color
        Get
            Return m_BorderColor
        End Get
        Set(ByVal value As Color)
            m_BorderColor = value
            Me.Invalidate()
        End Set
    End Property
    Public Property BorderWidth() As Integer
        Get
            Return m_BorderWidth
        End Get
        Set(ByVal value As Integer)

            m_BorderWidth = value
            Me.Invalidate()


        End Set
    End Property

    ''' <summary>
    ''' OnPaint draws with m_font, so the getter returns the same font that is painted.
    ''' </summary>
    Public Overrides Property Font() As System.Drawing.Font

        Get
            Return m_font
        End Get
        Set(ByVal value As System.Drawing.Font)
            MyBase.Font = value
            m_font = value

        End Set
    End Property
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            Return m_ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            MyBase.ForeColor = value
            m_ForeColor = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Invalidating here makes the custom painting show the new string; Caption goes through this
    ''' setter too.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
            Me.Invalidate()
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Font and ForeColor start from the base values, so that painting has a font and a colour
    ''' before either is set.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        m_font = MyBase.Font
        m_ForeColor = MyBase.ForeColor
        ' UserPaint gives all drawing to OnPaint, and AllPaintingInWmPaint with
        ' OptimizedDoubleBuffer paint in one buffered pass to avoid flicker. ResizeRedraw repaints
        ' on each size change, because the gradient and the text rectangle depend on the client
        ' size.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
    End Sub

    ''' <summary>
    ''' Draws the vertical gradient from ColorFrom to ColorTo over the background, the text inside
    ''' the padding at TextAlign, and the border when BorderStyle is not None and BorderWidth is
    ''' above 0.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        m_rect = Me.ClientRectangle
        ' Padding shrinks the text area: a 100x30 client with Padding 5 on every side gives a text
        ' box at (5,5) sized 90x20.
        m_text_rect = New RectangleF(m_rect.X + Padding.Left, m_rect.Y + Padding.Top, m_rect.Width - Padding.Horizontal, m_rect.Height - Padding.Vertical)
        ' The gradient brush constructor rejects a rectangle with zero width or height, which a
        ' control sized to nothing would pass.
        If m_rect.Width > 0 AndAlso m_rect.Height > 0 Then
            Using brush As New Drawing2D.LinearGradientBrush(m_rect, m_ColorFrom, m_ColorTo, Drawing2D.LinearGradientMode.Vertical)
                g.FillRectangle(brush, m_rect)
            End Using
        End If
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        Using sf As New StringFormat(), brush As New SolidBrush(m_ForeColor)
            ' ContentAlignment is one bit a cell: 1, 2, 4 on the top row, 16, 32, 64 in the middle row,
            ' 256, 512, 1024 on the bottom row.
            Dim a As Integer = TextAlign
            ' The masks &H111 and &H222 pick the left and centre columns: BottomCenter is 512, and
            ' 512 And &H222 is nonzero, so Center; MiddleRight is 64, which matches neither mask,
            ' so Far.
            sf.Alignment = If((a And &H111) <> 0, StringAlignment.Near, If((a And &H222) <> 0, StringAlignment.Center, StringAlignment.Far))
            ' Rows follow magnitude: below 16 is the top row, below 256 the middle row, and
            ' anything else the bottom, so 512 gives Far.
            sf.LineAlignment = If(a < &H10, StringAlignment.Near, If(a < &H100, StringAlignment.Center, StringAlignment.Far))
            g.DrawString(Me.Text, m_font, brush, m_text_rect, sf)
        End Using
        If m_BorderStyle <> Windows.Forms.BorderStyle.None AndAlso m_BorderWidth > 0 Then
            Using pen As New Pen(m_BorderColor, m_BorderWidth)
                pen.Alignment = Drawing2D.PenAlignment.Inset
                ' Inset keeps the stroke inside the bounds, and the -1 on width and height keeps
                ' the right and bottom edges within the client area.
                g.DrawRectangle(pen, 0, 0, m_rect.Width - 1, m_rect.Height - 1)
            End Using
        End If
    End Sub

#Region "Property Caption"
    Public Property Caption() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property
#End Region
    
End Class
