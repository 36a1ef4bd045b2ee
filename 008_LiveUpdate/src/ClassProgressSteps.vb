' Builds an ordered list of update steps from the child elements of one XML node, and passes each
' step's asynchronous done and error events up to whoever listens on this collection. The
' four-argument constructor stores the node, local path, remote path and current version, then
' calls FillList, which hands those same fields to every step it creates. Setting the properties
' afterwards changes no existing step until FillList is called again. The two private handlers
' re-raise a child's event with this collection as sender and the child step as argument.
Imports System.Xml

Public Class ClassProgressSteps
    Inherits CollectionBase

#Region " Events "
    Public Event StepAsyncWorkDone(ByVal sender As ClassProgressSteps, ByVal e As ClassProgressStep)
    Public Event StepAsyncWorkError(ByVal sender As ClassProgressSteps, ByVal e As ClassProgressStep)
#End Region

#Region " Properties "
    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is outside 0 to Count - 1, so callers
    ''' must check the result for Nothing.
    ''' </summary>
    Default Public ReadOnly Property ItemValue(ByVal Index As Integer) As ClassProgressStep
        Get
            Try
                Return CType(List.Item(Index), ClassProgressStep)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Public ReadOnly Property ListCount() As Integer
        Get
            Return Me.Count
        End Get
    End Property
#End Region

#Region " Private Member "
    Private m_node As XmlNode = Nothing
    Private m_LocalPath As String = String.Empty
    Private m_RemotePath As String = String.Empty
    Private m_CurrentVersion As ClassVersionInfo = Nothing
#End Region

#Region " Public Member Property "
    Public Property Node() As XmlNode
        Get
            Return m_node
        End Get
        Set(ByVal Value As XmlNode)
            m_node = Value
        End Set
    End Property
    Public Property LocalPath() As String
        Get
            Return m_LocalPath
        End Get
        Set(ByVal Value As String)
            m_LocalPath = Value
        End Set
    End Property
    Public Property RemotePath() As String
        Get
            Return m_RemotePath
        End Get
        Set(ByVal Value As String)
            m_RemotePath = Value
        End Set
    End Property
    Public Property CurrentVersion() As ClassVersionInfo
        Get
            Return m_CurrentVersion
        End Get
        Set(ByVal Value As ClassVersionInfo)
            m_CurrentVersion = Value
        End Set
    End Property
#End Region

#Region " Public Constructor Overload "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal _node As XmlNode, ByVal _LocalPath As String, ByVal _RemotePath As String, ByVal _CurrentVersion As ClassVersionInfo)
        MyBase.New()
        m_node = _node
        m_LocalPath = _LocalPath
        m_RemotePath = _RemotePath
        m_CurrentVersion = _CurrentVersion
        FillList()
    End Sub
#End Region

#Region " XML Parsing List "
    ''' <summary>
    ''' Rebuilds the list from the stored node, creating one step per FILE or ACTION child in
    ''' document order.
    ''' </summary>
    Public Sub FillList()
        Dim i As Integer
        Dim m_type As String
        Dim m_ProgressStep As ClassProgressStep = Nothing

        ' With no node set, the method returns before clearing, so any existing steps stay in the
        ' list.
        If m_node Is Nothing Then Exit Sub

        ' Clearing first means a second call replaces the list instead of appending duplicates.
        InnerList.Clear()

        For i = 0 To m_node.ChildNodes.Count - 1
            ' Names are upper-cased before matching, so "file", "File" and "FILE" all create a
            ' file step.
            m_type = m_node.ChildNodes.Item(i).Name.ToUpper()
            Select Case m_type
                Case "FILE" ' File Steps
                    ' The step number is the child's position plus one, counted over every child
                    ' including skipped ones, so children FILE, a comment and ACTION get steps
                    ' numbered 1 and 3.
                    m_ProgressStep = New ClassProgressStep_File(m_node.ChildNodes.Item(i), i + 1, m_LocalPath, m_RemotePath, m_CurrentVersion)
                Case "ACTION" ' Action Steps
                    m_ProgressStep = New ClassProgressStepAction(m_node.ChildNodes.Item(i), i + 1, m_LocalPath, m_RemotePath, m_CurrentVersion)
                ' Any other child, including text and comment nodes whose Name is "#text" or
                ' "#comment", creates no step.
                Case Else
                    'Unknown steps
                    m_ProgressStep = Nothing
            End Select

            If Not m_ProgressStep Is Nothing Then
                ' Subscribing here lets a caller watch the collection's two events instead of each
                ' step's events.
                AddHandler m_ProgressStep.StepAsyncWorkDone, AddressOf ChildAsyncWorkDone
                AddHandler m_ProgressStep.StepAsyncWorkError, AddressOf ChildAsyncWorkError
                ' Adding through InnerList skips the CollectionBase OnInsert and OnValidate hooks.
                InnerList.Add(m_ProgressStep)
            End If
        Next
        m_ProgressStep = Nothing
    End Sub

    ''' <summary>
    ''' Drops the child's EventArgs and re-raises with the collection as sender and the finished
    ''' step as argument.
    ''' </summary>
    Private Sub ChildAsyncWorkDone(ByVal sender As ClassProgressStep, ByVal e As EventArgs)
        RaiseEvent StepAsyncWorkDone(Me, sender)
    End Sub
    Private Sub ChildAsyncWorkError(ByVal sender As ClassProgressStep, ByVal e As EventArgs)
        RaiseEvent StepAsyncWorkError(Me, sender)
    End Sub
#End Region

End Class
