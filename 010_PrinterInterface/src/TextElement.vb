' Describes one piece of label text, with its font, colour and position, for drawing by the
' spooler printer and for storage. Font and colour each have two linked forms. Font is paired with
' FontString, which are kept in step through the Font TypeConverter, and Color is paired with
' ARGBColor. XML serialization ignores Font and Color, so it still carries them as a string and an
' integer, while binary serialization goes through GetObjectData. The Edit properties and
' OriginalText are stored values; this class reads only EditFontSize, in GetEditFont.
Option Strict On
Option Explicit On
Option Infer On

Imports System.ComponentModel

<Serializable()>
Public Class TextElement
    Inherits BaseElement
    Implements System.Runtime.Serialization.ISerializable

    Private _text As String = "New Text"              '  text to write
    Private _font As Font = Nothing                   '  text font
    Private _fontString As String = String.Empty      ' text descriptor of the font
    <NonSerialized>
    Private _brush As Brush = Nothing                 '  text brush
    Private _x As Integer = 0                         '  upper-left corner x position
    Private _y As Integer = 0                         '  upper-left corner y position
    ''' <summary>
    ''' This colour, not _brush, is what Brush, Color, ARGBColor and the serialized BrushColor all
    ''' read.
    ''' </summary>
    Private _brushColor As Color = Nothing            ' Color for brush

    Private m_ForEdit As Boolean = False
    Private m_EditWidth As Integer = 40
    Private m_EditMultiline As Boolean = False
    Private m_EditMultilineHeight As Integer = 20
    Private m_OriginalText As String = String.Empty
    ''' <summary>
    ''' A value of -1 means no edit size is set, and GetEditFont then returns the normal font.
    ''' </summary>
    Private m_EditFontSize As Decimal = -1D

    Public Sub New()
        MyBase.New()
        If (_text.Contains(".") AndAlso _text.LastIndexOf(".") > _text.Length) Then
            _text = _text.Substring(_text.LastIndexOf(".") + 1)
        End If

        _brushColor = Color.Black

        ' Default text is 8.25-pixel Arial in black at the origin.
        _font = New Font("Arial", 8.25!, FontStyle.Regular, GraphicsUnit.Pixel)
        _brush = New SolidBrush(_brushColor)

        _x = 0
        _y = 0
    End Sub

    Public Sub New(Text As String, Font As Font, Brush As Brush, X As Integer, Y As Integer)
        ' create a new text element
        MyBase.New()
        If (_text.Contains(".") AndAlso _text.LastIndexOf(".") > _text.Length) Then
            _text = _text.Substring(_text.LastIndexOf(".") + 1)
        End If

        _brushColor = Color.Black
        ' The Brush argument only fills _brush; the colour read back by Brush and Color stays
        ' black until Color or ARGBColor is set.
        _text = Text
        _font = Font
        _brush = Brush
        _x = X
        _y = Y
    End Sub

    ''' <summary>
    ''' These key names are the contract for the serialized form. Brush is written as Nothing,
    ''' since a brush cannot be serialized; the colour that the getter builds it from is BrushColor.
    ''' </summary>
    Public Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("Text", Me.Text)
        info.AddValue("Font", Me.Font)
        info.AddValue("Brush", Nothing, GetType(Brush))
        info.AddValue("BrushColor", Me.Color)
        info.AddValue("X", Me.X)
        info.AddValue("Y", Me.Y)
    End Sub

    <CategoryAttribute("Caption"),
     DescriptionAttribute("The text associated with the control")>
    Public Overridable Property Text As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
        End Set
    End Property


    <Xml.Serialization.XmlIgnore>
    Public Overridable Property Font As Font
        Get
            Return _font
        End Get
        Set(value As Font)
            _font = value
            ' Assigning Nothing leaves FontString at its previous value.
            If (_font IsNot Nothing) Then
                Dim fontConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
                ' The converter's text form holds the family, size, unit and style, so the
                ' FontString setter can rebuild the same Font from it.
                _fontString = fontConverter.ConvertToString(_font)
            End If
        End Set
    End Property

    Public Overridable Property FontString As String
        Get
            Return _fontString
        End Get
        Set(value As String)
            _fontString = value
            ' An empty or Nothing string leaves _font unchanged.
            If (Not String.IsNullOrEmpty(_fontString)) Then
                Dim fontConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
                _font = CType(fontConverter.ConvertFromString(_fontString), Font)
            End If
        End Set
    End Property

    <Browsable(False)>
    <Xml.Serialization.XmlIgnore()>
    Public Overridable ReadOnly Property drawingFont() As Font
        Get
            ' Unlike Font, this never returns Nothing: a missing font is replaced by a 10.25-pixel
            ' fallback, which is kept for later reads.
            If (_font Is Nothing) Then
                _font = New Font("GenericSerif", 10.25!, FontStyle.Regular, GraphicsUnit.Pixel)
            End If

            Return _font
        End Get
    End Property

    <Xml.Serialization.XmlIgnore>
    <Browsable(False)>
    Public Overridable Property Brush As Brush
        Get
            ' A new brush is made on every read, so each caller owns it and must dispose it, as
            ' SpoolerPrinter does with Using.
            Return New SolidBrush(_brushColor)
        End Get
        Set(value As Brush)
            _brush = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore>
    <CategoryAttribute("Font"),
     DescriptionAttribute("Select color")>
    Public Overridable Property Color As Color
        Get
            Return _brushColor
        End Get
        Set(value As Color)
            _brushColor = value
            ' Setting Color also refreshes _brush, whereas ARGBColor changes only the colour.
            _brush = New SolidBrush(_brushColor)
        End Set
    End Property

    <Browsable(False)>
    Public Overridable Property ARGBColor As Integer
        Get
            ' ToArgb packs alpha, red, green and blue into one Integer; for example, opaque black
            ' is &HFF000000, which reads as -16777216.
            Return _brushColor.ToArgb
        End Get
        Set(value As Integer)
            _brushColor = Color.FromArgb(value)
        End Set
    End Property

    <DescriptionAttribute("Select upper-left corner x position"),
     CategoryAttribute("Position")>
    Public Overridable Property X As Integer
        Get
            Return _x
        End Get
        Set(value As Integer)
            _x = value
        End Set
    End Property

    <DescriptionAttribute("Select upper-left corner y position"),
     CategoryAttribute("Position")>
    Public Overridable Property Y As Integer
        Get
            Return _y
        End Get
        Set(value As Integer)
            _y = value
        End Set
    End Property

    Public Property ForEdit As Boolean
        Get
            Return Me.m_ForEdit
        End Get
        Set(value As Boolean)
            Me.m_ForEdit = value
        End Set
    End Property

    Public Property EditWidth As Integer
        Get
            Return Me.m_EditWidth
        End Get
        Set(value As Integer)
            Me.m_EditWidth = value
        End Set
    End Property

    Public Property EditMultiline As Boolean
        Get
            Return Me.m_EditMultiline
        End Get
        Set(value As Boolean)
            Me.m_EditMultiline = value
        End Set
    End Property

    Public Property EditMultilineHeight As Integer
        Get
            Return Me.m_EditMultilineHeight
        End Get
        Set(value As Integer)
            Me.m_EditMultilineHeight = value
        End Set
    End Property

    Public Property OriginalText As String
        Get
            Return Me.m_OriginalText
        End Get
        Set(value As String)
            Me.m_OriginalText = value
        End Set
    End Property

    Public Property EditFontSize As Decimal
        Get
            Return Me.m_EditFontSize
        End Get
        Set(value As Decimal)
            Me.m_EditFontSize = value
        End Set
    End Property

    Public Overridable Function GetFont() As Font
        Return Me._font
    End Function

    Public Overridable Sub SetFont(value As Font)
        ' Nothing is ignored, and unlike the Font setter this leaves FontString unchanged.
        If (value IsNot Nothing) Then Me._font = value
    End Sub

    Public Function GetEditFont() As Font
        ' For example, EditFontSize 12 with a Font of 8.25-pixel bold Arial gives 12-pixel bold
        ' Arial. Font must be set, or Me.Font.FontFamily throws.
        If Me.EditFontSize > -1 Then
            Return New Font(Me.Font.FontFamily.Name, CSng(Me.EditFontSize), Me.Font.Style, Me.Font.Unit)
        Else
            Return Me.Font
        End If
    End Function

    Public Function Clone() As TextElement
        ' MemberwiseClone is shallow. The Font is cloned and assigned through the property, so the
        ' copy gets its own font and a fresh FontString, while _brush is still shared with the
        ' original.
        Dim newPrinter As TextElement = CType(Me.MemberwiseClone, TextElement)
        newPrinter.Font = CType(Me.Font.Clone, Font)
        Return newPrinter
    End Function
End Class
