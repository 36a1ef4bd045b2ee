Imports System.IO
Imports System.Linq
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports Assistance
Imports Xunit

''' <summary>
''' Drives Form1 through reflection to check its line buttons, its VNC launch, its line-status and
''' port checks and its TeamViewer download against local processes and loopback listeners. Run
''' invokes private methods and Member reads controls or fields, so the tests exercise the form
''' without clicking, while Led samples a line button's image to compare with four fixed colours.
''' xUnit builds a new instance, and so a new form, for each test, and the constructor makes sure
''' the ApplicationData Assistance folder exists. Dispose closes the form, kills each process named
''' in that folder's .pid files and deletes them and TeamViewer.exe, so the next test starts without
''' leftovers.
''' </summary>
Public Class AssistanceTests
    Implements IDisposable

    ''' <summary>
    ''' Both public and non-public instance members match, so Friend controls and private fields are
    ''' found with one flag set.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    Private ReadOnly Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Assistance")
    Private ReadOnly Form As New Form1

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test may already have let the form dispose itself, as the TeamViewer test waits for;
        ' closing again would then fail.
        If Not Form.IsDisposed Then Form.Close() : Form.Dispose()
        For Each Program As String In {"assistance_server", "TeamViewer"}
            If File.Exists(Path.Combine(Folder, Program & ".pid")) Then
                Try
                    ' GetProcessById throws ArgumentException when the process has already ended;
                    ' the pid file is deleted either way.
                    Process.GetProcessById(CInt(File.ReadAllText(Path.Combine(Folder, Program & ".pid")))).Kill()
                Catch ex As ArgumentException
                End Try
                File.Delete(Path.Combine(Folder, Program & ".pid"))
            End If
        Next
        ' File.Delete does not throw when the file is absent, so this runs even for tests that
        ' downloaded nothing.
        File.Delete(Path.Combine(Folder, "TeamViewer.exe"))
    End Sub

    ''' <summary>Calls a private method of the form.</summary>
    Private Function Run(ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return GetType(Form1).GetMethod(name, Hidden).Invoke(Form, args)
    End Function

    ''' <summary>A Friend control or a private field of the form.</summary>
    Private Function Member(ByVal name As String) As Object
        ' VB wraps WithEvents controls in properties, so properties are tried first and fields
        ' second; a name matching neither throws NullReferenceException.
        Dim p As PropertyInfo = GetType(Form1).GetProperty(name, Hidden)
        If p IsNot Nothing Then Return p.GetValue(Form, Nothing)
        Return GetType(Form1).GetField(name, Hidden).GetValue(Form)
    End Function

    ''' <summary>The colour in the middle of a line button's LED.</summary>
    Private Function Led(ByVal line As Integer) As Integer
        Return CType(CType(Member("btnLine" & line), SYButton).Image, Bitmap).GetPixel(12, 12).ToArgb()
    End Function

    Private Shared ReadOnly Green As Integer = Color.FromArgb(32, 192, 32).ToArgb()
    Private Shared ReadOnly Red As Integer = Color.FromArgb(224, 32, 32).ToArgb()
    Private Shared ReadOnly Gray As Integer = Color.FromArgb(160, 160, 160).ToArgb()
    Private Shared ReadOnly Black As Integer = Color.FromArgb(32, 32, 32).ToArgb()

    <Fact>
    Public Sub LinesShowTheStateThatTheLineStatusServerGives()
        Using New StandInProcess("AssistanceServer.exe", "--lines 0,1,3,-1,0")
            Form.Show()
            CommunicationTests.WaitFor(Function() Led(1) = Green AndAlso Led(2) = Red AndAlso Member("btnLine3").Text = "Offline" AndAlso Led(4) = Gray AndAlso Led(5) = Green, 30)
            Assert.Equal({Green, Red, Black, Gray, Green}, {Led(1), Led(2), Led(3), Led(4), Led(5)})
            Assert.Equal({"Linea 1", "Linea 2", "Offline"}, {Member("btnLine1").Text, Member("btnLine2").Text, Member("btnLine3").Text})
        End Using
        ' Server down and its port closed: unknown line, not reachable.
        Assert.True(CommunicationTests.WaitFor(Function() Led(1) = Black AndAlso Member("btnLine3").Text = "Linea 3", 60))
        Assert.Equal(Black, Led(3))
    End Sub

    <Fact>
    Public Sub LineButtonStartsTheVncServerTowardsThatLine()
        ' Removing the old log means the lines read below come only from this click.
        File.Delete(Path.Combine(Folder, "assistance_server.log"))
        Form.Show()
        Run("btnLine_Click", Member("btnLine2"), EventArgs.Empty)
        ' Its tick would end the whole test run once the server ends.
        CType(Member("Timer1"), Windows.Forms.Timer).Enabled = False
        Assert.False(Form.Visible)
        Assert.True(CType(Member("NotifyIcon1"), NotifyIcon).Visible)
        Dim Vnc As Process = Member("_VNCProc")
        Assert.True(CommunicationTests.WaitFor(Function() File.Exists(Path.Combine(Folder, "assistance_server.pid")), 10))
        Dim Log As String() = File.ReadAllLines(Path.Combine(Folder, "assistance_server.log"))
        Assert.Equal({"-kill", "-sc_exit -sc_prompt -connect 127.0.0.12::5501 -run"}, Log.Select(Function(l) l.Substring(20)).ToArray())
        Assert.False(Vnc.HasExited)
        ' KillAssistance must end the very process the click stored in _VNCProc, within ten
        ' seconds.
        Run("KillAssistance")
        Assert.True(Vnc.WaitForExit(10000))
        ' Dispose only closes the form, so the tray icon is hidden here explicitly.
        CType(Member("NotifyIcon1"), NotifyIcon).Visible = False
    End Sub

    <Fact>
    Public Sub GetLineStatusGivesTheLineStateOrMinusOne()
        Using New StandInProcess("AssistanceServer.exe", "--lines 0,1,3,-1")
            ' Names 1 to 4 take the four listed states in order; ASSISTENZA9 has no entry and
            ' gives -1.
            Assert.Equal({0, 1, 3, -1, -1}, {"ASSISTENZA1", "ASSISTENZA2", "ASSISTENZA3", "ASSISTENZA4", "ASSISTENZA9"}.Select(Function(n) CInt(Run("GetLineStatus", n))).ToArray())
        End Using
        ' With the server gone, the same name that gave 0 now gives -1.
        Assert.Equal(-1, Run("GetLineStatus", "ASSISTENZA1"))
    End Sub

    <Fact>
    Public Sub IsPortOpenOnlyWhenTheCheckAnswersOK()
        Using New StandInProcess("AssistanceServer.exe", "--ports 5510")
            Assert.True(Run("IsPortOpen", 5510))
        End Using
        Assert.False(Run("IsPortOpen", 5510))
        ' A listener on the same port that answers "KO" must still count as closed, so only the
        ' exact answer opens the port.
        Dim Other As New TcpListener(IPAddress.Loopback, 5510)
        Other.Start()
        Dim Answer As New Thread(Sub()
                                     Using Client As TcpClient = Other.AcceptTcpClient()
                                         Client.GetStream().Write(Encoding.ASCII.GetBytes("KO"), 0, 2)
                                     End Using
                                 End Sub)
        Answer.Start()
        Assert.False(Run("IsPortOpen", 5510))
        Other.Stop()
    End Sub

    <Fact>
    Public Sub TeamViewerIsDownloadedWholeAndStarted()
        Using New StandInProcess("AssistanceServer.exe", "")
            Form.Show()
            Run("btnTeamViewer_Click", Member("btnTeamViewer"), EventArgs.Empty)
            ' The click ends with the form disposing itself, which is the signal that the download
            ' finished.
            Assert.True(CommunicationTests.WaitFor(Function() Form.IsDisposed, 30))
        End Using
        ' The saved file must match ProgramStandIn.exe byte for byte, and the progress bar must
        ' reach 100.
        Assert.Equal(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProgramStandIn.exe")), File.ReadAllBytes(Path.Combine(Folder, "TeamViewer.exe")))
        Assert.Equal(100D, CType(Member("pbTV"), FlatProgressBar).Value)
        Assert.True(CommunicationTests.WaitFor(Function() File.Exists(Path.Combine(Folder, "TeamViewer.pid")), 10))
    End Sub

    <Fact>
    Public Sub CutDownloadEndsInConnectionError()
        ' The listener promises 100000 bytes in its header but sends 3000 and closes, cutting the
        ' download short.
        Dim Cut As New TcpListener(IPAddress.Loopback, 8097)
        Cut.Start()
        Dim Serve As New Thread(Sub()
                                    Using Client As TcpClient = Cut.AcceptTcpClient()
                                        Dim Request(4095) As Byte
                                        ' The request is read before replying so the client has
                                        ' finished sending it.
                                        Client.GetStream().Read(Request, 0, Request.Length)
                                        Dim Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 100000" & vbCrLf & vbCrLf)
                                        Client.GetStream().Write(Head, 0, Head.Length)
                                        Client.GetStream().Write(New Byte(2999) {}, 0, 3000)
                                    End Using
                                End Sub)
        Serve.Start()
        Run("RunTeamViewer")
        Assert.True(CommunicationTests.WaitFor(Function() Member("lblTVDownloadStatus").Text = "Connection error", 30))
        Cut.Stop()
        ' The partial data stays in TeamViewer.temp at exactly 3000 bytes and is never renamed to
        ' TeamViewer.exe.
        Assert.Equal(3000, New FileInfo(Path.Combine(Folder, "TeamViewer.temp")).Length)
        Assert.False(File.Exists(Path.Combine(Folder, "TeamViewer.exe")))
    End Sub

End Class
