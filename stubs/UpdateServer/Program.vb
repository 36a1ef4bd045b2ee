' Stand-in for the live update server: serves the files of one folder as static files over HTTP
' GET, on loopback only. Usage: UpdateServer.exe [folder] [port]; the folder defaults to the
' sample update "updates" beside the program, the port to 8080. Prints one line per request.
Imports System.IO
Imports System.Net

Module Program

    Sub Main(ByVal args As String())
        Dim Root As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "updates"))
        Dim Port As String = If(args.Length > 1, args(1), "8080")
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Port))
        Listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:{0}/ serving {1}", Port, Root)
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim FilePath As String = Path.Combine(Root, Uri.UnescapeDataString(Context.Request.Url.AbsolutePath.TrimStart("/"c)))
            If File.Exists(FilePath) Then
                Dim Content As Byte() = File.ReadAllBytes(FilePath)
                Context.Response.ContentLength64 = Content.Length
                Context.Response.OutputStream.Write(Content, 0, Content.Length)
            Else
                Context.Response.StatusCode = 404
            End If
            Console.WriteLine("GET {0} {1}", Context.Request.Url.AbsolutePath, Context.Response.StatusCode)
            Context.Response.Close()
        Loop
    End Sub

End Module
