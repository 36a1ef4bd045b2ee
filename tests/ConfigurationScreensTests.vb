Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports CommunicationInterface
Imports Xunit

''' <summary>
''' The configuration screens of 003 (UCScales, FormConfiguration, UCCommunication,
''' FormAutomaticSearch), driven as a user would, against the scale stand-in (build/ScaleStandIn.exe).
''' </summary>
Public Class ConfigurationScreensTests

    ''' <summary>
    ''' Public is included too, so Part finds a member whatever its access.
    ''' </summary>
    Private Shared ReadOnly Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' The program loads its languages before any screen opens; the screens read their texts there.
    ''' </summary>
    Public Sub New()
        ' The same language file the program loads; the texts asserted below are read from it.
        LanguageInterface.InitializeLanguages(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "SMConfig", "Language.ini"), 1)
    End Sub

    ''' <summary>
    ''' A control or field of a screen that the screen keeps to itself.
    ''' </summary>
    Private Shared Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        ' A property is tried first, then a field, so names such as ButtonTest and _ButtonOK both
        ' resolve; a name that is neither throws, failing the test.
        Dim p As PropertyInfo = owner.GetType().GetProperty(name, Hidden)
        If p IsNot Nothing Then Return CType(p.GetValue(owner, Nothing), T)
        Return CType(owner.GetType().GetField(name, Hidden).GetValue(owner), T)
    End Function

    ''' <summary>
    ''' A click as the mouse gives it: a check box or radio button changes, then Click is raised.
    ''' </summary>
    Private Shared Sub ClickOn(ByVal owner As Object, ByVal name As String)
        ClickOn(Part(Of Control)(owner, name))
    End Sub

    Private Shared Sub ClickOn(ByVal c As Control)
        ' The protected OnClick is invoked because PerformClick is not on every control (a
        ' CheckBox lacks it), and it serves user controls such as UCDeviceItem too.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Runs action while a timer hands each dialog that it opens, the top one, to the steps in turn;
    ''' a step returns False while what it waits for is not there yet. A step runs from the message
    ''' queue, not in the tick, so that the timer keeps ticking in a dialog the step opens. Whatever is
    ''' left open after 40 s is closed, so that a failing test ends. Returns the number of steps taken.
    ''' </summary>
    Private Shared Function WithDialogs(ByVal action As Action, ByVal ParamArray steps As Func(Of Form, Boolean)()) As Integer
        ' index is the next step to run; queued keeps at most one step waiting in the message
        ' queue.
        Dim index As Integer = 0, queued As Boolean = False
        Dim deadline As Date = Now.AddSeconds(40)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       If queued OrElse Application.OpenForms.Count = 0 Then Exit Sub
                                       ' The last open form is the one opened most recently.
                                       Dim top As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                       If Now > deadline Then
                                           top.Close()
                                       ElseIf index < steps.Length Then
                                           ' Captured before the increment, so a step returning
                                           ' False resets index to itself and is retried on a
                                           ' later tick, 100 ms on.
                                           Dim current As Integer = index
                                           index += 1
                                           queued = True
                                           ' The step runs on the UI thread the next time the
                                           ' queue is pumped, which may be inside a modal loop the
                                           ' action started.
                                           top.BeginInvoke(New MethodInvoker(Sub()
                                                                                 queued = False
                                                                                 If Not steps(current)(top) Then index = current
                                                                             End Sub))
                                       End If
                                   End Sub
            timer.Start()
            ' A modal action blocks here until its dialog closes, while the timer keeps ticking
            ' inside that dialog's loop; the timer is disposed when the action returns.
            action()
        End Using
        Return index
    End Function

    Private Shared Function Host(ByVal c As Control) As Form
        ' Dock Fill in a 900x700 form gives the control room to lay out; Show and DoEvents create
        ' its handles and run its Load before the test reads it.
        Dim f As New Form With {.Size = New Drawing.Size(900, 700)}
        c.Dock = DockStyle.Fill
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub RadioButtonsSwitchPanelsAndMode()
        Dim uc As New UCCommunication
        Using f As Form = Host(uc)
            ' A new UCCommunication starts in COM mode with the port list enabled and the address
            ' disabled.
            Assert.Equal(ClassScale.ComunicationMode.UseCOM, uc.CommunicationMode)
            Assert.True(Part(Of Control)(uc, "ComboBoxPorts").Enabled)
            Assert.False(Part(Of Control)(uc, "TextBoxAddress").Enabled)

            ClickOn(uc, "RadioButtonTCP")
            Assert.Equal(ClassScale.ComunicationMode.UseTCP, uc.CommunicationMode)
            Assert.True(Part(Of Control)(uc, "TextBoxAddress").Enabled)
            Assert.False(Part(Of Control)(uc, "ComboBoxPorts").Enabled)

            ClickOn(uc, "RadioButtonUDP")
            Assert.Equal(ClassScale.ComunicationMode.UseUDP, uc.CommunicationMode)
            Assert.True(Part(Of Control)(uc, "TextBoxAddress").Enabled)

            ClickOn(uc, "RadioButtonCOM")
            Assert.Equal(ClassScale.ComunicationMode.UseCOM, uc.CommunicationMode)
            Assert.True(Part(Of Control)(uc, "ComboBoxBaud").Enabled)
            Assert.False(Part(Of Control)(uc, "TextBoxPort").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ProxyAndSocketServerCheckBoxesSwitchTheirFields()
        Dim uc As New UCCommunication
        Using f As Form = Host(uc)
            ClickOn(uc, "RadioButtonTCP")
            ' CheckBox1 is the proxy box: a click turns UseProxy on and enables the proxy address,
            ' a second click turns it off.
            ClickOn(uc, "CheckBox1")
            Assert.True(uc.UseProxy)
            Assert.True(Part(Of Control)(uc, "TextBoxProxyAddress").Enabled)
            ClickOn(uc, "CheckBox1")
            Assert.False(uc.UseProxy)
            Assert.False(Part(Of Control)(uc, "TextBoxProxyPort").Enabled)
            ' ticked as a stored scale ticks it, the proxy still needs its address and port
            Part(Of TextBox)(uc, "TextBoxAddress").Text = "127.0.0.1"
            Part(Of TextBox)(uc, "TextBoxPort").Text = "5601"
            Part(Of CheckBox)(uc, "CheckBox1").Checked = True
            Assert.False(uc.CheckSettings())
            Part(Of CheckBox)(uc, "CheckBox1").Checked = False

            ' The address list stays disabled until the socket server is enabled, and then shows
            ' 127.0.0.1.
            Assert.False(Part(Of Control)(uc, "ComboBoxAddressList").Enabled)
            ClickOn(uc, "CheckBoxEnableSocketServer")
            Assert.True(uc.ListenerUseListener)
            Assert.True(Part(Of Control)(uc, "NumericUpDown1").Enabled)
            Assert.Equal("127.0.0.1", Part(Of ComboBox)(uc, "ComboBoxAddressList").Text)
            ClickOn(uc, "CheckBoxEnableSocketServer")
            Assert.False(uc.ListenerUseListener)
            ' Both NumericUpDown1 and NumericUpDownConnections are checked, once while enabled and
            ' once while disabled.
            Assert.False(Part(Of Control)(uc, "NumericUpDownConnections").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TestConnectionTellsItsResultInFormConfiguration()
        Dim port As Integer = LiveUpdateTests.FreePort()
        ' Started before the first test click and disposed between the two clicks, so the first
        ' result is Connected and the second Not Connected.
        Dim standIn As StandInProcess = StandInProcess.Scale("--tcp " & port)
        Dim shown As New List(Of String)
        ' OK closes the message box.
        Dim readMessage As Func(Of Form, Boolean) = Function(top)
                                                        ' Until the message box is on top, the step declines
                                                        ' and is retried.
                                                        If top.GetType.Name <> "MessageBoxForm" Then Return False
                                                        shown.Add(PreferencesTests.MessageText(top))
                                                        ' Setting DialogResult closes the modal message box.
                                                        top.DialogResult = DialogResult.OK
                                                        Return True
                                                    End Function
        Using dialog As New FormConfiguration
            dialog.Show()
            Dim uc As UCCommunication = dialog.UCCommunication
            ClickOn(uc, "RadioButtonTCP")
            Part(Of TextBox)(uc, "TextBoxAddress").Text = "127.0.0.1"
            Part(Of TextBox)(uc, "TextBoxPort").Text = CStr(port)
            Try
                Assert.Equal(1, WithDialogs(Sub() ClickOn(uc, "ButtonTest"), readMessage))
            Finally
                standIn.Dispose()
            End Try
            Assert.Equal(1, WithDialogs(Sub() ClickOn(uc, "ButtonTest"), readMessage))
        End Using
        Assert.Contains("Connected", shown(0))
        ' Checked separately because "Not Connected" also contains "Connected".
        Assert.DoesNotContain("Not Connected", shown(0))
        Assert.Contains("Not Connected to scale" & vbNewLine & "Cannot connect", shown(1))
    End Sub

    <Fact>
    Public Sub ScaleAddedThroughTheDialogIsSavedAndReadBackWithItsSettings()
        Dim description As String = "ConfigurationScreensTest"
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "ComConfig", "Scales", description & ".xml")
        ' Removed first, so the file checked below comes from this run; File.Delete does not throw
        ' when the file is absent.
        IO.File.Delete(file)
        Dim scales As New UCScales
        Using f As Form = Host(scales)
            scales.LoadScales(False)
            ' Three steps: OK on the empty dialog, closing the refusal, then filling in and OK,
            ' which is why 3 is expected.
            Dim done As Integer = WithDialogs(
                Sub() scales.Perform_AddScaleClick(),
                Function(top) TypeOf top Is FormConfiguration AndAlso Click(top, "_ButtonOK"),
                Function(top)
                    ' an empty description is refused with a message, and the dialog stays open
                    If TypeOf top Is FormConfiguration Then Return False
                    ' The refusal box has one button; Single fails the step if there are more.
                    ClickOn(top.Controls.OfType(Of Button).Single())
                    Return True
                End Function,
                Function(top)
                    Dim dialog As FormConfiguration = CType(top, FormConfiguration)
                    Part(Of TextBox)(dialog, "_TextDescription").Text = description
                    ' Serial settings that differ from the defaults, so reading them back shows
                    ' they were saved.
                    Part(Of ComboBox)(dialog.UCCommunication, "ComboBoxBaud").SelectedItem = "19200"
                    Part(Of ComboBox)(dialog.UCCommunication, "ComboBoxParity").SelectedItem = "Even"
                    Part(Of ComboBox)(dialog.UCCommunication, "ComboBoxData").SelectedItem = "7"
                    Part(Of ComboBox)(dialog.UCCommunication, "ComboBoxStop").SelectedItem = "2"
                    Part(Of ComboBox)(dialog.UCCommunication, "ComboBoxRSuffix").SelectedItem = "CR"
                    Part(Of NumericUpDown)(dialog.UCCommunication, "NumericUpDownTimer").Value = 250
                    Dim capacities As List(Of ClassCapacity) = dialog.Capacities
                    ' a capacity with decimals, in a culture whose decimal mark is the dot
                    Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                    ' Invariant culture, so 1.5 is entered with a dot; the thread's culture is
                    ' restored in Finally.
                    Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
                    Try
                        ' Capacity 1.5 and division 0.5, values with decimals that must survive
                        ' saving and loading.
                        capacities(0) = New ClassCapacity(True, "1", 1.5D, ClassCapacity.eUnitaDiMisura.Kg, 0.5D, ClassCapacity.eUnitaDiMisura.g, 3)
                        dialog.Capacities = capacities
                        Return Click(top, "_ButtonOK")
                    Finally
                        Threading.Thread.CurrentThread.CurrentCulture = culture
                    End Try
                End Function)
            Assert.Equal(3, done)
            Assert.True(IO.File.Exists(file))
            Dim scale As ClassScale = scales.AllScales.Cast(Of ClassScale).Single(Function(s) s.Description = description)
            Assert.Equal(ClassScale.ComunicationMode.UseCOM, scale.CommunicationMode)
            Assert.Equal(19200, scale.COM_Baudrate)
            Assert.Equal(IO.Ports.Parity.Even, scale.COM_Parity)
            Assert.Equal(7, scale.COM_Databits)
            Assert.Equal(IO.Ports.StopBits.Two, scale.COM_StopBits)
            ' The receive suffix follows the CR choice, while the command terminator stays CR LF.
            Assert.Equal(vbCr, scale.ReceivingSuffix)
            Assert.Equal(vbCrLf, scale.CommandTerminator)
            Assert.Equal(250, scale.TimerScaleInterval)
            Assert.True(scale.Capacities(0).Enabled)
            Assert.Equal(1.5D, scale.Capacities(0).Capacity)
            Assert.Equal(0.5D, scale.Capacities(0).Division)

            ' stored as the wizard stores it, with no command timeout: the settings after that box still show
            IO.File.WriteAllText(file, Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(file), "<CommunicationCommandTimeout>\d+</CommunicationCommandTimeout>", "<CommunicationCommandTimeout />").Replace("<OnlyListen>false<", "<OnlyListen>true<"))
            ' configured again: the dialog shows what was saved; switched to TCP, the rest is kept
            Dim shown As String = ""
            ' Configure opens the dialog modally on the saved scale; the single step reads what it
            ' shows, switches to TCP and confirms.
            WithDialogs(Sub() scales.Perform_ConfigureClick(scale, False),
                        Function(top)
                            Dim dialog As FormConfiguration = CType(top, FormConfiguration)
                            shown = String.Join(" ", {"ComboBoxBaud", "ComboBoxParity", "ComboBoxData", "ComboBoxStop", "ComboBoxRSuffix"}.Select(Function(n) Part(Of ComboBox)(dialog.UCCommunication, n).Text)) &
                                    " " & Part(Of RadioButton)(dialog.UCCommunication, "RadioButtonCOM").Checked
                            ClickOn(dialog.UCCommunication, "RadioButtonTCP")
                            Part(Of TextBox)(dialog.UCCommunication, "TextBoxAddress").Text = "127.0.0.1"
                            Part(Of TextBox)(dialog.UCCommunication, "TextBoxPort").Text = "5601"
                            Return Click(top, "_ButtonOK")
                        End Function)
            ' The serial settings survived both the save and the file edited to hold an empty
            ' timeout.
            Assert.Equal("19200 Even 7 2 CR True", shown)
            Dim again As ClassScale = scales.AllScales.Cast(Of ClassScale).Single(Function(s) s.Description = description)
            Assert.Equal(ClassScale.ComunicationMode.UseTCP, again.CommunicationMode)
            Assert.Equal("127.0.0.1", again.Socket_IPAddress)
            Assert.Equal("5601", again.Socket_TCPPort)
            Assert.Equal(vbCr, again.ReceivingSuffix)
            Assert.Equal(250, again.TimerScaleInterval)
            ' OnlyListen, set only by the file edit, is kept through the new configuration.
            Assert.True(again.OnlyListen)

            ' Delete asks Yes or No; Yes removes both the file and the list entry.
            WithDialogs(Sub() scales.Perform_DeleteClick(again),
                        Function(top) Click(top.Controls.OfType(Of Button).Single(Function(b) b.Text = "Yes")))
            Assert.False(IO.File.Exists(file))
            Assert.DoesNotContain(again, scales.AllScales.Cast(Of ClassScale))
        End Using
    End Sub

    ''' <summary>
    ''' Returns True so a step can click and finish in one expression.
    ''' </summary>
    Private Shared Function Click(ByVal owner As Object, ByVal name As String) As Boolean
        ClickOn(owner, name)
        Return True
    End Function

    Private Shared Function Click(ByVal c As Control) As Boolean
        ClickOn(c)
        Return True
    End Function

    <Fact>
    Public Sub AutomaticSearchFindsTheScaleOnTheNetworkAndWritesItsSettings()
        Dim standIn As StandInProcess = StandInProcess.Scale("--tcp 2001 --discover DIGI")
        Dim uc As New UCCommunication
        Try
            Using f As Form = Host(uc)
                WithDialogs(Sub() ClickOn(uc, "ButtonAutoDetect"),
                            Function(top)
                                ' Until an Ehternet device is listed, the step returns False and
                                ' is retried.
                                Dim found As UCDeviceItem = Part(Of FlowLayoutPanel)(top, "flpDevices").Controls.OfType(Of UCDeviceItem).FirstOrDefault(Function(d) d.Device.Type = UCDeviceItem.eDeviceType.Ehternet)
                                If found Is Nothing Then Return False
                                ClickOn(found)
                                Return Click(top, "btnSelect")
                            End Function)
                Assert.Equal(ClassScale.ComunicationMode.UseTCP, uc.OScale.CommunicationMode)
                ' The description is built as the address, " - " and the model from VER.
                Assert.Equal("127.0.0.1 - STANDIN", uc.OScale.Description)
                Assert.True(Part(Of RadioButton)(uc, "RadioButtonTCP").Checked)
                Assert.Equal("127.0.0.1", Part(Of TextBox)(uc, "TextBoxAddress").Text)
                Assert.Equal("2001", Part(Of TextBox)(uc, "TextBoxPort").Text)
            End Using
        Finally
            standIn.Dispose()
        End Try
    End Sub

    ' The ports that Mono lists at 9600-N-8-1 (Force, as the screen opens) with each terminator; the scale
    ' that answers VER is offered, and Yes keeps its settings. Another pty's scale is answered No.
    <Fact>
    Public Sub AutoDetectFindsTheSerialScaleAndKeepsItsSettings()
        ' The process ID keeps the link name apart from other runs.
        Dim link As String = "/dev/ttyUSB" & Process.GetCurrentProcess().Id
        Try
            Using standIn As StandInProcess = StandInProcess.Scale("--serial " & link), dialog As New FormAutoDetect
                ' ShowDialog runs modally here; the first step clicks Start.
                WithDialogs(Sub() dialog.ShowDialog(),
                            Function(top) Click(top, "ButtonStart"),
                            Function(top)
                                ' While the search dialog itself is on top, no question has come
                                ' up yet.
                                If top Is dialog Then Return False
                                Dim ours As Boolean = Part(Of String)(top, "msgbox_text").Contains(link)
                                ' Yes for the question naming our link, No for another port's, OK
                                ' where the box offers only OK; returning ours means the step
                                ' repeats for other ports until ours is answered.
                                ClickOn(top.Controls.OfType(Of Button).First(Function(b) b.Text = If(ours, "Yes", "No") OrElse b.Text = "OK"))
                                Return ours
                            End Function)
                Assert.True(dialog.Success)
                ' The settings of the port that answered, with no 485 address.
                Assert.Equal({link, "9600", "None", "8", "One", ""},
                             {dialog.Serial.PortName, CStr(dialog.Serial.BaudRate), dialog.Serial.Parity.ToString(), CStr(dialog.Serial.DataBits), dialog.Serial.StopBits.ToString(), dialog.Add485})
            End Using
        Finally
            ' A killed stand-in leaves its link behind.
            File.Delete(link)
        End Try
    End Sub

    <Fact>
    Public Sub ListedScaleConnectsShowsItsFieldsLiveServesSocketClientsAndDisconnects()
        Dim port As Integer = LiveUpdateTests.FreePort(), serverPort As Integer = LiveUpdateTests.FreePort()
        Dim description As String = "ConfigurationScreensListed"
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "ComConfig", "Scales", description & ".xml")
        ' Written straight to the folder LoadScales reads, so the scale is listed without going
        ' through the dialog.
        Dim config As New ClassDeSerConfiguration With {.Description = description, .CommunicationMode = ClassScale.ComunicationMode.UseTCP,
            .Socket_IPAddress = "127.0.0.1", .Socket_TCPPort = CStr(port), .TimerScaleInterval = 50,
            .ListenerUseListener = True, .ListenerIPAddress = "127.0.0.1", .ListenerTCPPort = serverPort}
        config.SerializeConfig(file)
        Dim standIn As StandInProcess = StandInProcess.Scale("--tcp " & port)
        Dim scales As New UCScales
        ' Connects to the scale's socket server, sends "RALL" with CR LF (6 bytes) and reads until
        ' a line ends or 5 s pass; DoEvents keeps this thread's timers running meanwhile, and a
        ' closed server makes the TcpClient constructor throw.
        Dim ask As Func(Of String) = Function()
                                         Using client As New TcpClient("127.0.0.1", serverPort)
                                             Dim stream As NetworkStream = client.GetStream()
                                             stream.Write(Text.Encoding.ASCII.GetBytes("RALL" & vbCrLf), 0, 6)
                                             Dim answer As String = ""
                                             Dim buffer(255) As Byte
                                             Dim until As Date = Now.AddSeconds(5)
                                             Do Until answer.EndsWith(vbCrLf) OrElse Now > until
                                                 If client.Available > 0 Then answer &= Text.Encoding.ASCII.GetString(buffer, 0, stream.Read(buffer, 0, buffer.Length))
                                                 Application.DoEvents()
                                             Loop
                                             Return answer
                                         End Using
                                     End Function
        Try
            Using f As Form = Host(scales)
                scales.LoadScales(False)
                Dim scale As ClassScale = scales.AllScales.Cast(Of ClassScale).Single(Function(s) s.Description = description)
                ' Connect acts on the selected list item.
                scale.ListItem.Selected = True
                scales.Perform_ConnectClick()
                Assert.True(CommunicationTests.WaitFor(Function() scale.ScaleState = ClassScale.CommunicationStatus.OnLine, 10))

                scales.Perform_ViewDetailsClick()
                ' Single fails if View Details opened no monitor form or more than one.
                Dim monitor As FormMonitor = Application.OpenForms.OfType(Of FormMonitor).Single()
                ' Finds the UCParametro shown for a parameter name and reads its value label.
                Dim shown As Func(Of String, String) = Function(name) Part(Of Label)(Part(Of FlowLayoutPanel)(monitor, "FlowLayoutPanelParametri").Controls.OfType(Of UCParametro).First(Function(p) p.Parametro = name), "lblValore").Text
                ' A unit and a numeric net show that live values reached the monitor.
                Assert.True(CommunicationTests.WaitFor(Function() shown("Gross_UM") = "kg" AndAlso IsNumeric(shown("Net")), 10))
                monitor.Close()

                ' A socket client gets the scale's full record, ending in kg and CR LF.
                Assert.Matches("^(ST|US),.*kg\r\n$", ask())
                ' Stopping the listener from the menu makes ask throw; starting it again serves
                ' clients once more.
                Part(Of ToolStripMenuItem)(scales, "StopListenerToolStripMenuItem").PerformClick()
                Assert.Throws(Of SocketException)(Sub() ask())
                Part(Of ToolStripMenuItem)(scales, "StartListenerToolStripMenuItem").PerformClick()
                Assert.Matches("kg\r\n$", ask())

                scales.Perform_DisconnectClick()
                Assert.Equal(ClassScale.CommunicationStatus.Disconnected, scale.ScaleState)
                ' The third column of the list item shows the scale's state.
                Assert.Equal("Disconnected", scale.ListItem.SubItems(2).Text)
                ' The listener is stopped explicitly too, so the server port is released.
                scale.StopListen()
            End Using
        Finally
            standIn.Dispose()
            ' The config file is removed so that a later LoadScales does not list this scale.
            IO.File.Delete(file)
        End Try
    End Sub

End Class
