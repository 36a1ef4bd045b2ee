' Listens for UDP datagrams on one local port on a background thread and hands each datagram to
' every registered client whose remote IP matches the sender's address. Connect starts the thread
' and blocks on a shared AutoResetEvent until the socket is opened, rethrowing any failure to open
' it. Close raises a stop flag and waits on the same event for the thread to close the socket. The
' thread polls the socket every few milliseconds instead of blocking, so it can see the stop flag
' and the end of the creating thread.
Imports System.Net.Sockets
Imports System.Net

Public Class ClassUDPReceiver

#Region " Private Members"
    Private _Listener As UdpClient = Nothing
    Private _ConnectionEx As System.Exception = Nothing ' Connection exception
    Private _DisconnectionEx As System.Exception = Nothing ' Disconnection exception
    Private _AsyncFlag As New Threading.AutoResetEvent(False)
    Private _StopReceiveFlag As Boolean = False
    Private _SyncObj As New Object
    ''' <summary>
    ''' This is captured when the instance is constructed, and the listener loop ends once this
    ''' thread is no longer alive.
    ''' </summary>
    Private _MainThread As Threading.Thread = Threading.Thread.CurrentThread
    ''' <summary>
    ''' Receive overwrites this with the sender of each datagram, and the client match compares
    ''' against that sender.
    ''' </summary>
    Private _ReceiveEP As New IPEndPoint(IPAddress.Any, 0)
#End Region

#Region " Public properties & fields"
    Private m_LocalPort As Integer = 0
    Public ReadOnly Property LocalPort() As Integer
        Get
            Return m_LocalPort
        End Get
    End Property

    Private m_Clients As New List(Of ClassUDPCommunication)
    Public Property Clients() As List(Of ClassUDPCommunication)
        Get
            Return m_Clients
        End Get
        Set(ByVal value As List(Of ClassUDPCommunication))
            m_Clients = value
        End Set
    End Property
#End Region

#Region " Constructor"

    Public Sub New(ByVal _LocalPort As Integer)
        m_LocalPort = _LocalPort
    End Sub

#End Region

#Region " Public sub procedures"

    Public Sub Connect()
        _ConnectionEx = Nothing
        SyncLock _SyncObj
            _StopReceiveFlag = False
        End SyncLock
        _AsyncFlag.Reset()
        Dim _ListenerThread As New System.Threading.Thread(AddressOf CicleListener)
        _ListenerThread.Start()
        ' The listener thread's first Set releases this wait, after the UdpClient is created or
        ' its creation fails; the AutoResetEvent then returns to unsignalled, ready for Close.
        _AsyncFlag.WaitOne()
        If (_ConnectionEx IsNot Nothing) Then
            Throw (_ConnectionEx)
        End If
    End Sub

    Public Sub Close()
        _DisconnectionEx = Nothing
        _StopReceiveFlag = True
        ' This waits at most 200 ms for the thread's second Set; if the loop has not ended by
        ' then, Close returns anyway.
        _AsyncFlag.WaitOne(200)
        If (_DisconnectionEx IsNot Nothing) Then
            Throw (_DisconnectionEx)
        End If
    End Sub

#End Region

#Region " Internal routines"

    Private Sub CicleListener()
        Try
            Try
                _Listener = New UdpClient(LocalPort)
            Catch Ex As System.Exception
                _ConnectionEx = Ex
            End Try
            _AsyncFlag.Set()

            Do
                Threading.Thread.Sleep(5) ' Allow other working threads to execute...
                If (Not _MainThread.IsAlive) Then Exit Do ' Securely terminate
                If (_StopReceiveFlag) Then Exit Do ' User request to terminate thread
                ' Checking Available first keeps Receive from blocking, so the loop keeps testing
                ' its exit conditions.
                If (_Listener.Client.Available > 0) Then
                    Try
                        Dim _Data As Byte() = _Listener.Receive(_ReceiveEP)
                        For Each _Client As ClassUDPCommunication In Clients
                            ' Matching uses only the sender IP, compared as a string, so clients
                            ' sharing an IP each get the same datagram and the sender port is
                            ' ignored.
                            If (_Client.RemoteIP = _ReceiveEP.Address.ToString) Then
                                SyncLock _SyncObj
                                    _Client.ReceivedData(_Data)
                                End SyncLock
                            End If
                        Next
                    Catch Ex As System.Exception
                        ' A failed receive or client (a reset from an unreachable port, a client
                        ' removed meanwhile) loses this datagram only; the listener goes on.
                    End Try
                End If
            Loop

            _Listener.Close()
            _Listener = Nothing
            ' Close is signalled only when a stop was requested, not when the loop ended because
            ' the creating thread died.
            If (_StopReceiveFlag) Then
                SyncLock _SyncObj
                    _StopReceiveFlag = False
                End SyncLock
                _AsyncFlag.Set()
            End If

        Catch Ex As System.Exception
            If (_Listener IsNot Nothing) Then
                _Listener.Close()
                _Listener = Nothing
            End If
            If (_StopReceiveFlag) Then
                _DisconnectionEx = Ex
            End If
        End Try
    End Sub

#End Region

End Class
