' Carries details of one HTTP connection to event handlers: the absolute URL requested, its port,
' a status text and optional start and end times. The three constructors differ only in how many
' times they take; a time that is not passed keeps the default Date value. A null request gives an
' empty URL and port 0.
Imports System.Net

Public Class LiveUpdateConnectionEventArgs
    Inherits EventArgs

#Region " Properties "
    Public ReadOnly Property RequestedUrl() As String
        Get
            Return m_RequestedUrl
        End Get
    End Property
    Public ReadOnly Property Port() As Integer
        Get
            Return m_Port
        End Get
    End Property
    Public ReadOnly Property ConnectionStatus() As String
        Get
            Return m_ConnectionStatus
        End Get
    End Property
    Public ReadOnly Property ConnectionStartTime() As Date
        Get
            Return m_ConnectionStartTime
        End Get
    End Property
    Public ReadOnly Property ConnectionEndTime() As Date
        Get
            Return m_ConnectionEndTime
        End Get
    End Property
#End Region

#Region " Private Member "
    Private m_RequestedUrl As String = ""
    ''' <summary>
    ''' Every constructor overwrites this 80, with the request's port or with 0 for a null request.
    ''' </summary>
    Private m_Port As Integer = 80
    Private m_ConnectionStatus As String = ""
    Private m_ConnectionStartTime As Date = Nothing
    Private m_ConnectionEndTime As Date = Nothing
#End Region

#Region " Constructor Overload "
    Public Sub New(ByVal m_rqst As HttpWebRequest, ByVal m_status As String)
        If Not m_rqst Is Nothing Then
            m_RequestedUrl = m_rqst.Address.AbsoluteUri
            m_Port = m_rqst.Address.Port
        Else
            m_RequestedUrl = String.Empty
            m_Port = 0
        End If
        m_ConnectionStatus = m_status
    End Sub
    ''' <summary>
    ''' Adds a start time; the end time stays at the default Date value.
    ''' </summary>
    Public Sub New(ByVal m_rqst As HttpWebRequest, ByVal m_status As String, ByVal m_start As Date)
        If Not m_rqst Is Nothing Then
            m_RequestedUrl = m_rqst.Address.AbsoluteUri
            m_Port = m_rqst.Address.Port
        Else
            m_RequestedUrl = String.Empty
            m_Port = 0
        End If
        m_ConnectionStatus = m_status
        m_ConnectionStartTime = m_start
    End Sub
    ''' <summary>
    ''' Sets every field, for reporting a connection that has both started and finished.
    ''' </summary>
    Public Sub New(ByVal m_rqst As HttpWebRequest, ByVal m_status As String, ByVal m_start As Date, ByVal m_end As Date)
        If Not m_rqst Is Nothing Then
            m_RequestedUrl = m_rqst.Address.AbsoluteUri
            m_Port = m_rqst.Address.Port
        Else
            m_RequestedUrl = String.Empty
            m_Port = 0
        End If
        m_ConnectionStatus = m_status
        m_ConnectionStartTime = m_start
        m_ConnectionEndTime = m_end
    End Sub
#End Region

End Class
