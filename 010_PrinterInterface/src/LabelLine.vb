''' <summary>
''' Describes a straight line element of a label layout by position, width and thickness. Setters of
''' these raise Changed so listeners can redraw. The XmlIgnore Parent* bounds are runtime-only and
''' change without notification. Clone returns a shallow copy.
''' </summary>
Public Class LabelLine
  Implements ICloneable

  Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
  Private m_X As Integer = 0
  Public Property X() As Integer
    Get
      Return m_X
    End Get
    Set(ByVal value As Integer)
      ' X and Y clamp negatives to 0 (e.g. -3 becomes 0) and still raise Changed.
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

  Private m_Width As Integer = 50
  Public Property Width() As Integer
    Get
      Return m_Width
    End Get
    Set(ByVal value As Integer)
      ' Width is stored unchecked, so zero or negative values are accepted.
      m_Width = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
  End Property

  Private m_Tickness As Integer = 2
  Public Property Tickness() As Integer
    Get
      Return m_Tickness
    End Get
    Set(ByVal value As Integer)
      ' A non-positive thickness is ignored entirely: the old value stays and no Changed is
      ' raised. X and Y, by contrast, clamp.
      If value <= 0 Then
        Exit Property
      End If
      m_Tickness = value
      RaiseEvent Changed(Me, New EventArgs)
    End Set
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

#Region "ICloneable"
  Public Function Clone() As Object Implements System.ICloneable.Clone
    ' The copy also shares the original's Changed subscribers, because the event's delegate field
    ' is copied with the other fields.
    Return MemberwiseClone()
  End Function
#End Region

End Class
