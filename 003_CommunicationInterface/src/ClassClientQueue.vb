' Keeps a list of socket clients, each with a command and a state. AddClient inserts a new entry,
' or for a socket already listed only updates its state. GetFlag reads the state back, UpdateState
' changes it for a listed socket, and ClearQueue empties the list. Entries are matched by socket
' reference with Is, and each of the four methods swallows exceptions.
Imports System.Net.Sockets
Imports CommunicationInterface.ClassScale

Public Class ClassClientQueue

    Private _ClientQueue As List(Of ClassClientInQueue)
    ''' <summary>
    ''' Only AddClient uses this guard: while it is True, a second AddClient call returns at once
    ''' without adding or updating anything. It is a plain Boolean that is tested and then set, and
    ''' the other methods ignore it.
    ''' </summary>
    Private _Semaphore As Boolean = False

    ' Valori che assume FL all'interno della coda
    Public Enum State
        Normal = 0
        ReceivedAnswer
        IsWaiting
    End Enum

    ''' <summary>
    ''' Hands out the list object itself, so outside code can change it without passing AddClient's
    ''' guard; if it is set to Nothing, the next AddClient creates a new list.
    ''' </summary>
    Public Property ClientQueue() As List(Of ClassClientInQueue)
        Get
            Return _ClientQueue
        End Get
        Set(ByVal value As List(Of ClassClientInQueue))
            _ClientQueue = value
        End Set
    End Property

    Public Sub New()
        _ClientQueue = Nothing
        _ClientQueue = New List(Of ClassClientInQueue)
    End Sub

    Public Sub AddClient(ByVal Client As Socket, ByVal Command As String, ByVal State As State)
        ' Aggiunge un client alla coda
        Dim ClientInQueue As ClassClientInQueue
        ClientInQueue = Nothing
        If Not _Semaphore Then
            _Semaphore = True
            Try
                If _ClientQueue Is Nothing Then _ClientQueue = New List(Of ClassClientInQueue)
                If Not Client Is Nothing Then
                    ' Ricerca che il client non sia già stato inserito
                    For Each ClientInQueue In _ClientQueue
                        If ClientInQueue.Client Is Client Then
                            ' For a socket that is already listed, only the state changes and the
                            ' stored Command stays the same. Exit Sub still runs Finally, which
                            ' clears the guard.
                            ClientInQueue.State = State
                            ClientInQueue = Nothing
                            Exit Sub
                        End If
                    Next

                    ClientInQueue = New ClassClientInQueue
                    ClientInQueue.Client = Client
                    ClientInQueue.State = State
                    ClientInQueue.Command = Command

                    _ClientQueue.Add(ClientInQueue)
                End If
            Catch ex As Exception
            Finally
                If Not ClientInQueue Is Nothing Then ClientInQueue = Nothing
                _Semaphore = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns Normal when the list is Nothing, the socket is not listed or an exception occurs, so
    ''' a missing client looks the same as a Normal one.
    ''' </summary>
    Public Overloads Function GetFlag(ByVal Client As System.Net.Sockets.Socket) As ClassScale.ClientState
        Dim ClientInQueue As ClassClientInQueue = Nothing
        Dim FoundClient As ClassClientInQueue = Nothing
        Dim Handled As Boolean = False
        Dim _State As ClassScale.ClientState = ClientState.Normal
        Try
            If Not _ClientQueue Is Nothing Then
                ClientInQueue = New ClassClientInQueue
                ClientInQueue.Client = Client
                For Each FoundClient In ClientQueue
                    If FoundClient.Client Is ClientInQueue.Client Then
                        _State = FoundClient.State
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
            If Not ClientInQueue Is Nothing Then ClientInQueue = Nothing
            If Not FoundClient Is Nothing Then FoundClient = Nothing
        End Try
        Return _State
    End Function

    ''' <summary>
    ''' Does nothing for a socket that is not listed; only AddClient creates entries.
    ''' </summary>
    Public Overloads Sub UpdateState(ByVal Client As System.Net.Sockets.Socket, ByVal State As State)
        Dim ClientInQueue As ClassClientInQueue = Nothing
        Dim FoundClient As ClassClientInQueue = Nothing
        Try
            If Not _ClientQueue Is Nothing Then
                ClientInQueue = New ClassClientInQueue
                ClientInQueue.Client = Client
                If Not Client Is Nothing Then
                    For Each FoundClient In ClientQueue
                        If FoundClient.Client Is ClientInQueue.Client Then
                            FoundClient.State = State
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
        Finally
            If Not ClientInQueue Is Nothing Then ClientInQueue = Nothing
            If Not FoundClient Is Nothing Then FoundClient = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Empties the existing list object rather than replacing it, so references taken through
    ''' ClientQueue see the empty list.
    ''' </summary>
    Public Overloads Sub ClearQueue()
        Try
            If Not _ClientQueue Is Nothing Then _ClientQueue.Clear()
        Catch ex As Exception
        End Try
    End Sub

End Class
