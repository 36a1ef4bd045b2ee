''' <summary>
''' Holds one barcode element of a label layout and renders it to an image. Setters of the layout
''' properties raise Changed so listeners can redraw. The XmlIgnore Parent* bounds and ForPreview
''' change without raising it. GetImage maps the element's barcode type onto BarcodeLib and sizes
''' the bitmap from ExpandFactor and Height. It then encodes DisplayedText, which gives placeholders
''' for macro- or structure-driven content unless ForPreview is set. Clone returns a shallow copy.
''' </summary>
Public Class LabelBarcode
  Implements ICloneable

  Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

  Private m_X As Integer = 0
  Public Property X() As Integer
    Get
      Return m_X
    End Get
    Set(ByVal value As Integer)
      ' Negative coordinates are clamped to 0 rather than rejected, and Changed is still raised,
      ' e.g. setting X = -5 stores 0.
      If value < 0 Then value = 0
      m_X = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private m_Y As Integer = 10
  Public Property Y() As Integer
    Get
      Return m_Y
    End Get
    Set(ByVal value As Integer)
      If value < 0 Then value = 0
      m_Y = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private m_Height As Integer = 52
  Public Property Height() As Integer
    Get
      Return m_Height
    End Get
    Set(ByVal value As Integer)
      ' Height is kept at least 1. GetImage adds 13 to it for the bitmap height.
      If value < 1 Then value = 1
      m_Height = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private m_Content As String = "VALUE"
  Public Property Content() As String
    Get
      Return m_Content
    End Get
    Set(ByVal value As String)
      m_Content = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' Chooses the text to encode. In preview it is the raw Content. Otherwise a non-empty Macro
  ''' gives "[..]", and non-blank Content is used as is. With blank Content the result is "[]" when
  ''' BarcodeStructure is empty and "[..]" when it is not. For example, Macro "", Content "  " and
  ''' BarcodeStructure "" yield "[]".
  ''' </summary>
  Public ReadOnly Property DisplayedText() As String
    Get
      If ForPreview Then
        Return m_Content
      Else
        If Not String.IsNullOrEmpty(_Macro) Then
          Return "[..]"
        Else
          ' Trim is called on Content, so Content must not be Nothing when neither preview nor a
          ' macro applies.
          If m_Content.Trim() <> "" Then Return m_Content
          If String.IsNullOrEmpty(_BarcodeStructure) Then Return "[]"
          Return "[..]"
        End If
      End If
    End Get
  End Property

  Private _Macro As String = String.Empty
  Public Property Macro() As String
    Get
      Return _Macro
    End Get
    Set(ByVal value As String)
      _Macro = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private _BarcodeStructure As String = String.Empty
  Public Property BarcodeStructure() As String
    Get
      Return _BarcodeStructure
    End Get
    Set(value As String)
      _BarcodeStructure = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private _HumanReadable As Boolean = True
  Public Property HumanReadable() As Boolean
    Get
      Return _HumanReadable
    End Get
    Set(value As Boolean)
      _HumanReadable = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' Not clamped. GetImage multiplies it by 67 for the bitmap width, so zero or negative values are
  ''' passed on to BarcodeLib unchanged.
  ''' </summary>
  Private _ExpandFactor As Integer = 3
  Public Property ExpandFactor() As Integer
    Get
      Return _ExpandFactor
    End Get
    Set(value As Integer)
      _ExpandFactor = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' When a text label is attached, GetImage turns off BarcodeLib's own human-readable line
  ''' regardless of HumanReadable.
  ''' </summary>
  Private _TextLabel As LabelText = Nothing
  Public Property TextLabel() As LabelText
    Get
      Return _TextLabel
    End Get
    Set(value As LabelText)
      _TextLabel = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private _TextLabelPosition As eTextLabelPosition = eTextLabelPosition.DOWN
  Public Property TextLabelPosition() As eTextLabelPosition
    Get
      Return _TextLabelPosition
    End Get
    Set(value As eTextLabelPosition)
      _TextLabelPosition = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private _UseSpaces As Boolean = True
  Public Property UseSpaces() As Boolean
    Get
      Return _UseSpaces
    End Get
    Set(value As Boolean)
      _UseSpaces = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' The Parent* bounds are excluded from XML serialization and change without raising Changed, so
  ''' they are runtime-only state.
  ''' </summary>
  Private m_ParentX1 As Integer = 0
  <Xml.Serialization.XmlIgnore> _
  Public Property ParentX1() As Integer
    Get
      Return m_ParentX1
    End Get
    Set(ByVal value As Integer)
      m_ParentX1 = value
    End Set
  End Property

  Private m_ParentX2 As Integer = 0
  <Xml.Serialization.XmlIgnore> _
  Public Property ParentX2() As Integer
    Get
      Return m_ParentX2
    End Get
    Set(ByVal value As Integer)
      m_ParentX2 = value
    End Set
  End Property

  Private m_ParentY1 As Integer = 0
  <Xml.Serialization.XmlIgnore> _
  Public Property ParentY1() As Integer
    Get
      Return m_ParentY1
    End Get
    Set(ByVal value As Integer)
      m_ParentY1 = value
    End Set
  End Property

  Private m_ParentY2 As Integer = 0
  <Xml.Serialization.XmlIgnore> _
  Public Property ParentY2() As Integer
    Get
      Return m_ParentY2
    End Get
    Set(ByVal value As Integer)
      m_ParentY2 = value
    End Set
  End Property

  Private m_BarcodeType As ClassPrinterInterface.eBarcodeTypes = ClassPrinterInterface.eBarcodeTypes.B_3OF9
  Public Property BarcodeType() As ClassPrinterInterface.eBarcodeTypes
    Get
      Return m_BarcodeType
    End Get
    Set(ByVal value As ClassPrinterInterface.eBarcodeTypes)
      m_BarcodeType = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' ForPreview switches DisplayedText to the raw Content and, unlike the layout setters, raises no
  ''' Changed.
  ''' </summary>
  Private m_ForPreview As Boolean = False
  Public Property ForPreview() As Boolean
    Get
      Return m_ForPreview
    End Get
    Set(ByVal value As Boolean)
      m_ForPreview = value
    End Set
  End Property

  Public Enum eTextLabelPosition As Byte
    UP = 0
    DOWN
  End Enum

  Public Function GetImage() As System.Drawing.Image

    Dim objBarcode As BarcodeLib.Barcode = Nothing

    ' CODE39Extended is the starting value, so any barcode type not listed in the Select keeps it.
    Dim myBarcodeType As BarcodeLib.TYPE = BarcodeLib.TYPE.CODE39Extended
    Select Case m_BarcodeType
      Case ClassPrinterInterface.eBarcodeTypes.B_3OF9
        myBarcodeType = BarcodeLib.TYPE.CODE39Extended
      Case ClassPrinterInterface.eBarcodeTypes.CODABAR
        myBarcodeType = BarcodeLib.TYPE.Codabar
      Case ClassPrinterInterface.eBarcodeTypes.EAN128
        ' EAN128 and EAN14 are mapped by casting a numeric value to BarcodeLib.TYPE instead of
        ' naming a member, so these two cases depend on the library's enum numbering.
        myBarcodeType = CType(5, BarcodeLib.TYPE)
      Case ClassPrinterInterface.eBarcodeTypes.EAN13
        myBarcodeType = BarcodeLib.TYPE.EAN13
      Case ClassPrinterInterface.eBarcodeTypes.EAN14
        myBarcodeType = CType(6, BarcodeLib.TYPE)
      Case ClassPrinterInterface.eBarcodeTypes.EAN8
        myBarcodeType = BarcodeLib.TYPE.EAN8
      Case ClassPrinterInterface.eBarcodeTypes.ITF14
        myBarcodeType = BarcodeLib.TYPE.ITF14
      Case ClassPrinterInterface.eBarcodeTypes.MSI
        myBarcodeType = BarcodeLib.TYPE.MSI_Mod10
      Case ClassPrinterInterface.eBarcodeTypes.PLESSEY
        myBarcodeType = BarcodeLib.TYPE.PLESSEY
      Case ClassPrinterInterface.eBarcodeTypes.POSTNET
        myBarcodeType = BarcodeLib.TYPE.Postnet
      Case ClassPrinterInterface.eBarcodeTypes.UPCA
        myBarcodeType = BarcodeLib.TYPE.UPCA
      Case ClassPrinterInterface.eBarcodeTypes.UPCE
        myBarcodeType = BarcodeLib.TYPE.UPCE
      Case ClassPrinterInterface.eBarcodeTypes.CODE128
        myBarcodeType = BarcodeLib.TYPE.CODE128
    End Select


    objBarcode = New BarcodeLib.Barcode()
    ' Width scales linearly with ExpandFactor, e.g. the default 3 gives 201 pixels. Height is
    ' Height plus 13, so the default 52 gives 65.
    objBarcode.Width = _ExpandFactor * 67
    objBarcode.Height = m_Height + 13

    If TextLabel Is Nothing Then
      objBarcode.IncludeLabel = _HumanReadable
    Else
      objBarcode.IncludeLabel = False
    End If

    Dim objImage As System.Drawing.Image = Nothing
    ' If encoding with the chosen type throws, the same text is retried as CODE39Extended. If that
    ' also throws, the exception is swallowed and Nothing is returned.
    Try
      objImage = objBarcode.Encode(myBarcodeType, Me.DisplayedText)
    Catch ex As Exception
      Try
        objImage = objBarcode.Encode(BarcodeLib.TYPE.CODE39Extended, Me.DisplayedText)
      Catch
      End Try
    End Try


    Return objImage
  End Function


#Region "ICloneable"
  ''' <summary>
  ''' MemberwiseClone is shallow: TextLabel is shared with the original. The Changed event's handler
  ''' list is copied too, so the clone notifies the same subscribers.
  ''' </summary>
  Public Function Clone() As Object Implements ICloneable.Clone
    Return MemberwiseClone()
  End Function
#End Region

End Class
