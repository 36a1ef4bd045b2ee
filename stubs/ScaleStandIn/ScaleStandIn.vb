' Stand-in for a weighing scale (a device that cannot be had here). It speaks the scale protocol of
' 003_CommunicationInterface on loopback only: TCP, UDP and a serial line over a pseudo-terminal.
' Frames come as [prefix][2-digit 485 address]COMMAND[suffix] and are answered as
' [receiving prefix][address]ANSWER[receiving suffix]. Start and options: README.md, "Stand-ins".
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading

Public Module Program
    Public ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)
    Private ReadOnly _Stop As New ManualResetEvent(False)
    Private _Line As ScaleLine

    Private Const Usage As String = "ScaleStandIn [--tcp PORT] [--udp 127.0.0.x:PORT] [--serial LINK] [--address 01,02] " &
        "[--prefix NAME] [--suffix NAME] [--rprefix NAME] [--rsuffix NAME] [--push MS] [--no-alibi] [--discover DEVICE] [--memory FOLDER] [--seconds N]" & vbLf &
        "NAME is one of none, CRLF, CR, LF, STX, ESC."

    Public Function Main(ByVal Args As String()) As Integer
        Dim TcpPort As Integer = -1, UdpEndPoint As IPEndPoint = Nothing, SerialLink As String = ""
        Dim Addresses As String = "", Discover As String = "", PushMs As Integer = 0, Alibi As Boolean = True, Seconds As Integer = 600, Memory As String = ""
        Dim Prefix As String = "", Suffix As String = vbCrLf, RPrefix As String = "", RSuffix As String = vbCrLf
        Try
            For I As Integer = 0 To Args.Length - 1
                Select Case Args(I)
                    Case "--tcp" : I += 1 : TcpPort = CInt(Args(I))
                    Case "--udp"
                        I += 1
                        UdpEndPoint = New IPEndPoint(IPAddress.Parse(Args(I).Split(":"c)(0)), CInt(Args(I).Split(":"c)(1)))
                        If Not IPAddress.IsLoopback(UdpEndPoint.Address) Then Throw New ArgumentException("--udp must be a loopback address")
                    Case "--serial" : I += 1 : SerialLink = Args(I)
                    Case "--address" : I += 1 : Addresses = Args(I)
                    Case "--prefix" : I += 1 : Prefix = ControlText(Args(I))
                    Case "--suffix" : I += 1 : Suffix = ControlText(Args(I))
                    Case "--rprefix" : I += 1 : RPrefix = ControlText(Args(I))
                    Case "--rsuffix" : I += 1 : RSuffix = ControlText(Args(I))
                    Case "--push" : I += 1 : PushMs = CInt(Args(I))
                    Case "--no-alibi" : Alibi = False
                    Case "--discover" : I += 1 : Discover = Args(I)
                    Case "--memory" : I += 1 : Memory = Args(I)
                    Case "--seconds" : I += 1 : Seconds = CInt(Args(I))
                    Case Else : Throw New ArgumentException("unknown option " & Args(I))
                End Select
            Next
            If TcpPort < 0 And UdpEndPoint Is Nothing And SerialLink = "" And Discover = "" Then Throw New ArgumentException("nothing to serve")
            If Suffix = "" Then Throw New ArgumentException("--suffix cannot be none")
            _Line = New ScaleLine(Addresses, Alibi, Prefix, Suffix, RPrefix, RSuffix)
            _Line.Memory = New ScaleMemory(Memory)
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message & vbLf & Usage)
            Return 2
        End Try

        If TcpPort >= 0 Then ServeTcp(TcpPort)
        If UdpEndPoint IsNot Nothing Then ServeUdp(UdpEndPoint)
        If SerialLink <> "" Then ServePty(SerialLink)
        If Discover <> "" Then ServeDiscovery(Discover)
        If PushMs > 0 Then Background(Sub()
                                          Do Until _Stop.WaitOne(PushMs)
                                              _Line.Push()
                                          Loop
                                      End Sub)
        AddHandler Console.CancelKeyPress, Sub(sender, e)
                                               e.Cancel = True
                                               _Stop.Set()
                                           End Sub
        Console.WriteLine("ready, model " & ScaleModel.Model & ", stops in " & Seconds & " s")
        _Stop.WaitOne(Seconds * 1000)
        If SerialLink <> "" Then IO.File.Delete(SerialLink)
        Return 0
    End Function

    Private Function ControlText(ByVal Name As String) As String
        Select Case Name.ToUpperInvariant()
            Case "NONE" : Return ""
            Case "CRLF" : Return vbCrLf
            Case "CR" : Return vbCr
            Case "LF" : Return vbLf
            Case "STX" : Return Chr(2)
            Case "ESC" : Return Chr(27)
        End Select
        Throw New ArgumentException("unknown control name " & Name)
    End Function

    Private Sub Background(ByVal Work As ThreadStart)
        Dim T As New Thread(Work)
        T.IsBackground = True
        T.Start()
    End Sub

