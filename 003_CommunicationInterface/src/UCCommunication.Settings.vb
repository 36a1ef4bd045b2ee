' Moves communication settings between this control's input fields and two sources: the control's
' own stored settings and the _Scale object. Reload and ReloadScale fill the fields from those
' sources. They pick the serial or socket field group by communication mode and show line-control
' characters by name in the prefix and suffix combo boxes. ValidateSettings checks the entered
' socket, RS-485 and expert fields, and only when they pass does it call GetParameters, which
' converts the field values back into the backing fields using the reverse of that name mapping.
' UpdateValues then copies the resulting settings onto _Scale and _MyScale, and UpdateControls
' enables or disables a whole panel of inputs.
Partial Public Class UCCommunication
    Inherits UserControl

    ''' <summary>Display all Interface Original Settings in GUI</summary>
    Public Sub Reload()
        ' Any exception is caught below and ends the method silently, for example a NumericUpDown
        ' value outside the control's Minimum to Maximum range. The controls after the failing
        ' step keep whatever they showed before, so the order of the steps decides what still gets
        ' refreshed.
        Try
            Select Case CommunicationMode
                Case ClassScale.ComunicationMode.UseCOM
                    RadioButtonUDP.Checked = False
                    RadioButtonTCP.Checked = False
                    RadioButtonCOM.Checked = True
                    ' Calls the same handler a click on the COM option would run, so that
                    ' handler's work for the mode is done before the serial fields are filled.
                    RadioButtonCOM_Click(Me, New EventArgs())
                    ' Items are selected by text, so each stored value must turn into a string
                    ' equal to a list item; for example a baud rate of 9600 selects the item
                    ' "9600".
                    ComboBoxPorts.SelectedItem = [Port].ToString()
                    ' Parity is shown by its enum name, which GetParameters parses back into the
                    ' enum with Enum.Parse.
                    ComboBoxParity.SelectedItem = [Parity].ToString()
                    ComboBoxBaud.SelectedItem = [Baudrate].ToString()
                    ComboBoxData.SelectedItem = [Databits].ToString()
                    ComboBoxStop.SelectedItem = [Stopbit].ToString()
                    CheckBoxAPI.Checked = UseKernelAPI
                Case ClassScale.ComunicationMode.UseTCP
                    RadioButtonUDP.Checked = False
                    RadioButtonTCP.Checked = True
                    RadioButtonCOM.Checked = False
                    RadioButtonTCP_Click(Me, New EventArgs())
                    ' TCP and UDP share the same address, port and proxy fields, so the UDP case
                    ' below fills them exactly as this case does.
                    TextBoxAddress.Text = IPAddress
                    TextBoxPort.Text = TCPPort
                    CheckBox1.Checked = UseProxy
                    TextBoxProxyAddress.Text = ProxyAddress
                    TextBoxProxyPort.Text = ProxyPort
                Case ClassScale.ComunicationMode.UseUDP
                    RadioButtonUDP.Checked = True
                    RadioButtonTCP.Checked = False
                    RadioButtonCOM.Checked = False
                    RadioButtonUDP_Click(Me, New EventArgs())
                    TextBoxAddress.Text = IPAddress
                    TextBoxPort.Text = TCPPort
                    CheckBox1.Checked = UseProxy
                    TextBoxProxyAddress.Text = ProxyAddress
                    TextBoxProxyPort.Text = ProxyPort
            End Select
            NumericUpDownTimer.Value = TimerInterval
            '
            NumericUpDownConnectionTimeout.Value = ConnectionTimeout
            '
            If _Address485 = "" Then
                ' An empty RS-485 address is shown as "-1", the marker that ValidateSettings skips
                ' and GetParameters turns back into an empty address.
                TextBox485.Text = "-1"
            Else
                TextBox485.Text = Address485
            End If
            '
            Select Case SendingSuffix
                ' Known control characters are shown by name. A suffix that matches none of them
                ' shows as "CRLF", which GetParameters maps back to vbNewLine, so an unrecognised
                ' suffix is stored as CRLF after the next save.
                Case vbNewLine
                    ComboBoxTSuffix.Text = "CRLF"
                Case vbCr
                    ComboBoxTSuffix.Text = "CR"
                Case vbLf
                    ComboBoxTSuffix.Text = "LF"
                Case vbStx
                    ComboBoxTSuffix.Text = "STX"
                Case vbEsc
                    ComboBoxTSuffix.Text = "ESC"
                Case Else
                    ComboBoxTSuffix.Text = "CRLF"
            End Select
            Select Case ReceivingSuffix
                Case vbNewLine
                    ComboBoxRSuffix.Text = "CRLF"
                Case vbCr
                    ComboBoxRSuffix.Text = "CR"
                Case vbLf
                    ComboBoxRSuffix.Text = "LF"
                Case vbStx
                    ComboBoxRSuffix.Text = "STX"
                Case vbEsc
                    ComboBoxRSuffix.Text = "ESC"
                Case Else
                    ComboBoxRSuffix.Text = "CRLF"
            End Select
            '
            Select Case SendingPrefix
                ' Unlike the suffixes, an unmatched prefix shows as a blank box, and GetParameters
                ' maps a blank box back to an empty prefix.
                Case vbNewLine
                    ComboBoxTPrefix.Text = "CRLF"
                Case vbCr
                    ComboBoxTPrefix.Text = "CR"
                Case vbLf
                    ComboBoxTPrefix.Text = "LF"
                Case vbStx
                    ComboBoxTPrefix.Text = "STX"
                Case vbEsc
                    ComboBoxTPrefix.Text = "ESC"
                Case Else
                    ComboBoxTPrefix.Text = ""
            End Select
            Select Case ReceivingPrefix
                Case vbNewLine
                    ComboBoxRPrefix.Text = "CRLF"
                Case vbCr
                    ComboBoxRPrefix.Text = "CR"
                Case vbLf
                    ComboBoxRPrefix.Text = "LF"
                Case vbStx
                    ComboBoxRPrefix.Text = "STX"
                Case vbEsc
                    ComboBoxRPrefix.Text = "ESC"
                Case Else
                    ComboBoxRPrefix.Text = ""
            End Select
            '
            ComboBoxAddressList.SelectedItem = ListenerLocalIPAddress
            NumericUpDown1.Value = ListenerLocalTCPPort
            NumericUpDownConnections.Value = ListenerMaxPendingConnectionQueue
            CheckBoxEnableSocketServer.Checked = ListenerUseListener
            CheckBoxlistenMode.Checked = OnlyListen
            chkKeepAliveCommand.Checked = UseKeepAliveCommand
            '
            CheckBoxExpertMode.Checked = ExpertMode
            ' The expert fields are blanked when expert mode is off. If the user then ticks expert
            ' mode, ValidateSettings rejects the form until both the parser file and the command
            ' are entered.
            If ExpertMode = True Then
                TextBoxParserFile.Text = ParserXMLFile
                TextBoxCommunicationCommand.Text = CommunicationCommand
            Else
                TextBoxParserFile.Text = ""
                TextBoxCommunicationCommand.Text = ""
            End If
            CheckBoxEnableLog.Checked = EnableLog

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>Display all Scale Settings in GUI</summary>
    Public Sub ReloadScale()
        ' Follows the same layout as Reload but reads from _Scale. It also fills the command
        ' timeout, command length and checksum controls, and it sets several NumericUpDowns
        ' through Text rather than Value.
        Try
            Select Case _Scale.CommunicationMode
                Case ClassScale.ComunicationMode.UseCOM
                    RadioButtonUDP.Checked = False
                    RadioButtonTCP.Checked = False
                    RadioButtonCOM.Checked = True

                    RadioButtonCOM_Click(Me, New EventArgs())
                    ComboBoxPorts.SelectedItem = _Scale.COM_Port.ToString
                    ComboBoxParity.SelectedItem = _Scale.COM_Parity.ToString()
                    ComboBoxBaud.SelectedItem = _Scale.COM_Baudrate.ToString()
                    ComboBoxData.SelectedItem = _Scale.COM_Databits.ToString()
                    ' The stop bits are converted with CInt before ToString, so the list is
                    ' matched on the number, for example "1", and not on a name.
                    ComboBoxStop.SelectedItem = CInt(_Scale.COM_StopBits).ToString()
                    CheckBoxAPI.Checked = _Scale.UseKernelAPI
                Case ClassScale.ComunicationMode.UseTCP
                    RadioButtonUDP.Checked = False
                    RadioButtonTCP.Checked = True
                    RadioButtonCOM.Checked = False
                    RadioButtonTCP_Click(Me, New EventArgs())
                    TextBoxAddress.Text = _Scale.Socket_IPAddress
                    TextBoxPort.Text = _Scale.Socket_TCPPort
                    CheckBox1.Checked = _Scale.Socket_UseProxy
                    TextBoxProxyAddress.Text = _Scale.Socket_ProxyAddress
                    TextBoxProxyPort.Text = _Scale.Socket_ProxyPort
                Case ClassScale.ComunicationMode.UseUDP
                    RadioButtonUDP.Checked = True
                    RadioButtonTCP.Checked = False
                    RadioButtonCOM.Checked = False
                    RadioButtonUDP_Click(Me, New EventArgs())
                    TextBoxAddress.Text = _Scale.Socket_IPAddress
                    TextBoxPort.Text = _Scale.Socket_TCPPort
                    CheckBox1.Checked = _Scale.Socket_UseProxy
                    TextBoxProxyAddress.Text = _Scale.Socket_ProxyAddress
                    TextBoxProxyPort.Text = _Scale.Socket_ProxyPort
            End Select
            NumericUpDownTimer.Text = _Scale.TimerScaleInterval
            If _Scale.Address485 = "" Then
                TextBox485.Text = "-1"
            Else
                TextBox485.Text = _Scale.Address485
            End If
            '
            Select Case _Scale.CommandTerminator
                ' The scale's CommandTerminator and CommandPrefix hold the sending suffix and
                ' prefix; UpdateValues writes them from SendingSuffix and SendingPrefix.
                Case vbNewLine
                    ComboBoxTSuffix.Text = "CRLF"
                Case vbCr
                    ComboBoxTSuffix.Text = "CR"
                Case vbLf
                    ComboBoxTSuffix.Text = "LF"
                Case vbStx
                    ComboBoxTSuffix.Text = "STX"
                Case vbEsc
                    ComboBoxTSuffix.Text = "ESC"
                Case Else
                    ComboBoxTSuffix.Text = "CRLF"
            End Select
            '
            Select Case _Scale.ReceivingSuffix
                Case vbNewLine
                    ComboBoxRSuffix.Text = "CRLF"
                Case vbCr
                    ComboBoxRSuffix.Text = "CR"
                Case vbLf
                    ComboBoxRSuffix.Text = "LF"
                Case vbStx
                    ComboBoxRSuffix.Text = "STX"
                Case vbEsc
                    ComboBoxRSuffix.Text = "ESC"
                Case Else
                    ComboBoxRSuffix.Text = "CRLF"
            End Select
            '
            Select Case _Scale.CommandPrefix
                Case vbNewLine
                    ComboBoxTPrefix.Text = "CRLF"
                Case vbCr
                    ComboBoxTPrefix.Text = "CR"
                Case vbLf
                    ComboBoxTPrefix.Text = "LF"
                Case vbStx
                    ComboBoxTPrefix.Text = "STX"
                Case vbEsc
                    ComboBoxTPrefix.Text = "ESC"
                Case Else
                    ComboBoxTPrefix.Text = ""
            End Select
            Select Case _Scale.ReceivingPrefix
                Case vbNewLine
                    ComboBoxRPrefix.Text = "CRLF"
                Case vbCr
                    ComboBoxRPrefix.Text = "CR"
                Case vbLf
                    ComboBoxRPrefix.Text = "LF"
                Case vbStx
                    ComboBoxRPrefix.Text = "STX"
                Case vbEsc
                    ComboBoxRPrefix.Text = "ESC"
                Case Else
                    ComboBoxRPrefix.Text = ""
            End Select
            NumericUpDownCommunicationCommandTimeout.Text = _Scale.CommunicationCommandTimeout
            NumericUpDownConnectionTimeout.Text = _Scale.ConnectionTimeout
            '
            ComboBoxAddressList.Text = _Scale.ListenerIPAddress
            NumericUpDown1.Text = _Scale.ListenerTCPPort
            NumericUpDownConnections.Text = _Scale.ListenerPendingConnectionQueueLenght
            CheckBoxEnableSocketServer.Checked = _Scale.ListenerUseListener
            CheckBoxlistenMode.Checked = _Scale.OnlyListen
            chkKeepAliveCommand.Checked = _Scale.UseKeepAliveCommand
            '
            CheckBoxExpertMode.Checked = _Scale.ExpertMode
            If _Scale.ExpertMode = True Then
                TextBoxParserFile.Text = _Scale.ParserXMLFile
                TextBoxCommunicationCommand.Text = _Scale.CommunicationCommand
                NumericUpDownCommandLenght.Text = _Scale.CommunicationCommandLenght
            Else
                TextBoxParserFile.Text = ""
                TextBoxCommunicationCommand.Text = ""
                ' Outside expert mode the command length is shown as 0, next to the blank parser
                ' and command fields.
                NumericUpDownCommandLenght.Value = "0"
            End If
            CheckBoxEnableLog.Checked = _Scale.EnableLog
            CheckBoxCheckSum.Checked = _Scale.Checksum
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enables or disables every input on a panel and moves the panel in the z-order. A panel of
    ''' Nothing is ignored.
    ''' </summary>
    Private Sub UpdateControls(ByVal ControlPanel As Panel, ByVal Mode As Boolean)
        Dim Child As Control, subchild As Control
        If ControlPanel Is Nothing Then
            Exit Sub
        End If
        If Mode Then
            ' BringToFront puts an enabled panel on top of overlapping siblings; SendToBack puts a
            ' disabled one behind them.
            ControlPanel.BringToFront()
        Else
            ControlPanel.SendToBack()
        End If
        For Each Child In ControlPanel.Controls
            If Not Child Is Nothing Then
                If TypeOf Child Is TableLayoutPanel Then
                    ' Only one level of nesting is handled here: the direct children of a
                    ' TableLayoutPanel are switched, and deeper controls are not visited.
                    For Each subchild In Child.Controls
                        If Not subchild Is Nothing Then
                            subchild.Enabled = Mode
                        End If
                    Next
                End If

                Child.Enabled = Mode
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns False at the first failed check. Only when every check passes does it call
    ''' GetParameters, so a rejected form leaves the stored fields unchanged.
    ''' </summary>
    Private Function ValidateSettings() As Boolean
        Dim TempBaud As Integer, loopCtr As Integer, Temp As Char
        Dim TempPar As Integer, LoopCtr2 As Integer
        Dim Errorflag As Boolean = True
        Dim Temp485 As Integer
        ' The port and address are checked only in the TCP and UDP modes; the serial selections
        ' are not checked here.
        If (_Mode = ClassScale.ComunicationMode.UseTCP) Or (_Mode = ClassScale.ComunicationMode.UseUDP) Then
            Try
                If TextBoxPort.Text.Length = 0 Then
                    Return False
                End If
                ' The implicit string-to-Integer conversion throws on text such as "abc", and the
                ' Catch turns that into False.
                TempBaud = TextBoxPort.Text
            Catch ex As Exception
                Return False
            End Try
            Try
                If TextBoxAddress.Text.Length = 0 Then
                    Return False
                End If
                For loopCtr = 0 To TextBoxAddress.Text.Length - 1
                    Temp = TextBoxAddress.Text(loopCtr)
                    If (Asc(Temp) >= 48 And Asc(Temp) <= 57) Or Asc(Temp) = 46 Then

                    Else
                        Return False
                    End If
                Next
                ' The proxy fields are checked only when the proxy box is ticked, and they
                ' follow the same port and address rules as above.
                If CheckBox1.Checked = True Then
                    If TextBoxProxyPort.Text.Length = 0 Then
                        Return False
                    End If
                    If TextBoxProxyAddress.Text.Length = 0 Then
                        Return False
                    End If
                    ' A non-numeric proxy port throws here, and the outer Catch turns that into
                    ' False.
                    TempPar = TextBoxProxyPort.Text
                    For LoopCtr2 = 0 To TextBoxProxyAddress.Text.Length - 1
                        Temp = TextBoxProxyAddress.Text(LoopCtr2)
                        If (Asc(Temp) >= 48 And Asc(Temp) <= 57) Or Asc(Temp) = 46 Then

                        Else
                            Return False
                        End If
                    Next
                End If
            Catch ex As Exception
                Return False
            End Try
        End If
        ' An empty box or "-1" means no RS-485 address. Any other text must convert to an Integer,
        ' so "12" passes and "A1" fails.
        If TextBox485.Text.Length > 0 Then
            If Not TextBox485.Text = "-1" Then
                Try
                    Temp485 = TextBox485.Text
                Catch ex As Exception
                    Return False
                End Try
            End If
        End If

        ' In expert mode the parser file must contain more than whitespace, and the command must
        ' not be empty.
        If CheckBoxExpertMode.Checked = True Then
            If TextBoxParserFile.Text.Trim = "" Then
                Return False
            End If
            If TextBoxCommunicationCommand.Text = "" Then
                Return False
            End If
        End If

        ' Copies the form into the backing fields only after every check has passed.
        GetParameters()
        Return Errorflag
    End Function
    ''' <summary>
    ''' Reads every control into the backing fields, whatever the mode, so the serial and socket
    ''' fields are both overwritten each time. The name-to-character mappings below are the reverse
    ''' of those in Reload.
    ''' </summary>
    Public Sub GetParameters()
        _Port = ComboBoxPorts.SelectedItem
        ' Parses the shown name back into the Parity enum, for example "Even" gives Parity.Even.
        ' With nothing selected, the previous parity is kept.
        If ComboBoxParity.SelectedItem IsNot Nothing Then _Parity = [Enum].Parse(GetType(System.IO.Ports.Parity), ComboBoxParity.SelectedItem)
        _Baudrate = ComboBoxBaud.SelectedItem
        _Databits = ComboBoxData.SelectedItem
        _Stopbits = ComboBoxStop.SelectedItem
        _IPAddress = TextBoxAddress.Text
        _TCPPort = TextBoxPort.Text
        _UseAPI = CheckBoxAPI.Checked
        If CheckBox1.Checked = True Then
            _UseProxy = True
        Else
            _UseProxy = False
        End If
        _ProxyAddress = TextBoxProxyAddress.Text
        _ProxyPort = TextBoxProxyPort.Text
        If TextBox485.Text.Trim() <> "" Then
            If TextBox485.Text <> "-1" Then
                ' Pads the address to at least two characters: "5" becomes "05", while "12" and
                ' "123" stay as they are. A blank box and "-1" both store an empty address.
                _Address485 = TextBox485.Text.PadLeft(2, "0"c)
            Else
                _Address485 = ""
            End If
        Else
            _Address485 = ""
        End If
        ' Text that is not one of the five names falls back to vbNewLine for the suffixes and to
        ' an empty string for the prefixes below.
        Select Case ComboBoxTSuffix.Text
            Case "CRLF"
                _SendingSuffix = vbNewLine
            Case "CR"
                _SendingSuffix = vbCr
            Case "LF"
                _SendingSuffix = vbLf
            Case "STX"
                _SendingSuffix = vbStx
            Case "ESC"
                _SendingSuffix = vbEsc
            Case Else
                _SendingSuffix = vbNewLine
        End Select
        Select Case ComboBoxRSuffix.Text
            Case "CRLF"
                _ReceivingSuffix = vbNewLine
            Case "CR"
                _ReceivingSuffix = vbCr
            Case "LF"
                _ReceivingSuffix = vbLf
            Case "STX"
                _ReceivingSuffix = vbStx
            Case "ESC"
                _ReceivingSuffix = vbEsc
            Case Else
                _ReceivingSuffix = vbNewLine
        End Select
        '
        Select Case ComboBoxTPrefix.Text
            Case "CRLF"
                _SendingPrefix = vbNewLine
            Case "CR"
                _SendingPrefix = vbCr
            Case "LF"
                _SendingPrefix = vbLf
            Case "STX"
                _SendingPrefix = vbStx
            Case "ESC"
                _SendingPrefix = vbEsc
            Case Else
                _SendingPrefix = ""
        End Select
        Select Case ComboBoxRPrefix.Text
            Case "CRLF"
                _ReceivingPrefix = vbNewLine
            Case "CR"
                _ReceivingPrefix = vbCr
            Case "LF"
                _ReceivingPrefix = vbLf
            Case "STX"
                _ReceivingPrefix = vbStx
            Case "ESC"
                _ReceivingPrefix = vbEsc
            Case Else
                _ReceivingPrefix = ""
        End Select
        '

        Try
            ' A command timeout of 0 or less, or text that CDbl cannot parse (handled by the
            ' Catch), falls back to 200 when is485() returns True and to 500 otherwise.
            If CDbl(NumericUpDownCommunicationCommandTimeout.Text) > 0 Then
                ' assume ok...
                _CommunicationCommandTimeout = NumericUpDownCommunicationCommandTimeout.Text
            Else
                If is485() Then
                    _CommunicationCommandTimeout = 200
                Else
                    _CommunicationCommandTimeout = 500
                End If
            End If
        Catch ex As Exception
            ' Default to the custom scale communication timeout.
            ' If not specified.
            If is485() Then
                _CommunicationCommandTimeout = 200
            Else
                _CommunicationCommandTimeout = 500
            End If
        End Try

        ' A timer value of 0 falls back to 150.
        If NumericUpDownTimer.Value > 0 Then
            _TimerInterval = Convert.ToInt32(NumericUpDownTimer.Value)
        Else
            _TimerInterval = 150
        End If
        If NumericUpDownConnectionTimeout.Value > 0 Then
            _ConnectionTimeout = Convert.ToInt32(NumericUpDownConnectionTimeout.Value)
        Else
            _ConnectionTimeout = 150
        End If
        ' With no address selected, the previous local address is kept.
        If Not ComboBoxAddressList.SelectedItem Is Nothing Then _LocalIPAddress = ComboBoxAddressList.SelectedItem.ToString()
        If IsNumeric(NumericUpDown1.Value) = True Then
            _LocalTCPPort = Convert.ToInt32(NumericUpDown1.Value)
        End If
        If IsNumeric(NumericUpDownConnections.Value) = True Then
            _MaxPendingConnectionQueue = Convert.ToInt32(NumericUpDownConnections.Value)
        End If
        ' OnlyListen is not read back here, although both Reload methods display it.
        _UseListener = CheckBoxEnableSocketServer.Checked
        '
        _ExpertMode = CheckBoxExpertMode.Checked
        _ParserXMLFile = TextBoxParserFile.Text
        _CommunicationCommand = TextBoxCommunicationCommand.Text
        ' The command length is copied from the control's Text as it stands, without a range
        ' check.
        _CommunicationCommandLenght = NumericUpDownCommandLenght.Text
        _Checksum = CheckBoxCheckSum.Checked
        _UseKeepAliveCommand = chkKeepAliveCommand.Checked
        _EnableLog = CheckBoxEnableLog.Checked
        ' This runs after the check above, so the stored connection timeout is the control's value
        ' as it is, including 0.
        _ConnectionTimeout = Convert.ToInt32(NumericUpDownConnectionTimeout.Value)
    End Sub

    ''' <summary>
    ''' Takes its values from this control's properties. Only the field group that matches the
    ''' current mode is copied onto _Scale, so the other group keeps its earlier values.
    ''' </summary>
    Private Sub UpdateValues()
        Select Case CommunicationMode
            Case ClassScale.ComunicationMode.UseCOM
                _Scale.COM_Baudrate = Baudrate
                _Scale.COM_Port = [Port]
                _Scale.COM_Databits = Databits
                _Scale.COM_Parity = [Parity]
                _Scale.COM_StopBits = Stopbit
            Case ClassScale.ComunicationMode.UseTCP, ClassScale.ComunicationMode.UseUDP
                _Scale.Socket_IPAddress = IPAddress
                _Scale.Socket_TCPPort = TCPPort
                _Scale.Socket_ProxyAddress = ProxyAddress
                _Scale.Socket_ProxyPort = ProxyPort
                _Scale.Socket_UseProxy = UseProxy
        End Select
        ' From here on the settings are written through _MyScale, which now refers to whatever
        ' _Scale holds.
        _MyScale = _Scale

        _MyScale.CommunicationMode = CommunicationMode
        _MyScale.Address485 = Address485
        _MyScale.CommandTerminator = SendingSuffix
        _MyScale.ReceivingSuffix = ReceivingSuffix
        _MyScale.CommandPrefix = SendingPrefix
        _MyScale.ReceivingPrefix = ReceivingPrefix
        _MyScale.TimerScaleInterval = TimerInterval
        _MyScale.ConnectionTimeout = ConnectionTimeout
        _MyScale.ExpertMode = ExpertMode
        ' Outside expert mode the parser file, command, command length and command timeout are all
        ' cleared to empty strings instead of keeping the values entered on the form.
        If ExpertMode = True Then
            _MyScale.ParserXMLFile = ParserXMLFile
            _MyScale.CommunicationCommand = CommunicationCommand
            _MyScale.CommunicationCommandLenght = CommunicationCommandLenght
            _MyScale.CommunicationCommandTimeout = CommunicationCommandTimeout
        Else
            _MyScale.ParserXMLFile = ""
            _MyScale.CommunicationCommand = ""
            _MyScale.CommunicationCommandLenght = ""
            _MyScale.CommunicationCommandTimeout = ""
        End If
        _MyScale.EnableLog = EnableLog
    End Sub


End Class
