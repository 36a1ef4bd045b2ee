' Holds one entry of the client queue: a socket, the command text stored with it, and a state.
' ClassClientQueue finds entries by comparing the socket reference.
Imports System.Net.Sockets
Public Class ClassClientInQueue

    Private _Client As Socket
    Private _Command As String
    Private _State As ClientState

    ''' <summary>
    ''' Values 0 to 2 match those of ClassClientQueue.State, which AddClient and UpdateState assign
    ''' into this enum by number.
    ''' </summary>
    Public Enum ClientState
        Normal = 0
        ReceivedAnswer
        IsWaiting
    End Enum

    Public Property [Client]() As System.Net.Sockets.Socket
        Get
            Return Me._Client
        End Get
        Set(ByVal value As System.Net.Sockets.Socket)
            Me._Client = value
        End Set
    End Property

    Public Property [State]() As ClientState
        Get
            Return Me._State
        End Get
        Set(ByVal value As ClientState)
            Me._State = value
        End Set
    End Property

    Public Property [Command]() As String
        Get
            Return Me._Command
        End Get
        Set(ByVal value As String)
            Me._Command = value
        End Set
    End Property

    ''' <summary>
    ''' A new entry has no socket, an empty command and the state Normal.
    ''' </summary>
    Public Sub New()
        _Client = Nothing
        _Command = String.Empty

        _Client = Nothing
        _Command = String.Empty
        _State = ClientState.Normal
    End Sub

End Class
