Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Runtime.Serialization

''' <summary>
''' Elemento riquadro
''' </summary>
''' <remarks></remarks>
Public Class BoxElement
    Inherits BaseElement
    Implements ISerializable

    ''' <summary>
    ''' Penna colore cornice
    ''' </summary>
    ''' <remarks></remarks>
    Private _pen As Pen = Nothing
    ''' <summary>
    ''' Kept beside the pen because Pen is not written to XML. The border colour travels as
    ''' BorderARGBColor.
    ''' </summary>
    Private _penColor As Color

    ''' <summary>
    ''' Ascissa
    ''' </summary>
    ''' <remarks></remarks>
    Private _x As Integer = 0
    ''' <summary>
    ''' Ordinata
    ''' </summary>
    ''' <remarks></remarks>
    Private _y As Integer = 0
    ''' <summary>
    ''' Larhgezza
    ''' </summary>
    ''' <remarks></remarks>
    Private _width As Integer = 0
    ''' <summary>
    ''' Altezza
    ''' </summary>
    ''' <remarks></remarks>
    Private _height As Integer = 0
    ''' <summary>
    ''' Riquadro riempito
    ''' </summary>
    ''' <remarks></remarks>
    Private _filled As Boolean = False

    ''' <summary>
    ''' Colore di riempimento
    ''' </summary>
    ''' <remarks></remarks>
    Private _fillerBrush As Brush = Nothing
    ''' <summary>
    ''' FillerBrush is not written to XML, so the fill colour travels as FillerARGBColor.
    ''' </summary>
    Private _brushColor As Color

    ''' <summary>
    ''' Ottiene o imposta il colore dell'elemento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <XmlIgnore()> _
    <Category("Color")> _
    <Description("Select color")> _
    Public Overridable Overloads Property Pen As Pen
        Get
            Return _pen
        End Get
        Set(value As Pen)
            _pen = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ascissa
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Start Point")> _
    <Description("Select starting x coordinate")> _
    Public Overridable Overloads Property X As Integer
        Get
            Return _x
        End Get
        Set(value As Integer)
            _x = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ordinata
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Start Point")> _
    <Description("Select starting y coordinate")> _
    Public Overridable Overloads Property Y As Integer
        Get
            Return _y
        End Get
        Set(value As Integer)
            _y = value
        End Set
    End Property
    ''' <summary>
    ''' Ottiene o imposta la larghezza
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Size")> _
    <Description("Select width")> _
    Public Overridable Overloads Property Width As Integer
        Get
            Return _width
        End Get
        Set(value As Integer)
            _width = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'altezza
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Size")> _
    <Description("Select height")> _
    Public Overridable Overloads Property Height As Integer
        Get
            Return _height
        End Get
        Set(value As Integer)
            _height = value
        End Set
    End Property
    ''' <summary>
    ''' Ottiene o imposta caratteristica di riempimento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Color")> _
    <Description("Filled")> _
    Public Overridable Overloads Property Filled As Boolean
        Get
            Return _filled
        End Get
        Set(value As Boolean)
            _filled = value
        End Set
    End Property
    ''' <summary>
    ''' Ottiene o imposta il pennello
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <XmlIgnore()> _
    Public Overridable Overloads Property FillerBrush As Brush
        Get
            Return _fillerBrush
        End Get
        Set(value As Brush)
            _fillerBrush = value
        End Set
    End Property

    ''' <summary>
    ''' Color is kept out of XML. FillerARGBColor carries the same value as an Integer.
    ''' </summary>
    <Category("Color")> _
    <Description("Select fill color")> _
    <XmlIgnore()> _
    Public Overridable Overloads Property FillerBrushColor As Color
        Get
            Return _brushColor
        End Get
        Set(value As Color)
            _brushColor = value
            ' Every assignment builds a new brush, replacing any brush set through FillerBrush.
            _fillerBrush = New SolidBrush(_brushColor)
        End Set
    End Property

    <Category("Color")> _
    <Description("Select border color")> _
    <XmlIgnore()> _
    Public Overridable Overloads Property BorderBrushColor As Color
        Get
            Return _penColor
        End Get
        Set(value As Color)
            _penColor = value
            ' Changes the existing pen in place, so every holder of the same Pen sees the new
            ' colour. A missing pen is created with this colour.
            If _pen Is Nothing Then
                _pen = New Drawing.Pen(_penColor)
            Else
                _pen.Color = _penColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and meant for XML. Opaque black is stored as -16777216
    ''' (&amp;HFF000000).
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Overloads Property FillerARGBColor As Integer
        Get
            Return _brushColor.ToArgb
        End Get
        Set(value As Integer)
            ' The high byte is alpha, so a value of 0 gives fully transparent black.
            _brushColor = Color.FromArgb(value)
            _fillerBrush = New SolidBrush(_brushColor)
        End Set
    End Property

    <Browsable(False)> _
    Public Overridable Overloads Property BorderARGBColor As Integer
        Get
            Return _penColor.ToArgb
        End Get
        Set(value As Integer)
            _penColor = Color.FromArgb(value)
            ' When loading from XML, XmlSerializer runs the parameterless constructor first, which
            ' creates _pen, so the pen exists when this runs.
            _pen.Color = _penColor
        End Set
    End Property

    ''' <summary>
    ''' Costruttore senza parametri
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Defaults are black border and fill, zero position and size, and not filled.
        _brushColor = Drawing.Color.Black
        _penColor = Drawing.Color.Black
        _pen = New Drawing.Pen(_penColor)
        _x = 0
        _y = 0
        _width = 0
        _height = 0
        _filled = False
        _fillerBrush = New SolidBrush(_brushColor)
    End Sub

    ''' <summary>
    ''' Costruttore con parametri
    ''' </summary>
    ''' <param name="Pen"></param>
    ''' <remarks></remarks>
    Public Sub New(Pen As Drawing.Pen, _
                   X As Integer, _
                   Y As Integer, _
                   Width As Integer, _
                   Height As Integer, _
                   Filled As Boolean, _
                   FillerBrush As Brush)
        ' A missing pen falls back to black for the colour, while _pen itself stays Nothing.
        If Pen IsNot Nothing Then
            _penColor = Pen.Color
        Else
            _penColor = Color.Black
        End If
        _pen = Pen
        _x = X
        _y = Y
        _width = Width
        _height = Height
        _filled = Filled
        _fillerBrush = FillerBrush
        If TypeOf FillerBrush Is SolidBrush Then
            _brushColor = DirectCast(FillerBrush, SolidBrush).Color
        End If
    End Sub

    ''' <summary>
    ''' Sovraccarica metodo base di serializzazione
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Overloads Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Used by runtime formatters, not by XmlSerializer, which goes through the public
        ' read/write properties instead.
        info.AddValue("Pen", Pen)
        info.AddValue("X", X)
        info.AddValue("Y", Y)
        info.AddValue("Width", Width)
        info.AddValue("Height", Height)
        info.AddValue("Filled", Filled)
        info.AddValue("FillerBrush", FillerBrush)

        ' The fill colour is stored as a Color under its own key, beside the brush.
        info.AddValue("BrushColor", FillerBrushColor)

    End Sub

    ''' <summary>
    ''' Clonazione oggetto
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Clone() As BoxElement
        'copia campo a campo; the clone gets a pen of its own, as the border colour is set in the pen
        Dim Copy As BoxElement = CType(Me.MemberwiseClone, BoxElement)
        If _pen IsNot Nothing Then Copy._pen = CType(_pen.Clone, Pen)
        Return Copy
    End Function

End Class
