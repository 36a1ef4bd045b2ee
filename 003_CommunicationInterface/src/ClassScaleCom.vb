''' <summary>
''' Lets several addressed devices share one serial, TCP or UDP link by routing their traffic
''' through a common manager that keeps a single queue of pending commands. Each
''' Class485Communication holds the settings for one transport. Once linked by SetManager, it turns
''' Write and WriteBytes into Class485QueuedCommand entries instead of touching a port itself.
''' Class485ManagerInterface builds the one real port from an interface's settings, writes only the
''' command at the head of the queue and lets only that command's interface read the reply. Each
''' exchange has to be closed with CompletedAnswer, ManageTimeout or ManageStopWaitingAnswer so the
''' head is dropped and the next command goes out; ManageDisconnection purges an interface's
''' commands and closes the port once no interface remains.
''' </summary>
Public Class Class485Communication
    Implements InterfacePort
    ' Dati della porta COM
    Public CommunicationType As ClassScale.ComunicationMode = ClassScale.ComunicationMode.UseCOM
    Public COMPortName As String = String.Empty
    Public COMBaudRate As Integer = 9600
    Public COMParity As System.IO.Ports.Parity = IO.Ports.Parity.None
    Public COMDataBits As Integer = 8
    Public COMStopBits As System.IO.Ports.StopBits = IO.Ports.StopBits.One

    ' Dati della porta TCP
    Public TCPAddress As String = String.Empty
    Public TCPPort As String = String.Empty
    Public TCPUseProxy As Boolean = False
    Public TCPProxyAddress As String = String.Empty
    Public TCPProxyPort As String = String.Empty

    ' Dati della porta UDP
    Public UDPIP As String = String.Empty
    Public UDPPort As Long = 0

    ''' <summary>
    ''' Set by SetManager; while it is Nothing, Read, Write and the queue helpers do nothing.
    ''' </summary>
    Public Manager As Class485ManagerInterface = Nothing
    Public Address485 As String = String.Empty
    ''' <summary>
    ''' ManageDisconnection sets this to True, and a successful Manager.Connect sets it back to
    ''' False; while True, AddCommand discards commands for this interface.
    ''' </summary>
    Public is485Disconnected As Boolean = False

    Private _WriteTimeOut As Integer
    Private _ReadTimeOut As Integer
    Private _ConnectionTimeOut As Integer

    ''' <summary>
    ''' Public backing field of CommunicationStatus; this class moves it to Connected in Connect,
    ''' Disconnected in Disconnect and Timeout in ManageTimeout.
    ''' </summary>
    Public _State As ClassScale.CommunicationStatus = ClassScale.CommunicationStatus.Disconnected

    ' Imposta il tempo massimo di waiting durante l'invio di un comando
    Public Property WriteTimeOut As Integer Implements InterfacePort.WriteTimeOut
        Get
            Return Me._WriteTimeOut
        End Get
        Set(ByVal value As Integer)
            Me._WriteTimeOut = value
        End Set
    End Property

    ' Imposta il tempo massimo di waiting durante la lettura di una risposta
    Public Property ReadTimeOut As Integer Implements InterfacePort.ReadTimeOut
        Get
            Return Me._ReadTimeOut
        End Get
        Set(ByVal value As Integer)
            Me._ReadTimeOut = value
        End Set
    End Property

    ' Imposta il tempo massimo di waiting durante la connessione
    Public Property ConnectionTimeOut As Integer Implements InterfacePort.ConnectionTimeOut
        Get
            Return Me._ConnectionTimeOut
        End Get
        Set(ByVal value As Integer)
            Me._ConnectionTimeOut = value
        End Set
    End Property

    Public ReadOnly Property CommunicationStatus() As CommunicationInterface.ClassScale.CommunicationStatus Implements InterfacePort.CommunicationStatus
        Get
            Return Me._State
        End Get
    End Property

