' Defines mass units of measure, a process-wide default command string, a TCP server that splits
' incoming text into suffix-terminated commands, and a UDP port that implements InterfacePort and
' InterfaceReader. ClassUMs builds a fixed list of units when it is constructed and preselects the
' first one. ClassTCPListener binds and listens in StartListen, accepts clients on a background
' thread, and reads from each client asynchronously, raising GotCommand once per complete command.
' Replies go back through SendAnswer with the configured terminator appended.
' ClassUDPCommunication must reach the Connected state through Connect before Write sends
' anything, Read takes queued datagrams one at a time, and Close returns it to Disconnected.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

#Region "UM"
''' <summary>
''' Holds one unit of measure as a label and a numeric factor; ClassUMs fills both values.
''' </summary>
Public Class ClassUM

#Region "Declarations"

    Private _Description As String = String.Empty             'descrizione dell' UM
    ''' <summary>
    ''' In the list built by ClassUMs the factors are expressed against "g", whose factor is 1, so
    ''' "kg" is 1000 and "mg" is 0.001.
    ''' </summary>
    Private _ConversionFactor As Decimal = 0                  'fattore di conversione
#End Region

#Region "Public Properties"
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property ConversionFactor() As Decimal
        Get
            Return _ConversionFactor
        End Get
        Set(ByVal value As Decimal)
            _ConversionFactor = value
        End Set
    End Property
#End Region

End Class
#End Region

#Region "UMs"
''' <summary>
''' Holds the available units together with the unit currently chosen; callers may replace either
''' one through the properties.
''' </summary>
Public Class ClassUMs
    Private _UMs As List(Of ClassUM) = Nothing 'collezione di unità di misura di massa utilizzabili
    Private _SelectedUM As ClassUM = Nothing   'unità di misura di massa selezionata

#Region "Public Properties"
    Public Property UMs() As List(Of ClassUM)
        Get
            Return _UMs
        End Get
        Set(ByVal value As List(Of ClassUM))
            _UMs = value
        End Set
    End Property

    Public Property SelectedUM() As ClassUM
        Get
            Return _SelectedUM
        End Get
        Set(ByVal value As ClassUM)
            _SelectedUM = value
        End Set
    End Property
#End Region

#Region "Costructor"
    ''' <summary>
    ''' The list is built here and is not reloaded later, so adding a unit means adding an AddUM
    ''' call before the selection step.
    ''' </summary>
    Public Sub New()

        _UMs = Nothing
        _SelectedUM = Nothing
        _UMs = Nothing
        SelectedUM = Nothing
        Try
            'crea e popola la collezione di umità di misura
            _UMs = New List(Of ClassUM)             'carica le UM disponibili
            ' The order of these calls sets the list order, and index 0 ("kg") becomes the default
            ' selection below.
            AddUM("kg", 1000)                       'kilogrammi
            AddUM("g", 1)                           'grammi
            AddUM("mg", 0.001)                      'milligrammi
            AddUM("lb", 453.59237)                  'libbra

            'seleziona la unità di misura di riferimento
            If _UMs IsNot Nothing Then
                ' The Count check keeps SelectedUM at Nothing, not an exception, if no unit could
                ' be added.
                If _UMs.Count > 0 Then

                    _SelectedUM = _UMs(0)
                End If
            End If

        Catch ex As Exception
            ' If anything fails while building, UMs is left as Nothing, so callers must check it
            ' for Nothing before use.
            _UMs = Nothing
        Finally

        End Try

    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Does nothing when _UMs is Nothing, so it must run after the list exists; duplicates are not
    ''' checked, and adding the same label twice gives two entries.
    ''' </summary>
    Private Sub AddUM(ByVal Description As String, ByVal ConversionFactor As Decimal)
        Dim UMDef As ClassUM = Nothing

        If _UMs IsNot Nothing Then
            Try
                UMDef = New ClassUM
                UMDef.Description = Description
                UMDef.ConversionFactor = ConversionFactor
                _UMs.Add(UMDef)
            Catch ex As Exception
            Finally
                UMDef = Nothing
            End Try
        End If
    End Sub
#End Region

End Class
#End Region

#Region "Common"
''' <summary>
''' Module members are shared across the whole process, so a change to the command made by one
''' caller is seen by every later reader.
''' </summary>
Public Module Common
    'funzioni di utilità generiche

    'comando per la comunicazione con la bilancia su porta seriale
    Private _DefaultCommunicationCommand As String = "RALL"
    ''' <summary>
    ''' Starts out as "RALL" and keeps any value assigned to it, including an empty string.
    ''' </summary>
    Public Property DefaultCommunicationCommand() As String
        Get
            Return _DefaultCommunicationCommand
        End Get
        Set(ByVal value As String)
            _DefaultCommunicationCommand = value
        End Set
    End Property

