Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Drawing
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

''' <summary>
''' Classe QRCode
''' </summary>
''' <remarks></remarks>
Public Class QRCodeElement
    Inherits BaseElement
    Implements ISerializable

    ''' <summary>
    ''' Immagine QRCode
    ''' </summary>
    ''' <remarks></remarks>
    Private _image As Image = Nothing
    Private _x As Integer = 0
    Private _y As Integer = 0
    Private _width As Integer = 0
    ''' <summary>
    ''' Serves as both width and height, and GetObjectData writes it under both keys.
    ''' </summary>
    Private _size As Integer = 0

    ''' <summary>
    ''' Macro associata al campo
    ''' </summary>
    ''' <remarks></remarks>
    Private _Macro As String = ""

    ''' <summary>
    ''' Testo del QRCode
    ''' </summary>
    ''' <remarks></remarks>
    Private _testo As String = ""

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
    ''' XML carrier for Image, which is XmlIgnore. An empty value means there is no image and clears
    ''' it on load.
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
            ' The Boolean result is dropped, so undecodable text leaves Image as Nothing.
            ImageFromString(value)
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta l'ascissa del QRCode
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
    ''' Ottiene o imposta l'ordinata del QRCode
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
    ''' Ottiene o imposta altezza
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Size")> _
    <Description("Select height")> _
    Public Overridable Overloads Property Size As Integer
        Get
            Return _size
        End Get
        Set(value As Integer)
            _size = value
        End Set
    End Property

    ''' <summary>
    ''' Ottiene o imposta il testo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Category("Text")> _
    <Description("Select text")> _
    Public Overridable Overloads Property Testo As String
        Get
            Return _testo
        End Get
        Set(value As String)
            _testo = value
        End Set
    End Property

    ''' <summary>
    ''' Costruttore senza parametri
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Defaults are no image, origin 0,0, zero size, and empty text and macro.
        _image = Nothing
        _x = 0
        _y = 0
        _width = 0
        _size = 0
        _Macro = ""
        _testo = ""
    End Sub

    ''' <summary>
    ''' Costruttore con parametri
    ''' </summary>
    ''' <param name="Image"></param>
    ''' <remarks></remarks>
    Public Sub New(Image As Image, _
                   X As Integer, _
                   Y As Integer, _
                   Width As Integer, _
                   Height As Integer)
        _image = Image
        _x = X
        _y = Y
        _width = Width
        ' The Height argument becomes Size. Width goes to _width, which no property exposes.
        _size = Height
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
        ' Size is written under both keys, so readers always see a square.
        info.AddValue("Width", Size)
        info.AddValue("Height", Size)
        info.AddValue("Image", Image)
    End Sub

    Public Function ImageToString() As String
        Dim MS As System.IO.MemoryStream = Nothing
        Dim buffer As Byte() = Nothing
        Dim value As String = String.Empty

        Try
            'scrive l'immagine in stream di memoria
            MS = New System.IO.MemoryStream

            ' A fixed format does not depend on where the image came from, such as the bitmap
            ' built by GenerateQR. BMP is lossless, so module edges stay sharp.
            Image.Save(MS, ImageFormat.Bmp)
            buffer = MS.ToArray
            'trasforma l'array di byte in una stringa
            value = Convert.ToBase64String(buffer)
        Catch ex As Exception
            value = String.Empty
        End Try
        Return value
    End Function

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
            Return True
        Catch ex As Exception
            Image = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As QRCodeElement
        'copia campo a campo
        Return CType(Me.MemberwiseClone, QRCodeElement)
    End Function

    ''' <summary>
    ''' Renders Testo into a new bitmap and replaces Image. The bitmap takes the control's own size,
    ''' and X, Y and Size are neither used nor changed. Only the control is disposed; the bitmap
    ''' stays with this element.
    ''' </summary>
    Public Sub GenerateQR()
        Using ci As New Gma.QrCodeNet.Encoding.Windows.Forms.QrCodeControl
            ci.Text = _testo
            ci.Artistic = False
            _image = New Bitmap(ci.Size.Width, ci.Size.Height)
            ' Drawing starts at 0,0 and covers the whole bitmap.
            ci.DrawToBitmap(_image, New Rectangle(New Point(0, 0), _image.Size))
        End Using
    End Sub

End Class