#Region "TCP: one connection per client, as many clients as come"
    Private Sub ServeTcp(ByVal Port As Integer)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Console.WriteLine("TCP 127.0.0.1:" & Port)
        Background(Sub()
                       Do
                           ServeTcpClient(Listener.AcceptTcpClient())
                       Loop
                   End Sub)
    End Sub

    Private Sub ServeTcpClient(ByVal Client As TcpClient)
        Dim Stream As NetworkStream = Client.GetStream()
        Dim Conn As New Connection(_Line, "TCP " & Client.Client.RemoteEndPoint.ToString(), Sub(B) Stream.Write(B, 0, B.Length))
        Background(Sub()
                       Dim Buffer(1023) As Byte, N As Integer
                       Try
                           Do
                               N = Stream.Read(Buffer, 0, Buffer.Length)
                               If N <= 0 Then Exit Do
                               Conn.Receive(Buffer, N)
                           Loop
                       Catch ex As Exception
                       End Try
                       _Line.Remove(Conn)
                       Client.Close()
                   End Sub)
    End Sub
#End Region

#Region "UDP: answers go back to the sender of each datagram"
    Private Sub ServeUdp(ByVal EndPoint As IPEndPoint)
        Dim Udp As New UdpClient()
        ' The program listens on the scale's port number on every address, so both sockets reuse it.
        Udp.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Udp.Client.Bind(EndPoint)
        Console.WriteLine("UDP " & EndPoint.ToString())
        Background(Sub()
                       Dim Peers As New Dictionary(Of String, Connection)
                       Do
                           Try
                               Dim From As New IPEndPoint(IPAddress.Any, 0)
                               Dim Data As Byte() = Udp.Receive(From)
                               If Not Peers.ContainsKey(From.ToString()) Then Peers(From.ToString()) = UdpPeer(Udp, From)
                               Peers(From.ToString()).Receive(Data, Data.Length)
                           Catch ex As SocketException
                           End Try
                       Loop
                   End Sub)
    End Sub

    Private Function UdpPeer(ByVal Udp As UdpClient, ByVal Peer As IPEndPoint) As Connection
        Return New Connection(_Line, "UDP " & Peer.ToString(), Sub(B) Udp.Send(B, B.Length, Peer))
    End Function
#End Region

#Region "Discovery: the device-server search (one DISCOVER datagram to UDP port 2362) gets the device's name"
    Private Sub ServeDiscovery(ByVal Device As String)
        Dim Udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, 2362))
        Console.WriteLine("discovery 127.0.0.1:2362 as " & Device)
        Background(Sub()
                       Do
                           Dim From As New IPEndPoint(IPAddress.Any, 0)
                           Dim Query As String = Latin1.GetString(Udp.Receive(From))
                           Console.WriteLine("discovery <- " & Query & " from " & From.ToString())
                           If Query = "DISCOVER" Then Udp.Send(Latin1.GetBytes(Device), Device.Length, From)
                       Loop
                   End Sub)
    End Sub
#End Region