End Module
#End Region

#Region "Class TCP Server"

''' <summary>
''' Accepts TCP clients on a background thread and keeps a separate receive buffer for each client,
''' so partial commands from different clients never mix.
''' </summary>
Public Class ClassTCPListener
    ''' <summary>
    ''' VB array bounds are inclusive, so New Byte(BUFF_SIZE) {} gives 1025 bytes, and that full
    ''' length is what BeginReceive is allowed to fill.
    ''' </summary>
    Private Const BUFF_SIZE As Integer = 1024 ' recomended size

#Region "Event Declarations"
    ' events
    Public Event OnLine()
    Public Event OffLine()
    ''' <summary>
    ''' Raised on a thread-pool thread from ReceiveCallBack, once per command, with the suffix
    ''' already removed; handlers can reply through SendAnswer using the same Client.
    ''' </summary>
    Public Event GotCommand(ByVal Client As Socket, ByVal Command As String)
    ''' <summary>
    ''' Raised on the listener thread right after Accept, before the first receive is started for
    ''' that client.
    ''' </summary>
    Public Event ClientConnected(ByVal Client As Socket)
#End Region

#Region "Declarations"
    ' member variables
    Private _Listener As Socket = Nothing
    Private _IPHostInfo As IPHostEntry = Nothing
    Private _IPAddress As IPAddress = Nothing
    Private _LocalEndPoint As IPEndPoint = Nothing
    Private _Buffer As Byte() = New Byte(BUFF_SIZE) {}

    Private _ConnectionState As ClassScale.CommunicationStatus = ClassScale.CommunicationStatus.OffLine
    Private _CommandTerminator As String = String.Empty
    ''' <summary>
    ''' The text that ends a command in incoming data; SendAnswer appends _CommandTerminator to
    ''' outgoing answers instead.
    ''' </summary>
    Private _ReceivingSuffix As String = String.Empty

    Private _ReceivedStringBuffer As String = String.Empty
    Private _Command As String = String.Empty
    Private _Answer As String = String.Empty
    ''' <summary>
    ''' Loop flag read by Listen and by every ReceiveCallBack; when it is False, no new receive is
    ''' started.
    ''' </summary>
    Private _Accept As Boolean = False

    ' buffers of one connected client
    Private Class ClientState
        Public Client As Socket = Nothing
        Public Buffer As Byte() = New Byte(BUFF_SIZE) {}
        Public ReceivedStringBuffer As String = String.Empty
    End Class
#End Region

