Imports System.IO.Ports
Imports System.Net.Sockets

''' <summary>
''' One configured scale: its settings, the port it is reached through, the parser of its model and
''' the polling loop. Go opens the port, asks the model with VER and loads its parser, then TimerScale
''' sends the queued commands or the poll command and parses each answer by command and length.
''' Everything is reported through the events and to the Collector.
''' </summary>
Public Class ClassScale

    Public Enum ComunicationMode
        UseCOM = 0
        UseTCP = 1
        UseUDP = 2
        Seriale = UseCOM
        Socket_TCP = UseTCP
        Socket_UDP = UseUDP
    End Enum

    ''' <summary>
    ''' OnLine (0) is the healthy state of a scale that answers.
    ''' </summary>
    Public Enum CommunicationStatus
        OnLine = 0
        OffLine
        Connected
        Disconnected
        Timeout
        DeviceDisconnected
        ScaleDisconnected
    End Enum

    Public Enum ClientState
        Normal = 0
        ReceivedAnswer
        IsWaiting
    End Enum

    Private Const KEEPALIVE_INTERVAL As Integer = 5000
    Private Const DEFAULT_COMMAND_TIMEOUT As Integer = 1000

#Region "Settings"
    Public Property Description As String = String.Empty
    Public Property CommunicationMode As ComunicationMode = ComunicationMode.UseCOM
    Public Property COM_Port As String = "COM1"
    Public Property COM_Baudrate As Integer = 9600
    Public Property COM_Parity As Parity = Parity.None
    Public Property COM_Databits As Integer = 8
    Public Property COM_StopBits As StopBits = StopBits.One
    Public Property UseKernelAPI As Boolean = False
    Public Property Socket_IPAddress As String = String.Empty
    Public Property Socket_TCPPort As String = String.Empty
    Public Property Socket_UseProxy As Boolean = False
    Public Property Socket_ProxyAddress As String = String.Empty
    Public Property Socket_ProxyPort As String = String.Empty
    Public Property Address485 As String = String.Empty
    Public Property CommandPrefix As String = String.Empty
    Public Property CommandTerminator As String = vbCrLf
    Public Property ReceivingPrefix As String = String.Empty
    Public Property ReceivingSuffix As String = vbCrLf
    Public Property TimerScaleInterval As Integer = 150
    Public Property ConnectionTimeout As Integer = 1000
    Public Property CommunicationCommand As String = String.Empty
    Public Property CommunicationCommandLenght As String = String.Empty
    Public Property CommunicationCommandTimeout As String = String.Empty
    Public Property ExpertMode As Boolean = False
    Public Property ParserXMLFile As String = String.Empty
    Public Property Checksum As Boolean = False
    Public Property EnableLog As Boolean = False
    Public Property OnlyListen As Boolean = False
    Public Property UseKeepAliveCommand As Boolean = False
    Public Property ListenerUseListener As Boolean = False
    Public Property ListenerIPAddress As String = "127.0.0.1"
    Public Property ListenerTCPPort As Integer = 65001
    Public Property ListenerPendingConnectionQueueLenght As Integer = 10
    Public Property IsTouchScreen As Boolean = False
    Public Property Capacities As List(Of ClassCapacity) = New List(Of ClassCapacity)
    Public Property Approved As Boolean = False
    Public Property Alibi As Boolean = False
#End Region

#Region "Run time"
    Public Property Model As String = String.Empty
    Public Property Parser As ClassParser = Nothing
    Public Property ConnectionDescription As String = String.Empty
    Public Property ListItem As ListViewItem = Nothing
    Public Property Collector As ClassScales = Nothing
    Public WithEvents TimerScale As New Timer

    Public Property Text_ConnectionScaleMessage As String = "Connected"
    Public Property Text_DisconnectionScaleMessage As String = "Disconnected"
    Public Property Text_OnLineScaleMessage As String = "On Line"
    Public Property Text_OffLineScaleMessage As String = "Off Line"
    Public Property Text_AlreadyDisconnectedScaleMessage As String = "Already Disconnected"
    Public Property Text_ObjectNothingMessage As String = "Object is nothing"
    Public Property Text_NotConnectedToScale As String = "Not Connected to scale"

    ''' <summary>
    ''' State of the scale itself: OnLine while it answers, Timeout when a command got no answer,
    ''' DeviceDisconnected when the port was lost, Disconnected after Disconnect.
    ''' </summary>
    Public _ScaleState As CommunicationStatus = CommunicationStatus.Disconnected
    Public Property UserDiconnection As Boolean = False

    ''' <summary>
    ''' The scale itself, for callers that reach its settings through it.
    ''' </summary>
    Public ReadOnly Property Scale As ClassScale
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property ScaleState As CommunicationStatus
        Get
            Return _ScaleState
        End Get
    End Property

    ''' <summary>
    ''' State of the port the scale is reached through.
    ''' </summary>
    Public ReadOnly Property COMState As CommunicationStatus
        Get
            If _Port Is Nothing Then Return CommunicationStatus.Disconnected
            Return _Port.CommunicationStatus
        End Get
    End Property

    Private WithEvents _Port As InterfacePort = Nothing
    Private WithEvents _Listener As ClassTCPListener = Nothing
    Private _ClientQueue As New ClassClientQueue
    Private _Queue As New List(Of ClassEnqueueableCommand)
    Private _Waiting As ClassEnqueueableCommand = Nothing
    Private _SentAt As Integer
    Private _LastKeepAlive As Integer
    Private _Frozen As Boolean = False
    Private _Buffer As String = String.Empty
    Private _Received As Boolean = False
    Private _InterceptFactor As Integer = 1
    Private _AnswerCount As Integer = 0
    Private _MonitorPaused As Boolean = False
#End Region

#Region "Events"
    Public Event GotAnswer(ByVal Scale As Object, ByVal Command As String, ByVal Answer As String, ByVal Parser As ClassParser)
    Public Event GotRawData(ByRef RawData As String, ByVal isFinish As Boolean)
    Public Event ChangeMyActivityStatus(ByVal sender As ClassScale, ByVal Value As Boolean)
#End Region

#Region "Connection"
    ''' <summary>
    ''' Opens the configured port, asks the model (or loads the expert-mode parser), starts the
    ''' socket server when configured and starts polling.
    ''' </summary>
    Public Sub Go()
        Dim _ErrorMessage As String = String.Empty

        If _Port IsNot Nothing Then Disconnect()
        UserDiconnection = False
        SyncLock _Queue
            _Queue.Clear()
        End SyncLock
        _Waiting = Nothing
        _Buffer = String.Empty

        _Port = CreatePort()
        If _Port Is Nothing Then
            _ScaleState = CommunicationStatus.DeviceDisconnected
            If Collector IsNot Nothing Then Collector.ScaleConnectionError(Me, Text_ObjectNothingMessage)
            Exit Sub
        End If
        _Port.ConnectionTimeOut = ConnectionTimeout
        If TypeOf _Port Is Class485Communication Then AddHandler CType(_Port, Class485Communication).ChangeFreeze, AddressOf OnChangeFreeze

        If Not _Port.Connect(_ErrorMessage) Then
            If TypeOf _Port Is Class485Communication AndAlso CType(_Port, Class485Communication).Manager IsNot Nothing Then CType(_Port, Class485Communication).Manager.ManageDisconnection(CType(_Port, Class485Communication))
            _Port = Nothing
            _ScaleState = CommunicationStatus.DeviceDisconnected
            If _ErrorMessage = "" Then _ErrorMessage = Text_NotConnectedToScale
            If Collector IsNot Nothing Then Collector.ScaleConnectionError(Me, _ErrorMessage)
            Exit Sub
        End If

        _ScaleState = CommunicationStatus.Connected
        If Collector IsNot Nothing Then Collector.ScaleConnection(Me)
        RaiseEvent ChangeMyActivityStatus(Me, True)

        If ExpertMode Then
            SetParser(ClassParser.LoadExpertMode(ParserXMLFile))
        Else
            EnqueueCommand(New ClassEnqueueableCommand("VER", True, CommandTimeout()))
        End If

        If ListenerUseListener Then StartListener(ListenerIPAddress, ListenerTCPPort, ListenerPendingConnectionQueueLenght, ReceivingSuffix, CommandTerminator)

        _LastKeepAlive = Environment.TickCount
        TimerScale.Interval = Math.Max(TimerScaleInterval, 1)
        TimerScale.Start()
    End Sub

    Private Function CreatePort() As InterfacePort
        Try
            If Address485 <> "" Then
                Select Case CommunicationMode
                    Case ComunicationMode.UseCOM
                        Return New Class485Communication(Address485, COM_Port, COM_Baudrate, COM_Parity, COM_Databits, COM_StopBits)
                    Case ComunicationMode.UseTCP
                        Return New Class485Communication(Address485, Socket_IPAddress, Socket_TCPPort, Socket_UseProxy, Socket_ProxyAddress, Socket_ProxyPort)
                    Case ComunicationMode.UseUDP
                        Return New Class485Communication(Address485, Socket_IPAddress, CLng(Socket_TCPPort))
                End Select
            End If
            Select Case CommunicationMode
                Case ComunicationMode.UseCOM
                    If UseKernelAPI Then
                        Return New ClassAPISerialPort(CInt(Val(COM_Port.ToUpper.Replace("COM", ""))), COM_Baudrate, COM_Databits, CType(COM_Parity, ClassAPIRS232.DataParity), CType(COM_StopBits, ClassAPIRS232.DataStopBit))
                    End If
                    Return New ClassCOMCommunication(COM_Port, COM_Baudrate, COM_Parity, COM_Databits, COM_StopBits)
                Case ComunicationMode.UseTCP
                    Return New ClassTCPCommunication(Socket_IPAddress, Socket_TCPPort, Socket_UseProxy, Socket_ProxyAddress, Socket_ProxyPort)
                Case ComunicationMode.UseUDP
                    Return New ClassUDPCommunication(Socket_IPAddress, CLng(Socket_TCPPort))
            End Select
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Stops polling and closes the port. A scale on a shared 485 line leaves it to the manager,
    ''' which closes the line when its last scale leaves.
    ''' </summary>
    Public Sub Disconnect(Optional ByRef ErrorMessage As String = "")
        UserDiconnection = True
        StopDialog()
        If _Port Is Nothing Then Exit Sub

        If TypeOf _Port Is Class485Communication Then
            Dim _485 As Class485Communication = CType(_Port, Class485Communication)
            If _485.Manager IsNot Nothing Then _485.Manager.ManageDisconnection(_485)
            RemoveHandler _485.ChangeFreeze, AddressOf OnChangeFreeze
        End If
        Dim _Closed As InterfacePort = _Port
        _Port = Nothing
        _Closed.Disconnect(ErrorMessage)

        _ScaleState = CommunicationStatus.Disconnected
        If Collector IsNot Nothing Then Collector.ScaleDisconnection(Me)
        RaiseEvent ChangeMyActivityStatus(Me, False)
    End Sub

    ''' <summary>
    ''' Stops polling and drops the commands not yet answered; the port stays as it is.
    ''' </summary>
    Public Sub StopDialog()
        TimerScale.Stop()
        SyncLock _Queue
            _Queue.Clear()
        End SyncLock
        _Waiting = Nothing
    End Sub

    Private Sub _Port_GotDisconnection(ByVal COMCommunicationClass As Object) Handles _Port.GotDisconnection
        If Not UserDiconnection Then _ScaleState = CommunicationStatus.DeviceDisconnected
    End Sub

    Private Sub OnChangeFreeze(ByVal Freezed As Boolean)
        _Frozen = Freezed
        If Not Freezed Then _SentAt = Environment.TickCount
    End Sub