#Region "Serial: a pseudo-terminal whose other end is reached through the symbolic link LINK"
    Private Declare Function posix_openpt Lib "libc" (ByVal Flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal Fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal Fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal Fd As Integer) As IntPtr
    Private Declare Ansi Function OpenFile Lib "libc" Alias "open" (ByVal Path As String, ByVal Flags As Integer) As Integer
    Private Declare Function tcgetattr Lib "libc" (ByVal Fd As Integer, ByVal Attributes As Byte()) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (ByVal Attributes As Byte())
    Private Declare Function tcsetattr Lib "libc" (ByVal Fd As Integer, ByVal Action As Integer, ByVal Attributes As Byte()) As Integer
    Private Declare Function ReadFile Lib "libc" Alias "read" (ByVal Fd As Integer, ByVal Buffer As Byte(), ByVal Count As IntPtr) As IntPtr
    Private Declare Function WriteFile Lib "libc" Alias "write" (ByVal Fd As Integer, ByVal Buffer As Byte(), ByVal Count As IntPtr) As IntPtr
    Private Declare Ansi Function symlink Lib "libc" (ByVal Target As String, ByVal Link As String) As Integer
    Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100, O_NONBLOCK As Integer = &H800

    Private Sub ServePty(ByVal Link As String)
        ' Non-blocking, so that what nobody reads is dropped once the line's buffer is full, as on
        ' a serial line, instead of stopping the stand-in.
        Dim Master As Integer = posix_openpt(O_RDWR Or O_NOCTTY Or O_NONBLOCK)
        If Master < 0 OrElse grantpt(Master) <> 0 OrElse unlockpt(Master) <> 0 Then Throw New IO.IOException("no pseudo-terminal")
        Dim SlavePath As String = Marshal.PtrToStringAnsi(ptsname(Master))
        ' Holding the other end open keeps this end readable while the program has its port closed;
        ' raw mode passes every byte through unchanged, as a serial line does.
        Dim Slave As Integer = OpenFile(SlavePath, O_RDWR Or O_NOCTTY)
        Dim Attributes(255) As Byte
        tcgetattr(Slave, Attributes)
        cfmakeraw(Attributes)
        tcsetattr(Slave, 0, Attributes)
        IO.File.Delete(Link)
        If symlink(SlavePath, Link) <> 0 Then Throw New IO.IOException("cannot create " & Link)
        Console.WriteLine("serial " & Link & " -> " & SlavePath)
        Dim Conn As New Connection(_Line, "serial", Sub(B) WriteFile(Master, B, New IntPtr(B.Length)))
        Background(Sub()
                       Dim Buffer(1023) As Byte, N As Integer
                       Do
                           N = ReadFile(Master, Buffer, New IntPtr(Buffer.Length)).ToInt32()
                           If N > 0 Then Conn.Receive(Buffer, N) Else Thread.Sleep(10)
                       Loop
                   End Sub)
    End Sub
#End Region
End Module

''' <summary>
''' What the stand-in answers on its line: one scale, or one scale per 485 address.
''' </summary>
Public Class ScaleLine
    Public ReadOnly Prefix, Suffix, ReceivingPrefix, ReceivingSuffix As String
    Private ReadOnly _Scales As New Dictionary(Of String, ScaleModel)
    Private ReadOnly _Connections As New List(Of Connection)
    Public Memory As ScaleMemory

    Public Sub New(ByVal Addresses As String, ByVal Alibi As Boolean, ByVal Prefix As String, ByVal Suffix As String, ByVal ReceivingPrefix As String, ByVal ReceivingSuffix As String)
        Me.Prefix = Prefix : Me.Suffix = Suffix : Me.ReceivingPrefix = ReceivingPrefix : Me.ReceivingSuffix = ReceivingSuffix
        If Addresses = "" Then
            _Scales("") = New ScaleModel(0, Alibi)
        Else
            For Each A As String In Addresses.Split(","c)
                If Not Regex.IsMatch(A, "^\d\d$") Then Throw New ArgumentException("a 485 address has two digits: " & A)
                _Scales(A) = New ScaleModel(_Scales.Count, Alibi)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The answer to one frame (suffix already removed), or Nothing where the scale stays silent:
    ''' a frame without the prefix, an empty command, or an address that no scale here has.
    ''' </summary>
    Public Function Answer(ByVal Frame As String) As String
        If Prefix <> "" Then
            If Frame.LastIndexOf(Prefix) < 0 Then Return Nothing
            Frame = Frame.Substring(Frame.LastIndexOf(Prefix) + Prefix.Length)
        End If
        ' The bridge to the scale's memory and printer port belongs to the line, not to an address.
        If Frame = "BRIDGE1" Then Return "OK"
        If _Scales.ContainsKey("") Then Return _Scales("").Answer(Frame)
        If Frame.Length < 2 OrElse Not _Scales.ContainsKey(Frame.Substring(0, 2)) Then Return Nothing
        Dim Text As String = _Scales(Frame.Substring(0, 2)).Answer(Frame.Substring(2))
        Return If(Text Is Nothing, Nothing, Frame.Substring(0, 2) & Text)
    End Function

    Public Sub Add(ByVal Conn As Connection)
        SyncLock _Connections
            _Connections.Add(Conn)
        End SyncLock
    End Sub

    Public Sub Remove(ByVal Conn As Connection)
        SyncLock _Connections
            _Connections.Remove(Conn)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Sends every scale's weight record, unasked, to every connection (for the listen-only mode).
    ''' </summary>
    Public Sub Push()
        SyncLock _Connections
            For Each Conn As Connection In _Connections
                For Each A As String In _Scales.Keys
                    Conn.Send(A & _Scales(A).Record())
                Next
            Next
        End SyncLock
    End Sub
