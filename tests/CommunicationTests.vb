Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports CommunicationInterface
Imports Xunit


''' <summary>
''' A scale on a TCP port of 127.0.0.1 for the tests: it answers VER with model STANDIN and RALL with
''' a 41-character record whose net weight is 12 plus the 485 address, ignores frames for addresses it
''' does not serve, and answers "OK" to anything else.
''' </summary>
Friend Class TestScale
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the system choose a free port, which Port reads back after Start.
    ''' </summary>
    Private ReadOnly _Listener As New TcpListener(IPAddress.Loopback, 0)
    ''' <summary>
    ''' Kept so Dispose can close every accepted connection, which the scale under test then sees as
    ''' a dropped line.
    ''' </summary>
    Private ReadOnly _Clients As New List(Of TcpClient)
    Private ReadOnly _Addresses As String()
    ''' <summary>
    ''' Every frame served, with its address prefix; serve threads append under SyncLock.
    ''' </summary>
    Public ReadOnly Received As New List(Of String)
    ''' <summary>
    ''' Counts accepted connections, which shows whether several scales share one line.
    ''' </summary>
    Public Connections As Integer

    ''' <summary>
    ''' When set, every client also gets a record unasked every 100 ms.
    ''' </summary>
    Public Push As Boolean

    Public Sub New(ParamArray Addresses As String())
        _Addresses = Addresses
        _Listener.Start()
        ' A background thread, so a blocked AcceptTcpClient does not keep the test process alive.
        Dim t As New Threading.Thread(AddressOf Accept) With {.IsBackground = True}
        t.Start()
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(_Listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>
    ''' Loops until Stop makes AcceptTcpClient throw; the empty Catch then ends the thread.
    ''' </summary>
    Private Sub Accept()
        Try
            Do
                Dim client As TcpClient = _Listener.AcceptTcpClient()
                SyncLock _Clients
                    _Clients.Add(client)
                    Connections += 1
                End SyncLock
                ' One thread per client, so several lines are served at once.
                Dim t As New Threading.Thread(Sub() Serve(client)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            ' With Push, a separate thread writes a fixed 20 kg record every 100 ms whether or not
            ' anything was asked, as a scale that sends on its own.
            If Push Then
                Dim pusher As New Threading.Thread(Sub()
                                                       Dim record As Byte() = Text.Encoding.ASCII.GetBytes("ST,    20.000kg,    20.000kg,     0.000kg" & vbCrLf)
                                                       ' The write fails once the test has closed the client; the pusher then ends.
                                                       Try
                                                           Do While client.Connected
                                                               client.GetStream().Write(record, 0, record.Length)
                                                               Threading.Thread.Sleep(100)
                                                           Loop
                                                       Catch ex As Exception
                                                       End Try
                                                   End Sub) With {.IsBackground = True}
                pusher.Start()
            End If
            Dim reader As New IO.StreamReader(client.GetStream())
            Do
                Dim frame As String = reader.ReadLine()
                ' ReadLine returns Nothing once the client closes, which ends the loop.
                If frame Is Nothing Then Exit Do
                Dim address As String = ""
                ' With addresses, the first two characters are the 485 address: "01RALL" is served
                ' as address 01, frame RALL; a frame for another address gets no answer at all, as
                ' on a shared bus.
                If _Addresses.Length > 0 Then
                    address = frame.Substring(0, 2)
                    If Not _Addresses.Contains(address) Then Continue Do
                    frame = frame.Substring(2)
                End If
                SyncLock Received
                    Received.Add(address & frame)
                End SyncLock
                Dim answer As String = "OK"
                If frame = "VER" Then answer = "VER,1.00,STANDIN"
                ' Address "02" gives Val = 2 and 12 + 2 = 14, so net "    14.000"; with no address
                ' Val("") = 0 gives "    12.000", the same 41 characters as GoodRecord.
                If frame = "RALL" Then answer = "ST," & (12 + Val(address)).ToString("0.000").PadLeft(10) & "kg," & "  12.500".PadLeft(10) & "kg,     0.500kg"
                ' The answer repeats the address prefix, so the scale on a shared line can tell
                ' which answer is its own.
                Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(address & answer & vbCrLf)
                client.GetStream().Write(bytes, 0, bytes.Length)
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stopping the listener ends Accept; closing the clients ends Serve and the pushers with a
    ''' failed read or write.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Stop()
        SyncLock _Clients
            For Each c As TcpClient In _Clients
                c.Close()
            Next
        End SyncLock
    End Sub
End Class

