Imports System.IO
Imports System.Linq
Imports System.Threading
Imports ParserDownloader
Imports Xunit

''' <summary>
''' Runs the parser server stand-in (stubs/ParserServer) over a folder of its own, at the address that
''' the setting Common.ServerPath of tests/App.config names (loopback).
''' </summary>
Public Class ParserServerFixture
    Implements IDisposable

    ''' <summary>
    ''' A temp folder that the ParserServer.exe process serves for this fixture only.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Friend Server As StandInProcess

    Public Sub New()
        Directory.CreateDirectory(Root)
        ' 600 bytes, which the list must show as "0.6 kb".
        File.WriteAllText(Path.Combine(Root, "ALPHA.xml"), New String("a"c, 600))
        File.WriteAllText(Path.Combine(Root, "BETA.xml"), "<Parser />")
        ' Start is kept separate from the constructor so ServerUpOrDown can stop the process and
        ' bring it back.
        Start()
    End Sub

    Public Sub Start()
        ' The port is taken from ServerPath, so the server listens where the downloader's
        ' configured address points.
        Server = New StandInProcess("ParserServer.exe", String.Format("""{0}"" {1}", Root, New Uri(ServerPath).Port))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
        Directory.Delete(Root, True)
    End Sub
End Class

Public Class ParserDownloaderTests
    Implements IClassFixture(Of ParserServerFixture), IDisposable

    Private ReadOnly Server As ParserServerFixture

    Public Sub New(ByVal fixture As ParserServerFixture)
        Server = fixture
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the served files: the folder also holds the parsers that the program ships.
        For Each name As String In {"ALPHA.xml", "BETA.xml"}
            ' LocalParserDirectory is joined with a backslash, as the program builds its paths.
            ' Only the two served names are deleted.
            If File.Exists(LocalParserDirectory & "\" & name) Then File.Delete(LocalParserDirectory & "\" & name)
        Next
    End Sub

    Private Shared Function Local(ByVal name As String) As String
        Dim FilePath As String = LocalParserDirectory & "\" & name
        ' Returns Nothing when the download did not happen, so the assertions fail on a missing
        ' file.
        Return If(File.Exists(FilePath), File.ReadAllText(FilePath), Nothing)
    End Function

    <Fact>
    Public Sub FormMainListsTheServerParsersAndDownloadsAll()
        Using Form As New FormMain
            Form.Show()
            ' Each child of pnlParsers is one item, in the order the server listed the files.
            Dim Items As Control() = Form.Controls.Find("pnlParsers", False)(0).Controls.Cast(Of Control).ToArray()
            Assert.Equal({"ALPHA.xml", "BETA.xml"}, Items.Select(Function(i) i.Controls("lblFilename").Text))
            Assert.Equal("0.6 kb", Items(0).Controls("lblSize").Text)
            Assert.Equal(Date.Today.ToShortDateString(), Items(1).Controls("lblPubblicationDate").Text)

            CType(Form.Controls("btnDownloadAll"), Button).PerformClick()
            ' The WaitFor result is not asserted. A download still running after 30 s shows up as
            ' wrong content in the checks below.
            CommunicationTests.WaitFor(Function() Items.All(Function(i) Not CType(i, UcParserItem).Downloading), 30)
        End Using
        Assert.Equal(New String("a"c, 600), Local("ALPHA.xml"))
        Assert.Equal("<Parser />", Local("BETA.xml"))
    End Sub

    <Fact>
    Public Sub StartDownloadWritesTheFileIntoTheParserFolder()
        Dim ParserFile As sParserFile = GetParserFileOnServer()(0)
        Using Item As New UcParserItem(ParserFile)
            Item.StartDownload()
            ' Still true right after StartDownload, so the download runs in the background and the
            ' item has to be polled.
            Assert.True(Item.Downloading)
            CommunicationTests.WaitFor(Function() Not Item.Downloading, 30)
        End Using
        Assert.Equal(New String("a"c, 600), Local("ALPHA.xml"))
    End Sub

    <Fact>
    Public Sub ServerUpOrDown()
        Assert.True(CheckServerConnection())
        ' Disposing the process takes the server down. The Finally block restarts it, because the
        ' fixture and its server are shared by the class's other tests.
        Server.Server.Dispose()
        Try
            Assert.False(CheckServerConnection())
            Assert.Empty(GetParserFileOnServer())
        Finally
            Server.Start()
        End Try
    End Sub

    <Fact>
    Public Sub PageLinesBecomeAbsoluteAddressesWithSizeAndDate()
        ' Each line holds a path, a size and a date separated by tabs, and the empty line between
        ' them is skipped. A relative path is prefixed with ServerPath and "/", while an absolute
        ' address is kept as it is.
        Dim Files As List(Of sParserFile) = ManageHttpResponsePage("Parsers/A.xml" & vbTab & "1234" & vbTab & "2025-03-04" & vbCrLf & vbCrLf &
                                                                   "http://127.0.0.1:2/x/B.xml" & vbTab & "5" & vbTab & "2024-12-31")
        Assert.Equal({ServerPath & "/Parsers/A.xml", "http://127.0.0.1:2/x/B.xml"}, Files.Select(Function(f) f.Filepath))
        Assert.Equal({"A.xml", "B.xml"}, Files.Select(Function(f) f.Filename))
        Assert.Equal({1234, 5}, Files.Select(Function(f) f.Size_byte))
        Assert.Equal({New Date(2025, 3, 4), New Date(2024, 12, 31)}, Files.Select(Function(f) f.PubblicationDate))
        ' A line without its date field raises an exception rather than being skipped.
        Assert.ThrowsAny(Of Exception)(Function() ManageHttpResponsePage("Parsers/A.xml" & vbTab & "1234"))
    End Sub

End Class