#Region "Routine di comunicazione su RS485"

    ''' <summary>
    ''' Serial variant: only the COM fields are filled, and CommunicationType tells the manager
    ''' constructor to build a ClassCOMCommunication from them.
    ''' </summary>
    Public Sub New(ByVal _485Address As String, ByVal _Port As String, ByVal _BaudRate As Integer, ByVal _Parity As System.IO.Ports.Parity, ByVal _DataBits As Integer, ByVal _StopBits As System.IO.Ports.StopBits)
        ' Imposta i parametri della connessione
        Me.Address485 = _485Address
        Me.CommunicationType = ClassScale.ComunicationMode.UseCOM
        Me.COMPortName = _Port
        Me.COMBaudRate = _BaudRate
        Me.COMParity = _Parity
        Me.COMDataBits = _DataBits
        Me.COMStopBits = _StopBits
    End Sub

    ''' <summary>
    ''' TCP variant: only the TCP fields are filled and read by the manager constructor.
    ''' </summary>
    Public Sub New(ByVal _485Address As String, ByVal Address As String, ByVal Port As String, ByVal UseProxy As Boolean, ByVal ProxyAddress As String, ByVal ProxyPort As String)
        ' Imposta i parametri della connessione
        Me.Address485 = _485Address
        Me.CommunicationType = ClassScale.ComunicationMode.UseTCP
        Me.TCPAddress = Address
        Me.TCPPort = Port
        Me.TCPUseProxy = UseProxy
        Me.TCPProxyAddress = ProxyAddress
        Me.TCPProxyPort = ProxyPort
    End Sub

    ''' <summary>
    ''' UDP variant: only UDPIP and UDPPort are filled.
    ''' </summary>
    Public Sub New(ByVal _485Address As String, ByVal IP As String, ByVal Port As Long)
        ' Imposta i parametri della connessione
        Me.Address485 = _485Address
        Me.CommunicationType = ClassScale.ComunicationMode.UseUDP
        Me.UDPIP = IP
        Me.UDPPort = Port
    End Sub

    ' Funzione di connessione della interface
    Public Function Connect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Connect
        ' ConnectScale runs first; Manager must be non-Nothing by the next line, whether assigned
        ' there or by an earlier SetManager.
        Module485Manager.ConnectScale(Me)
        ' The state is set to Connected only when Manager.Connect succeeds.
        Dim esito As Boolean = Manager.Connect(Me)
        ' On failure the state keeps its previous value and ErrorMessage is left unchanged, since
        ' the manager discards its own error text.
        If esito Then
            Me._State = ClassScale.CommunicationStatus.Connected
        End If
        Return esito
    End Function

    ' Funzione di disconnessione della interface
    Public Function Disconnect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Disconnect
        ' Disconnect returns True. The shared port is not
        ' closed here; the manager closes it.
        Dim myResult As Boolean = True

        ' Handlers run before the state changes, so they still read the previous
        ' CommunicationStatus.
        RaiseEvent GotDisconnection(Me)

        Me._State = ClassScale.CommunicationStatus.Disconnected

        Return myResult
    End Function

    Public Sub TryReconnect() Implements InterfacePort.TryReconnect
    End Sub

    ' Funzione di lettura di un valore dalla interface
    Public Function Read() As String Implements InterfacePort.Read
        ' Reading goes through the manager, which answers only if this interface owns the head
        ' command; without a manager Nothing is returned.
        If (Not (Manager Is Nothing)) Then
            Return Manager.ReceiceAnswer(Me)
        End If

        Return Nothing
    End Function

    ' Funzione di lettura di un valore dalla interface
    Public Function ReadByte() As Byte() Implements InterfacePort.ReadByte
        If (Not (Manager Is Nothing)) Then
            Return Manager.ReceiceAnswerByte(Me)
        End If

        Return Nothing
    End Function

    ' Funzione di scrittura di un valore sulla interface
    Public Function Write(ByVal Value As String) As Boolean Implements InterfacePort.Write
        ' The command is only queued and may go out later; the return value is True when it was
        ' handed to the manager. Without a manager the command is dropped.
        If (Not (Manager Is Nothing)) Then
            Manager.AddCommand(New Class485QueuedCommand(Me, Value))
            Return True
        End If

        ' Nothing converts to False for a Boolean result, so a missing manager reports failure.
        Return Nothing
    End Function
    ' Funzione di scrittura di un valore sulla interface
    Public Function WriteBytes(ByVal Value() As Byte) As Boolean Implements InterfacePort.WriteBytes
        ' Same queuing as Write, but this constructor flags the command useBytes so the manager
        ' sends the raw array.
        If (Not (Manager Is Nothing)) Then
            Manager.AddCommand(New Class485QueuedCommand(Me, Value))
            Return True
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The manager calls this with True when a command is queued and with False when it is actually
    ''' written, so ChangeFreeze handlers can tell a waiting command from one on the wire.
    ''' </summary>
    Public Sub SetFreeze(ByVal _isFreeze As Boolean)
        RaiseEvent ChangeFreeze(_isFreeze)
    End Sub

    ''' <summary>
    ''' Call once a full reply has been read: if this interface owns the head command, it is dropped
    ''' and the next queued command is sent.
    ''' </summary>
    Public Sub CompletedAnswer()
        If Not Manager Is Nothing Then
            Manager.CompletedAnswer(Me)
        End If
    End Sub

    ''' <summary>
    ''' The state becomes Timeout even without a manager; with one, the head command is dropped only
    ''' if it belongs to this interface.
    ''' </summary>
    Public Sub ManageTimeout()
        If Not Manager Is Nothing Then
            Manager.ManageTimeout(Me)
        End If
        Me._State = ClassScale.CommunicationStatus.Timeout
    End Sub

    ''' <summary>
    ''' Has the same queue effect as CompletedAnswer; neither of them changes _State.
    ''' </summary>
    Public Sub ManageStopWaitingAnswer()
        If Not Manager Is Nothing Then
            Manager.StopWaitingAnswer(Me)
        End If
    End Sub
#End Region

#Region "Notifica della timeout"
    ' Evento e notifica di avvenuta comunicazione
    Public Event GotAnswer As InterfacePort.GotAnswerEventHandler Implements InterfacePort.GotAnswer
    ' Evento e notifica di avvenuta connessione alla interfaccia
    Public Event GotConnection As InterfacePort.GotConnectionEventHandler Implements InterfacePort.GotConnection
    ' Evento e notifica di errore durante la connessione alla interfaccia
    Public Event GotConnectionError As InterfacePort.GotConnectionErrorEventHandler Implements InterfacePort.GotConnectionError
    ' Evento e notifica di avvenuta disconnessione alla interfaccia
    Public Event GotDisconnection As InterfacePort.GotDisconnectionEventHandler Implements InterfacePort.GotDisconnection
    ' Evento e notifica di errore durante la disconnessione dalla interfaccia
    Public Event GotDisconnectionError As InterfacePort.GotDisconnectionErrorEventHandler Implements InterfacePort.GotDisconnectionError
    ' Evento e notifica di avvenuta ricezione valore nullo dalla interfaccia (Nodo inesistente)
    Public Event GotNoAnswer As InterfacePort.GotNoAnswerEventHandler Implements InterfacePort.GotNoAnswer
    ' Evento e notifica di avvenuta scadenza di timeout
    Public Event GotTimeout As InterfacePort.GotTimeoutEventHandler Implements InterfacePort.GotTimeout

    ''' <summary>
    ''' Raised only through SetFreeze.
    ''' </summary>
    Public Event ChangeFreeze(ByVal Freezed As Boolean)
