''' <summary>
''' Image element that refers to a file by name. Width and Height have no setters here and stay at
''' 38.
''' </summary>
Public Class LabelImage
  Implements ICloneable

  ''' <summary>
  ''' Raised on every assignment to X, Y and FileName, even when the new value equals the old one;
  ''' no other setter raises it.
  ''' </summary>
  Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

  Private m_X As Integer = 0
  Public Property X() As Integer
    Get
      Return m_X
    End Get
    Set(ByVal value As Integer)
      ' Negative positions are clamped rather than rejected, so setting X to -5 stores 0 and still
      ' raises Changed.
      If value < 0 Then value = 0
      m_X = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  ''' <summary>
  ''' Starts at 10 while X starts at 0; the same clamp to 0 applies in its setter.
  ''' </summary>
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

  Private m_Height As Integer = 38
  Public ReadOnly Property Height() As Integer
    Get
      Return m_Height
    End Get
  End Property

  Private m_Width As Integer = 38
  Public ReadOnly Property Width() As Integer
    Get
      Return m_Width
    End Get
  End Property
  Private m_filename As String = ""
  Public Property FileName() As String
    Get
      Return m_filename
    End Get
    Set(ByVal value As String)
      ' Any string is stored as given, including Nothing or a name of a file that does not exist;
      ' nothing is checked here.
      m_filename = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property
  Private m_macro As String = ""
  Public Property Macro() As String
    Get
      Return m_macro
    End Get
    Set(ByVal value As String)
      ' Unlike FileName, setting Macro raises no Changed.
      m_macro = value
    End Set
  End Property

  Private m_ParentX1 As Integer = 0
  ''' <summary>
  ''' XmlSerializer skips these four parent bounds, so they are not saved and come back as 0 after
  ''' deserialization; their setters raise no Changed.
  ''' </summary>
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

  Private m_ForPreview As Boolean = False
  ''' <summary>
  ''' Unlike the parent bounds, this flag has no XmlIgnore and is serialized; setting it raises no
  ''' Changed.
  ''' </summary>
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
    ' Shallow copy. The clone keeps the original's Changed subscribers, so its changes notify the
    ' same handlers.
    Return MemberwiseClone()
  End Function
#End Region

End Class