End Class

''' <summary>
''' One connection to the stand-in (a TCP client, a UDP sender, the serial line): cuts what comes in
''' into frames at the suffix and sends back the answers.
''' </summary>
Public Class Connection
    Private ReadOnly _Line As ScaleLine
    Private ReadOnly _Name As String
    Private ReadOnly _Send As Action(Of Byte())
    Private _Buffer As String = ""

    Public Sub New(ByVal Line As ScaleLine, ByVal Name As String, ByVal Send As Action(Of Byte()))
        _Line = Line : _Name = Name : _Send = Send
        Line.Add(Me)
    End Sub

    Public Sub Receive(ByVal Data As Byte(), ByVal Count As Integer)
        _Buffer &= Latin1.GetString(Data, 0, Count)
        ' ESC #P (no terminator) switches the printer port's copy of the memory on and off.
        Dim I As Integer = _Buffer.IndexOf(Chr(27) & "#P", StringComparison.Ordinal)
        Do While I >= 0
            _Buffer = _Buffer.Remove(I, 3)
            Dim Answer As String = _Line.Memory.TogglePrinter()
            Console.WriteLine(_Name & " <- ESC #P -> " & Answer)
            Send(Answer)
            I = _Buffer.IndexOf(Chr(27) & "#P", StringComparison.Ordinal)
        Loop
        ' A memory transfer frame: STX, counter digit, FO/FB/FC, NUL, parameter, CRC, ETX.
        Dim M As Match = Regex.Match(_Buffer, "\x02[1-9]F[OBC]\x00[^\x03]*\x03")
        Do While M.Success
            _Buffer = _Buffer.Remove(M.Index, M.Length)
            Dim Reply As Byte() = _Line.Memory.Answer(Latin1.GetBytes(M.Value))
            Console.WriteLine(_Name & " <- " & M.Value.Substring(1, 3) & " -> " & If(Reply Is Nothing, "(no answer)", Reply.Length & " bytes"))
            If Reply IsNot Nothing Then _Send(Reply)
            M = Regex.Match(_Buffer, "\x02[1-9]F[OBC]\x00[^\x03]*\x03")
        Loop
        I = _Buffer.IndexOf(_Line.Suffix, StringComparison.Ordinal)
        Do While I >= 0
            Dim Frame As String = _Buffer.Substring(0, I)
            _Buffer = _Buffer.Substring(I + _Line.Suffix.Length)
            Dim Answer As String = _Line.Answer(Frame)
            Console.WriteLine(_Name & " <- " & Frame & " -> " & If(Answer, "(no answer)"))
            If Answer IsNot Nothing Then Send(Answer)
            I = _Buffer.IndexOf(_Line.Suffix, StringComparison.Ordinal)
        Loop
    End Sub

    Public Sub Send(ByVal Text As String)
        Try
            _Send(Latin1.GetBytes(_Line.ReceivingPrefix & Text & _Line.ReceivingSuffix))
        Catch ex As Exception
            _Line.Remove(Me)
        End Try
    End Sub
End Class

