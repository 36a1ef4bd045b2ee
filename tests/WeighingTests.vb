Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports CommunicationInterface
Imports ScaleMonitorCore
Imports Xunit

''' <summary>
''' A stand-in program of build/ (the scale, the servers) as a child process; its output lines are kept.
''' </summary>
Friend Class StandInProcess
    Implements IDisposable

    Private ReadOnly _Process As Process
    Public ReadOnly Log As New List(Of String)

    ''' <summary>Starts Program with the arguments and waits for an output line that holds Ready.</summary>
    Public Sub New(ByVal Program As String, ByVal Arguments As String, Optional ByVal Ready As String = "")
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Program) & """ " & Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        _Process = Process.Start(start)
        AddHandler _Process.OutputDataReceived, Sub(s, e)
                                                    If e.Data IsNot Nothing Then SyncLock Log : Log.Add(e.Data) : End SyncLock
                                                End Sub
        _Process.BeginOutputReadLine()
        Assert.True(CommunicationTests.WaitFor(Function() Logged(Ready), 30), Program & " did not start")
    End Sub

    ''' <summary>The scale stand-in with the arguments, for two minutes at the most.</summary>
    Public Shared Function Scale(ByVal Arguments As String) As StandInProcess
        Return New StandInProcess("ScaleStandIn.exe", Arguments & " --seconds 120", "ready")
    End Function

    Public Function Logged(ByVal Text As String) As Boolean
        SyncLock Log
            Return Log.Exists(Function(l) l.Contains(Text))
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _Process.HasExited Then _Process.Kill()
        _Process.WaitForExit(5000)
        _Process.Dispose()
    End Sub
End Class

Public Class WeighingTests
    Implements IDisposable

    Private Const Stable As String = "ST,    12.000kg,    12.500kg,     0.500kg"
    Private Const Unstable As String = "US,     3.000kg,     3.500kg,     0.500kg"
    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly _SavedSettings As Byte() = Nothing
    Private ReadOnly _Parser As ClassParser = ClassParser.Load("VER,1.00,STANDIN")
    Private ReadOnly _Errors As New List(Of String)

    ' Each test writes its own settings; the program's are put back afterwards.
    Public Sub New()
        Directory.CreateDirectory(_Folder)
        LanguageInterface.ModuleLanguage.InitializeLanguages(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini"), 0)
        Directory.CreateDirectory(ScaleMonitorCore.Common.AppPath & "\Configuration\SMConfig\Activities")
        If File.Exists(ScaleMonitorCore.Common.SettingsFileName) Then _SavedSettings = File.ReadAllBytes(ScaleMonitorCore.Common.SettingsFileName)
        Settings(Sub(s) Return)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ScaleMonitorCore.Common.AppMode = ScaleMonitorCore.Common.eAppMode.WeiMonitor
        If _SavedSettings IsNot Nothing Then File.WriteAllBytes(ScaleMonitorCore.Common.SettingsFileName, _SavedSettings) Else File.Delete(ScaleMonitorCore.Common.SettingsFileName)
    End Sub

    Private Shared Sub Settings(ByVal change As Action(Of ScaleMonitorCore.ClassSettings))
        Dim s As New ScaleMonitorCore.ClassSettings With {.CSVseparator = ";", .UsePCOK = False, .ControllaValoriSalvataggio = False}
        change(s)
        s.SerializeConfiguration(ScaleMonitorCore.Common.SettingsFileName)
    End Sub

    ''' <summary>An activity with n enabled columns (date, time, then the data), as SetupListView leaves it.</summary>
    Private Function NewActivity(ByVal columns As Integer, ByVal fileType As String) As ClassActivity
        Dim a As New ClassActivity With {.ActivityScale = New ClassScale With {.Description = "Weigh test"}, .Separatore = ";",
                                         .AbilitaSalvataggioFile = fileType <> "", .TipoSalvataggioFile = fileType,
                                         .NomeSalvataggioFile = Path.Combine(_Folder, "weighings." & If(fileType = "", "txt", fileType.Substring(0, 3).ToLower))}
        For i As Integer = 0 To columns - 1
            a.Colonne.Add(New Colonna With {.Indice = i, .NomeColonna = "C" & i, .Abilitato = True, .Larghezza = 85})
        Next
        AddHandler a.ShowMessageError, Sub(text, ms, display, displayMs) _Errors.Add(text)
        Return a
    End Function

    ''' <summary>A parser answer as 003 hands it on: the RALL command of the STANDIN parser, parsed.</summary>
    Private Function Rall(ByVal activity As ClassActivity, ByVal record As String) As ListViewItem
        Dim structureError As Boolean
        _Parser.GetCommand("RALL", record.Length).ParseAnswer(record, structureError, _Parser.ScaleType)
        Return activity.ManageActivity(activity.ActivityScale, "RALL", record, Nothing, _Parser)
    End Function

    Private Shared Function Fields(ByVal item As ListViewItem) As String()
        Return item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray()
    End Function

    Private Shared Function FindControl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub ClickTool(ByVal form As Form, ByVal name As String)
        For Each strip As ToolStrip In form.Controls.Find("ToolStrip1", True)
            If strip.Items.ContainsKey(name) Then strip.Items(name).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' A FormScale on the stand-in over TCP, joined as the main window joins them (scale data ->
    ''' ManageActivity), with the activity saved as the wizard saves it; started with its Start button.
    ''' </summary>
    Private Sub Monitor(ByVal activity As ClassActivity, ByVal standInOptions As String, ByVal onlyListen As Boolean, ByVal work As Action(Of FormScale, ClassScale, StandInProcess))
        Dim port As Integer = LiveUpdateTests.FreePort()
        Using standIn As StandInProcess = StandInProcess.Scale("--tcp " & port & standInOptions)
            Dim collector As New ClassScales
            Dim scale As New ClassScale With {.Description = "Weigh test", .CommunicationMode = ClassScale.ComunicationMode.Socket_TCP, .OnlyListen = onlyListen,
                                              .Socket_IPAddress = "127.0.0.1", .Socket_TCPPort = CStr(port), .TimerScaleInterval = 50, .Collector = collector}
            Dim activityFile As String = ScaleMonitorCore.Common.AppPath & "\Configuration\SMConfig\Activities\Weigh test.xml"
            activity.Serialize(activityFile)
            Using f As New FormScale()
                f.MonitoringScale = scale
                f.CurrentActivity = ClassActivity.Deserialize(activityFile)
                AddHandler collector.GotScaleData, Sub(item, name, value, values, parser) f.ManageActivity(item, name, value, values, parser)
                f.Show()
                ClickTool(f, "ToolStripButtonStart")
                work(f, scale, standIn)
                ClickTool(f, "ToolStripButtonStop")
                Assert.Equal(ClassScale.CommunicationStatus.Disconnected, scale.COMState)
            End Using
        End Using
    End Sub

    ' The job: Start connects, the F5 hot key takes a stable weighing into the list and the TXT file,
    ' Clear empties the list, TARE reaches the scale, Stop disconnects.
    <Fact>
    Public Sub KeyWeighingFromTheStandInReachesTheFile()
        Settings(Sub(s) s.MostraPulsantiZeroTara = True)
        Dim activity As New ClassActivity With {.daPC = True, .AbilitaTastiRichiesta = True, .TastoModifiRichiesta = "None", .TastoRichiesta = "F5",
                                                .AbilitaSalvataggioFile = True, .TipoSalvataggioFile = "TXT file", .NomeSalvataggioFile = Path.Combine(_Folder, "weighings.txt")}
        Monitor(activity, "", False,
                Sub(f, scale, standIn)
                    Assert.True(CommunicationTests.WaitFor(Function() scale.Parser IsNot Nothing AndAlso standIn.Logged("<- RALL"), 15), "no RALL")
                    ' The key registered for F5 arrives as WM_HOTKEY with its atom (Mono sends none: it is handed to WndProc).
                    Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                    Dim atom As Integer = CInt(GetType(FormScale).GetField("_Modifier", flags).GetValue(f))
                    Assert.NotEqual(0, atom)
                    Dim hotKey As Message = Message.Create(f.Handle, FormScale.WM_HOTKEY, New IntPtr(atom), IntPtr.Zero)
                    Assert.True(CommunicationTests.WaitFor(Function()
                                            GetType(FormScale).GetMethod("WndProc", flags).Invoke(f, {hotKey})
                                            Return File.Exists(activity.NomeSalvataggioFile)
                                        End Function, 20), "no row")
                    Dim row As String() = File.ReadAllLines(activity.NomeSalvataggioFile)(0).Split(vbTab(0))
                    Assert.Equal(Now.ToShortDateString, row(0))
                    Assert.Equal("ST", row(2))
                    Assert.Matches("^\d+\.\d{3}kg$", row(3))

                    Dim list As ListView = FindControl(Of ListView)(f, "ListViewData")
                    Assert.NotEqual(0, list.Items.Count)
                    ClickTool(f, "ToolStripButtonClear")
                    Assert.Equal(0, list.Items.Count)

                    FindControl(Of Button)(f, "btnTare").PerformClick()
                    Assert.True(CommunicationTests.WaitFor(Function() standIn.Logged("<- TARE -> OK"), 10))
                End Sub)
    End Sub

    ' The job: listen-only, the scale pushes its records; each raw line is split on the separator into
    ' a row of the CSV file, and PCOK goes back to the scale.
    <Fact>
    Public Sub PushedRecordsAreSavedAndAcknowledged()
        Settings(Sub(s) s.UsePCOK = True)
        Dim activity As New ClassActivity With {.daBilancia = True, .SoloAscolto = True, .Separatore = ",",
                                                .AbilitaSalvataggioFile = True, .TipoSalvataggioFile = "CSV file", .NomeSalvataggioFile = Path.Combine(_Folder, "pushed.csv")}
        Monitor(activity, " --push 300", True,
                Sub(f, scale, standIn)
                    Assert.True(CommunicationTests.WaitFor(Function() standIn.Logged("<- PCOK -> OK"), 30), "no PCOK: " & String.Join("|", standIn.Log.Skip(Math.Max(0, standIn.Log.Count - 4))))
                    Dim row As String() = File.ReadAllLines(activity.NomeSalvataggioFile)(1).Split(";"c)
                    Assert.Matches("^(ST|US)$", row(2))
                    Assert.Matches("^\d+\.\d{3}kg$", row(3))
                End Sub)
    End Sub

    ' The job: with printing on, each pushed row prints the activity's Windows label, its macros filled
    ' from the row, on the spooler's printer: the CUPS queue "Labels" that test.sh sets up
    ' (stubs/cups/setup.sh), whose device is the file build/labels.prn.
    <Fact>
    Public Sub PushedRowsPrintTheirLabelOnTheSpooler()
        Dim job As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "labels.prn")
        File.Delete(job)
        ScaleMonitorCore.Common.SetupMacros()
        PrinterInterface.Common.Source = PrinterInterface.Common.enSource.File
        Dim label As New PrinterInterface.ClassEtichetta With {.LabelType = PrinterInterface.ClassEtichetta.enLabelType.Windows}
        label.WindowsLabel.Elements = New PrinterInterface.Elements
        label.WindowsLabel.Elements.AddElement(New PrinterInterface.TextElement With {.Text = "@[SCALE] @[DATA01] @[DATA02]", .X = 5, .Y = 5})
        Directory.CreateDirectory(PrinterInterface.Common.AppPath() & "Configuration\Labels")
        Dim labelFile As String = PrinterInterface.Common.AppPath() & "Configuration\Labels\Weigh label.XML"
        File.WriteAllBytes(labelFile, label.Serialize())
        Dim activity As New ClassActivity With {.daBilancia = True, .SoloAscolto = True, .Separatore = ",",
                                                .StampaEtichetta = True, .NomeEtichetta = "Weigh label", .NomeStampante = "Labels"}
        Try
            Monitor(activity, " --push 300", True,
                    Sub(f, scale, standIn)
                        ' The text of the PostScript job: cairo shows it as [(strings) kerning ...]TJ.
                        Dim shown As Func(Of String) = Function() String.Concat(Regex.Matches(If(File.Exists(job), File.ReadAllText(job), ""), "\(([^)]*)\)(?=(?:[-\d.\s]|\([^)]*\))*\]TJ)").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
                        Assert.True(CommunicationTests.WaitFor(Function() Regex.IsMatch(shown(), "^Weigh test (ST|US) +\d+\.\d{3}kg$"), 30), "printed: " & shown())
                    End Sub)
        Finally
            File.Delete(labelFile)
            PrinterInterface.Common.Source = PrinterInterface.Common.enSource.DB
        End Try
    End Sub

    ' Pushed by the scale (listen-only): the raw line split on the separator goes to the CSV file under
    ' its header; empty or ERR fields drop the row; a multiline answer waits for its terminator; the tare
    ' column is split into its PT mark and value.
    <Fact>
    Public Sub RawLinesAreSplitCheckedAndWrittenToTheCsvFile()
        Settings(Sub(s) s.ControllaValoriSalvataggio = True)
        Dim a As ClassActivity = NewActivity(5, "CSV file")
        a.SoloAscolto = True
        a.daBilancia = True
        a.StartActivity()
        Assert.Equal({"125", "kg", "LOT7"}, Fields(a.ManageActivity(a.ActivityScale, "", "125;kg;LOT7", Nothing, Nothing)).Skip(2))
        Assert.Equal({"C0;C1;C2;C3;C4;", Now.ToShortDateString & ";"}, File.ReadAllLines(a.NomeSalvataggioFile).Select(Function(l) If(l.StartsWith("C0"), l, l.Substring(0, l.IndexOf(";") + 1))))
        Assert.EndsWith(";125;kg;LOT7;", File.ReadAllLines(a.NomeSalvataggioFile)(1))

        Assert.Null(a.ManageActivity(a.ActivityScale, "", "125;;LOT7", Nothing, Nothing))
        Assert.Contains("Dati Mancanti: 125;;LOT7", _Errors)
        Assert.Null(a.ManageActivity(a.ActivityScale, "", "ERR05;LOT7", Nothing, Nothing))
        Assert.Equal(2, File.ReadAllLines(a.NomeSalvataggioFile).Length)

        a.UseMultilineTerminator = True
        a.MultilineTerminator = "END"
        Assert.Null(a.ManageActivity(a.ActivityScale, "", "A;B", Nothing, Nothing))
        Assert.Equal({"A", "B", "C", "END"}, Fields(a.ManageActivity(a.ActivityScale, "", "C;END", Nothing, Nothing)).Skip(2))

        a.UseMultilineTerminator = False
        a.TareColumnIndex = 3
        Assert.Equal({"125", "PT", "5KG"}, Fields(a.ManageActivity(a.ActivityScale, "", "125;PT 5kg", Nothing, Nothing)).Skip(2))
    End Sub

    ' Automatic saving: one file a day named after the scale, or with separate files one file a row.
    <Fact>
    Public Sub AutomaticSavingNamesDailyAndSeparateFiles()
        Dim a As ClassActivity = NewActivity(3, "TXT file")
        a.daBilancia = True
        a.SalvataggioFileAutomatico = True
        a.WriteNewLine("A")
        a.WriteNewLine("B")
        Dim daily As String = Path.Combine(_Folder, "Weigh test_" & Now.ToString("yyyy-MM-dd"))
        Assert.Equal({"A", "B"}, File.ReadAllLines(daily & ".txt").Select(Function(l) l.Split(vbTab(0))(2)))
        a.SalvataggioFileAutomaticoFileSeparati = True
        a.NomeSalvataggioFile = Path.Combine(_Folder, "weighings.txt")
        a.WriteNewLine("C")
        a.WriteNewLine("D")
        Assert.EndsWith(vbTab & "C" & vbTab, File.ReadAllLines(daily & "-00001.txt").Single())
        Assert.EndsWith(vbTab & "D" & vbTab, File.ReadAllLines(daily & "-00002.txt").Single())
        ' The empty type is saved as CSV, under a daily .csv name.
        Dim plain As ClassActivity = NewActivity(3, "")
        plain.daBilancia = True
        plain.AbilitaSalvataggioFile = True
        plain.SalvataggioFileAutomatico = True
        plain.WriteNewLine("E")
        Assert.EndsWith(";E;", File.ReadAllLines(daily & ".csv").Last())
    End Sub

    ' The label printed for a weighing takes its macros from the row: scale, date, time, DATAnn.
    <Fact>
    Public Sub LabelMacrosTakeTheRowsFields()
        ScaleMonitorCore.Common.SetupMacros()
        Dim a As ClassActivity = NewActivity(4, "")
        a.daBilancia = True
        Dim row As ListViewItem = a.WriteNewLine("LOT7;12.5")
        a.ReplaceMacro(row)
        Dim value As Func(Of String, String) = Function(name) PrinterInterface.Common.Macros.Find(Function(m) m.Name = name).Value
        Assert.Equal({"Weigh test", row.Text, "LOT7", "12.5", ""}, {value("@[SCALE]"), value("@[DATE]"), value("@[DATA01]"), value("@[DATA02]"), value("@[DATA03]")})
    End Sub

    ' A parser answer from the PC's request: one column per parameter, the unit joined to Net, Gross
    ' and Tare, milliseconds on the time when set; written tab-separated to the TXT file.
    <Fact>
    Public Sub ParserAnswerBecomesARowOfItsParameters()
        Settings(Sub(s) s.UseMilliseconds = True)
        Dim a As ClassActivity = NewActivity(6, "TXT file")
        a.daPC = True
        a.AbilitaTempoRichiesta = True
        a.AbiltaTempoRichiestaSecondi = True
        a.StartActivity()
        Dim row As String() = Fields(Rall(a, Stable))
        Assert.Equal({"ST", "12.000kg", "12.500kg", "0.500kg"}, row.Skip(2))
        Assert.Matches("^\d{1,2}:\d\d:\d\d.*\.\d{3}$", row(1))
        Assert.Equal(String.Join(vbTab, row) & vbTab & vbCrLf, File.ReadAllText(a.NomeSalvataggioFile))
    End Sub

    ' CanDo: only a running activity; a key press takes the next stable answer once, an unstable one is
    ' refused with a message; a time request waits its interval and keeps to the daily window.
    <Fact>
    Public Sub KeyAndTimeRulesDecideWhenAWeighingIsTaken()
        Dim key As ClassActivity = NewActivity(6, "")
        key.daPC = True
        key.AbilitaTastiRichiesta = True
        Assert.Null(Rall(key, Stable))
        key.StartActivity()
        Assert.Null(Rall(key, Stable))
        Assert.NotNull(key.TastoPremuto())
        Assert.Null(Rall(key, Stable))
        Rall(key, Unstable)
        Assert.Null(key.TastoPremuto())
        Assert.Contains("Peso Instabile", _Errors)

        Dim timed As ClassActivity = NewActivity(6, "")
        timed.daPC = True
        timed.AbilitaTempoRichiesta = True
        timed.AbiltaTempoRichiestaSecondi = True
        timed.SecondiRichiesta = 3600
        timed.StartActivity()
        Assert.Null(Rall(timed, Stable))
        timed.SecondiRichiesta = 0
        Assert.NotNull(Rall(timed, Stable))
        timed.AbilitaGiornalieroRichiesta = True
        timed.OrarioInizioRichiesta = Now.AddHours(-2)
        timed.OrarioFineRichiesta = Now.AddHours(-1)
        Assert.Null(Rall(timed, Stable))
        timed.OrarioInizioRichiesta = Now.AddMinutes(-1)
        timed.OrarioFineRichiesta = Now.AddMinutes(1)
        Assert.NotNull(Rall(timed, Stable))
    End Sub

    ' An imported row whose checked field is already in the file or in the DATA table is written to
    ' neither again (ScaleMonitor mode, database on the OleDb stand-in).
    <Fact>
    Public Sub DuplicateRowsAreKeptOutOfFileAndDatabase()
        Dim db As String = Path.Combine(_Folder, "data.mdb")
        Dim connection As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db & ";Persist Security Info=False"
        ' The database as the start leaves it: written from the template, then upgraded.
        File.WriteAllBytes(db, New Resources.ResourceManager("ScaleMonitorCore.Resources", GetType(ClassActivity).Assembly).GetObject("data"))
        ScaleMonitorCore.Common.UpdateDatabase(connection)
        Settings(Sub(s) s.ConnectionStringDb = connection)
        ScaleMonitorCore.Common.AppMode = ScaleMonitorCore.Common.eAppMode.ScaleMonitor
        Dim a As ClassActivity = NewActivity(4, "CSV file")
        a.daBilancia = True
        a.SalvataggioDb = True
        a.ControlloPesateDoppie = True
        a.CampoPesateDoppie = "DATA01"
        a.StartActivity()
        For Each line As String In {"L1;10", "L2;20", "L1;30"}
            a.WriteNewLine(line)
        Next
        Assert.Equal({"L1", "L2"}, File.ReadAllLines(a.NomeSalvataggioFile).Skip(1).Select(Function(l) l.Split(";"c)(2)))
        Using m As New ScaleMonitorCore.DataManager(a.ConnectionStringDatabase)
            Dim rows As DataTable = m.ExecuteQueryDatatable("SELECT [Scale], [DATA01], [DATA02] FROM [DATA] ORDER BY [ID]")
            Assert.Equal({"L1|10", "L2|20"}, rows.Rows.Cast(Of DataRow).Select(Function(r) r("DATA01").ToString & "|" & r("DATA02").ToString))
            Assert.Equal("Weigh test", rows.Rows(0)("Scale"))
        End Using

        ' Without the check, and with no database, every row goes to the file alone.
        a.ControlloPesateDoppie = False
        a.SalvataggioDb = False
        a.WriteNewLine("L1;40")
        Assert.Equal(4, File.ReadAllLines(a.NomeSalvataggioFile).Length)
        ' A checked field that the rows do not have finds no duplicate.
        a.ControlloPesateDoppie = True
        a.CampoPesateDoppie = "DATA03"
        a.WriteNewLine("L1;50")
        Assert.Equal(5, File.ReadAllLines(a.NomeSalvataggioFile).Length)
        Assert.Empty(_Errors)
    End Sub

    ''' <summary>Answers the file dialog that FormImportazione opens with the given file (Mono's dialog: its
    ''' file name box and its Open button).</summary>
    Private Shared Function AnswerFileDialog(ByVal fileName As String) As Timer
        ' Mono's dialog opens on the user's Desktop folder (or the last one it used) and stops with a message
        ' box when that folder is missing, as in a fresh home folder.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        Dim t As New Timer With {.Interval = 300}
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   Dim dialog As Object = f.GetType().GetField("owner", flags)?.GetValue(f)
                                   If TypeOf dialog Is FileDialog Then
                                       t.Stop()
                                       CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), Control).Text = fileName
                                       CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dialog), Button).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>FormImportazione from its first step with the device at that position, read to its end.</summary>
    Private Shared Function Import(ByVal activity As ClassActivity, ByVal scale As ClassScale, ByVal device As Func(Of ComboBox, Integer)) As List(Of String)
        Using f As New FormImportazione(activity)
            f.CurrentScale = scale
            f.Show()
            Dim devices As ComboBox = FindControl(Of ComboBox)(f, "ddlDispositivo")
            devices.SelectedIndex = device(devices)
            Dim nextButton As Button = FindControl(Of Button)(f, "btnNext")
            nextButton.PerformClick()
            Assert.True(CommunicationTests.WaitFor(Function() nextButton.Enabled AndAlso FindControl(Of Control)(f, "pnlFine").Visible, 30))
            nextButton.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Return f.ImportTextsFile
        End Using
    End Function

    ' Import of a PRINTER.TXT chosen in the file dialog; its rows go in as FormScale adds them.
    <Fact>
    Public Sub PrinterFileIsImported()
        Dim printer As String = Path.Combine(_Folder, "PRINTER.TXT")
        File.WriteAllText(printer, "L1;10" & vbCrLf & "L2;20" & vbCrLf)
        Dim a As ClassActivity = NewActivity(4, "CSV file")
        a.daBilancia = True
        Dim lines As List(Of String)
        Using t As Timer = AnswerFileDialog(printer)
            lines = Import(a, New ClassScale With {.Description = "Weigh test", .CommunicationMode = ClassScale.ComunicationMode.Socket_TCP}, Function(c) c.Items.Count - 1)
        End Using
        Assert.Equal({"L1;10", "L2;20", ""}, lines)
        For Each line As String In lines
            If line.Trim.Length > 0 Then a.WriteNewLine(line)
        Next
        Assert.Equal({"L1", "L2"}, File.ReadAllLines(a.NomeSalvataggioFile).Skip(1).Select(Function(l) l.Split(";"c)(2)))
    End Sub

    ' Import from the memory of a serial scale (the stand-in's, over its pty): BRIDGE1, ESC #P, then
    ' PRINTER.TXT over FO/FB/FC with CRC16.
    <Fact>
    Public Sub ScaleMemoryIsImportedOverTheSerialLine()
        Dim memory As String = Path.Combine(_Folder, "memory")
        Directory.CreateDirectory(memory)
        Dim content As String = String.Join(vbCrLf, Enumerable.Range(1, 40).Select(Function(i) "L" & i & ";" & (i * 10)))
        File.WriteAllText(Path.Combine(memory, "PRINTER.TXT"), content)
        Dim link As String = Path.Combine(_Folder, "ttyScale")
        ' A file left by an earlier transfer is not read into this one.
        File.WriteAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Import.txt"), "OLD;1" & vbCrLf)
        Using standIn As StandInProcess = StandInProcess.Scale("--serial " & link & " --memory " & memory)
            Dim scale As New ClassScale With {.Description = "Weigh test", .CommunicationMode = ClassScale.ComunicationMode.Seriale, .COM_Port = link}
            Dim lines As List(Of String) = Import(NewActivity(4, ""), scale, Function(c) c.Items.Count - 2)
            Assert.Equal(content.Split({vbCrLf}, StringSplitOptions.None), lines)
            Assert.True(standIn.Logged("<- ESC #P -> OFF"))
        End Using
    End Sub
End Class
