' Stand-in for a label printer that takes raw print jobs over TCP (a network label printer's
' port 9100). Usage: LabelPrinter.exe <port> <jobs folder>. It listens on 127.0.0.1 only (port 0
' picks a free port), writes "listening on <port>" when ready, and stores everything received on
' one connection as one job file, job1.prn, job2.prn, ... in the jobs folder.
Imports System.Net
Imports System.Net.Sockets

Module LabelPrinter
    Sub Main(ByVal args As String())
        Dim folder As String = args(1)
        IO.Directory.CreateDirectory(folder)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("listening on " & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()
        Dim jobs As Integer = 0
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), job As New IO.MemoryStream()
                client.GetStream().CopyTo(job)
                jobs += 1
                ' Written under a temporary name first, so a reader never sees half a job.
                Dim path As String = IO.Path.Combine(folder, "job" & jobs & ".prn")
                IO.File.WriteAllBytes(path & ".tmp", job.ToArray())
                IO.File.Move(path & ".tmp", path)
            End Using
        Loop
    End Sub
End Module