''' <summary>
''' One scale: a load that comes and goes, zero, tare, display and alibi memory.
''' </summary>
Public Class ScaleModel
    Public Const Model As String = "STANDIN"
    Public Const Firmware As String = "1.00"
    Private Shared ReadOnly Loads As Decimal() = {12.5D, 7.345D, 25D}
    Private ReadOnly _Start As Date = Date.Now
    Private ReadOnly _Index As Integer
    Private ReadOnly _Alibi As Boolean
    Private _Zero, _Tare As Decimal
    Private _Weighings As Integer
    Private ReadOnly _AlibiMemory As New Dictionary(Of String, String)
    Private _DisplayMs As Integer = 2000

    Public Sub New(ByVal Index As Integer, ByVal Alibi As Boolean)
        _Index = Index : _Alibi = Alibi
    End Sub

    ''' <summary>
    ''' The load on the platform, in 12-second cycles from the start: loaded 5 s, unloading 1 s
    ''' (unstable), empty 5 s, loading 1 s (unstable). Each cycle takes the next load of the list,
    ''' and each 485 address starts at another one. The reading moves in divisions of 5 g.
    ''' </summary>
    Private Function Load(ByRef Stable As Boolean) As Decimal
        Dim T As Double = (Date.Now - _Start).TotalSeconds
        Dim Phase As Double = T Mod 12, Part As Double = 0
        Stable = True
        Select Case Phase
            Case Is < 5 : Part = 1
            Case Is < 6 : Part = 6 - Phase : Stable = False
            Case Is >= 11 : Part = Phase - 11 : Stable = False
        End Select
        Dim Full As Decimal = Loads((CInt(Math.Floor((T + 1) / 12)) + _Index) Mod Loads.Length)
        Return Math.Round(Full * CDec(Part) / 0.005D) * 0.005D
    End Function

    ''' <summary>
    ''' The RALL record, 41 characters: stability ("ST" or "US"), then net, gross and tare, each
    ''' right-aligned in 10 characters with three decimals and followed by "kg", comma-separated.
    ''' Example: "ST,    12.000kg,    12.500kg,     0.500kg".
    ''' </summary>
    Public Function Record() As String
        SyncLock Me
            Dim Stable As Boolean
            Dim Gross As Decimal = Load(Stable) - _Zero
            Return If(Stable, "ST", "US") & "," & Field(Gross - _Tare) & "," & Field(Gross) & "," & Field(_Tare)
        End SyncLock
    End Function

    Private Shared Function Field(ByVal Value As Decimal) As String
        Return Value.ToString("0.000", CultureInfo.InvariantCulture).PadLeft(10) & "kg"
    End Function

    ''' <summary>
    ''' Errors: ERR01 a malformed argument, ERR02 an unknown command, ERR03 no alibi memory,
    ''' ERR04 no alibi record with that number.
    ''' </summary>
    Public Function Answer(ByVal Command As String) As String
        SyncLock Me
            Dim Stable As Boolean
            Select Case True
                Case Command = ""
                    Return Nothing
                Case Command = "VER"
                    Return "VER," & Firmware & "," & Model
                Case Command = "RALL"
                    Return Record()
                Case Command = "PCOK"
                    Return "OK"
                Case Command = "TARE"
                    _Tare = Math.Max(Load(Stable) - _Zero, 0D)
                    Return "OK"
                Case Command = "ZERO"
                    _Zero = Load(Stable)
                    Return "OK"
                Case Command.StartsWith("DINT00")
                    If Not Regex.IsMatch(Command.Substring(6), "^[0-9A-Fa-f]{1,7}$") Then Return "ERR01"
                    _DisplayMs = Convert.ToInt32(Command.Substring(6), 16)
                    Return "OK"
                Case Command.StartsWith("DISP00")
                    Console.WriteLine("display shows """ & Command.Substring(6) & """ for " & _DisplayMs & " ms")
                    Return "OK"
                Case Command = "PID"
                    If Not _Alibi Then Return "ERR03"
                    _Weighings += 1
                    Dim Id As String = "00000-" & _Weighings.ToString("000000")
                    _AlibiMemory(Id) = Record() & "," & Id
                    Return _AlibiMemory(Id)
                Case Command.StartsWith("ALRD")
                    If Not _Alibi Then Return "ERR03"
                    If Not Regex.IsMatch(Command.Substring(4), "^\d{5}-\d{6}$") Then Return "ERR01"
                    If Not _AlibiMemory.ContainsKey(Command.Substring(4)) Then Return "ERR04"
                    Return _AlibiMemory(Command.Substring(4))
            End Select
            Return "ERR02"
        End SyncLock
    End Function
End Class

''' <summary>
''' The scale's file memory: the files of FOLDER (--memory), read out over the transfer that
''' 011's FormImportazione runs after BRIDGE1 and ESC #P: FO opens a file by name, each FB sends its
''' next block, FC closes it. A request is framed as STX, payload, CRC-16 low and high byte, ETX, with
''' 0x02, 0x03 and 0x0A in payload and CRC sent as DLE (0x10) and the byte with bit 7 set; the CRC
''' (reflected polynomial 0x8408, initial value 0xDECA) covers the plain payload. The payload is the
''' counter digit, the command, NUL and the parameter (FO: the name in 13 bytes, NUL-padded; FB: the
''' largest block, low byte first). A reply is STX, counter, command, NUL, status (0 done, 1 no such
''' file, 2 no file open, 3 bad CRC), last-block flag (1), block length (low, high), the block, the
''' CRC of all that and ETX, not escaped: the program takes bytes 9 up to the CRC as they come.
''' </summary>
Public Class ScaleMemory
    Private ReadOnly _Folder As String
    Private _Printer As Boolean
    Private _File As Byte()
    Private _Position As Integer

    Public Sub New(ByVal Folder As String)
        _Folder = Folder
    End Sub

    Public Function TogglePrinter() As String
        SyncLock Me
            _Printer = Not _Printer
            Return If(_Printer, "ON", "OFF")
        End SyncLock
    End Function

    Public Function Answer(ByVal Frame As Byte()) As Byte()
        SyncLock Me
            Dim Payload As New List(Of Byte)
            For I As Integer = 1 To Frame.Length - 2
                If Frame(I) = &H10 AndAlso I < Frame.Length - 2 Then
                    I += 1
                    Payload.Add(CByte(Frame(I) And &H7F))
                Else
                    Payload.Add(Frame(I))
                End If
            Next
            If Payload.Count < 6 Then Return Nothing
            Dim Crc As Integer = Payload(Payload.Count - 2) Or (CInt(Payload(Payload.Count - 1)) << 8)
            Payload.RemoveRange(Payload.Count - 2, 2)
            Dim Command As String = Latin1.GetString(Payload.ToArray(), 1, 2)
            Dim Parameter As Byte() = Payload.Skip(4).ToArray()
            Dim Status As Byte = 0, Last As Byte = 0, Block As Byte() = {}
            If Crc16(Payload.ToArray()) <> Crc Then
                Status = 3
            ElseIf Command = "FO" Then
                Dim Name As String = Latin1.GetString(Parameter).TrimEnd(Chr(0))
                Dim Path As String = IO.Path.Combine(_Folder, Name)
                _File = If(_Folder <> "" AndAlso Name <> "" AndAlso IO.File.Exists(Path), IO.File.ReadAllBytes(Path), Nothing)
                _Position = 0
                If _File Is Nothing Then Status = 1
            ElseIf Command = "FB" Then
                If _File Is Nothing Then
                    Status = 2 : Last = 1
                Else
                    Dim Size As Integer = If(Parameter.Length >= 2, Parameter(0) Or (CInt(Parameter(1)) << 8), 0)
                    Block = _File.Skip(_Position).Take(Math.Max(Size, 1)).ToArray()
                    _Position += Block.Length
                    If _Position >= _File.Length Then Last = 1
                End If
            Else
                _File = Nothing
            End If
            Dim Reply As New List(Of Byte) From {Payload(0), Payload(1), Payload(2), 0, Status, Last, CByte(Block.Length And &HFF), CByte(Block.Length >> 8)}
            Reply.AddRange(Block)
            Dim ReplyCrc As Integer = Crc16(Reply.ToArray())
            Reply.Insert(0, 2)
            Reply.AddRange({CByte(ReplyCrc And &HFF), CByte(ReplyCrc >> 8), 3})
            Return Reply.ToArray()
        End SyncLock
    End Function

    Private Shared Function Crc16(ByVal Data As Byte()) As Integer
        Dim Crc As Integer = &HDECA
        For Each B As Byte In Data
            Crc = Crc Xor B
            For Bit As Integer = 1 To 8
                Crc = If((Crc And 1) <> 0, (Crc >> 1) Xor &H8408, Crc >> 1)
            Next
        Next
        Return Crc
    End Function
End Class
