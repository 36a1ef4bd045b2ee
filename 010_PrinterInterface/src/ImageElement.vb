Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

''' <summary>
''' Elemento immagine
''' </summary>
''' <remarks></remarks>
Public Class ImageElement
    Inherits BaseElement
    Implements ISerializable

    ''' <summary>
    ''' Immagine
    ''' </summary>
    ''' <remarks></remarks>
    Private _image As Image = Nothing
    Private _useEmbeddedColorManagement As Boolean = False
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
    ''' Macro associata al campo
    ''' </summary>
    ''' <remarks></remarks>
    Private _Macro As String = ""

    ''' <summary>
    ''' Ottiene o imposta l'immagine
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Image")> _
    <XmlIgnore()> _
    <Description("Select image")> _
    Public Overridable Overloads Property Image As Image
        Get
            Return _image
        End Get
        Set(value As Image)
            _image = value
        End Set
    End Property
    ''' <summary>
    ''' XML carrier for Image, which is XmlIgnore. It holds the encoded image as Base64 and is empty
    ''' when there is no image; an empty value clears the image on load.
    ''' </summary>
    <Browsable(False)>
    Public Overridable Overloads Property ImageStream As String
        Get
            If Image IsNot Nothing Then
                Return ImageToString()
            End If
            Return ""
        End Get
        Set(value As String)
            ' The Boolean result is dropped, so undecodable text leaves Image as Nothing without
            ' any error.
            ImageFromString(value)
        End Set
    End Property

    <Category("Image")> _
    <Description("Use embedded color management")> _
    Public Overridable Overloads Property UseEmbeddedColorManagement As Boolean
        Get
            Return _useEmbeddedColorManagement
        End Get
        Set(value As Boolean)
            _useEmbeddedColorManagement = value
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
    ''' Ottiene o imposta la macro associata al testo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Data")> _
    <Description("Select macro (dynamic value")> _
    Public Overridable Overloads Property Macro As String
        Get
            Return _Macro
        End Get
        Set(value As String)
            _Macro = value
        End Set
    End Property

    ''' <summary>
    ''' Costruttore senza parametri
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Defaults are no image, origin 0,0, zero size and an empty macro.
        _image = Nothing
        _useEmbeddedColorManagement = False
        _x = 0
        _y = 0
        _width = 0
        _height = 0
        _Macro = ""
    End Sub

    ''' <summary>
    ''' Costruttore con parametri
    ''' </summary>
    ''' <param name="Image"></param>
    ''' <remarks></remarks>
    Public Sub New(Image As Image, _
                   UseEmbeddedColorManagement As Boolean, _
                   X As Integer, _
                   Y As Integer, _
                   Width As Integer, _
                   Height As Integer)
        ' Macro keeps its empty default in this constructor.
        _image = Image
        _useEmbeddedColorManagement = UseEmbeddedColorManagement
        _x = X
        _y = Y
        _width = Width
        _height = Height
    End Sub

    ''' <summary>
    ''' Sovraccarica metodo base di serializzazione
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Overloads Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("X", X)
        info.AddValue("Y", Y)
        info.AddValue("Width", Width)
        info.AddValue("Height", Height)
        info.AddValue("Image", Image)
        info.AddValue("UseEmbeddedColorManagement", UseEmbeddedColorManagement)

    End Sub

    ''' <summary>
    ''' Encodes the image in its own format. If Image is Nothing or that format cannot be saved, the
    ''' result is empty, which clears the image on load. Base64 grows the data by a third: 300 bytes
    ''' become 400 characters.
    ''' </summary>
    Public Function ImageToString() As String
        Dim MS As System.IO.MemoryStream = Nothing
        Dim buffer As Byte() = Nothing
        Dim value As String = String.Empty

        Try
            'scrive l'immagine in stream di memoria
            MS = New System.IO.MemoryStream

            'in memoria mantiene il formato analogico perche'
            'la codifica e' a carico di chi implementa Printer
            Image.Save(MS, Image.RawFormat)
            ' ToArray copies the whole stream whatever its position, so no rewind is needed.
            buffer = MS.ToArray
            'trasforma l'array di byte in una stringa
            value = Convert.ToBase64String(buffer)
        Catch ex As Exception
            value = String.Empty
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Empty input clears the image and returns True. Bad Base64 or undecodable data returns False,
    ''' and in both failure cases Image ends as Nothing.
    ''' </summary>
    Public Function ImageFromString(Value As String) As Boolean
        Dim codedImage() As Byte = Nothing

        Try
            'svuota immagine
            If String.IsNullOrEmpty(Value) Then
                Image = Nothing
                Return True
            End If

            'prepara immagine da serializzare (e da caratteri a binario e poi a immagine)
            codedImage = Convert.FromBase64String(Value)

            'ritrasferisce in immagine
            Me.Image = Image.FromStream(New System.IO.MemoryStream(codedImage))
            ' The MemoryStream is left undisposed because GDI+ needs the source stream to stay
            ' open while the Image is in use.
            Return True
        Catch ex As Exception
            Image = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clona elemento
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As ImageElement
        'copia campo a campo
        Return CType(Me.MemberwiseClone, ImageElement)
    End Function
End Class
