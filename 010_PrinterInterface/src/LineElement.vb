Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Runtime.Serialization

''' <summary>
''' Elemento di tipo riga
''' </summary>
''' <remarks></remarks>
Public Class LineElement
    Inherits BaseElement
    Implements ISerializable

    ''' <summary>
    ''' Penna colore
    ''' </summary>
    ''' <remarks></remarks>
    Private _pen As Pen = Nothing
    ''' <summary>
    ''' Ascissa di inizio
    ''' </summary>
    ''' <remarks></remarks>
    Private _x1 As Integer = 0
    ''' <summary>
    ''' Ordinata di inizio
    ''' </summary>
    ''' <remarks></remarks>
    Private _y1 As Integer = 0
    ''' <summary>
    ''' Ascissa di fine
    ''' </summary>
    ''' <remarks></remarks>
    Private _x2 As Integer = 0
    ''' <summary>
    ''' Ordinata di fine
    ''' </summary>
    ''' <remarks></remarks>
    Private _y2 As Integer = 0
    ''' <summary>
    ''' Pen is XmlIgnore, so this colour is what reaches XML, through ARGBColor.
    ''' </summary>
    Private _penColor As Color

    ''' <summary>
    ''' Ottiene o imposta il colore dell'elemento
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    <Category("Color")> _
    <Description("Select color")> _
    <XmlIgnore()> _
    Public Overridable Overloads Property Pen As Pen
        Get
            Return _pen
        End Get
        Set(value As Pen)
            _pen = value
            If value IsNot Nothing Then _penColor = value.Color
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ascissa di inizio
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Start Point")> _
    <Description("Select starting x coordinate")> _
    Public Overridable Overloads Property X1 As Integer
        Get
            Return _x1
        End Get
        Set(value As Integer)
            _x1 = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ordinata di inizio
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Start Point")> _
    <Description("Select starting y coordinate")> _
    Public Overridable Overloads Property Y1 As Integer
        Get
            Return _y1
        End Get
        Set(value As Integer)
            _y1 = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ascissa di fine
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("End Point")> _
    <Description("Select ending x coordinate")> _
    Public Overridable Overloads Property X2 As Integer
        Get
            Return _x2
        End Get
        Set(value As Integer)
            _x2 = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ordinata di fine
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("End Point")> _
    <Description("Select ending y coordinate")> _
    Public Overridable Overloads Property Y2 As Integer
        Get
            Return _y2
        End Get
        Set(value As Integer)
            _y2 = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and meant for XML. Red is stored as -65536 (&amp;HFFFF0000).
    ''' </summary>
    <Browsable(False)> _
    Public Overridable Overloads Property ARGBColor As Integer
        Get
            Return _penColor.ToArgb
        End Get
        Set(value As Integer)
            _penColor = Color.FromArgb(value)
            ' A new Pen of width 1 replaces the old one, so any width or style set on the previous
            ' pen is lost.
            _pen = New Pen(_penColor)
        End Set
    End Property

    <Category("Color")> _
    <Description("Select color")> _
    <XmlIgnore()> _
    Public Overridable Overloads Property Color As Color
        Get
            Return _penColor
        End Get
        Set(value As Color)
            _penColor = value
            ' Does the same pen replacement as ARGBColor.
            _pen = New Pen(_penColor)
        End Set
    End Property

    ''' <summary>
    ''' Costruttore senza parametri
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Drawing.Color is spelled out so the name means the type, not this class's Color
        ' property.
        _penColor = Drawing.Color.Black
        _pen = New Drawing.Pen(_penColor)
        _x1 = 0
        _y1 = 0
        _x2 = 0
        _y2 = 0
    End Sub

    ''' <summary>
    ''' Costruttore con parametri
    ''' </summary>
    ''' <param name="Pen"></param>
    ''' <param name="X1"></param>
    ''' <param name="Y1"></param>
    ''' <param name="X2"></param>
    ''' <param name="Y2"></param>
    ''' <remarks></remarks>
    Public Sub New(Pen As Pen, _
                   X1 As Integer, _
                   Y1 As Integer, _
                   X2 As Integer, _
                   Y2 As Integer)
        ' A missing pen falls back to black for the colour, while _pen stays Nothing.
        If Pen IsNot Nothing Then
            _penColor = Pen.Color
        Else
            _penColor = Color.Black
        End If
        _pen = Pen
        _x1 = X1
        _y1 = Y1
        _x2 = X2
        _y2 = Y2
    End Sub

    ''' <summary>
    ''' Sovraccarica metodo base di serializzazione
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Overloads Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Values are keyed by name, so the write order need not match the property order.
        info.AddValue("Pen", Pen)
        info.AddValue("X1", X1)
        info.AddValue("X2", X2)
        info.AddValue("Y1", Y1)
        info.AddValue("Y2", Y2)
    End Sub

    ''' <summary>
    ''' Clonazione oggetto
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As LineElement
        'copia campo a campo
        Return CType(Me.MemberwiseClone, LineElement)
    End Function

End Class
