' Stand-in for the Windows programs that 009 Assistance starts: the VNC server (winvnc, unpacked from
' the resource winvnc_exe), the remote desktop client mstsc and TeamViewer. It does what the program
' needs of them: it records its arguments in <program>.log beside itself and stays up until it is
' killed; "-kill" (the VNC server's own switch) ends the copy started from the same file, whose
' process id is kept in <program>.pid.
Imports System.IO
Imports System.Threading

Module ProgramStandIn

    Sub Main(ByVal args As String())
        Dim Self As String = Path.ChangeExtension(Reflection.Assembly.GetEntryAssembly().Location, Nothing)
        Dim Line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} {1}", Date.Now, String.Join(" ", args))
        File.AppendAllText(Self & ".log", Line & Environment.NewLine)
        Console.WriteLine(Line)
        If Array.IndexOf(args, "-kill") >= 0 Then
            If File.Exists(Self & ".pid") Then
                Try
                    Process.GetProcessById(CInt(File.ReadAllText(Self & ".pid"))).Kill()
                Catch ex As ArgumentException
                    ' no such process: it has already ended
                End Try
                File.Delete(Self & ".pid")
            End If
            Return
        End If
        File.WriteAllText(Self & ".pid", Process.GetCurrentProcess().Id.ToString())
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
