' Models a QR code element of a label layout and keeps a rendered image of it. Setting Testo or
' CellSize rebuilds the image through a Windows Forms QR code control before raising Changed.
' Macro, X and Y only raise Changed, while the Parent* bounds and ForPreview change silently.
' EditorSize derives the element's size from the image width and CellSize.
Imports Gma.QrCodeNet.Encoding.Windows.Forms

Public Class LabelQrcode
  Implements ICloneable

  Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

  Private m_X As Integer = 0
  Public Property X() As Integer
    Get
      Return m_X
    End Get
    Set(ByVal value As Integer)
      ' Negative coordinates are clamped to 0, e.g. Y = -4 stores 0.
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

  Private m_EditorSize As Integer = 50
  Public ReadOnly Property EditorSize() As Integer
    Get
      ' Image width * CellSize / 8, e.g. a 200-pixel image with CellSize 5 gives 125. Before Testo
      ' or CellSize is set, m_Image is Nothing and the default m_EditorSize is returned.
      If m_Image Is Nothing Then Return m_EditorSize
      Return CInt(m_Image.Width * 0.125 * m_CellSize)
    End Get
  End Property
  Private m_macro As String = ""
  Public Property Macro() As String
    Get
      Return m_macro
    End Get
    Set(ByVal value As String)
      m_macro = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property


  Private m_testo As String = ""
  Public Property Testo() As String
    Get
      Return m_testo
    End Get
    Set(ByVal value As String)
      m_testo = value
      ' The image is rebuilt on every assignment, even when the text is unchanged, and before
      ' listeners are notified so that they read the new Image.
      m_Image = GenerateQRCode()
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' Nothing until Testo or CellSize is first set. It is assigned only from GenerateQRCode.
  ''' </summary>
  Private m_Image As Image = Nothing
  Public ReadOnly Property Image() As Image
    Get
      Return m_Image
    End Get
  End Property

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

  Private m_CellSize As Integer = 5
  Public Property CellSize() As Integer
    Get
      Return m_CellSize
    End Get
    Set(ByVal value As Integer)
      m_CellSize = value
      ' m_CellSize is not passed to the QR control, so the regenerated bitmap depends only on the
      ' text. CellSize takes effect through EditorSize.
      m_Image = GenerateQRCode()
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private m_ForPreview As Boolean = False
  Public Property ForPreview() As Boolean
    Get
      Return m_ForPreview
    End Get
    Set(ByVal value As Boolean)
      m_ForPreview = value
    End Set
  End Property

#Region "ICloneable"
  Public Function Clone() As Object Implements System.ICloneable.Clone
    ' Shallow copy: the clone shares the same Image bitmap and the same Changed subscribers as the
    ' original.
    Return MemberwiseClone()
  End Function

  Private Function GenerateQRCode() As Image

    ' The control is auto-sized to fit the code for m_testo and drawn into a bitmap of exactly
    ' that size. The control is disposed on leaving Using, while the bitmap is returned and kept
    ' in m_Image.
    Using QRC As New QrCodeControl
      QRC.Text = m_testo
      QRC.Artistic = False
      QRC.AutoSize = True
      Dim qsize As Size = QRC.Size
      Dim qimage As New Bitmap(qsize.Width, QRC.Size.Height)

      QRC.DrawToBitmap(qimage, New Rectangle(New Point(0, 0), qimage.Size))
      Return qimage

    End Using

  End Function

#End Region
End Class
