Imports System.IO.Ports

''' <summary>
''' Serial port by number ("COM" &amp; Port), opened with the settings given before Open. Read fills
''' InputStream with what arrives within Timeout milliseconds.
''' </summary>
Public Class ClassAPIRS232

    ''' <summary>
    ''' The values equal those of System.IO.Ports.Parity, so Open casts directly; for example
    ''' Parity_Mark (3) becomes Parity.Mark.
    ''' </summary>
    Public Enum DataParity
        Parity_None = 0
        Parity_Odd = 1
        Parity_Even = 2
        Parity_Mark = 3
        Parity_Space = 4
    End Enum

    ''' <summary>
    ''' The values equal those of System.IO.Ports.StopBits, so StopBit_15 (3) is OnePointFive. No
    ''' member maps to StopBits.None (0).
    ''' </summary>
    Public Enum DataStopBit
        StopBit_1 = 1
        StopBit_2 = 2
        StopBit_15 = 3
    End Enum

    ''' <summary>
    ''' This is Nothing until the first Open and is replaced by each Open. Read and both Write
    ''' overloads use it without a check, so Open must come first.
    ''' </summary>
    Private _SerialPort As SerialPort = Nothing
    ''' <summary>
    ''' Holds the bytes of the last Read. It is Nothing before the first Read and an empty array
    ''' after a Read that timed out.
    ''' </summary>
    Private _InputStream As Byte() = Nothing

    Public Property Port As Integer = 1
    Public Property BaudRate As Integer = 9600
    Public Property DataBit As Integer = 8
    Public Property Parity As DataParity = DataParity.Parity_None
    Public Property StopBit As DataStopBit = DataStopBit.StopBit_1
    Public Property BufferSize As Integer = 512
    Public Property Timeout As Integer = 70

    Public ReadOnly Property Description As String
        Get
            ' With the defaults this gives "COM1:9600,None,8,1". StopBit_15 shows as "15", its
            ' name with the prefix removed.
            Return "COM" & Port & ":" & BaudRate & "," & Parity.ToString.Replace("Parity_", "") & "," & DataBit & "," & StopBit.ToString.Replace("StopBit_", "")
        End Get
    End Property

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return _SerialPort IsNot Nothing AndAlso _SerialPort.IsOpen
        End Get
    End Property

    Public ReadOnly Property InputStream As Byte()
        Get
            Return _InputStream
        End Get
    End Property

    Public ReadOnly Property InputStreamString As String
        Get
            If _InputStream Is Nothing Then Return String.Empty
            ' Encoding.Default is the system ANSI code page, so bytes above 127 decode according
            ' to this machine's code page.
            Return System.Text.Encoding.Default.GetString(_InputStream)
        End Get
    End Property

    Public Sub Open()
        _SerialPort = New SerialPort("COM" & Port, BaudRate, CType(Parity, IO.Ports.Parity), DataBit, CType(StopBit, StopBits))
        ' The buffer size is set before Open, as SerialPort requires, and is never below 4096
        ' bytes: the default BufferSize of 512 gives 4096.
        _SerialPort.ReadBufferSize = Math.Max(BufferSize, 4096)
        _SerialPort.Open()
    End Sub

    Public Sub Close()
        If _SerialPort IsNot Nothing AndAlso _SerialPort.IsOpen Then _SerialPort.Close()
    End Sub

    Public Sub SetBaudRate(ByVal Value As Integer)
        BaudRate = Value
        ' An open port takes the new rate at once. Otherwise the rate is kept for the next Open.
        If _SerialPort IsNot Nothing Then _SerialPort.BaudRate = Value
    End Sub

    ''' <summary>
    ''' Reads at most Bytes bytes, waiting up to Timeout ms for the first; returns how many were read.
    ''' </summary>
    Public Function Read(ByVal Bytes As Integer) As Integer
        Dim _Buffer(Bytes - 1) As Byte
        ' A Timeout of 0 or less becomes 1 ms, so Read never waits without limit.
        _SerialPort.ReadTimeout = Math.Max(Timeout, 1)
        Dim _Count As Integer = 0
        Try
            ' SerialPort.Read returns once at least one byte is there, possibly fewer than Bytes.
            ' If nothing arrives within ReadTimeout it throws TimeoutException, which leaves
            ' _Count at 0.
            _Count = _SerialPort.Read(_Buffer, 0, Bytes)
        Catch ex As TimeoutException
        End Try
        ' Trims the array to the bytes read. With _Count at 0 the bound of -1 gives an empty
        ' array, so InputStream is never Nothing after a Read.
        ReDim Preserve _Buffer(_Count - 1)
        _InputStream = _Buffer
        Return _Count
    End Function

    Public Sub Write(ByVal Data As String)
        _SerialPort.WriteTimeout = Math.Max(Timeout, 1)
        ' The text is turned into bytes with the port's Encoding, which is ASCII unless changed.
        _SerialPort.Write(Data)
    End Sub

    Public Sub Write(ByVal Data As Byte())
        _SerialPort.WriteTimeout = Math.Max(Timeout, 1)
        ' The whole array is sent. A write that cannot finish within WriteTimeout throws
        ' TimeoutException to the caller.
        _SerialPort.Write(Data, 0, Data.Length)
    End Sub

End Class
