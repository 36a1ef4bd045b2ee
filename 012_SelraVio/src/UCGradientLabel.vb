Imports System.Drawing.Imaging.ColorMatrix
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.ToolBarState
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles
Imports System.Drawing.Text

''' <summary>
''' Label that stores gradient colours and its own border settings. Each visual setter calls
''' Invalidate, so the next paint uses the new value.
''' </summary>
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
    ''' <summary>
    ''' Wrapper with a different name over TextAlign. Reading and writing it use the same base
    ''' value.
    ''' </summary>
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
    ''' The value is kept only in m_BorderStyle; MyBase.BorderStyle is never set here.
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

            ' Stored as given, with no range check.
            m_BorderWidth = value
            Me.Invalidate()


        End Set
    End Property

    ''' <summary>
    ''' The getter returns m_font, not MyBase.Font, so the setter must assign both together.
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
    ''' <summary>
    ''' Paired like Font, but this setter also invalidates.
    ''' </summary>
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
#Region "Property Caption"
    ''' <summary>
    ''' Alias of Text, so setting it also invalidates.
    ''' </summary>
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
