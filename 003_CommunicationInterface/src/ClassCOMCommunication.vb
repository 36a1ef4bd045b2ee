' Exposes one serial port through both InterfacePort and InterfaceReader, so the same object
' serves scale-side and reader-side callers, and each connection change raises the matching event
' on both sides. The port is set up by the parameterised constructor or by SetComPort. Connect
' opens it and marks the state Connected; Write and WriteBytes open it on demand. Read and
' ReadByte only drain what is already buffered. Disconnect closes the port and then drops it, so
' SetComPort must run before the next Connect. Most methods report failure through return values,
' the shared _ConnectionState and events rather than by throwing.
Imports System.IO.Ports

Public Class ClassCOMCommunication
    Implements CommunicationInterface.InterfacePort
    Implements InterfaceReader

    ''' <summary>
    ''' Port-side events; Connect, Disconnect, SetComPort and the read methods raise them.
    ''' </summary>
    Public Event GotConnection As InterfacePort.GotConnectionEventHandler Implements InterfacePort.GotConnection
    Public Event GotDisconnection As InterfacePort.GotDisconnectionEventHandler Implements InterfacePort.GotDisconnection
    Public Event GotConnectionError As InterfacePort.GotConnectionErrorEventHandler Implements InterfacePort.GotConnectionError
    Public Event GotDisconnectionError As InterfacePort.GotDisconnectionErrorEventHandler Implements CommunicationInterface.InterfacePort.GotDisconnectionError
    Public Event GotAnswer As InterfacePort.GotAnswerEventHandler Implements CommunicationInterface.InterfacePort.GotAnswer
    Public Event GotTimeout As InterfacePort.GotTimeoutEventHandler Implements CommunicationInterface.InterfacePort.GotTimeout
    Public Event GotNoAnswer As InterfacePort.GotNoAnswerEventHandler Implements CommunicationInterface.InterfacePort.GotNoAnswer

    ''' <summary>
    ''' The reader-side events are Private, so they are reachable only through InterfaceReader, and
    ''' they fire next to their port-side counterparts.
    ''' </summary>
    Private Event GotReaderConnection As InterfaceReader.GotConnectionEventHandler Implements InterfaceReader.GotConnection
    Private Event GotReaderDisconnection As InterfaceReader.GotDisconnectionEventHandler Implements InterfaceReader.GotDisconnection
    Private Event GotReaderData As InterfaceReader.GotDataEventHandler Implements InterfaceReader.GotData
    Private Event GotReaderConnectionError As InterfaceReader.GotConnectionErrorEventHandler Implements InterfaceReader.GotConnectionError

    Dim WithEvents _SerialPort As IO.Ports.SerialPort
    ''' <summary>
    ''' Only Connect sets this to Connected; failed connects, a missing port, a successful
    ''' Disconnect and timeout setters called with no port set it back to Disconnected.
    ''' </summary>
    Dim _ConnectionState As ClassScale.CommunicationStatus
    ''' <summary>
    ''' Stored and returned only; no method here reads it.
    ''' </summary>
    Dim _ConnectionTimeOut As Integer


    Public ReadOnly Property COM_State() As ClassScale.CommunicationStatus Implements InterfacePort.CommunicationStatus
        Get
            Return _ConnectionState
        End Get
    End Property

    ''' <summary>
    ''' Returns the instance itself.
    ''' </summary>
    Public ReadOnly Property Tag() As Object
        Get
            Return Me
        End Get
    End Property

    Public Property ScaleSerialPort() As SerialPort
        Get
            Return _SerialPort
        End Get
        Set(ByVal value As SerialPort)
            _SerialPort = value
        End Set
    End Property



    Public Property ReadTimeOut() As Integer Implements CommunicationInterface.InterfacePort.ReadTimeOut
        Get
            If _SerialPort Is Nothing Then Return 0
            Return _SerialPort.ReadTimeout
        End Get
        Set(ByVal value As Integer)
            ' With no port the value is not kept; the state is marked Disconnected instead, and
            ' the getter then reports 0.
            If _SerialPort Is Nothing Then
                _ConnectionState = ClassScale.CommunicationStatus.Disconnected
            Else
                _SerialPort.ReadTimeout = value
            End If
        End Set
    End Property

    Public Property WriteTimeOut() As Integer Implements CommunicationInterface.InterfacePort.WriteTimeOut
        Get
            If _SerialPort Is Nothing Then Return 0
            Return _SerialPort.WriteTimeout
        End Get
        Set(ByVal value As Integer)
            If _SerialPort Is Nothing Then
                _ConnectionState = ClassScale.CommunicationStatus.Disconnected
            Else
                _SerialPort.WriteTimeout = value
            End If
        End Set
    End Property


    Public Property ConnectionTimeOut() As Integer Implements InterfacePort.ConnectionTimeOut
        Get
            Return _ConnectionTimeOut
        End Get
        Set(ByVal value As Integer)
            _ConnectionTimeOut = value
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Does not open the port and raises no events; it sets a 2000 ms read and 100 ms write
    ''' timeout. An invalid setting is swallowed, leaving the port with the values assigned before
    ''' the failing one.
    ''' </summary>
    Public Sub New(ByVal PortName As String, ByVal BaudRate As Integer, ByVal Parity As IO.Ports.Parity, ByVal DataBits As Integer, ByVal StopBits As IO.Ports.StopBits)
        Try
            _SerialPort = New IO.Ports.SerialPort
            _SerialPort.PortName = PortName
            _SerialPort.BaudRate = BaudRate
            _SerialPort.DataBits = DataBits
            _SerialPort.Parity = Parity
            _SerialPort.StopBits = StopBits
            _SerialPort.ReadTimeout = 2000
            _SerialPort.WriteTimeout = 100

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' An open port is closed before being replaced. The new port keeps SerialPort's default
    ''' timeouts, not the 2000/100 ms the constructor sets. On failure the port becomes Nothing, the
    ''' state becomes Disconnected and GotConnectionError fires.
    ''' </summary>
    Public Sub SetComPort(ByVal PortName As String, ByVal BaudRate As Integer, ByVal Parity As IO.Ports.Parity, ByVal DataBits As Integer, ByVal StopBits As IO.Ports.StopBits)
        Try
            If _SerialPort IsNot Nothing AndAlso _SerialPort.IsOpen Then _SerialPort.Close()
            _SerialPort = New IO.Ports.SerialPort
            _SerialPort.PortName = PortName
            _SerialPort.BaudRate = BaudRate
            _SerialPort.DataBits = DataBits
            _SerialPort.Parity = Parity
            _SerialPort.StopBits = StopBits
        Catch ex As Exception
            _SerialPort = Nothing
            OnGotConnectionError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens only when closed, so repeated calls keep returning True. Exceptions from event
    ''' handlers are swallowed so they cannot turn a successful open into a failure. ErrorMessage is
    ''' set only on the exception path; with no port the method returns False and raises
    ''' disconnection events, not an error.
    ''' </summary>
    Public Function Connect(ByRef ErrorMessage As String) As Boolean Implements CommunicationInterface.InterfacePort.Connect, InterfaceReader.Connect
        Try
            If _SerialPort IsNot Nothing Then
                If Not _SerialPort.IsOpen Then _SerialPort.Open()
                _ConnectionState = ClassScale.CommunicationStatus.Connected
                Try
                    RaiseEvent GotConnection(Me)
                    RaiseEvent GotReaderConnection(Me)
                Catch ex As Exception

                End Try
                Return True
            Else
                _ConnectionState = ClassScale.CommunicationStatus.Disconnected
                OnGotDisconnection()
                Return False
            End If

        Catch ex As Exception
            ErrorMessage = ex.Message
            _ConnectionState = ClassScale.CommunicationStatus.Disconnected
            OnGotConnectionError(ex.Message)
            Return False
        End Try
    End Function

    Public Function Disconnect(ByRef ErrorMessage As String) As Boolean Implements CommunicationInterface.InterfacePort.Disconnect, InterfaceReader.Disconnect
        ' Without a port, returns False and raises nothing.
        If _SerialPort Is Nothing Then Return False
        Try
            Try
                If _SerialPort.IsOpen Then _SerialPort.Close()
                RaiseEvent GotDisconnection(Me)
                RaiseEvent GotReaderDisconnection(Me)
                _ConnectionState = ClassScale.CommunicationStatus.Disconnected
                Return True
            Catch ex As Exception
                ErrorMessage = ex.Message
                RaiseEvent GotDisconnectionError(Me, ex.Message)
                Return False
            End Try
        Finally
            ' The Finally block runs on both the success and the failure path, so the port is
            ' discarded either way and Connect returns False until SetComPort supplies a new one.
            _SerialPort = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Opens a closed port implicitly; a timeout or any other error just yields False, with no
    ''' event.
    ''' </summary>
    Public Function Write(ByVal Value As String) As Boolean Implements CommunicationInterface.InterfacePort.Write
        Try
            If _SerialPort IsNot Nothing Then
                If Not _SerialPort.IsOpen Then _SerialPort.Open()
                _SerialPort.Write(Value)
                Return True
            Else
                Return False
            End If
        Catch exT As TimeoutException
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does not wait for data; it reads exactly BytesToRead bytes. With nothing buffered it raises
    ''' GotNoAnswer and returns an empty string. Any error also returns the empty string.
    ''' </summary>
    Public Function Read() As String Implements CommunicationInterface.InterfacePort.Read, InterfaceReader.Read
        Read = String.Empty
        Try
            If _SerialPort IsNot Nothing Then
                Dim Num_Bytes As Integer
                Dim Buffer() As Byte
                If _SerialPort.IsOpen Then
                    Num_Bytes = _SerialPort.BytesToRead
                    If Num_Bytes > 0 Then
                        ReDim Buffer(Num_Bytes - 1)
                        _SerialPort.Read(Buffer, 0, Num_Bytes)

                        ' NUL bytes become carriage returns before decoding with the system
                        ' default encoding; for example, bytes 0x31 0x00 come back as "1" followed
                        ' by vbCr.
                        For i As Integer = 0 To Num_Bytes - 1
                            If Buffer(i) = 0 Then
                                Buffer(i) = 13
                            End If
                        Next


                        Dim Encode As System.Text.Encoding
                        Encode = System.Text.Encoding.Default
                        Read = Encode.GetString(Buffer)
                        Buffer = Nothing

                    Else
                        RaiseEvent GotNoAnswer()
                    End If
                Else
                    ' A closed port is reopened, but this call still returns an empty string, so
                    ' the caller has to read again. If opening fails, disconnection events fire
                    ' while _ConnectionState is left unchanged.
                    Try
                        _SerialPort.Open()
                    Catch ex As Exception
                        RaiseEvent GotDisconnection(Me)
                        RaiseEvent GotReaderDisconnection(Me)
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Function WriteBytes(ByVal data() As Byte) As Boolean Implements CommunicationInterface.InterfacePort.WriteBytes
        Try
            If Not _SerialPort Is Nothing Then
                If Not _SerialPort.IsOpen Then _SerialPort.Open()
                _SerialPort.Write(data, 0, data.Length)
                Return True
            Else
                Return False
            End If
        Catch exT As TimeoutException
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like Read but returns the raw bytes without the NUL replacement. It returns Nothing,
    ''' not an empty array, when there is no data, the port is closed or there is no port.
    ''' </summary>
    Public Function ReadByte() As Byte() Implements CommunicationInterface.InterfacePort.ReadByte
        Dim dataByte() As Byte = Nothing
        Try
            If Not _SerialPort Is Nothing Then
                Dim Num_Bytes As Integer
                Dim Buffer() As Byte
                If _SerialPort.IsOpen Then
                    Num_Bytes = _SerialPort.BytesToRead
                    If Num_Bytes > 0 Then
                        ReDim Buffer(Num_Bytes - 1)
                        _SerialPort.Read(Buffer, 0, Num_Bytes)
                        dataByte = Buffer
                        Buffer = Nothing

                    Else
                        RaiseEvent GotNoAnswer()
                    End If
                Else
                    Try
                        _SerialPort.Open()
                    Catch ex As Exception
                        RaiseEvent GotDisconnection(Me)
                        RaiseEvent GotReaderDisconnection(Me)
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
        Return dataByte
    End Function

    ''' <summary>
    ''' Empty; calling it does not reconnect.
    ''' </summary>
    Public Sub TryReconnect() Implements CommunicationInterface.InterfacePort.TryReconnect
    End Sub
     
    ''' <summary>
    ''' Both helpers set the state to Disconnected before raising the port-side and reader-side
    ''' events.
    ''' </summary>
    Private Sub OnGotConnectionError(ByVal ex As String)
        _ConnectionState = ClassScale.CommunicationStatus.Disconnected
        RaiseEvent GotConnectionError(Me, ex)
        RaiseEvent GotReaderConnectionError(Me, ex)
    End Sub

    Private Sub OnGotDisconnection()
        _ConnectionState = ClassScale.CommunicationStatus.Disconnected
        RaiseEvent GotDisconnection(Me)
        RaiseEvent GotReaderDisconnection(Me)
    End Sub
End Class
