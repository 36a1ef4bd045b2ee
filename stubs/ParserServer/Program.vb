' Stand-in for the parser download server of 005 ParserDownloader, on loopback only. It answers
' "/" with a short page, "/Parsers" with the list of the files of one folder (one line each: its
' address relative to the server, its size in bytes and its date yyyy-MM-dd, separated by tabs,
' the form Common.ManageHttpResponsePage reads) and "/Parsers/<name>" with that file.
' Usage: ParserServer.exe [folder] [port]; the folder defaults to the sample "parsers" beside the
' program, the port to 8090. Prints one line per request.
Imports System.IO
Imports System.Net
Imports System.Text

Module Program

    Sub Main(ByVal args As String())
        Dim Root As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "parsers"))
        Dim Port As String = If(args.Length > 1, args(1), "8090")
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Port))
        Listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:{0}/ serving {1}", Port, Root)
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Dim Request As String = Uri.UnescapeDataString(Context.Request.Url.AbsolutePath).TrimEnd("/"c)
            Dim FilePath As String = Path.Combine(Root, Path.GetFileName(Request))
            Dim Content As Byte() = Nothing
            If Request = "" Then
                Content = Encoding.UTF8.GetBytes("Parser server")
            ElseIf Request = "/Parsers" Then
                Dim Page As New StringBuilder
                For Each Parser As FileInfo In New DirectoryInfo(Root).GetFiles().OrderBy(Function(f) f.Name)
                    Page.AppendFormat("Parsers/{0}{1}{2}{1}{3:yyyy-MM-dd}{4}", Parser.Name, vbTab, Parser.Length, Parser.LastWriteTime, vbLf)
                Next
                Content = Encoding.UTF8.GetBytes(Page.ToString())
            ElseIf Request.StartsWith("/Parsers/") AndAlso File.Exists(FilePath) Then
                Content = File.ReadAllBytes(FilePath)
            End If
            If Content Is Nothing Then
                Context.Response.StatusCode = 404
            Else
                Context.Response.ContentLength64 = Content.Length
                Context.Response.OutputStream.Write(Content, 0, Content.Length)
            End If
            Console.WriteLine("GET {0} {1}", Context.Request.Url.AbsolutePath, Context.Response.StatusCode)
            Context.Response.Close()
        Loop
    End Sub

End Module