#Region "Public Properties"
    Public ReadOnly Property CommunicationStatus() As ClassScale.CommunicationStatus
        Get
            Return _ConnectionState

        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns True only when resolving, binding, listening and starting the thread all succeed;
    ''' any exception raises OffLine and returns False, and calling it again first closes the
    ''' previous listener.
    ''' </summary>
    Public Function StartListen(ByVal IPAddress As String, ByVal TCPPort As Integer, ByVal MaxPendingConnectionQueueLenght As Integer, ByVal CommandTerminator As String, ByVal ReceivingSuffix As String) As Boolean
        ' creates the socket - replaces the starting IP address information
        ' with the client network IP address or the IP address the client 
        Dim BLConnectOK As Boolean

        If _Listener IsNot Nothing Then
            ' close listener and arrests threading
            If _Listener.Connected Then
                _Listener.Disconnect(False)
            End If
            _Listener.Close()
            _Listener = Nothing
        End If
        _Listener = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

        If _Listener Is Nothing = False Then
            Dim ip As Net.IPAddress
            Dim CollIP As Net.IPAddress()
            Dim tmr As Threading.Thread

            Try
                _IPHostInfo = Net.Dns.GetHostEntry(IPAddress)
                CollIP = _IPHostInfo.AddressList

                For Each ip In CollIP
                    If ip.ToString = IPAddress Then
                        _IPAddress = ip
                        Exit For
                    End If
                Next

                _ReceivedStringBuffer = String.Empty
                _LocalEndPoint = New IPEndPoint(_IPAddress, TCPPort)

                _Listener.Bind(_LocalEndPoint)
                ' The argument is the backlog, meaning how many connections may wait for Accept
                ' before new ones are refused.
                _Listener.Listen(MaxPendingConnectionQueueLenght)

                ' These values are stored before the accept thread starts, so the first receive
                ' callback already sees the right suffix.
                _CommandTerminator = CommandTerminator
                _ReceivingSuffix = ReceivingSuffix

                _Accept = True
                tmr = New System.Threading.Thread(AddressOf Listen)
                ' A background thread does not keep the process alive, so the application can exit
                ' while Accept is still blocking.
                tmr.IsBackground = True
                tmr.Start()

                ' OnLine is raised before _ConnectionState changes, so a handler that reads
                ' CommunicationStatus at that point still sees the previous value.
                RaiseEvent OnLine()

                _ConnectionState = ClassScale.CommunicationStatus.OnLine
                BLConnectOK = True

            Catch Ex As Exception
                RaiseEvent OffLine()
                _ConnectionState = ClassScale.CommunicationStatus.OffLine
                BLConnectOK = False

            End Try

        Else
            ' error
            BLConnectOK = False

        End If

        Return BLConnectOK

    End Function

    ''' <summary>
    ''' Closing the listener makes the Accept that is blocking in Listen throw, and that ends the
    ''' accept loop; clients that are already connected are closed by their next ReceiveCallBack,
    ''' because _Accept is now False.
    ''' </summary>
    Public Sub StopListen()
        ' close listener and arrests threading
        If _Listener IsNot Nothing Then

            Try
                If _Listener IsNot Nothing AndAlso _Listener.Connected Then
                    _Listener.Disconnect(True)
                    _Listener.Shutdown(SocketShutdown.Both)

                End If
                _Listener.Close()

                _Listener = Nothing

                RaiseEvent OffLine()
            Catch Ex As Exception

            End Try
        End If
        ' This is set even when the listener was already Nothing, so calling StopListen twice is
        ' harmless.
        _Accept = False
        _ConnectionState = ClassScale.CommunicationStatus.OffLine

    End Sub

    ''' <summary>
    ''' Runs on the thread started by StartListen and blocks in Accept for each client; any
    ''' exception, including the one caused by StopListen closing the socket, ends the loop quietly.
    ''' </summary>
    Private Sub Listen()

        Dim Client As Socket

        Try
            While _Accept

                Client = New Socket(_Listener.AddressFamily, _Listener.SocketType, _Listener.ProtocolType)
                Client.Close()
                Client = _Listener.Accept
                RaiseEvent ClientConnected(Client)

                ' begin receiving
                Dim State As New ClientState
                State.Client = Client
                ' Each client gets its own ClientState and its own receive chain, which
                ' ReceiveCallBack keeps going until the connection ends.
                Client.BeginReceive(State.Buffer, 0, State.Buffer.Length, SocketFlags.None, AddressOf ReceiveCallBack, State)

            End While

        Catch Ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Completes one asynchronous receive. It decodes the bytes as ASCII, raises GotCommand for
    ''' each complete command, then either starts the next receive or closes the client; any
    ''' exception closes the client.
    ''' </summary>
    Private Sub ReceiveCallBack(ByVal InterfaceAsyncResult As IAsyncResult)
        Dim BLResend As Boolean = False
        Dim Client As Socket = Nothing
        Dim State As ClientState
        Dim Command As String
        Dim read As Integer
        Dim dtTime As DateTime

        Dim Ip As Net.IPEndPoint
        Dim AddressBytes() As Byte

        Dim idx As Integer = 0
        Dim IpAddress As String = ""
        Dim port As String = ""

        Try

            ' get socket And read buffer
            State = CType(InterfaceAsyncResult.AsyncState, ClientState)
            Client = State.Client

            ' get received bytes
            read = Client.EndReceive(InterfaceAsyncResult)

            Ip = CType(Client.RemoteEndPoint, Net.IPEndPoint)
            AddressBytes = Ip.Address.GetAddressBytes
            'Format IP
            idx = 0
            IpAddress = ""
            port = ""
            For idx = 0 To AddressBytes.Length - 1
                IpAddress += (AddressBytes(idx)).ToString & "."
            Next
            If IpAddress.EndsWith(".") Then IpAddress = IpAddress.Substring(0, IpAddress.LastIndexOf("."))

            port = (CType(Client.RemoteEndPoint, Net.IPEndPoint).Port).ToString

            ' read data
            If State.ReceivedStringBuffer.Length > 255 Then
                ' When the buffer passes 255 characters, everything before the last suffix is
                ' dropped, or the whole buffer when it holds no suffix, which bounds the buffer's growth.
                idx = State.ReceivedStringBuffer.LastIndexOf(_ReceivingSuffix)
                If idx <> -1 Then
                    ' The kept text starts with the suffix itself, so after the next chunk is
                    ' appended the first command raised is an empty string.
                    State.ReceivedStringBuffer = State.ReceivedStringBuffer.Substring(idx)
                Else
                    State.ReceivedStringBuffer = String.Empty
                End If
            End If

            If read > 0 Then

                ' ASCII decoding turns every byte above 127 into "?".
                State.ReceivedStringBuffer &= Encoding.ASCII.GetString(State.Buffer, 0, read)

                ' With an empty _ReceivingSuffix this loop never runs, and text only builds up
                ' until the trimming step above clears it.
                Do While _ReceivingSuffix <> "" AndAlso State.ReceivedStringBuffer.IndexOf(_ReceivingSuffix) <> -1
                    dtTime = Now
                    ' Every complete command of the chunk is raised in turn, and the text after
                    ' the last suffix stays buffered. With suffix "#" and buffer "W1#W2#W3", the
                    ' commands are "W1" and "W2", and "W3" is kept for the next receive.
                    Command = State.ReceivedStringBuffer.Substring(0, State.ReceivedStringBuffer.IndexOf(_ReceivingSuffix))
                    State.ReceivedStringBuffer = State.ReceivedStringBuffer.Substring(State.ReceivedStringBuffer.IndexOf(_ReceivingSuffix) + _ReceivingSuffix.Length)

                    RaiseEvent GotCommand(Client, Command)

                Loop
                ' The next receive is started only after every command in this chunk has been
                ' raised, so GotCommand handlers for one client run one after another.
                If _Accept = True Then
                    Client.BeginReceive(State.Buffer, 0, State.Buffer.Length, SocketFlags.None, AddressOf ReceiveCallBack, State)
                Else
                    Client.Disconnect(False)
                    Client.Close()
                    Client = Nothing
                End If
            Else
                Client.Close()
            End If
        Catch Ex As Exception
            If Client IsNot Nothing Then Client.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Sends nothing when Answer is empty, Client is Nothing or the socket reports it is not
    ''' connected, and send errors are swallowed, so the caller gets no failure signal.
    ''' </summary>
    Public Sub SendAnswer(ByVal Client As Socket, ByVal Answer As String)
        Dim dtTime As DateTime
        Dim read As Integer = 0

        If Answer.Length > 0 And Client IsNot Nothing Then
            Try
                dtTime = Now
                If Client.Connected Then
                    ' The answer is encoded as ASCII followed by the terminator given to
                    ' StartListen, so "OK" with terminator vbCrLf is sent as 4 bytes.
                    Client.Send(Encoding.ASCII.GetBytes(Answer & _CommandTerminator))
                End If
            Catch Ex As Exception
            End Try
        End If

    End Sub
#End Region

End Class ' ClassTCPListener
#End Region

#Region "UDPCommunication"

''' <summary>
''' Sends ASCII text to one remote endpoint over UDP and returns received datagrams as strings one
''' at a time; Write and Read only work once Connect has moved _State to Connected.
''' </summary>
Public Class ClassUDPCommunication
    Implements InterfacePort
    Implements InterfaceReader

#Region "Event Declarations"
    ' events
    'InterfacePort Events
    Public Event GotConnection As InterfacePort.GotConnectionEventHandler Implements InterfacePort.GotConnection
    Public Event GotDisconnection As InterfacePort.GotDisconnectionEventHandler Implements InterfacePort.GotDisconnection
    Public Event GotConnectionError As InterfacePort.GotConnectionErrorEventHandler Implements InterfacePort.GotConnectionError
    Public Event GotDisconnectionError As InterfacePort.GotDisconnectionErrorEventHandler Implements InterfacePort.GotDisconnectionError
    Public Event GotAnswer As InterfacePort.GotAnswerEventHandler Implements InterfacePort.GotAnswer
    Public Event GotTimeout As InterfacePort.GotTimeoutEventHandler Implements InterfacePort.GotTimeout
    Public Event GotNoAnswer As InterfacePort.GotNoAnswerEventHandler Implements InterfacePort.GotNoAnswer

    'InterfaceReader Events
    Private Event GotReaderConnection As InterfaceReader.GotConnectionEventHandler Implements InterfaceReader.GotConnection
    Private Event GotReaderDisconnection As InterfaceReader.GotDisconnectionEventHandler Implements InterfaceReader.GotDisconnection
    Private Event GotReaderData As InterfaceReader.GotDataEventHandler Implements InterfaceReader.GotData
    Private Event GotReaderConnectionError As InterfaceReader.GotConnectionErrorEventHandler Implements InterfaceReader.GotConnectionError

#End Region

#Region "Delegates"
    Public Delegate Function Read_Delegate() As String
    Public Delegate Sub ReceivedData_Delegate(ByVal data As Byte())

#End Region

#Region "Declarations"
    ''' <summary>
    ''' Written only by the OnGot* helpers; the ConnectionState property reports _State, which
    ''' ChangeState sets.
    ''' </summary>
    Private _ConnectionState As ClassScale.CommunicationStatus
    Private _RemoteIP As String = "127.0.0.1"
    Private _LocalPort As Integer = 80
    Private _RemotePort As Integer = 80
    Private _State As ClassScale.CommunicationStatus = ClassScale.CommunicationStatus.Disconnected

    Private _bufferCol As List(Of Byte())
    ''' <summary>
    ''' Created unbound; the first Send in Connect binds it to a local port chosen by the system.
    ''' </summary>
    Private _UdpClient As UdpClient = New UdpClient
    Private _ClientEp As System.Net.IPEndPoint = Nothing
    Private _SentCommand As String = String.Empty
    ''' <summary>
    ''' A plain Control is used only for InvokeRequired and Invoke, so that Read and ReceivedData
    ''' run on the thread that owns it.
    ''' </summary>
    Private _SyncObject As System.Windows.Forms.Control = New System.Windows.Forms.Control
    ''' <summary>
    ''' Receive overwrites this endpoint with the sender of each datagram, so after a Read it holds
    ''' the last sender's address.
    ''' </summary>
    Private _ReciveEp As System.Net.IPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
    Private _ReadTimeOut As Integer
    Private _WriteTimeOut As Integer
    Private _ConnectionTimeOut As Integer
