' Stand-in for the servers that 009 Assistance asks, on loopback only:
' - the line-status page: GET /LineStatus.aspx?Nome=ASSISTENZAn answers the state of line n
'   (-1 unknown, 0 free, 1 busy, 3 offline; a name that is no line: -1);
' - the TeamViewer download: GET /TeamViewer.exe sends a file with its length;
' - the port check: on each port, every connection is answered "OK" and closed.
' Usage: AssistanceServer.exe [--http PORT] [--lines S1,S2,...] [--ports P1,P2,...] [--file PATH]
' (defaults: 8097; 0,0,0,0,0; 5500,5501,5502; ProgramStandIn.exe beside this program).
' Prints one line per request.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module AssistanceServer

    Sub Main(ByVal args As String())
        Dim HttpPort As String = Argument(args, "--http", "8097")
        Dim Lines As String() = Argument(args, "--lines", "0,0,0,0,0").Split(","c)
        Dim Download As String = Argument(args, "--file", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProgramStandIn.exe"))
        For Each Port As String In Argument(args, "--ports", "5500,5501,5502").Split(","c)
            Dim Check As New TcpListener(IPAddress.Loopback, CInt(Port))
            Check.Start()
            Dim Answer As New Thread(Sub()
                                         Do
                                             Using Client As TcpClient = Check.AcceptTcpClient()
                                                 Client.GetStream().Write(Encoding.ASCII.GetBytes("OK"), 0, 2)
                                             End Using
                                             Console.WriteLine("port check {0}: OK", Port)
                                         Loop
                                     End Sub)
            Answer.IsBackground = True
            Answer.Start()
        Next
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", HttpPort))
        Listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:{0}/, lines {1}", HttpPort, String.Join(",", Lines))
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Content As Byte()
            Select Case Context.Request.Url.AbsolutePath.ToLowerInvariant()
                Case "/linestatus.aspx"
                    Dim Name As String = If(Context.Request.QueryString("Nome"), "")
                    Dim Number As Integer
                    Dim State As String = "-1"
                    If Name.StartsWith("ASSISTENZA") AndAlso Integer.TryParse(Name.Substring(10), Number) AndAlso Number >= 1 AndAlso Number <= Lines.Length Then State = Lines(Number - 1)
                    Content = Encoding.ASCII.GetBytes(State)
                Case "/teamviewer.exe"
                    Content = File.ReadAllBytes(Download)
                Case Else
                    Content = New Byte() {}
                    Context.Response.StatusCode = 404
            End Select
            Context.Response.ContentLength64 = Content.Length
            Context.Response.OutputStream.Write(Content, 0, Content.Length)
            Console.WriteLine("GET {0} {1}", Context.Request.Url.PathAndQuery, Context.Response.StatusCode)
            Context.Response.Close()
        Loop
    End Sub

    Private Function Argument(ByVal args As String(), ByVal name As String, ByVal defaultValue As String) As String
        Dim Index As Integer = Array.IndexOf(args, name)
        Return If(Index >= 0 AndAlso Index + 1 < args.Length, args(Index + 1), defaultValue)
    End Function

End Module
