Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports CommunicationInterface
Imports ScaleMonitorCore
Imports Xunit

''' <summary>
''' FormWizard shown as the program shows it, against the scale stand-in (stubs/ScaleStandIn) on a TCP
''' port of 127.0.0.1; a timer clicks its controls one step a tick and counts and closes the message
''' boxes it opens.
''' </summary>
Public Class WizardTests
    Implements IDisposable

    ''' <summary>
    ''' Every process started by StartStandIn, so that Dispose can end them after the test.
    ''' </summary>
    Private ReadOnly StandIns As New List(Of StandInProcess)
    ''' <summary>
    ''' Titles of every visible form other than the wizard that Run closed; tests count these to
    ''' know how many message boxes appeared.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' The NomeBilancia each Run ended with; Dispose deletes the configuration and activity XML
    ''' files of each name, so saved scales do not outlive the test.
    ''' </summary>
    Private ReadOnly Scales As New List(Of String)
    ''' <summary>
    ''' Scale configurations are read from under the base directory, while activities are read from
    ''' under Common.AppPath.
    ''' </summary>
    Private Shared ReadOnly ScalesFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "ComConfig", "Scales")
    Private Shared ReadOnly ActivitiesFolder As String = Path.Combine(ScaleMonitorCore.Common.AppPath, "Configuration", "SMConfig", "Activities")

    Public Sub New()
        ' Done in the constructor, which xUnit runs once for each test, so languages are loaded
        ' before any FormWizard is created.
        LanguageInterface.InitializeLanguages(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini"), 0)
    End Sub

    ''' <summary>Starts the stand-in on a free port of 127.0.0.1, sends it one Frame and returns the port.</summary>
    Private Function StartStandIn(ByVal Options As String, ByVal Frame As String) As Integer
        Dim Port As Integer = LiveUpdateTests.FreePort()
        ' Options follow the port on the command line, e.g. port 5000 and "--address 01" give
        ' "--tcp 5000 --address 01".
        StandIns.Add(StandInProcess.Scale(String.Format("--tcp {0} {1}", Port, Options)))
        ' The frame that the test sends comes first, so that the wizard's short waits for an answer do not
        ' meet a stand-in still starting.
        Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
            ' The frame is ended with CR LF before it is sent.
            Dim Bytes As Byte() = Text.Encoding.ASCII.GetBytes(Frame & vbCrLf)
            Client.GetStream().Write(Bytes, 0, Bytes.Length)
            ' ReadByte blocks until the first byte of the answer arrives, so the function returns
            ' only after the process has answered once; the rest of the answer is dropped with the
            ' connection.
            Client.GetStream().ReadByte()
        End Using
        Return Port
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Wizard As FormWizard, ByVal Name As String) As T
        ' Searches all nested controls and takes the first match; a name that matches nothing
        ' throws on the index, and a control of another type throws in CType.
        Return CType(Wizard.Controls.Find(Name, True)(0), T)
    End Function

    Private Shared Sub Click(ByVal Wizard As FormWizard, ByVal Name As String)
        Find(Of Button)(Wizard, Name).PerformClick()
    End Sub

    ''' <summary>The manual search's connection test on TCP 127.0.0.1:Port; returns whether Next is enabled after it.</summary>
    Private Shared Function TestConnection(ByVal Wizard As FormWizard, ByVal Port As Integer) As Boolean
        Click(Wizard, "btnRicercaManuale")
        Find(Of RadioButton)(Wizard, "rdbTCPIP").Checked = True
        Find(Of TextBox)(Wizard, "txtIP").Text = "127.0.0.1"
        Find(Of TextBox)(Wizard, "txtPorta").Text = CStr(Port)
        Click(Wizard, "Button1")
        ' The enabled state of btnNext is the only result the callers read from the test.
        Return Find(Of Button)(Wizard, "btnNext").Enabled
    End Function

    Private Shared Function CallPrivate(ByVal Wizard As FormWizard, ByVal Name As String, ByVal ParamArray Arguments As Object()) As Object
        ' Reaches private instance methods by name; an unknown name leaves GetMethod with Nothing
        ' and Invoke fails, and an exception thrown inside the method arrives wrapped in a
        ' TargetInvocationException.
        Return GetType(FormWizard).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Wizard, Arguments)
    End Function

    ''' <summary>
    ''' Shows the wizard and runs one step a tick; a message box is closed at the next tick, and the
    ''' wizard is closed when the steps are done.
    ''' </summary>
    Private Function Run(ByVal Wizard As FormWizard, ByVal ParamArray Steps As Action()) As DialogResult
        ' Steps run in the order given, one per tick.
        Dim Queue As New Queue(Of Action)(Steps)
        ' True from the tick that dispatches a step until that step returns; a step that opens a
        ' modal message box stays unfinished while later ticks still arrive.
        Dim Busy As Boolean = False
        ' A Windows Forms timer ticks on this thread, inside the message loop that ShowDialog
        ' runs; e.g. nine steps take at least 2.7 seconds.
        Dim Ticker As New Timer With {.Interval = 300}
        AddHandler Ticker.Tick, Sub()
                                    ' The copy is needed because closing a form changes
                                    ' Application.OpenForms during the loop.
                                    For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                        If Open IsNot Wizard AndAlso Open.Visible Then
                                            Messages.Add(Open.Text)
                                            Open.Close()
                                        End If
                                    Next
                                    ' Message boxes are closed before this check, so a box opened
                                    ' by a running step is still dismissed and the step can go on.
                                    If Busy Then Exit Sub
                                    If Queue.Count = 0 Then
                                        ' Closing the modal wizard ends ShowDialog; Result is then
                                        ' whatever DialogResult the wizard set, which the tests
                                        ' compare with OK.
                                        Wizard.Close()
                                    Else
                                        Dim NextStep As Action = Queue.Dequeue()
                                        Busy = True
                                        ' Posting the step lets the tick handler return at once,
                                        ' so a modal box the step opens is served by the ticks
                                        ' that follow.
                                        Wizard.BeginInvoke(Sub()
                                                               NextStep()
                                                               Busy = False
                                                           End Sub)
                                    End If
                                End Sub
        Ticker.Start()
        ' A quit that an earlier test left on this thread (Application.ExitThread) would end the dialog at once.
        Application.DoEvents()
        Dim Result As DialogResult = Wizard.ShowDialog()
        ' Disposing stops the ticks, so they cannot reach forms shown later on this thread.
        Ticker.Dispose()
        Scales.Add(Wizard.NomeBilancia)
        Return Result
    End Function

    <Fact>
    Public Sub NewScaleIsConfiguredFromLanguageToSaving()
        ' No extra options; the warm-up frame is VER.
        Dim Port As Integer = StartStandIn("", "VER")
        Dim Wizard As New FormWizard With {.WizardConfigurazione = True}
        Dim Found As Boolean

        ' Next and Back are alternated once after the connection test, so the scale step is left,
        ' revisited and left again before PID is checked; index 1 of the save type is the "CSV
        ' file" entry asserted below.
        Dim Result As DialogResult = Run(Wizard,
            Sub() Click(Wizard, "btnNext"),
            Sub() Found = TestConnection(Wizard, Port),
            Sub() Click(Wizard, "btnNext"),
            Sub() Click(Wizard, "btnBack"),
            Sub() Click(Wizard, "btnNext"),
            Sub() Find(Of CheckBox)(Wizard, "chkPID").Checked = True,
            Sub() Click(Wizard, "btnNext"),
            Sub()
                Find(Of CheckBox)(Wizard, "chkSalvataggioFile").Checked = True
                Find(Of ComboBox)(Wizard, "ddlTipoFileSalvataggio").SelectedIndex = 1
            End Sub,
            Sub() Click(Wizard, "btnNext"))

        Assert.True(Found)
        ' The whole path, including the return through Back, must run without any message box.
        Assert.Empty(Messages)
        Assert.Equal(DialogResult.OK, Result)
        ' The saved name starts with the model the scale reported.
        Assert.StartsWith("STANDIN", Wizard.NomeBilancia)
        Dim Scale As ClassScale = New ClassDeSerConfiguration().DeSerializeConfig(Path.Combine(ScalesFolder, Wizard.NomeBilancia & ".xml"), Nothing)
        Assert.Equal(ClassScale.ComunicationMode.UseTCP, Scale.CommunicationMode)
        Assert.Equal(CStr(Port), Scale.Socket_TCPPort)
        ' The receiving suffix is the CR LF that ends the frames.
        Assert.Equal(vbCrLf, Scale.ReceivingSuffix)
        Assert.True(Scale.Alibi)
        Assert.False(Scale.OnlyListen)
        Dim Activity As ClassActivity = ClassActivity.Deserialize(Path.Combine(ActivitiesFolder, Wizard.NomeBilancia & ".xml"))
        ' And on Booleans evaluates all three, and the result is True only if each is True.
        Assert.True(Activity.daPC And Activity.AbilitaTastiRichiesta And Activity.PID)
        Assert.Equal("CSV file", Activity.TipoSalvataggioFile)
        Assert.EndsWith(Wizard.NomeBilancia & ".csv", Activity.NomeSalvataggioFile)
    End Sub

    ' Next on the scale step stays there with a message without a scale name, and a connection test
    ' that finds no scale disables it.
    <Fact>
    Public Sub NextIsRefusedWithoutAScale()
        Dim Wizard As New FormWizard With {.WizardConfigurazione = True}
        Dim OnScaleStep, NextEnabled As Boolean

        Run(Wizard,
            Sub() Click(Wizard, "btnNext"),
            Sub() Click(Wizard, "btnNext"),
            Sub()
                OnScaleStep = Find(Of Panel)(Wizard, "pnlBilancia").Visible
                ' FreePort gives a port where nothing listens, so the connection test finds no
                ' scale.
                TestConnection(Wizard, LiveUpdateTests.FreePort())
            End Sub,
            Sub() NextEnabled = Find(Of Button)(Wizard, "btnNext").Enabled)

        ' One message box comes from Next without a scale name, and one comes from the failed
        ' connection test.
        Assert.Equal(2, Messages.Count)
        Assert.True(OnScaleStep)
        Assert.False(NextEnabled)
    End Sub

    <Fact>
    Public Sub TestaPortaAsksTheVersionAfterThe485Address()
        ' With address 01 the process answers only frames prefixed by 01, so the warm-up frame
        ' carries it too.
        Dim Port As Integer = StartStandIn("--address 01", "01VER")
        Dim Wizard As New FormWizard
        ' ApriRicerca here and ChiudiRicerca at the end bracket the calls to TestaPorta.
        CallPrivate(Wizard, "ApriRicerca", "")
        Dim Connected As New ClassTCPCommunication("127.0.0.1", CStr(Port), False, Nothing, Nothing)
        Connected.Connect("")
        ' TestaPorta returns the reply to the addressed version request as received, address
        ' prefix included.
        Assert.Equal("01VER,1.00,STANDIN", CallPrivate(Wizard, "TestaPorta", Connected, "01"))
        Connected.Disconnect("")

        ' Nothing listens on this port, so the connection gets no answer.
        Dim Closed As New ClassTCPCommunication("127.0.0.1", CStr(LiveUpdateTests.FreePort()), False, Nothing, Nothing)
        Closed.Connect("")
        ' With no answer, TestaPorta returns an empty string instead of throwing.
        Assert.Equal("", CallPrivate(Wizard, "TestaPorta", Closed, ""))
        CallPrivate(Wizard, "ChiudiRicerca")
    End Sub

    ' While the connection test waits, FormRicerca shows the address under test on its own thread;
    ' its Stop ends the test as if nothing had answered, so the reply that comes after it is not taken.
    <Fact>
    Public Sub TheConnectionTestShowsFormRicercaAndStopsOnItsButton()
        ' Port 0 lets the system choose a free port, which is read back from the endpoint.
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        ' Set by the watcher once it has pressed Stop, or after its ten-second limit, so the reply
        ' below is held back until the wizard has stopped waiting.
        Dim Stopped As New Threading.ManualResetEvent(False)
        Dim Received As String = String.Empty
        Dim Scale As New Threading.Thread(Sub()
                                              Using Client As Net.Sockets.TcpClient = Listener.AcceptTcpClient()
                                                  Dim Buffer(255) As Byte
                                                  ' The first read takes the request the wizard sent.
                                                  Received = Text.Encoding.ASCII.GetString(Buffer, 0, Client.GetStream().Read(Buffer, 0, Buffer.Length))
                                                  ' The three-second limit still lets the reply go out
                                                  ' if the watcher never sets the event.
                                                  Stopped.WaitOne(3000)
                                                  Dim Reply As Byte() = Text.Encoding.ASCII.GetBytes("VER,1.00,STANDIN" & vbCrLf)
                                                  Client.GetStream().Write(Reply, 0, Reply.Length)
                                                  ' After the reply, a second read waits 800 ms for
                                                  ' anything more; a timeout raises IOException and
                                                  ' leaves Received as it was, so "VER" plus CR LF
                                                  ' alone proves the wizard sent a single request.
                                                  Client.ReceiveTimeout = 800
                                                  Try
                                                      Received &= Text.Encoding.ASCII.GetString(Buffer, 0, Client.GetStream().Read(Buffer, 0, Buffer.Length))
                                                  Catch ex As IOException
                                                  End Try
                                              End Using
                                          End Sub)
        Scale.Start()
        Dim Shown As String = String.Empty
        Dim Watcher As New Threading.Thread(Sub()
                                                ' The form is polled every 10 ms for at most ten
                                                ' seconds.
                                                Dim Until As Date = Now.AddSeconds(10)
                                                Do While Shown = String.Empty AndAlso Now < Until
                                                    Try
                                                        For Each Open As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                            If TypeOf Open Is FormRicerca Then
                                                                ' Invoke runs the check on the thread that owns
                                                                ' FormRicerca, because its controls may be touched
                                                                ' only there.
                                                                Open.Invoke(Sub()
                                                                                Dim Label As Control = Open.Controls.Find("lblCurrentTest", True)(0)
                                                                                ' The label still holds its own name as text until
                                                                                ' the address under test is written, so polling goes
                                                                                ' on.
                                                                                If Label.Text = "lblCurrentTest" Then Exit Sub
                                                                                Shown = Label.Text
                                                                                CType(Open.Controls.Find("btnAbort", True)(0), Button).PerformClick()
                                                                            End Sub)
                                                            End If
                                                        Next
                                                    Catch ex As InvalidOperationException
                                                    End Try
                                                    Threading.Thread.Sleep(10)
                                                Loop
                                                ' Set after the loop whether or not Stop was
                                                ' pressed, so the scale thread is not left waiting.
                                                Stopped.Set()
                                            End Sub)
        Watcher.Start()
        Dim Wizard As New FormWizard With {.WizardConfigurazione = True}
        Dim NextEnabled As Boolean = True

        Run(Wizard,
            Sub() Click(Wizard, "btnNext"),
            Sub() NextEnabled = TestConnection(Wizard, Port))
        ' Joining the thread makes Received final before it is checked.
        Scale.Join()
        Listener.Stop()

        Assert.Equal("127.0.0.1:" & Port, Shown)
        Assert.Equal("VER" & vbCrLf, Received)
        ' The one message box is the result of the stopped test.
        Assert.Single(Messages)
        Assert.False(NextEnabled)
        ' No FormRicerca is left open after Stop.
        Assert.Empty(Application.OpenForms.OfType(Of FormRicerca)())
    End Sub

    <Fact>
    Public Sub ControllaParserLooksForTheParserFileOfTheType()
        Dim Wizard As New FormWizard With {.TipoBilancia = "STANDIN"}
        ' A known model has a parser file, while an unknown one does not.
        Assert.True(CallPrivate(Wizard, "ControllaParser"))
        Wizard.TipoBilancia = "NOSUCHMODEL"
        Assert.False(CallPrivate(Wizard, "ControllaParser"))
    End Sub

    ' The single page that FormScale's Configure opens shows the saved activity and saves it back.
    <Fact>
    Public Sub SavedSettingsComeBackInTheControls()
        Dim Name As String = "RoundTrip" & Guid.NewGuid().ToString("N")
        ' modificaStato 3 with a scale name opens the single page; one step fills every control
        ' and Next saves them.
        Dim First As New FormWizard With {.modificaStato = 3, .NomeBilancia = Name}
        Run(First,
            Sub()
                Find(Of RadioButton)(First, "rdbTempoPC").Checked = True
                Find(Of RadioButton)(First, "rdbMinutiTempo").Checked = True
                Find(Of NumericUpDown)(First, "nboxMinuti").Value = 5
                Find(Of CheckBox)(First, "chkGiornalieroTempo").Checked = True
                Find(Of MaskedTextBox)(First, "txtInizioTempo").Text = "08:00"
                Find(Of MaskedTextBox)(First, "txtFineTempo").Text = "17:30"
                Find(Of ComboBox)(First, "ddlTastiRichiesta").Text = "Control"
                Find(Of ComboBox)(First, "ddlTastiRichiesta2").Text = "F5"
                Find(Of CheckBox)(First, "chkSalvataggioFile").Checked = True
                Find(Of ComboBox)(First, "ddlTipoFileSalvataggio").SelectedIndex = 1
                Find(Of CheckBox)(First, "chkStampaFile").Checked = True
                Find(Of ComboBox)(First, "cmbCampi").Text = "DATA03"
                Click(First, "btnNext")
            End Sub)

        Dim Shown As New List(Of String)
        ' A second wizard with the same name reads the saved activity back into its controls.
        Dim Second As New FormWizard With {.modificaStato = 3, .NomeBilancia = Name}
        Dim Result As DialogResult = Run(Second,
            Sub()
                ' Concatenating a Boolean gives "True" or "False", so the expected text is "True
                ' 5".
                Shown.Add(Find(Of RadioButton)(Second, "rdbMinutiTempo").Checked & " " & Find(Of NumericUpDown)(Second, "nboxMinuti").Value)
                Shown.Add(Find(Of MaskedTextBox)(Second, "txtInizioTempo").Text & "-" & Find(Of MaskedTextBox)(Second, "txtFineTempo").Text)
                Shown.Add(Find(Of ComboBox)(Second, "ddlTastiRichiesta").Text & "+" & Find(Of ComboBox)(Second, "ddlTastiRichiesta2").Text)
                Shown.Add(Find(Of ComboBox)(Second, "ddlTipoFileSalvataggio").Text & " " & Find(Of Label)(Second, "lblPathFile").Text.EndsWith(Name & ".csv"))
                Shown.Add(Find(Of ComboBox)(Second, "cmbCampi").Text)
                Click(Second, "btnNext")
            End Sub)

        Assert.Equal(DialogResult.OK, Result)
        Assert.Equal({"True 5", "08:00-17:30", "Control+F5", "CSV file True", "DATA03"}, Shown.ToArray())
        Dim Activity As ClassActivity = ClassActivity.Deserialize(Path.Combine(ActivitiesFolder, Name & ".xml"))
        Assert.True(Activity.AbilitaTempoRichiesta And Activity.AbiltaTempoRichiestaMinuti And Activity.AbilitaGiornalieroRichiesta And Activity.StampaEtichettaFile)
        ' Only the time of day is compared, since OrarioFineRichiesta holds a full Date.
        Assert.Equal(New TimeSpan(17, 30, 0), Activity.OrarioFineRichiesta.TimeOfDay)
    End Sub

    ' A scale without alibi memory answers ERR03 to ALRD: saving drops the PID with a message.
    <Fact>
    Public Sub PidIsDroppedForAScaleWithoutAlibiMemory()
        ' Started with --no-alibi, the process answers ERR03 to ALRD.
        Dim Port As Integer = StartStandIn("--no-alibi", "ALRD00000-000000")
        Dim Name As String = "NoAlibi" & Guid.NewGuid().ToString("N")
        ' The scale is built in code with TCP settings and handed to the wizard, which talks to
        ' the process through it when saving.
        Dim Scale As New ClassScale With {.Description = Name, .CommunicationMode = ClassScale.ComunicationMode.UseTCP, .Socket_IPAddress = "127.0.0.1", .Socket_TCPPort = CStr(Port)}
        Dim Wizard As New FormWizard With {.modificaStato = 3, .NomeBilancia = Name, .Scale = Scale}

        Run(Wizard,
            Sub() Find(Of CheckBox)(Wizard, "chkPID").Checked = True,
            Sub() Click(Wizard, "btnNext"))
        ' The wizard leaves the scale's connection open, so it is closed here.
        Scale.Disconnect("")

        Assert.Single(Messages)
        ' The saved activity has PID off even though chkPID was checked.
        Assert.False(ClassActivity.Deserialize(Path.Combine(ActivitiesFolder, Name & ".xml")).PID)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ends every process started for this test.
        For Each StandIn As StandInProcess In StandIns
            StandIn.Dispose()
        Next
        For Each Name As String In Scales
            ' File.Delete does not throw for a missing file, so a name listed twice or never saved
            ' does no harm.
            File.Delete(Path.Combine(ScalesFolder, Name & ".xml"))
            File.Delete(Path.Combine(ActivitiesFolder, Name & ".xml"))
        Next
    End Sub
End Class
