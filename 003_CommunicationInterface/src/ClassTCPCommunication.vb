''' <summary>
''' Exchanges text and bytes with a remote host over an IPv4 TCP socket, serving InterfacePort and
''' InterfaceReader callers through one socket and raising each state change on both event families.
''' Connect resolves the host, opens a new socket with 2-second send and receive timeouts, and waits
''' up to ConnectionTimeOut for an asynchronous connect. It then drains stale input before raising
''' the connection events. Write and WriteBytes connect on demand before sending. Read and ReadByte
''' take only bytes already buffered and call TryReconnect when the socket is not connected.
''' OnGotDisconnection and OnGotConnectionError set _ConnectionState to Disconnected together with
''' raising their events.
''' </summary>
Public Class ClassTCPCommunication
	Implements InterfacePort
       Implements InterfaceReader

       Public Event GotConnection As InterfacePort.GotConnectionEventHandler Implements InterfacePort.GotConnection
       Public Event GotDisconnection As InterfacePort.GotDisconnectionEventHandler Implements InterfacePort.GotDisconnection
       Public Event GotConnectionError As InterfacePort.GotConnectionErrorEventHandler Implements InterfacePort.GotConnectionError
       Public Event GotDisconnectionError As InterfacePort.GotDisconnectionErrorEventHandler Implements InterfacePort.GotDisconnectionError
       Public Event GotAnswer As InterfacePort.GotAnswerEventHandler Implements InterfacePort.GotAnswer
       Public Event GotTimeout As InterfacePort.GotTimeoutEventHandler Implements InterfacePort.GotTimeout
       Public Event GotNoAnswer As InterfacePort.GotNoAnswerEventHandler Implements InterfacePort.GotNoAnswer

       Private Event GotReaderConnection As InterfaceReader.GotConnectionEventHandler Implements InterfaceReader.GotConnection
       Private Event GotReaderDisconnection As InterfaceReader.GotDisconnectionEventHandler Implements InterfaceReader.GotDisconnection
       Private Event GotReaderData As InterfaceReader.GotDataEventHandler Implements InterfaceReader.GotData
       Private Event GotReaderConnectionError As InterfaceReader.GotConnectionErrorEventHandler Implements InterfaceReader.GotConnectionError

       ''' <summary>
       ''' A new socket is created on every Connect, and Disconnect sets this to Nothing. Every I/O
       ''' method checks for Nothing before using it.
       ''' </summary>
       Private WithEvents _Socket As System.Net.Sockets.Socket
       Private _EndPoint As System.Net.IPEndPoint
       ''' <summary>
       ''' Becomes Connected only at the end of a successful Connect. Disconnect and both On helpers
       ''' set it back to Disconnected.
       ''' </summary>
       Private _ConnectionState As ClassScale.CommunicationStatus = ClassScale.CommunicationStatus.Disconnected
       Private _RemoteHostAddress As String = String.Empty
       Private _RemoteHostPort As String = String.Empty
       Private _UseProxy As Boolean
       Private _ProxyAddress As String = String.Empty
       Private _ProxyPort As String = String.Empty
       Private _Command As String = String.Empty
       Private _Answer As String = String.Empty
       ''' <summary>
       ''' TryReconnect sets this so that a failed Connect skips its Disconnect call, its
       ''' ErrorMessage and its connection error events. Connect's failure path clears it again.
       ''' </summary>
       Private _DontDisconnect As Boolean = False
       ''' <summary>
       ''' Milliseconds Connect waits for the asynchronous connect. With the default of 100, a host
       ''' slower than that counts as a failure.
       ''' </summary>
       Private _ConnectionTimeOut As Integer = 100


       Public Property RemoteHostAddress As String
           Get
               Return _RemoteHostAddress
           End Get
           Set(ByVal Value As String)
               _RemoteHostAddress = Value
           End Set
       End Property

       Public Property RemoteHostPort As String
           Get
               Return _RemoteHostPort
           End Get
           Set(ByVal Value As String)
               _RemoteHostPort = Value
           End Set
       End Property
       Public Property ProxyAddress As String
           Get
               Return _ProxyAddress
           End Get
           Set(ByVal Value As String)
               _ProxyAddress = Value
           End Set
       End Property

       Public Property ProxyPort As String
           Get
               Return _ProxyPort
           End Get
           Set(ByVal Value As String)
               _ProxyPort = Value
           End Set
       End Property


	Public ReadOnly Property ConnectionState() As ClassScale.CommunicationStatus Implements InterfacePort.CommunicationStatus
		Get
			Return _ConnectionState
		End Get
	End Property

       ''' <summary>
       ''' Max milliseconds to wait for each read operation
       ''' </summary>
       Public Property ReadTimeOut As Integer Implements InterfacePort.ReadTimeOut
           Get
               ' Reports 0 until Connect has created a socket.
               If _Socket Is Nothing Then
                   Return 0
               Else
                   Return CInt(_Socket.ReceiveTimeout)
               End If
           End Get
           Set(ByVal Value As Integer)
               ' The setter requires a socket from Connect. The value lasts only until the next
               ' Connect, which resets it to 2000.
               _Socket.ReceiveTimeout = Value
           End Set
       End Property
       ''' <summary>
       ''' Max milliseconds to wait for each write operation
       ''' </summary>
       Public Property WriteTimeOut As Integer Implements InterfacePort.WriteTimeOut
           Get
               If _Socket Is Nothing Then
                   Return 0
               Else
                   Return CInt(_Socket.SendTimeout)
               End If
           End Get
           Set(ByVal Value As Integer)
               ' Same rule as ReadTimeOut: a socket must exist, and the next Connect resets the
               ' value to 2000.
               _Socket.SendTimeout = Value
           End Set
       End Property

       ''' <summary>
       ''' Max milliseconds to wait for connexion to remote host
       ''' </summary>
       Public Property ConnectionTimeOut As Integer Implements InterfacePort.ConnectionTimeOut
           Get
               Return _ConnectionTimeOut
           End Get
           Set(ByVal Value As Integer)
               _ConnectionTimeOut = Value
           End Set
       End Property

       Sub New()

       End Sub
       ''' <summary>
       ''' Preconfiguration with Host address and port
       ''' </summary>
       ''' <param name="Address">Can be string address or string IP address</param>
       Sub New(ByVal Address As String, ByVal Port As String, ByVal UseProxy As Boolean, ByVal ProxyAddress As String, ByVal ProxyPort As String)
           ' Only stores the settings; no connection is attempted until Connect.
           Try
               _RemoteHostAddress = Address
               _RemoteHostPort = Port
               _UseProxy = UseProxy
               _ProxyAddress = ProxyAddress
               _ProxyPort = ProxyPort
           Catch ex As Exception

           End Try
       End Sub
       Public Sub SetTCPPort(ByVal Address As String, ByVal Port As String, ByVal UseProxy As Boolean, ByVal ProxyAddress As String, ByVal ProxyPort As String)
           Try
               _RemoteHostAddress = Address
               _RemoteHostPort = Port
               _UseProxy = UseProxy
               _ProxyAddress = ProxyAddress
               _ProxyPort = ProxyPort
           Catch ex As Exception

           End Try
       End Sub

       ''' <summary>
       ''' Owned by this instance and handed to the Shared callback in the connect state. Each
       ''' Connect replaces it.
       ''' </summary>
       Private connectDone As System.Threading.ManualResetEvent = Nothing
       ''' <summary>
       ''' Try to connect to remote host
       ''' </summary>
       Public Function Connect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Connect, InterfaceReader.Connect
           ' If either setting is Nothing, this returns False without events and leaves
           ' ErrorMessage untouched. An empty string passes this check and fails later.
           If _RemoteHostAddress Is Nothing Or _RemoteHostPort Is Nothing Then
               Return False
           End If
           Dim selectedIPAddress As System.Net.IPAddress
           Dim ret As Boolean = False
           Try

               Try
                   If System.Net.IPAddress.TryParse(_RemoteHostAddress, selectedIPAddress) Then
                       selectedIPAddress = System.Net.IPAddress.Parse(_RemoteHostAddress)
                   Else
                       ' The socket is created for IPv4, so the first IPv4 address of the host
                       ' is used.
                       selectedIPAddress = Nothing
                       For Each candidate As System.Net.IPAddress In System.Net.Dns.GetHostEntry(_RemoteHostAddress).AddressList
                           If candidate.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                               selectedIPAddress = candidate
                               Exit For
                           End If
                       Next
                   End If

                   ' If no IPv4 address was found, selectedIPAddress is Nothing and this
                   ' constructor throws. A non-numeric port makes CInt throw. Both cases land in
                   ' the failure Catch below.
                   _EndPoint = New System.Net.IPEndPoint(selectedIPAddress, CInt(_RemoteHostPort))

                   ' Closing any previous socket means each attempt starts from a fresh socket
                   ' with fresh timeouts.
                   If _Socket IsNot Nothing Then
                       _Socket.Close()
                       _Socket = Nothing
                   End If
                   _Socket = New System.Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)

                   _Socket.ReceiveTimeout = 2000 'a 2 secondi

                   _Socket.SendTimeout = 2000 'a 2 secondi

                   _Socket.ExclusiveAddressUse = True

                   connectDone = New System.Threading.ManualResetEvent(False)
                   ' The socket and its wait handle travel in AsyncState because the Shared
                   ' callback cannot read instance fields.
                   _Socket.BeginConnect(_EndPoint, AddressOf ConnectCallback, New Object() {_Socket, connectDone})

                   ' WaitOne returns after ConnectionTimeOut even if the connect is still pending.
                   ' The result is judged only by _Socket.Connected, so a connect that completes
                   ' after the wait still fails here.
                   connectDone.WaitOne(ConnectionTimeOut, False)
                   connectDone.Close()

                   If Not _Socket.Connected Then
                       ' This throws into the Catch below, which reports the failure unless
                       ' _DontDisconnect is set.
                       Throw New Exception("Cannot connect")
                   End If


                   'Prima del GotConnection pulisce il canale dai dati vecchi
                   Dim tsStart As Date = Now
                   ' Spins for 500 ms, yielding with Sleep(0), so data the host sends on connect
                   ' has time to arrive before draining. For example, 0.73 s elapsed gives
                   ' 0*1000+730 = 730, which ends the loop.
                   Do
                       Threading.Thread.Sleep(0)
                   Loop While CInt(New TimeSpan(Now.Ticks - tsStart.Ticks).Seconds * 1000 + New TimeSpan(Now.Ticks - tsStart.Ticks).Milliseconds) < 500

                   ' Each Receive takes up to 1025 bytes, since the bound 1024 gives 1025
                   ' elements. The loop discards all buffered input, so the first Read sees only
                   ' data sent after connecting.
                   Do While _Socket.Available <> 0
                       Dim sBuffer(1024) As Byte
                       _Socket.Receive(sBuffer)
                   Loop


                   ret = True

                   _ConnectionState = ClassScale.CommunicationStatus.Connected
                   ' Handler exceptions are swallowed so a failing subscriber cannot turn a
                   ' completed connect into a failure.
                   Try
                       RaiseEvent GotConnection(Me)
                       RaiseEvent GotReaderConnection(Me)
                   Catch ex2 As Exception

                   End Try
               Catch ex As Exception
                   ' On a normal failure, Disconnect closes the socket and raises the
                   ' disconnection events first, then the connection error events follow. During
                   ' TryReconnect, the unconnected socket is kept instead.
                   If Not _DontDisconnect Then
                       ret = False
                       ErrorMessage = ex.Message
                       Disconnect(ErrorMessage)
                       OnGotConnectionError(ex.Message)
                   End If
                   _DontDisconnect = False
               End Try
           Finally
               ' Runs on success and failure alike, since the endpoint is only needed for
               ' BeginConnect.
               _EndPoint = Nothing
           End Try

           Return ret
       End Function

       ''' <summary>
       ''' Shared; the socket and its wait handle arrive in AsyncState. It completes the connect
       ''' and signals completion whether the connect succeeded or failed.
       ''' </summary>
       Private Shared Sub ConnectCallback(ByVal ar As System.IAsyncResult)
           Dim state As Object() = DirectCast(ar.AsyncState, Object())
           Try
               ' A failed EndConnect is ignored; Connect detects the failure through
               ' _Socket.Connected.
               DirectCast(state(0), System.Net.Sockets.Socket).EndConnect(ar)
           Catch ex As Exception
           End Try
           Try
               ' Signal that the connection has been made.
               If ar.IsCompleted Then
                   ' After a timeout, Connect may already have closed this handle. Set then
                   ' throws, and the Catch absorbs it.
                   DirectCast(state(1), System.Threading.ManualResetEvent).Set()
               End If
           Catch ex As Exception
           End Try
       End Sub

       ''' <summary>
       ''' Disconnect from remote host
       ''' </summary>
       Public Function Disconnect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Disconnect, InterfaceReader.Disconnect
           ' With no socket, the result stays at the function default False and no event is
           ' raised, but the state is still set to Disconnected.
           If _Socket IsNot Nothing Then
               Try
                   ' Shutdown is attempted only when both endpoints are set. The socket is
                   ' closed below in every case.
                   If Not (_Socket.RemoteEndPoint Is Nothing Or _Socket.LocalEndPoint Is Nothing) Then
                       If _Socket.Connected Then
                           _Socket.Shutdown(Net.Sockets.SocketShutdown.Both)
                       End If

                   End If
                   Disconnect = True

                   ' Handlers run before the Finally closes the socket, so they still see a
                   ' non-Nothing _Socket.
                   OnGotDisconnection()
               Catch ex As Exception
                   Disconnect = False
                   ErrorMessage = ex.Message
                   RaiseEvent GotDisconnectionError(Me, ex.Message)
               Finally
                   ' The socket is closed and cleared even when Shutdown throws, so every call
                   ' with a socket ends with none.
                   _Socket.Close()
                   _Socket = Nothing
               End Try
           End If
           _EndPoint = Nothing
           _ConnectionState = ClassScale.CommunicationStatus.Disconnected
       End Function
       ''' <summary>
       ''' Send data to remote host
       ''' </summary>
       Public Function Write(ByVal Value As String) As Boolean Implements InterfacePort.Write
           ' Only an existing but unconnected socket triggers a reconnect. With no socket at all,
           ' Write reports disconnection and returns False without connecting.
           If _Socket IsNot Nothing Then
               _Command = Value
               Try
                   If Not _Socket.Connected Then
                       Dim ErrMsg As String = ""
                       If Not Me.Connect(ErrMsg) Then
                           RaiseEvent GotDisconnection(Me)
                           RaiseEvent GotReaderDisconnection(Me)
                           Return False
                       End If
                   End If
                   ' Under ASCII encoding, characters outside ASCII are sent as '?'.
                   Dim msg As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(_Command)
                   Dim bytes As Integer = _Socket.Send(msg)
                   Write = True
               Catch ex As Exception
                   Write = False
                   If _Socket.Connected Then
                       ' Disconnect(True) keeps the socket object reusable, so a later Write or
                       ' Read on this instance can try to connect again.
                       _Socket.Disconnect(True)
                   End If
                   RaiseEvent GotDisconnection(Me)
                   RaiseEvent GotReaderDisconnection(Me)
               End Try
           Else
               RaiseEvent GotDisconnection(Me)
               RaiseEvent GotReaderDisconnection(Me)
               Return False
           End If
       End Function
       ''' <summary>
       ''' Read answer coming from remote host
       ''' </summary>
       ''' <returns>Returns read data</returns>
       ''' <remarks>Returns string.empty if timeout for reading expired</remarks>
       Public Function Read() As String Implements InterfacePort.Read, InterfaceReader.Read
           ' The loop appends chunks until Available is 0. A message still in transit can
           ' therefore arrive split across several Read calls. Incoming bytes are decoded with
           ' Encoding.Default, not ASCII as in Write.
           Dim buffer(1024) As Byte, rx As Integer
           ' This local hides the _Answer field, so the field is not updated by Read.
           Dim _Answer As String = String.Empty

           Try
               If _Socket IsNot Nothing Then
                   If _Socket.Connected Then
                       If _Socket.Available > 0 Then
                           While _Socket.Available > 0
                               rx = _Socket.Receive(buffer)
                               _Answer = _Answer + System.Text.Encoding.Default.GetString(buffer, 0, rx)
                           End While
                       Else
                           ' The socket is connected but nothing is buffered, so this returns an
                           ' empty string after GotNoAnswer.
                           RaiseEvent GotNoAnswer()
                       End If
                   Else
                       ' This call returns an empty string. Received data can only come from a
                       ' later Read once the reconnect succeeds.
                       TryReconnect()
                   End If
               End If
           Catch ex As Exception

           End Try
           Return _Answer
       End Function

       Public Function WriteBytes(ByVal data As Byte()) As Boolean Implements InterfacePort.WriteBytes
           If _Socket IsNot Nothing Then
               Try
                   If Not _Socket.Connected Then
                       Dim ErrMsg As String = ""
                       If Not Me.Connect(ErrMsg) Then
                           RaiseEvent GotDisconnection(Me)
                           RaiseEvent GotReaderDisconnection(Me)
                           Return False
                       End If
                   End If
                   Dim bytes As Integer = _Socket.Send(data)
                   WriteBytes = True
               Catch ex As Exception
                   WriteBytes = False
                   If _Socket.Connected Then
                       _Socket.Disconnect(True)
                   End If
                   RaiseEvent GotDisconnection(Me)
                   RaiseEvent GotReaderDisconnection(Me)
               End Try
           Else
               RaiseEvent GotDisconnection(Me)
               RaiseEvent GotReaderDisconnection(Me)
               Return False
           End If
       End Function
       ''' <summary>
       ''' Returns Nothing, not an empty array, when there is no socket, it is not connected,
       ''' nothing is buffered or an exception occurs. Bytes already received before an exception
       ''' are discarded.
       ''' </summary>
       Public Function ReadByte() As Byte() Implements InterfacePort.ReadByte
           Dim buffer(1024) As Byte, rx As Integer
           Dim _Answer() As Byte

           Try
               If _Socket IsNot Nothing Then
                   If _Socket.Connected Then
                       If _Socket.Available > 0 Then
                           Dim Lista As New List(Of Byte)
                           While _Socket.Available > 0
                               rx = _Socket.Receive(buffer)
                               ' Only the rx bytes received are copied, since the rest of the
                               ' buffer holds old data.
                               For i As Integer = 0 To rx - 1
                                   Lista.Add(buffer(i))
                               Next
                           End While
                           _Answer = Lista.ToArray
                       Else
                           RaiseEvent GotNoAnswer()
                       End If
                   Else
                       TryReconnect()
                   End If
               End If
           Catch ex As Exception

           End Try
           Return _Answer
       End Function

       ''' <summary>
       ''' Disconnect raises the disconnection events, and then _DontDisconnect keeps a failed
       ''' Connect silent. If Connect fails after creating its socket, that unconnected socket
       ''' remains, so the next Read or ReadByte retries. If it fails before creating one, _Socket
       ''' stays Nothing and reads just return nothing.
       ''' </summary>
       Public Sub TryReconnect() Implements InterfacePort.TryReconnect
           Try
               Disconnect(String.Empty)
               _DontDisconnect = True
               Connect(String.Empty)
           Catch ex As Exception
               RaiseEvent GotDisconnection(Me)
               RaiseEvent GotReaderDisconnection(Me)
           End Try
       End Sub
       ''' <summary>
       ''' Used by Connect's failure path so the state and both error events change together.
       ''' </summary>
       Private Sub OnGotConnectionError(ByVal ex As String)
           _ConnectionState = ClassScale.CommunicationStatus.Disconnected
           RaiseEvent GotConnectionError(Me, ex)
           RaiseEvent GotReaderConnectionError(Me, ex)
       End Sub
       ''' <summary>
       ''' Used by Disconnect so the state and both disconnection events change together.
       ''' </summary>
       Private Sub OnGotDisconnection()
           _ConnectionState = ClassScale.CommunicationStatus.Disconnected
           RaiseEvent GotDisconnection(Me)
           RaiseEvent GotReaderDisconnection(Me)
       End Sub
   End Class
