Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Font Personalizzato per etichette
''' </summary>
''' <remarks></remarks>
Public Class LabelFont
    Implements ICloneable

    Private _family As String = "GenericSerif"

    ''' <summary>
    ''' With Pixel as the unit, 8.5 means pixels: at 96 dpi that is about 6.4 points (8.5 × 72 /
    ''' 96).
    ''' </summary>
    Private _size As Single = 8.5

    ''' <summary>
    ''' FontStyle is a flag set, so styles can be combined.
    ''' </summary>
    Private _fontStyle As System.Drawing.FontStyle = FontStyle.Regular

    Private _graphicsUnit As System.Drawing.GraphicsUnit = GraphicsUnit.Pixel

    ''' <summary>
    ''' Ottiene o imposta il nome del font
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Select font")> _
    <DefaultValue("GenericSerif")> _
    <Category("Font")> _
    <TypeConverterAttribute(GetType(AvailableFonts))> _
    Public Property Family As String
        Get
            Return _family
        End Get
        Set(Value As String)
            _family = Value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta le dimensioni del font
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Select font size")> _
    Public Property Size As Single
        Get
            Return _size
        End Get
        Set(Value As Single)
            _size = Value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta lo stile del font
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Select font style")> _
    Public Property FontStyle As System.Drawing.FontStyle
        Get
            Return _fontStyle
        End Get
        Set(Value As System.Drawing.FontStyle)
            _fontStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'unita di rappresentazione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Description("Select display unit")> _
    Public Property GraphicsUnit As System.Drawing.GraphicsUnit
        Get
            Return _graphicsUnit
        End Get
        Set(Value As System.Drawing.GraphicsUnit)
            _graphicsUnit = Value
        End Set
    End Property

    ''' <summary>
    ''' Costruttore
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Costruttore con parametri
    ''' </summary>
    ''' <param name="Family"></param>
    ''' <param name="Size"></param>
    ''' <param name="FontStyle"></param>
    ''' <param name="GraphicsUnit"></param>
    ''' <remarks></remarks>
    Public Sub New(Family As String, Size As Single, FontStyle As FontStyle, GraphicsUnit As GraphicsUnit)
        ' Values are stored as given, with no range check on Size.
        _family = Family
        _size = Size
        _fontStyle = FontStyle
        _graphicsUnit = GraphicsUnit
    End Sub

    ''' <summary>
    ''' Imposta Font
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Public Sub SetFont(value As Font)
        ' A Nothing value leaves all four settings unchanged.
        If value IsNot Nothing Then
            With Me
                ._family = value.FontFamily.Name.ToString
                ._size = value.Size
                ' Combined flags are kept, so Bold Or Italic is stored as 3.
                ._fontStyle = value.Style
                ._graphicsUnit = value.Unit
            End With
        End If
    End Sub

    ''' <summary>
    ''' Restituisce Font
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFont() As Font
        ' Creates a new Font on every call, which the caller owns and should dispose. A size of
        ' zero or less makes the constructor throw ArgumentException.
        Return New Font(_family, _size, _fontStyle, _graphicsUnit)
    End Function

    ''' <summary>
    ''' Clonazione oggetto
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' A shallow copy is enough because the fields are an immutable string and value types.
        Return CType(Me.MemberwiseClone(), LabelFont)
    End Function
End Class
