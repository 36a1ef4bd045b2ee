' Adapts a ClassAPIRS232 serial port object to InterfacePort. It keeps the port number, baud rate,
' data bits, parity and stop bits in its own fields, so Connect can discard the current port
' object and build a fresh one from them. A state flag, changed only by Connect and Disconnect,
' gates Read, ReadByte, Write and WriteBytes. While that flag is not Connected, they return an
' empty string, Nothing or False and leave the port alone. Read and write exceptions are caught
' inside those methods and turned into the same empty results.
Imports System.Threading

Public Class ClassAPISerialPort
    Implements InterfacePort

    ''' <summary>
    ''' Number of bytes that Read and ReadByte request on each call until BufferSize is changed;
    ''' each constructor and each Connect apply it again.
    ''' </summary>
    Private Const BUFSIZE As Integer = 512

    Private _RS232 As ClassAPIRS232
    ''' <summary>
    ''' Only Connect and Disconnect change this flag, and nothing compares it with the port's
    ''' IsOpen, so it reports the outcome of the last of those calls.
    ''' </summary>
    Private _ConnectionState As ClassScale.CommunicationStatus = ClassScale.CommunicationStatus.Disconnected
    ''' <summary>
    ''' These fields are what Connect copies into each new port object; no property of this class
    ''' changes them after construction.
    ''' </summary>
    Private _Port As Integer
    Private _Baudrate As Integer = 9600
    Private _DataBit As Integer = 1
    Private _Parity As ClassAPIRS232.DataParity = ClassAPIRS232.DataParity.Parity_None
    Private _StopBit As ClassAPIRS232.DataStopBit = ClassAPIRS232.DataStopBit.StopBit_1
    ''' <summary>
    ''' No code here reads this value except the ConnectionTimeOut property.
    ''' </summary>
    Private _ConnectionTimeOut As Integer

    ' Defines events
    Public Event GotConnection As InterfacePort.GotConnectionEventHandler Implements InterfacePort.GotConnection
    Public Event GotDisconnection As InterfacePort.GotDisconnectionEventHandler Implements InterfacePort.GotDisconnection
    Public Event GotConnectionError As InterfacePort.GotConnectionErrorEventHandler Implements InterfacePort.GotConnectionError
    Public Event GotDisconnectionError As InterfacePort.GotDisconnectionErrorEventHandler Implements InterfacePort.GotDisconnectionError
    Public Event GotAnswer As InterfacePort.GotAnswerEventHandler Implements InterfacePort.GotAnswer
    Public Event GotTimeout As InterfacePort.GotTimeoutEventHandler Implements InterfacePort.GotTimeout
    Public Event GotNoAnswer As InterfacePort.GotNoAnswerEventHandler Implements InterfacePort.GotNoAnswer

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only BufferSize is set on the given port. Its port settings are copied into _Port, _Baudrate
    ''' and the other fields, and Connect rebuilds the port from those fields.
    ''' </summary>
    Public Sub New(ByRef RS232 As ClassAPIRS232)
        ' Imposta le caratteristiche della porta seriale
        _RS232 = RS232
        _Port = RS232.Port
        _Baudrate = RS232.BaudRate
        _DataBit = RS232.DataBit
        _Parity = RS232.Parity
        _StopBit = RS232.StopBit
        _RS232.BufferSize = BUFSIZE
    End Sub

    ''' <summary>
    ''' Copies the arguments into the fields first and then onto a new port object, so the fields
    ''' and the live port start with the same settings.
    ''' </summary>
    Public Sub New(ByVal Port As Integer, ByVal Baudrate As Integer, ByVal DataBit As Integer, ByVal Parity As ClassAPIRS232.DataParity, ByVal StopBit As ClassAPIRS232.DataStopBit)
        ' Imposta le caratteristiche della porta seriale
        _RS232 = New ClassAPIRS232
        _Port = Port
        _Baudrate = Baudrate
        _DataBit = DataBit
        _Parity = Parity
        _StopBit = StopBit

        _RS232.Port = _Port
        _RS232.BaudRate = _Baudrate
        _RS232.DataBit = _DataBit
        _RS232.Parity = _Parity
        _RS232.StopBit = _StopBit
        _RS232.BufferSize = BUFSIZE
        _RS232.Timeout = ReadTimeOut
    End Sub

#Region "PROPERTIES"

    Public ReadOnly Property Port() As Integer
        Get
            Return _RS232.Port
        End Get
    End Property

    Public Property BufferSize() As Integer
        Get
            Return _RS232.BufferSize
        End Get
        Set(ByVal Value As Integer)
            _RS232.BufferSize = Value
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _RS232.Description
        End Get
    End Property

    ''' <summary>
    ''' Shares the port object's single Timeout with WriteTimeOut, so setting either one changes
    ''' both: after WriteTimeOut = 500, ReadTimeOut also returns 500.
    ''' </summary>
    Public Property ReadTimeOut() As Integer Implements InterfacePort.ReadTimeOut
        Get
            Return _RS232.Timeout
        End Get

        Set(ByVal Value As Integer)
            _RS232.Timeout = Value
        End Set
    End Property

    Public Property WriteTimeOut() As Integer Implements InterfacePort.WriteTimeOut
        Get
            Return _RS232.Timeout
        End Get

        Set(ByVal Value As Integer)
            _RS232.Timeout = Value
        End Set
    End Property

    Public ReadOnly Property CommunicationStatus As ClassScale.CommunicationStatus Implements InterfacePort.CommunicationStatus
        Get
            Return _ConnectionState
        End Get
    End Property

    Public Property ConnectionTimeOut() As Integer Implements InterfacePort.ConnectionTimeOut
        Get
            Return _ConnectionTimeOut
        End Get
        Set(ByVal Value As Integer)
            _ConnectionTimeOut = Value
        End Set
    End Property

#End Region

    Public Sub SetBaudRate(BaudRate As Integer)
        _RS232.SetBaudRate(BaudRate)
    End Sub

    ''' <summary>
    ''' Connect always discards the current ClassAPIRS232 and opens a new one from the stored
    ''' fields. Values set only on the old instance, such as SetBaudRate and BufferSize, are not
    ''' carried over; the timeout is.
    ''' </summary>
    Public Overloads Function Connect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Connect
        Try
            Dim previous As ClassAPIRS232 = _RS232
            If Not _RS232 Is Nothing Then
                ' Closes the old object before the new one opens, since both use the same port
                ' number.
                If _RS232.IsOpen Then _RS232.Close()
                _RS232 = Nothing
            End If

            _RS232 = New ClassAPIRS232
            _RS232.Port = _Port
            _RS232.BaudRate = _Baudrate
            _RS232.DataBit = _DataBit
            _RS232.Parity = _Parity
            _RS232.StopBit = _StopBit
            _RS232.BufferSize = BUFSIZE
            ' With no earlier object, the new object keeps the Timeout it starts with; otherwise
            ' the earlier object's timeout is reused.
            _RS232.Timeout = If(previous Is Nothing, _RS232.Timeout, previous.Timeout)

            ' If Open throws, the catch leaves the new, unopened object in _RS232 and sets the
            ' state to Disconnected.
            _RS232.Open()

            _ConnectionState = ClassScale.CommunicationStatus.Connected
            Return True
        Catch ex As Exception
            ' ErrorMessage is written only on failure; on success it keeps whatever the caller
            ' passed in.
            ErrorMessage = ex.Message
            _ConnectionState = ClassScale.CommunicationStatus.Disconnected
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Calls Close without checking IsOpen, and any exception from Close reaches the caller;
    ''' otherwise it always returns True and leaves ErrorMessage unchanged.
    ''' </summary>
    Public Overloads Function Disconnect(ByRef ErrorMessage As String) As Boolean Implements InterfacePort.Disconnect
        _RS232.Close()

        _ConnectionState = ClassScale.CommunicationStatus.Disconnected

        Return True
    End Function

    ''' <summary>
    ''' Requests up to BufferSize bytes and returns InputStreamString only when the count is
    ''' positive. A zero count, an exception and a non-Connected state all give String.Empty, so a
    ''' caller cannot tell a timeout from a failure.
    ''' </summary>
    Public Overloads Function Read() As String Implements InterfacePort.Read
        If _ConnectionState = ClassScale.CommunicationStatus.Connected Then
            Try
                _RS232.Timeout = ReadTimeOut
                Dim result As Integer = _RS232.Read(_RS232.BufferSize)
                If result > 0 Then
                    Return _RS232.InputStreamString
                Else
                    Return String.Empty
                End If
            Catch ex As Exception
                Return String.Empty
            End Try
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Retries a failed write after a 10 ms pause each time. The counter reaches 11 on the eleventh
    ''' failure, so there are at most eleven attempts and about 110 ms of sleeping before False
    ''' comes back. The first successful write returns True.
    ''' </summary>
    Public Overloads Function Write(Value As String) As Boolean Implements InterfacePort.Write
        Dim counter As Long
        Dim writeok As Boolean
        If _ConnectionState = ClassScale.CommunicationStatus.Connected Then
            _RS232.Timeout = Me.ReadTimeOut

            While writeok = False
                Try
                    _RS232.Write(Value)
                    writeok = True
                Catch ex As Exception
                    Thread.Sleep(10)
                    counter += 1
                    If counter > 10 Then
                        Exit While
                    End If
                End Try
            End While
        End If
        Return writeok
    End Function

    ''' <summary>
    ''' Uses the same retry rule as Write but passes the byte array to the port. If the state is not
    ''' Connected, nothing is sent and False is returned.
    ''' </summary>
    Public Overloads Function WriteBytes(data As Byte()) As Boolean Implements InterfacePort.WriteBytes
        Dim counter As Long
        Dim writeok As Boolean = False
        If _ConnectionState = ClassScale.CommunicationStatus.Connected Then
            _RS232.Timeout = Me.ReadTimeOut
            While writeok = False
                Try
                    _RS232.Write(data)
                    writeok = True
                Catch ex As Exception
                    Thread.Sleep(10)
                    counter += 1
                    If counter > 10 Then
                        Exit While
                    End If
                End Try
            End While
        End If
        Return writeok
    End Function


    ''' <summary>
    ''' Works like Read but for bytes: it returns the port's InputStream after a positive read count
    ''' and Nothing in every other case, exceptions included, so callers must check for Nothing.
    ''' </summary>
    Public Function ReadByte() As Byte() Implements InterfacePort.ReadByte
        Dim res As Byte() = Nothing
        If _ConnectionState = ClassScale.CommunicationStatus.Connected Then
            Try
                _RS232.Timeout = Me.ReadTimeOut
                Dim result As Integer = _RS232.Read(_RS232.BufferSize)
                If result > 0 Then
                    res = _RS232.InputStream
                    Return res
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        Else
            Return Nothing
        End If
    End Function


    Public Sub TryReconnect() Implements InterfacePort.TryReconnect


    End Sub

End Class