#End Region

End Class

''' <summary>
''' Owns one physical port shared by every Class485Communication registered through SetManager, and
''' serialises their commands in a first-in, first-out list.
''' </summary>
Public Class Class485ManagerInterface
    Private _InterfacePort As InterfacePort = Nothing

    ''' <summary>
    ''' Index 0 is the command in flight or about to be sent; only that command may be written or
    ''' read for.
    ''' </summary>
    Private _CommandsList As New List(Of Class485QueuedCommand)
    ''' <summary>
    ''' Interfaces registered by SetManager; when ManageDisconnection empties this list, the shared
    ''' port is closed.
    ''' </summary>
    Private _485InterfacesList As New List(Of Class485Communication)

    Private WithEvents _Timer As New Timer

    ''' <summary>
    ''' Despite the name, returns the oldest queued command (index 0), or Nothing when the queue is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property LastCommand As Class485QueuedCommand
        Get
            If _CommandsList.Count > 0 Then
                Return _CommandsList.Item(0)
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Get485InterfacesList As List(Of Class485Communication)
        Get
            Return _485InterfacesList
        End Get
    End Property

    ''' <summary>
    ''' The port type follows the given interface's CommunicationType; a value outside the three
    ''' cases leaves _InterfacePort as Nothing, and Connect then returns False.
    ''' </summary>
    Public Sub New(ByVal _interface As Class485Communication)
        Select Case _interface.CommunicationType
            Case ClassScale.ComunicationMode.UseCOM
                _InterfacePort = New ClassCOMCommunication(_interface.COMPortName, _interface.COMBaudRate, _interface.COMParity, _interface.COMDataBits, _interface.COMStopBits)
            Case ClassScale.ComunicationMode.UseTCP
                _InterfacePort = New ClassTCPCommunication(_interface.TCPAddress, _interface.TCPPort, _interface.TCPUseProxy, _interface.TCPProxyAddress, _interface.TCPProxyPort)
            Case ClassScale.ComunicationMode.UseUDP
                _InterfacePort = New ClassUDPCommunication(_interface.UDPIP, _interface.UDPPort)
        End Select
        _Timer.Interval = 5000
        _Timer.Start()
    End Sub

    ''' <summary>
    ''' Reuses a port that is already connected, so only the first interface to connect actually
    ''' opens it; later ones just get True.
    ''' </summary>
    Public Function Connect(ByVal _interface As Class485Communication) As Boolean
        Dim esito As Boolean = False

        If Not (_InterfacePort Is Nothing) Then
            If _InterfacePort.CommunicationStatus = ClassScale.CommunicationStatus.Connected Then
                esito = True
            Else

                Dim _ErrorMessage As String = ""
                esito = _InterfacePort.Connect(_ErrorMessage)
            End If
        End If
        ' Clearing the flag lets AddCommand accept commands again from an interface that was
        ' disconnected earlier.
        If esito Then
            _interface.is485Disconnected = False
        End If
        Return esito
    End Function

    Public Sub AddCommand(ByVal Command As Class485QueuedCommand)
        If (_CommandsList Is Nothing) Then
            _CommandsList = New List(Of Class485QueuedCommand)
        End If
        ' Commands for a disconnected interface are dropped without feedback, while Write in the
        ' caller still returns True.
        If Not Command.CommunicationInterface.is485Disconnected Then
            _CommandsList.Add(Command)

            ' Freezing comes first. If the queue was empty, CheckSendCommand writes this command
            ' at once and unfreezes it; otherwise it stays frozen until it reaches the head.
            ' Example: head A of interface 1 is already sent and B of interface 2 is added, so B
            ' waits frozen until interface 1 calls CompletedAnswer.
            Command.CommunicationInterface.SetFreeze(True)

            CheckSendCommand()
        End If
    End Sub

    ''' <summary>
    ''' Tells whether an interface matches this manager's port: same transport plus the same COM
    ''' port name, the same TCP address and port, or the same UDP IP and port. Two interfaces on one
    ''' COM port name therefore match the same manager.
    ''' </summary>
    Public Function CheckEqualsInterface(ByVal _interface As Class485Communication) As Boolean
        Dim _esito As Boolean = False

        ' The AndAlso after the TypeOf test keeps DirectCast from running against a port of
        ' another type.
        If (_interface.CommunicationType = ClassScale.ComunicationMode.UseCOM) And (TypeOf (Me._InterfacePort) Is ClassCOMCommunication) AndAlso _interface.COMPortName = DirectCast(Me._InterfacePort, ClassCOMCommunication).ScaleSerialPort.PortName Then
            _esito = True
        End If

        If _interface.CommunicationType = ClassScale.ComunicationMode.UseTCP And (TypeOf (Me._InterfacePort) Is ClassTCPCommunication) AndAlso (_interface.TCPAddress = DirectCast(Me._InterfacePort, ClassTCPCommunication).RemoteHostAddress And _interface.TCPPort = DirectCast(Me._InterfacePort, ClassTCPCommunication).RemoteHostPort) Then
            _esito = True
        End If

        If _interface.CommunicationType = ClassScale.ComunicationMode.UseUDP And (TypeOf (Me._InterfacePort) Is ClassUDPCommunication) AndAlso (_interface.UDPIP = DirectCast(Me._InterfacePort, ClassUDPCommunication).RemoteIP And _interface.UDPPort = DirectCast(Me._InterfacePort, ClassUDPCommunication).RemotePort) Then
            _esito = True
        End If

        Return _esito
    End Function

    ''' <summary>
    ''' The head is written only once, guarded by isSent, so repeated calls while a reply is awaited
    ''' send nothing; the next command goes out only after the head is removed.
    ''' </summary>
    Private Sub CheckSendCommand()
        If Not (Me.LastCommand Is Nothing) Then
            If Not Me.LastCommand.isSent Then
                If Me.LastCommand.useBytes Then
                    _InterfacePort.WriteBytes(Me.LastCommand.CommandToSendBytes)
                Else
                    _InterfacePort.Write(Me.LastCommand.CommandToSend)
                End If

                ' The command is marked sent and unfrozen whatever the Write or WriteBytes result
                ' was.
                Me.LastCommand.isSent = True
                Me.LastCommand.CommunicationInterface.SetFreeze(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the owner of the head can drop it; a timeout reported by any other interface leaves the
    ''' queue unchanged.
    ''' </summary>
    Public Sub ManageTimeout(ByVal _interface As Class485Communication)

        If Not (Me.LastCommand Is Nothing) Then
            If Me.LastCommand.CommunicationInterface Is _interface Then
                _CommandsList.Remove(Me.LastCommand)
                CheckSendCommand()
            End If
        End If
    End Sub

    Public Sub ManageDisconnection(ByVal _interface As Class485Communication)
        ' Removals are collected first because a List cannot be modified while For Each walks over
        ' it.
        Dim DeleteCommandList As New List(Of Class485QueuedCommand)

        ' se è appena stato comunicato ma non ancora elaborato tutto ok,
        ' inviamo i successivi comandi 
        If Not (Me.LastCommand Is Nothing) Then
            If Me.LastCommand.CommunicationInterface Is _interface Then
                CheckSendCommand()
            End If
        End If

        ' ora valutiamo i rimanenti comandi, dell'interfaccia in arrivo
        For Each command As Class485QueuedCommand In _CommandsList
            ' The head is collected too, so a command just sent for this interface is discarded
            ' along with its unsent ones.
            If command.CommunicationInterface Is _interface Then
                DeleteCommandList.Add(command)
            End If
        Next

        ' elimniamo i comandi dalla lista dei comandi 
        For Each command As Class485QueuedCommand In DeleteCommandList
            _CommandsList.Remove(command)
        Next

        If _485InterfacesList.Contains(_interface) Then
            _485InterfacesList.Remove(_interface)
        End If

        If _485InterfacesList.Count < 1 Then
            ' Nessuna interfaccia collegata, si chiude la porta
            Dim _ErrorMessage As String = ""
            Me._InterfacePort.Disconnect(_ErrorMessage)
        End If

        ' Set after the purge so that later AddCommand calls for this interface are ignored until
        ' Connect succeeds again.
        _interface.is485Disconnected = True
        ' Sends the new head, if there is one, on behalf of the interfaces that remain.
        CheckSendCommand()
    End Sub

    ''' <summary>
    ''' A caller that does not own the head gets String.Empty, so interfaces that poll cannot
    ''' consume a reply meant for another one.
    ''' </summary>
    Public Function ReceiceAnswer(ByVal _interface As Class485Communication) As String
        ' Verifichiamo che ci sia un comando pronto per l'invio per l'interfaccia scelta.
        If Not (Me.LastCommand Is Nothing) Then
            If Me.LastCommand.CommunicationInterface Is _interface Then
                Return Me._InterfacePort.Read()
            End If
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Byte counterpart of ReceiceAnswer; a caller that does not own the head gets Nothing.
    ''' </summary>
    Public Function ReceiceAnswerByte(ByVal _interface As Class485Communication) As Byte()
        ' Verifichiamo che ci sia un comando pronto per l'invio per l'interfaccia scelta.
        If Not (Me.LastCommand Is Nothing) Then
            If Me.LastCommand.CommunicationInterface Is _interface Then
                Return Me._InterfacePort.ReadByte()
            End If
        End If

        Return Nothing
    End Function

    Public Sub CompletedAnswer(ByVal _interface As Class485Communication)
        If Me.LastCommand IsNot Nothing AndAlso _interface Is Me.LastCommand.CommunicationInterface Then
            _CommandsList.Remove(Me.LastCommand)

            CheckSendCommand()
        End If
    End Sub

    ''' <summary>
    ''' Must run before the interface writes or reads, since those calls do nothing while Manager is
    ''' Nothing.
    ''' </summary>
    Public Sub SetManager(ByVal _interface As Class485Communication)
        _interface.Manager = Me
        _485InterfacesList.Add(_interface)
    End Sub

    ''' <summary>
    ''' Has the same queue effect as CompletedAnswer, written with nested checks.
    ''' </summary>
    Public Sub StopWaitingAnswer(ByVal _interface As Class485Communication)
        If Not (Me.LastCommand Is Nothing) Then
            If Me.LastCommand.CommunicationInterface Is _interface Then
                _CommandsList.Remove(Me.LastCommand)

                CheckSendCommand()
            End If
        End If
    End Sub

    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
    End Sub

End Class

''' <summary>
''' One pending request: the interface that issued it, the payload as text or bytes, and whether the
''' manager has already written it.
''' </summary>
Public Class Class485QueuedCommand
    Private _CommandToSend As String = String.Empty
    Private _CommandToSendBytes As Byte() = Nothing
    Private _CommunicationInterface As Class485Communication = Nothing
    ''' <summary>
    ''' Set by CheckSendCommand so that the head is written only once.
    ''' </summary>
    Private _isSent As Boolean = False
    ''' <summary>
    ''' Chooses which payload CheckSendCommand writes; the other one keeps its default.
    ''' </summary>
    Private _useBytes As Boolean = False

    Public Property CommandToSend As String
        Get
            Return Me._CommandToSend
        End Get
        Set(ByVal value As String)
            Me._CommandToSend = value
        End Set
    End Property

    Public Property CommandToSendBytes As Byte()
        Get
            Return Me._CommandToSendBytes
        End Get
        Set(ByVal value As Byte())
            Me._CommandToSendBytes = value
        End Set
    End Property
    Public Property CommunicationInterface As Class485Communication
        Get
            Return Me._CommunicationInterface
        End Get
        Set(ByVal value As Class485Communication)
            Me._CommunicationInterface = value
        End Set
    End Property
    Public Property isSent As Boolean
        Get
            Return Me._isSent
        End Get
        Set(ByVal value As Boolean)
            Me._isSent = value
        End Set
    End Property
    Public Property useBytes As Boolean
        Get
            Return Me._useBytes
        End Get
        Set(ByVal value As Boolean)
            Me._useBytes = value
        End Set
    End Property

    ''' <summary>
    ''' Text form: CommandToSendBytes stays Nothing.
    ''' </summary>
    Public Sub New(ByVal _Interface As Class485Communication, ByVal _Command As String)
        Me._CommunicationInterface = _Interface
        Me._CommandToSend = _Command
        Me._useBytes = False
    End Sub

    ''' <summary>
    ''' Byte form: CommandToSend stays String.Empty.
    ''' </summary>
    Public Sub New(ByVal _Interface As Class485Communication, ByVal _Command As Byte())
        Me._CommunicationInterface = _Interface
        Me._CommandToSendBytes = _Command
        Me._useBytes = True
    End Sub
End Class