#End Region

#Region "Constructor"


    Sub New()
        MyClass.New(80)
    End Sub


    Sub New(ByVal Port As Long)
        MyClass.New("127.0.0.1", Port)
    End Sub


    Sub New(ByVal IP As String)
        MyClass.New(IP, 80)
    End Sub


    Sub New(ByVal IP As String, ByVal Port As Long)
        _RemoteIP = IP
        ' CInt throws OverflowException for Long values outside the Integer range, so an
        ' out-of-range port fails during construction.
        _RemotePort = CInt(Port)

        ' Init the qeueue data store.
        _bufferCol = New List(Of Byte())
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Overwritten by Connect with the port the system assigned, so a value set here beforehand is
    ''' not the one actually used.
    ''' </summary>
    Property LocalPort() As Integer
        Get
            Return _LocalPort
        End Get
        Set(ByVal value As Integer)
            If _State = ClassScale.CommunicationStatus.Disconnected Then
                _LocalPort = value
            Else
                Throw New Exception("Must be idle to change the local port")
            End If
        End Set
    End Property


    Property RemotePort() As Integer
        Get
            Return _RemotePort
        End Get
        Set(ByVal value As Integer)
            ' Unlike LocalPort and RemoteIP, this one may be changed in any state other than
            ' Connected.
            If _State <> ClassScale.CommunicationStatus.Connected Then
                _RemotePort = value
            Else
                Throw New Exception("Can't be connected to a server and change the remote port.")
            End If
        End Set
    End Property


    Property RemoteIP() As String
        Get
            Return _RemoteIP
        End Get
        Set(ByVal value As String)
            If _State = ClassScale.CommunicationStatus.Disconnected Then
                _RemoteIP = value
            Else
                Throw New Exception("Must be closed to set the remote ip.")
            End If
        End Set
    End Property


    ReadOnly Property ConnectionState() As ClassScale.CommunicationStatus Implements InterfacePort.CommunicationStatus
        Get
            Return _State
        End Get
    End Property

    Public Property ReadTimeOut() As Integer Implements InterfacePort.ReadTimeOut
        Get
            Return _ReadTimeOut
        End Get
        Set(ByVal value As Integer)
            _ReadTimeOut = value
        End Set
    End Property

    Public Property WriteTimeOut() As Integer Implements InterfacePort.WriteTimeOut
        Get
            Return _WriteTimeOut
        End Get
        Set(ByVal value As Integer)
            _WriteTimeOut = value
        End Set
    End Property
    ''' <summary>
    ''' Resolves the local host name on each call and returns the first address in the list, which
    ''' can be IPv4 or IPv6 depending on how the host resolves.
    ''' </summary>
    ReadOnly Property LocalIP() As String
        Get
            Dim sHostName As String = System.Net.Dns.GetHostName()
            Dim ipE As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(sHostName)
            Return CType(ipE.AddressList.GetValue(0), System.Net.IPAddress).ToString()
        End Get
    End Property
    Public Property ConnectionTimeOut() As Integer Implements InterfacePort.ConnectionTimeOut
        Get
            Return _ConnectionTimeOut
        End Get
        Set(ByVal value As Integer)
            _ConnectionTimeOut = value
        End Set
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns False without changes when already Connected; otherwise a parse or send failure sets
    ''' Disconnected, raises the connection error events and returns False.
    ''' </summary>
    Public Function Connect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Connect, InterfaceReader.Connect

        ' Check the state first!
        If _State = ClassScale.CommunicationStatus.Connected Then
            OnGotConnectionError("Already open, must be closed first")
            Return False
        End If

        Try
            ' IPAddress.Parse accepts only address literals, so a host name in RemoteIP throws and
            ' leads to the Catch branch.
            _ClientEp = New IPEndPoint(System.Net.IPAddress.Parse(_RemoteIP), _RemotePort)
            ' Set by clients to interact with a server.
            ' Client apps need to imply connect in UDP before receiving from servers.
            Dim do_nothing(-1) As Byte
            ' Sending an empty datagram forces the client to bind to a local port, and that port
            ' is read back on the next line so replies can reach it.
            _UdpClient.Send(do_nothing, do_nothing.Length, _ClientEp)
            _LocalPort = CType(_UdpClient.Client.LocalEndPoint, IPEndPoint).Port
            ' Start server network IO.

            ConnectUDPClient(Me)
            ' Moving to Connected here is what allows Send to transmit; both GotConnection and
            ' GotReaderConnection are raised after the state change.
            ClientFinalizeConnection()
            Return True

        Catch ex As Exception
            ChangeState(ClassScale.CommunicationStatus.Disconnected)
            OnGotConnectionError(ex.Message)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Safe to call in any state; only the Connected case stops the client I/O, and both
    ''' disconnection events are raised every time, before _State becomes Disconnected.
    ''' </summary>
    Public Function Close(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Disconnect, InterfaceReader.Disconnect
        ' Close is the generic method that determines ways to stop for every state.

        Try
            Select Case _State
                Case ClassScale.CommunicationStatus.Connected
                    'Stop client network IO
                    DisconnectUDPClient(Me)
                Case ClassScale.CommunicationStatus.Disconnected
            End Select

            'Raise event only after state change
            RaiseEvent GotDisconnection(Me)
            RaiseEvent GotReaderDisconnection(Me)
            ChangeState(ClassScale.CommunicationStatus.Disconnected)

            Return True
        Catch ex As Exception
            ChangeState(ClassScale.CommunicationStatus.Disconnected)
            OnGotDisconnectionError(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The text is encoded as ASCII, so characters outside 0–127 are sent as "?"; the result is
    ''' False when not connected or when the send fails.
    ''' </summary>
    Public Function Write(ByVal Data As String) As Boolean Implements InterfacePort.Write
        Dim byteData() As Byte = System.Text.UnicodeEncoding.ASCII.GetBytes(Data)
        _SentCommand = Data
        Return Send(byteData)
    End Function


    ''' <summary>
    ''' In any state other than Connected no case matches, so nothing is sent and False is returned;
    ''' a send exception runs Close, which raises the disconnection events.
    ''' </summary>
    Private Function Send(ByVal Data() As Byte) As Boolean

        Dim ret As Boolean = False

        Select Case _State
            Case ClassScale.CommunicationStatus.Connected
                Try
                    _UdpClient.Send(Data, Data.Length, _ClientEp)

                    ret = True
                Catch ex As Exception
                    ret = False
                    Close(ex.Message)
                    DisconnectUDPClient(Me)
                    ChangeState(ClassScale.CommunicationStatus.Disconnected)
                End Try
        End Select

        Return ret

    End Function


    ''' <summary>
    ''' Adds at most one waiting datagram to the queue and then returns the oldest queued buffer as
    ''' text, or an empty string when the queue is empty; with several datagrams waiting, each call
    ''' returns one of them.
    ''' </summary>
    Public Function Read() As String Implements InterfacePort.Read, InterfaceReader.Read
        If _SyncObject.InvokeRequired Then
            Dim d As New Read_Delegate(AddressOf Me.Read)
            ' Invoke blocks until Read has run on the owning thread and returns its string.
            Return CStr(_SyncObject.Invoke(d))
        Else

            ' Place all received data in a queue that we can get bytes and/or
            ' lines at a time from. This provides a more stream like interface.

            Dim trackString As String = ""


            ' Available is checked first so Receive, which blocks, is only called when a datagram
            ' is already waiting.
            If _UdpClient.Client.Available > 0 Then

                _bufferCol.Add(_UdpClient.Receive(_ReciveEp))

            End If

            Dim bytes() As Byte = {}
            GetData(bytes)

            ' When reading from ports this function will always send back
            ' exactly one string until data is gone.
            For x As Integer = 0 To UBound(bytes)

                ' Translate \n to a single character less than a byte.
                If bytes(x) = 10 Then
                    trackString &= vbLf
                Else
                    ' ChrW maps each byte to the character with the same code, so bytes 87, 49, 10
                    ' become "W1" followed by a line feed.
                    trackString &= ChrW(bytes(x))
                End If

            Next
            Return trackString
        End If
    End Function


    ''' <summary>
    ''' Removes the oldest buffer and copies it into bytes, leaving the array passed in unchanged
    ''' when the queue is empty.
    ''' </summary>
    Private Sub GetData(ByRef bytes() As Byte)
        If _bufferCol.Count = 0 Then
            Exit Sub
        End If

        ' Examine the data store.
        If _bufferCol.Count > 0 Then
            ' Pop it off.
            Dim buf() As Byte = _bufferCol(0)
            _bufferCol.RemoveAt(0)


            If Not buf Is Nothing Then
                ' Convert and remove from queue.
                ReDim bytes(UBound(buf))
                buf.CopyTo(bytes, 0)
            End If

        End If
    End Sub

    Public Function WriteBytes(ByVal data() As Byte) As Boolean Implements InterfacePort.WriteBytes
        Return False
    End Function
    Public Function ReadByte() As Byte() Implements InterfacePort.ReadByte
        Return Nothing
    End Function

    Public Sub TryReconnect() Implements InterfacePort.TryReconnect

    End Sub
#End Region

#Region "Private Functions"

    Private Sub ChangeState(ByVal new_state As ClassScale.CommunicationStatus)
        _State = new_state
    End Sub

    Private Sub ClientFinalizeConnection()
        ChangeState(ClassScale.CommunicationStatus.Connected)
        RaiseEvent GotConnection(Me)
        RaiseEvent GotReaderConnection(Me)
    End Sub

    ''' <summary>
    ''' Public entry point for putting data into the same FIFO queue that Read empties; buffers
    ''' queued here come out before any datagram Read receives later.
    ''' </summary>
    Public Sub ReceivedData(ByVal data() As Byte)

        If _SyncObject.InvokeRequired Then
            Dim d As New ReceivedData_Delegate(AddressOf Me.ReceivedData)
            _SyncObject.Invoke(d, New Object() {data})
        Else
            ' Place the incoming data into the queue to pull it off later.
            _bufferCol.Add(data)

        End If
    End Sub

    ''' <summary>
    ''' Also raises the reader error event, so both interfaces' subscribers see the same message.
    ''' </summary>
    Private Sub OnGotConnectionError(ByVal ex As String)
        _ConnectionState = ClassScale.CommunicationStatus.Disconnected
        RaiseEvent GotConnectionError(Me, ex)
        RaiseEvent GotReaderConnectionError(Me, ex)

    End Sub

    Private Sub OnGotDisconnection()
        _ConnectionState = ClassScale.CommunicationStatus.Disconnected

        'Raise event only after state change
        RaiseEvent GotDisconnection(Me)
        RaiseEvent GotReaderDisconnection(Me)
    End Sub

    ''' <summary>
    ''' Raises only the port-side event; InterfaceReader subscribers get no disconnection error
    ''' notice.
    ''' </summary>
    Private Sub OnGotDisconnectionError(ByVal ex As String)
        _ConnectionState = ClassScale.CommunicationStatus.Disconnected

        'Raise event only after state change
        RaiseEvent GotDisconnectionError(Me, ex)

    End Sub


#End Region

End Class
#End Region