Public Class CommunicationTests

    ''' <summary>
    ''' 41 characters, net "    12.000" in the second field: what TestScale answers to RALL with no
    ''' address.
    ''' </summary>
    Private Const GoodRecord As String = "ST,    12.000kg,    12.500kg,     0.500kg"

    ''' <summary>
    ''' Runs the message loop (the scale's timer) until the condition holds or the seconds pass.
    ''' </summary>
    Friend Shared Function WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer) As Boolean
        ' Also used by the configuration-screen tests.
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition() OrElse Now > until
            ' DoEvents runs the Forms timers of this thread, which poll the scale; Sleep keeps the
            ' loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        ' Checked once more after the loop, so the result reflects the last state.
        Return condition()
    End Function

    Private Shared Function TcpScale(ByVal port As Integer, ByVal collector As ClassScales, Optional ByVal address As String = "") As ClassScale
        ' A 20 ms poll interval keeps the tests short; collector may be Nothing when only the
        ' socket server is tested.
        Return New ClassScale With {.CommunicationMode = ClassScale.ComunicationMode.Socket_TCP, .Socket_IPAddress = "127.0.0.1",
                                    .Socket_TCPPort = CStr(port), .Address485 = address, .TimerScaleInterval = 20, .Collector = collector}
    End Function

    <Fact>
    Public Sub ParserOfTheModelParsesAGoodAnswer()
        ' Load reads the VER answer and picks the parser by the model in its third field.
        Dim parser As ClassParser = ClassParser.Load("VER,1.00,STANDIN")
        Assert.NotNull(parser)
        Assert.Equal("1.00", parser.FirmwareVersion)
        parser.InitializeDisplay()
        ' The expected length selects the command: with one character less GetCommand gives
        ' Nothing.
        Dim command As ClassParser.ClassCommand = parser.GetCommand("RALL", GoodRecord.Length)
        Assert.True(command.ValidateAnswer(GoodRecord))
        Dim structureError As Boolean = True
        ' structureError starts True, so the assertion passes only if ParseAnswer clears it.
        command.ParseAnswer(GoodRecord, structureError, parser.ScaleType)
        Assert.False(structureError)
        Assert.Equal("    12.000", command.GetParameter("Net").Value)
        Assert.Equal("kg", command.GetParameter("Tare_UM").Value)
        ' The net text with the unit appended.
        Assert.Equal("    12.000kg", command.DisplayValue)
    End Sub

    <Fact>
    Public Sub MalformedAnswersAreRefused()
        Dim parser As ClassParser = ClassParser.Load("VER,1.00,STANDIN")
        Assert.Null(parser.GetCommand("RALL", GoodRecord.Length - 1))
        ' Same length, semicolons instead of commas: the separators are checked too, not only the
        ' length.
        Assert.False(parser.GetCommand("RALL", GoodRecord.Length).ValidateAnswer(GoodRecord.Replace(",", ";")))
        ' An unknown model and a VER answer without fields both give no parser.
        Assert.Null(ClassParser.Load("VER,1.00,NOSUCHMODEL"))
        Assert.Null(ClassParser.Load("VER"))
    End Sub

    <Fact>
    Public Sub ScaleOverTcpLoadsItsParserPollsAndAnswersCommands()
        Dim collector As New ClassScales
        Dim data As New List(Of String())
        Dim timeouts As Integer = 0
        ' For RALL, values(3) holds the net weight; for a plain command, value holds the scale's
        ' answer, such as "OK".
        AddHandler collector.GotScaleData, Sub(item, name, value, values, parser) data.Add({name, value, If(values.Length > 3, values(3), "")})
        AddHandler collector.GotTimeout, Sub(item, command) timeouts += 1
        Dim scale As ClassScale
        Using server As New TestScale()
            scale = TcpScale(server.Port, collector)
            ' Go connects before returning, so COMState is already Connected; the polls then run
            ' from the scale's timer, hence WaitFor.
            scale.Go()
            Assert.Equal(ClassScale.CommunicationStatus.Connected, scale.COMState)
            Assert.True(WaitFor(Function() data.Exists(Function(d) d(0) = "RALL"), 10))
            ' The model comes from the VER answer, which loads the parser before polling starts.
            Assert.Equal("STANDIN", scale.Model)
            Assert.Equal("    12.000", data.Find(Function(d) d(0) = "RALL")(2))
            Assert.Equal(ClassScale.CommunicationStatus.OnLine, scale.ScaleState)

            ' The queued command goes out between polls, and its "OK" answer arrives through
            ' GotScaleData.
            scale.EnqueueCommand(New ClassEnqueueableCommand("TARE", True, 1000))
            Assert.True(WaitFor(Function() data.Exists(Function(d) d(1) = "OK"), 5))
            Assert.Contains("TARE", server.Received)
        End Using
        ' Disposing the server closed the line, so polls go unanswered and time out, and the scale
        ' leaves OnLine.
        Assert.True(WaitFor(Function() timeouts > 0, 10))
        Assert.NotEqual(ClassScale.CommunicationStatus.OnLine, scale.ScaleState)
        scale.Disconnect("")
        Assert.Equal(ClassScale.CommunicationStatus.Disconnected, scale.ScaleState)
    End Sub

    ' The scale stays away longer than a command's timeout (1 s), so that polls fall due meanwhile; once it
    ' answers on its port again, it is read again without Stop and Start.
    <Fact>
    Public Sub ReadingResumesWhenTheScaleAnswersAgain()
        Dim port As Integer = LiveUpdateTests.FreePort()
        Dim answers As Integer = 0
        Dim collector As New ClassScales
        AddHandler collector.GotScaleData, Sub(item, name, value, values, parser) answers += 1
        Dim scale As ClassScale = TcpScale(port, collector)
        ' A separate process, so disposing it closes the port completely, not just one connection.
        Dim standIn As StandInProcess = StandInProcess.Scale("--tcp " & port)
        Try
            scale.Go()
            Assert.True(WaitFor(Function() answers > 2, 20))
            standIn.Dispose()
            Assert.True(WaitFor(Function() scale.COMState = ClassScale.CommunicationStatus.Disconnected, 20))
            ' A condition that is never true only pumps messages for 2 s, so polls fall due while
            ' the port is closed.
            WaitFor(Function() False, 2)
            ' Reset so that only answers after the restart are counted.
            answers = 0
            standIn = StandInProcess.Scale("--tcp " & port)
            Assert.True(WaitFor(Function() answers > 2, 30))
        Finally
            scale.Disconnect("")
            standIn.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Two485AddressesShareOneLine()
        Dim collector As New ClassScales
        ' Keyed by scale: the last net weight each scale received.
        Dim nets As New Dictionary(Of ClassScale, String)
        AddHandler collector.GotScaleData, Sub(item, name, value, values, parser)
                                               If name = "RALL" Then nets(item) = values(3)
                                           End Sub
        ' Both scales point at one host and port; a single connection shows they share one line
        ' and tell their answers apart by address: 01 gets 13.000, 02 gets 14.000.
        Using server As New TestScale("01", "02")
            Dim first As ClassScale = TcpScale(server.Port, collector, "01")
            Dim second As ClassScale = TcpScale(server.Port, collector, "02")
            first.Go()
            second.Go()
            Assert.True(WaitFor(Function() nets.Count = 2, 10))
            Assert.Equal("    13.000", nets(first))
            Assert.Equal("    14.000", nets(second))
            Assert.Equal(1, server.Connections)
            first.Disconnect()
            second.Disconnect()
        End Using
    End Sub

    <Fact>
    Public Sub SocketServerPassesClientCommandsToTheScale()
        ' A free port is found by binding port 0 and releasing it, so the scale's own server can
        ' bind it next.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Using server As New TestScale()
            ' No collector: this test reads only what the client and TestScale see.
            Dim scale As ClassScale = TcpScale(server.Port, Nothing)
            ' The scale opens its own TCP server on this port and passes client lines on to the
            ' scale.
            scale.ListenerUseListener = True
            scale.ListenerTCPPort = port
            scale.Go()
            Using client As New TcpClient("127.0.0.1", port)
                ' A long text without a terminator is dropped, and the client is still served.
                Dim noise As Byte() = Text.Encoding.ASCII.GetBytes(New String("X"c, 300))
                client.GetStream().Write(noise, 0, noise.Length)
                Threading.Thread.Sleep(300)
                ' Two commands in one chunk both reach the scale.
                Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes("ZERO" & vbCrLf & "TARE" & vbCrLf)
                client.GetStream().Write(bytes, 0, bytes.Length)
                Dim answer As String = ""
                Assert.True(WaitFor(Function()
                                        If client.Available > 0 Then answer &= New IO.StreamReader(client.GetStream()).ReadLine()
                                        Return answer <> ""
                                    End Function, 10))
                ' TestScale answers "OK" to anything but VER and RALL, and that answer is passed
                ' back to the client.
                Assert.Equal("OK", answer)
                Assert.True(WaitFor(Function() server.Received.Contains("TARE"), 5))
            End Using
            scale.StopListen()
            ' After StopListen the port refuses connections, so the TcpClient constructor throws.
            Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", port).Close())
            scale.Disconnect()
        End Using
    End Sub
    <Fact>
    Public Sub ListenOnlyScaleParsesWhatItIsSentAndKeepsTheLineAlive()
        Dim collector As New ClassScales
        Dim nets As New List(Of String)
        AddHandler collector.GotScaleData, Sub(item, name, value, values, parser)
                                               If name = "RALL" Then nets.Add(values(3))
                                           End Sub
        ' Push is set before any client connects, since Serve reads it once per connection.
        Using server As New TestScale() With {.Push = True}
            Dim scale As ClassScale = TcpScale(server.Port, collector)
            ' OnlyListen: the scale sends no RALL and parses what arrives; UseKeepAliveCommand
            ' makes it send VER on the line.
            scale.OnlyListen = True
            scale.UseKeepAliveCommand = True
            scale.Go()
            Assert.True(WaitFor(Function() nets.Count >= 3, 10))
            ' 20.000 is the pushed record, not a RALL answer (12.000), so the data was parsed
            ' unasked.
            Assert.Equal("    20.000", nets(0))
            ' At least two VER frames show the line is kept alive while RALL is never sent.
            Assert.True(WaitFor(Function() server.Received.FindAll(Function(r) r = "VER").Count >= 2, 10))
            Assert.DoesNotContain("RALL", server.Received)
            scale.Disconnect()
        End Using
    End Sub
End Class
