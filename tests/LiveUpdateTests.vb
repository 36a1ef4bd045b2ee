Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports LiveUpdate
Imports Xunit

''' <summary>
''' Runs the update server stand-in (stubs/UpdateServer) on loopback over a folder of its own.
''' </summary>
Public Class UpdateServerFixture
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder under the temp path for each fixture, so one test class's published updates
    ''' never mix with another's; Dispose deletes it with everything in it.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' Found by FreePort, which binds a listener to port 0 and reads back the port the system gave
    ''' it.
    ''' </summary>
    Public ReadOnly Port As Integer = LiveUpdateTests.FreePort()
    ''' <summary>
    ''' The same list object as Server.Log, so it grows as the server process logs requests. Tests
    ''' count lines such as "GET /crc/WeiMonitor/bad.txt 200" in it.
    ''' </summary>
    Public ReadOnly Requests As List(Of String)
    Private ReadOnly Server As StandInProcess

    Public Sub New()
        Directory.CreateDirectory(Root)
        ' The root is quoted so a temp path with spaces reaches the server as one argument. The
        ' port follows it, as in "/tmp/abc" 41234.
        Server = New StandInProcess("UpdateServer.exe", String.Format("""{0}"" {1}", Root, Port))
        ' Assigned only after Server exists, since it is Server's own log list.
        Requests = Server.Log
    End Sub

    ''' <summary>Publishes a file of the update named test; returns its CRC32.</summary>
    Public Function Publish(ByVal test As String, ByVal relPath As String, ByVal content As String) As String
        ' Files go under Root/<test>/WeiMonitor/. Backslashes are turned into slashes, so
        ' "sub\data.txt" is stored as sub/data.txt, and each test name gets its own update tree on
        ' the one server.
        Dim target As String = Path.Combine(Root, test, "WeiMonitor", relPath.Replace("\", "/"))
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.WriteAllText(target, content)
        ' The returned checksum is what FileStep writes into the CRC attribute. It is computed
        ' from the file as written, so it matches what the server serves.
        Return GetCRC32(target)
    End Function

    ''' <summary>Publishes WeiMonitor.xml of the update named test with version rev and steps.</summary>
    Public Function PublishVersion(ByVal test As String, ByVal rev As Integer, ByVal steps As String) As String
        Directory.CreateDirectory(Path.Combine(Root, test))
        ' The version file sits beside the WeiMonitor folder, at Root/<test>/WeiMonitor.xml, which
        ' is the request the update tests expect ("GET /ask/WeiMonitor.xml 200").
        File.WriteAllText(Path.Combine(Root, test, "WeiMonitor.xml"), LiveUpdateTests.VersionXml(rev, steps))
        Return String.Format("http://127.0.0.1:{0}/{1}", Port, test)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The server is stopped before its folder is deleted, so the folder is not removed under a
        ' running server.
        Server.Dispose()
        Directory.Delete(Root, True)
    End Sub
End Class

Public Class LiveUpdateTests
    Implements IClassFixture(Of UpdateServerFixture), IDisposable

    Private ReadOnly Server As UpdateServerFixture
    ''' <summary>
    ''' A new temp folder acting as the installed program. xUnit builds a new instance for each
    ''' test, so every test starts from the same version-1 install.
    ''' </summary>
    Private ReadOnly App As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    ''' <summary>
    ''' Set by UpdateFinished. Tests that update asynchronously wait on it for up to 60 s.
    ''' </summary>
    Private Finished As New ManualResetEvent(False)
    ''' <summary>
    ''' Stays Nothing until UpdateFinished reports the outcome.
    ''' </summary>
    Private Result As Boolean? = Nothing
    ''' <summary>
    ''' Both lists are filled from StepDone and StepError, which can come from pool threads. The
    ''' handler therefore locks StepNumbers around both additions.
    ''' </summary>
    Private ReadOnly StepNumbers As New List(Of Integer)
    Private ReadOnly Actions As New List(Of eActions)
    ''' <summary>
    ''' WithEvents makes the Handles clauses below follow each new LiveUpdater that Check assigns.
    ''' The step and finish handlers are wired again on every Check.
    ''' </summary>
    Private WithEvents Updater As LiveUpdater

    Public Sub New(ByVal fixture As UpdateServerFixture)
        Server = fixture
        ' Step completions then come on pool threads, not queued behind the waiting test.
        SynchronizationContext.SetSynchronizationContext(Nothing)
        ' Version 1 with sub/data.txt and old.txt both holding "old". The tests expect these to be
        ' replaced, backed up, restored or deleted.
        Directory.CreateDirectory(Path.Combine(App, "sub"))
        File.WriteAllText(Path.Combine(App, "WeiMonitor.xml"), VersionXml(1, ""))
        File.WriteAllText(Path.Combine(App, "sub", "data.txt"), "old")
        File.WriteAllText(Path.Combine(App, "old.txt"), "old")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(App, True)
    End Sub

    Friend Shared Function VersionXml(ByVal rev As Integer, ByVal steps As String) As String
        ' rev fills both Rev and Desc: rev 2 gives Rev="2" Desc="1.2", and rev 1 gives the "1.1"
        ' that the preference tests find in the question text. steps is inserted unescaped, so
        ' callers pass ready XML.
        Return String.Format("<LiveUpdate><Version Rev=""{0}"" Desc=""1.{0}"" Date=""2026-01-15"">{1}</Version></LiveUpdate>", rev, steps)
    End Function

    Friend Shared Function FreePort() As Integer
        ' Port 0 lets the system pick an unused port. The listener is stopped at once, so nothing
        ' listens there afterwards; ServerDownRaisesConnectionError relies on this.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    Private Function FileStep(ByVal test As String, ByVal name As String, ByVal folder As String, ByVal content As String) As String
        ' FileStep("async", "data.txt", "sub", "new") publishes Root/async/WeiMonitor/sub/data.txt
        ' and returns a FILE element with Path="sub" and that file's CRC. An empty folder puts the
        ' file at the program's root.
        Dim crc As String = Server.Publish(test, Path.Combine(folder, name), content)
        Return String.Format("<FILE Name=""{0}"" Path=""{1}"" CRC=""{2}"" />", name, folder, crc)
    End Function

    Private Function Text(ByVal relPath As String) As String
        Dim target As String = Path.Combine(App, relPath)
        ' Returns Nothing for a missing file, so deletions and rollbacks are checked with
        ' Assert.Null.
        Return If(File.Exists(target), File.ReadAllText(target), Nothing)
    End Function

    ''' <summary>
    ''' One handler serves both StepDone and StepError, so failed steps are counted too, with the
    ''' action recorded in each step's log.
    ''' </summary>
    Private Sub Updater_StepDone(ByVal sender As LiveUpdater, ByVal e As LiveUpdateProgressEventArgs) Handles Updater.StepDone, Updater.StepError
        SyncLock StepNumbers
            StepNumbers.Add(e.CurrentStep.StepNumber)
            Actions.Add(e.CurrentStep.Log.Azione)
        End SyncLock
    End Sub

    Private Sub Updater_UpdateFinished(ByVal sender As LiveUpdater, ByVal r As Boolean, ByVal s As Date, ByVal en As Date, ByVal t As Integer, ByVal d As Integer) Handles Updater.UpdateFinished
        ' Result is stored before Finished is set, so a thread released by WaitOne reads the final
        ' value.
        Result = r
        Finished.Set()
    End Sub

    Private Function Check(ByVal url As String) As String
        Dim outcome As String = "none"
        ' Replacing the WithEvents field rewires its Handles handlers. The lambdas below capture
        ' the local outcome.
        Updater = New LiveUpdater(url, "WeiMonitor", App)
        AddHandler Updater.NewVersionAvailable, Sub(s, e) outcome = "new " & e.LastAvailableVersion.Version
        AddHandler Updater.NoVersionAvailable, Sub(s, e) outcome = "same"
        AddHandler Updater.ConnectionError, Sub(s, e) outcome = "error"
        ' outcome is read right after CheckVersion returns. "none" therefore means no version
        ' event was raised during the call: "new 2" for an offered rev 2, "same" or "error"
        ' otherwise.
        Updater.CheckVersion()
        Return outcome
    End Function

    <Fact>
    Public Sub UpdateAsyncAppliesTheNewVersion()
        ' Four steps in order: create new.txt, update sub/data.txt, run /bin/sh to write ran.txt,
        ' and delete old.txt. The shell command's quotes and ">" are escaped as &quot; and &gt;
        ' because it sits inside an XML attribute.
        Dim url As String = Server.PublishVersion("async", 2,
            FileStep("async", "new.txt", "", "hello") & FileStep("async", "data.txt", "sub", "new") &
            "<ACTION Type=""EXECUTE"" Name=""/bin/sh"" Args=""-c &quot;echo ran &gt; " & Path.Combine(App, "ran.txt") & "&quot;"" /><ACTION Type=""DELETE"" Name=""old.txt"" />")
        Assert.Equal("new 2", Check(url))
        Updater.DoLiveUpdateAsync()
        Assert.True(Finished.WaitOne(60000))

        Assert.True(Result)
        ' The recorded actions must follow the step order: CREATED for a file that was absent,
        ' UPDATED for one that existed.
        Assert.Equal(New eActions() {eActions.CREATED, eActions.UPDATED, eActions.EXECUTE, eActions.DELETE}, Actions.ToArray())
        Assert.Equal("hello", Text("new.txt"))
        Assert.Equal("new", Text("sub/data.txt"))
        ' The replaced file's old content is kept under Backup/<old rev>/ with its relative path,
        ' here Backup/1/sub/data.txt.
        Assert.Equal("old", Text("Backup/1/sub/data.txt"))
        Assert.NotNull(Text("ran.txt"))
        Assert.Null(Text("old.txt"))
        Assert.True(Updater.CheckLastUpdateResult())
        ' The local version file now carries rev 2, so the same server offers nothing new.
        Assert.Equal("same", Check(url))
        ' An update asked for with the latest version installed does nothing.
        Call New LiveUpdater(url, "WeiMonitor", App).DoLiveUpdate()
    End Sub

    <Fact>
    Public Sub UpdateThenRestoreLastVersion()
        Dim url As String = Server.PublishVersion("restore", 2, FileStep("restore", "data.txt", "sub", "new"))
        Assert.Equal("new 2", Check(url))
        Updater.DoLiveUpdate()
        ' Read right after the synchronous DoLiveUpdate with no wait, so UpdateFinished has
        ' already run by the time it returns.
        Assert.True(Result)
        Assert.Equal("new", Text("sub/data.txt"))

        Updater.RestoreLastVersion()
        Assert.Equal("old", Text("sub/data.txt"))
        ' Restoring consumes the backup: Backup/1 is removed, and the version file written by the
        ' update is gone too.
        Assert.False(Directory.Exists(Path.Combine(App, "Backup", "1")))
        Assert.Null(Text("WeiMonitor.xml"))
    End Sub

    <Fact>
    Public Sub ServerDownRaisesConnectionError()
        ' FreePort returns a port that nothing listens on, so the version check cannot connect.
        Assert.Equal("error", Check(String.Format("http://127.0.0.1:{0}", FreePort())))
    End Sub

    <Fact>
    Public Sub WrongChecksumIsRetriedThenTheUpdateIsUndoneFromTheLogs()
        Dim url As String = Server.PublishVersion("crc", 2,
            FileStep("crc", "data.txt", "sub", "new") & FileStep("crc", "new.txt", "", "hello") &
            FileStep("crc", "bad.txt", "", "x").Replace("CRC=""", "CRC=""0"))
        Assert.Equal("new 2", Check(url))
        Updater.DoLiveUpdate()

        Assert.False(Result)
        ' Every retry downloads bad.txt again, so the server logs exactly RETRY_CRC successful
        ' GETs of it before the update gives up.
        Assert.Equal(RETRY_CRC, Server.Requests.FindAll(Function(line) line = "GET /crc/WeiMonitor/bad.txt 200").Count)
        ' The rollback puts back data.txt's old content and removes both new files.
        Assert.Equal("old", Text("sub/data.txt"))
        Assert.Null(Text("new.txt"))
        Assert.Null(Text("bad.txt"))
        Assert.False(Updater.CheckLastUpdateResult())
    End Sub

    <Fact>
    Public Sub StopMidwayRaisesOneEventPerStepAndRestores()
        Dim url As String = Server.PublishVersion("stop", 2,
            FileStep("stop", "data.txt", "sub", "new") & FileStep("stop", "a.txt", "", "a") & FileStep("stop", "b.txt", "", "b"))
        Assert.Equal("new 2", Check(url))
        ' This lambda runs alongside the WithEvents handler. The first completed step asks for a
        ' stop with restore, yet all three steps are still expected to raise one event each.
        AddHandler Updater.StepDone, Sub(s, e) Updater.StopLiveUpdateAsync(True)
        Updater.DoLiveUpdateAsync()
        Assert.True(Finished.WaitOne(60000))

        Assert.False(Result)
        ' Sorted because step events can arrive from different threads in any order.
        StepNumbers.Sort()
        Assert.Equal({1, 2, 3}, StepNumbers)
        Assert.Equal("old", Text("sub/data.txt"))
        Assert.Null(Text("a.txt"))
    End Sub

    <Fact>
    Public Sub UpdateAsyncWithNoStepsFinishes()
        ' An update with no steps still raises UpdateFinished, and reports success.
        Assert.Equal("new 2", Check(Server.PublishVersion("empty", 2, "")))
        Updater.DoLiveUpdateAsync()
        Assert.True(Finished.WaitOne(60000))
        Assert.True(Result)
    End Sub

End Class