#End Region

#Region "Commands"
    Public Sub EnqueueCommand(ByVal Command As ClassEnqueueableCommand)
        If Command Is Nothing Then Exit Sub
        SyncLock _Queue
            _Queue.Add(Command)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Writes the text to the scale as a command that waits for no answer.
    ''' </summary>
    Public Sub WriteAdvancedData(ByVal Value As String)
        EnqueueCommand(New ClassEnqueueableCommand(Value, False, 0))
    End Sub

    ''' <summary>
    ''' The command polled: the expert-mode command when there is one, else the default command. It
    ''' is kept in CommunicationCommand, where the monitor and the activities look for its answers.
    ''' </summary>
    Private Function PollCommand() As String
        If Not ExpertMode OrElse CommunicationCommand = "" Then CommunicationCommand = Common.DefaultCommunicationCommand
        Return CommunicationCommand
    End Function

    Private Function CommandTimeout() As Integer
        If Val(CommunicationCommandTimeout) > 0 Then Return CInt(Val(CommunicationCommandTimeout))
        Return DEFAULT_COMMAND_TIMEOUT
    End Function

    Private Sub Send(ByVal Command As ClassEnqueueableCommand)
        Log("> " & Command.Command)
        _Received = False
        _SentAt = Environment.TickCount
        ' A scale on a shared 485 line always waits, so the line is handed on only by its answer or
        ' its timeout.
        If Command.WaitAnswer OrElse TypeOf _Port Is Class485Communication Then _Waiting = Command
        _Port.Write(CommandPrefix & Address485 & Command.Command & CommandTerminator)
    End Sub

    ''' <summary>
    ''' Each tick reads what has arrived, checks the timeout of the command in flight and, when none
    ''' is in flight, sends the next queued command, the keep-alive or the poll command.
    ''' </summary>
    Private Sub TimerScale_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerScale.Tick
        If _Port Is Nothing Then Exit Sub
        ReadPort()
        If _Port Is Nothing Then Exit Sub

        If _Waiting IsNot Nothing Then
            If _Frozen OrElse Environment.TickCount - _SentAt <= Math.Max(_Waiting.Timeout, TimerScaleInterval) Then Exit Sub
            ManageTimeout()
        End If
        ' A dropped port tries to reconnect on each Read; a Write while it is down would close it for good.
        If _Port.CommunicationStatus = CommunicationStatus.Disconnected Then Exit Sub

        Dim _Next As ClassEnqueueableCommand = Nothing
        SyncLock _Queue
            If _Queue.Count > 0 Then
                _Next = _Queue(0)
                _Queue.RemoveAt(0)
            End If
        End SyncLock
        If _Next Is Nothing Then
            If Not OnlyListen Then
                _Next = New ClassEnqueueableCommand(PollCommand(), True, CommandTimeout())
            ElseIf UseKeepAliveCommand AndAlso Environment.TickCount - _LastKeepAlive > KEEPALIVE_INTERVAL Then
                _LastKeepAlive = Environment.TickCount
                _Next = New ClassEnqueueableCommand("VER", False, 0)
            End If
        End If
        If _Next IsNot Nothing Then Send(_Next)
    End Sub

    Private Sub ManageTimeout()
        Dim _Command As String = _Waiting.Command
        _Waiting = Nothing
        _Buffer = String.Empty
        If TypeOf _Port Is Class485Communication Then CType(_Port, Class485Communication).ManageTimeout()
        If Not _Received And Collector IsNot Nothing Then Collector.ScaleNoAnswer(Me)
        _ScaleState = CommunicationStatus.Timeout
        If Collector IsNot Nothing Then Collector.ScaleTimeout(Me, _Command)
        SendToClients(_Command, "")
    End Sub
#End Region

#Region "Answers"
    Private Sub ReadPort()
        Dim _Data As String = _Port.Read()
        If String.IsNullOrEmpty(_Data) Then Exit Sub

        _Received = True
        _Buffer &= _Data
        Dim _Finish As Boolean = _Buffer.Contains(ReceivingSuffix)
        Dim _Raw As String = _Buffer
        RaiseEvent GotRawData(_Raw, _Finish)

        Do While ReceivingSuffix <> "" AndAlso _Buffer.Contains(ReceivingSuffix)
            Dim _Line As String = _Buffer.Substring(0, _Buffer.IndexOf(ReceivingSuffix))
            _Buffer = _Buffer.Substring(_Line.Length + ReceivingSuffix.Length)
            ManageAnswer(_Line)
        Loop
    End Sub

    ''' <summary>
    ''' Strips the receiving prefix and the 485 address, loads the parser from a VER answer, parses
    ''' the answer with the parser command of the same name and length (in listen-only mode, of
    ''' the same length) and reports it.
    ''' </summary>
    Private Sub ManageAnswer(ByVal Answer As String)
        Log("< " & Answer)
        If ReceivingPrefix <> "" AndAlso Answer.StartsWith(ReceivingPrefix) Then Answer = Answer.Substring(ReceivingPrefix.Length)
        If Address485 <> "" AndAlso Answer.StartsWith(Address485) Then Answer = Answer.Substring(Address485.Length)

        Dim _Sent As String = String.Empty
        If _Waiting IsNot Nothing Then _Sent = _Waiting.Command
        ' A scale that only talks may answer VER after its own data, so an answer to VER is taken
        ' whenever it comes while the parser is missing.
        If Not ExpertMode AndAlso Answer.StartsWith("VER,") AndAlso (_Sent = "VER" OrElse Parser Is Nothing) Then SetParser(ClassParser.Load(Answer))

        Dim _CommandName As String = String.Empty
        Dim _Values As New List(Of String)
        _Values.Add(Answer)
        _Values.Add(Answer)
        If Parser IsNot Nothing Then
            Dim _Command As ClassParser.ClassCommand = Parser.GetCommand(_Sent, Answer.Length)
            If _Command Is Nothing AndAlso (OnlyListen OrElse _Sent = "") AndAlso Parser.CommandsList IsNot Nothing Then
                _Command = Parser.CommandsList.Find(Function(c) c.CommandLenght = Answer.Length)
            End If
            If _Command IsNot Nothing AndAlso _Command.ValidateAnswer(Answer) Then
                Dim _StructureError As Boolean = False
                _Command.ParseAnswer(Answer, _StructureError, Model)
                _CommandName = _Command.CommandName
                _Values(1) = _Command.DisplayValue
                If _Command.ParametersList IsNot Nothing Then
                    For Each _Parameter As ClassParser.ClassParameter In _Command.ParametersList
                        _Values.Add(_Parameter.Value)
                    Next
                End If
            End If
        End If

        _ScaleState = CommunicationStatus.OnLine
        If _Waiting IsNot Nothing Then
            _Waiting = Nothing
            If TypeOf _Port Is Class485Communication Then CType(_Port, Class485Communication).CompletedAnswer()
        End If

        _AnswerCount += 1
        If Not _MonitorPaused AndAlso _AnswerCount Mod _InterceptFactor = 0 Then RaiseEvent GotAnswer(Me, _CommandName, Answer, Parser)
        If Collector IsNot Nothing Then Collector.ScaleGotData(Me, _CommandName, Answer, _Values.ToArray, Parser)
        SendToClients(_Sent, Answer)
    End Sub

    Private Sub SetParser(ByVal NewParser As ClassParser)
        Parser = NewParser
        If Parser Is Nothing Then
            If Collector IsNot Nothing Then Collector.ScaleParserError(Me)
            Exit Sub
        End If
        Model = Parser.ScaleType
        Parser.InitializeDisplay()
        If Collector IsNot Nothing Then Collector.ScaleParser(Me)
    End Sub

    Private Sub Log(ByVal Text As String)
        If Not EnableLog Then Exit Sub
        Try
            Dim _Path As String = My.Application.Info.DirectoryPath & "\Log\"
            IO.Directory.CreateDirectory(_Path)
            IO.File.AppendAllText(_Path & Description & ".log", Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & Text & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the description saved in a scale file, or "" when it cannot be read.
    ''' </summary>
    Public Shared Function GetDescription(ByVal XMLFile As String) As String
        Dim _Scale As ClassScale = New ClassDeSerConfiguration().DeSerializeConfig(XMLFile, Nothing)
        If _Scale Is Nothing Then Return String.Empty
        Return _Scale.Description
    End Function
#End Region

#Region "Socket server"
    ''' <summary>
    ''' Serves remote clients: each command a client sends is queued for the scale and the answer
    ''' is sent back to it. Clients end their commands with CommandTerminator and get answers ended
    ''' with ReceivingSuffix, as the scale does.
    ''' </summary>
    Public Function StartListener(ByVal IPAddress As String, ByVal TCPPort As Integer, ByVal MaxPendingConnectionQueueLenght As Integer, ByVal ReceivingSuffix As String, ByVal CommandTerminator As String) As Boolean
        If _Listener Is Nothing Then _Listener = New ClassTCPListener
        Return _Listener.StartListen(IPAddress, TCPPort, MaxPendingConnectionQueueLenght, ReceivingSuffix, CommandTerminator)
    End Function

    Public Sub StopListen()
        If _Listener IsNot Nothing Then _Listener.StopListen()
        _ClientQueue.ClearQueue()
    End Sub

    Private Sub _Listener_GotCommand(ByVal Client As Socket, ByVal Command As String) Handles _Listener.GotCommand
        SyncLock _ClientQueue
            _ClientQueue.AddClient(Client, Command, ClassClientQueue.State.IsWaiting)
        End SyncLock
        EnqueueCommand(New ClassEnqueueableCommand(Command, True, CommandTimeout()))
    End Sub

    Private Sub SendToClients(ByVal Command As String, ByVal Answer As String)
        If _Listener Is Nothing OrElse _ClientQueue.ClientQueue Is Nothing Then Exit Sub
        SyncLock _ClientQueue
            For Each _Client As ClassClientInQueue In _ClientQueue.ClientQueue.ToArray
                If _Client.State = ClassClientInQueue.ClientState.IsWaiting AndAlso _Client.Command = Command Then
                    _Listener.SendAnswer(_Client.Client, Answer)
                    _ClientQueue.ClientQueue.Remove(_Client)
                End If
            Next
        End SyncLock
    End Sub

    Private Sub _Listener_OnLine() Handles _Listener.OnLine
        If Collector IsNot Nothing Then Collector.ScaleListenerOnLine(Me)
    End Sub

    Private Sub _Listener_OffLine() Handles _Listener.OffLine
        If Collector IsNot Nothing Then Collector.ScaleListenerOffLine(Me)
    End Sub
#End Region

#Region "Monitor"
    ''' <summary>
    ''' Opens the monitor of this scale. Its pause stops the answers shown on it, and its intercept
    ''' factor shows one answer in N.
    ''' </summary>
    Public Sub LoadMonitor(ByVal Parent As Form)
        Dim _Monitor As New FormMonitor
        _Monitor.MonitoringScale = Me
        _Monitor.Model = Model
        _Monitor.Speed = TimerScaleInterval & " ms"
        AddHandler _Monitor.PressedPause, Sub(f) _MonitorPaused = True
        AddHandler _Monitor.PressedPlay, Sub(f) _MonitorPaused = False
        AddHandler _Monitor.InterceptFactorChanged, Sub(f, n) _InterceptFactor = Math.Max(n, 1)
        If Parent IsNot Nothing AndAlso Parent.IsMdiContainer Then
            _Monitor.MdiParent = Parent
            _Monitor.Show()
        Else
            _Monitor.Show(Parent)
        End If
    End Sub
#End Region

End Class

''' <summary>
''' A command queued for a scale: its text, whether the scale waits for its answer, and how many
''' milliseconds it waits.
''' </summary>
Public Class ClassEnqueueableCommand
    Public Property Command As String
    Public Property WaitAnswer As Boolean
    Public Property Timeout As Integer

    Public Sub New(ByVal Command As String, ByVal WaitAnswer As Boolean, ByVal Timeout As Integer)
        Me.Command = Command
        Me.WaitAnswer = WaitAnswer
        Me.Timeout = Timeout
    End Sub
End Class
