' Tests and probes the connection to a scale over serial, TCP or UDP, using the transport picked
' by the radio buttons. TestCommunication rebuilds _CommunicationInterface from the form fields,
' tries Connect, reports through GotSuccess or GotInsuccess, then disconnects. ForceDefaultCommand
' reuses an existing interface, writes the default command built by FormatCommandToTest, reads the
' reply and hands it to GetRallCommandProperty, which may switch the command settings to "RALL".
' Both paths fill _MyScale from the shared _Scale and call GetParameters before building an
' interface. The remaining handlers toggle expert-mode fields, adjust the command timeout and
' raise TextBox_Selected for the on-screen keyboard.
Imports System.IO.Ports
Imports LanguageInterface


Partial Public Class UCCommunication
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Points at the shared _Scale, which is created on first use if needed, so both share one
    ''' instance.
    ''' </summary>
    Private WithEvents _MyScale As ClassScale
    ''' <summary>
    ''' TestCommunication replaces this instance on each run; ForceDefaultCommand reuses it when it
    ''' is already set.
    ''' </summary>
    Private WithEvents _CommunicationInterface As InterfacePort


    ''' <summary>
    ''' Builds the outgoing frame as address prefix, then command, then transmit suffix; e.g.
    ''' TextBox485 "01", CommandToTest "VER" and suffix "CRLF" give "01VER" followed by CR LF. Any
    ''' text other than "-1" is used as the prefix, even if it is not numeric. The receive suffix is
    ''' appended to ReceivingTerminator rather than assigned, so callers pass it in empty.
    ''' </summary>
    Private Function FormatCommandToTest(ByVal Advanced As Boolean, ByRef ReceivingTerminator As String, Optional ByVal CommandToTest As String = "VER") As String
        Dim ToReturn As String = String.Empty
        If TextBox485.Text <> "-1" Then
            ToReturn = TextBox485.Text
        Else
            ToReturn = ""
        End If


        If Advanced Then
            ToReturn &= TextBoxCommunicationCommand.Text
        Else
            ToReturn &= CommandToTest
        End If

        ' An unrecognised or empty selection adds no terminator at all.
        If ComboBoxTSuffix.SelectedItem IsNot Nothing Then
            Select Case ComboBoxTSuffix.SelectedItem
                Case "CRLF"
                    ToReturn &= vbCrLf
                Case "LF"
                    ToReturn &= vbLf
                Case "CR"
                    ToReturn &= vbCr
                Case "STX"
                    ToReturn &= Chr(2)
            End Select
        End If

        If ComboBoxRSuffix.SelectedItem IsNot Nothing Then
            Select Case ComboBoxRSuffix.SelectedItem
                Case "CRLF"
                    ReceivingTerminator &= vbCrLf
                Case "LF"
                    ReceivingTerminator &= vbLf
                Case "CR"
                    ReceivingTerminator &= vbCr
                Case "STX"
                    ReceivingTerminator &= Chr(2)
            End Select
        End If

        Return ToReturn
    End Function

    ''' <summary>
    ''' Checks only whether a connection opens; nothing is written to the device.
    ''' </summary>
    Private Sub TestCommunication(ByVal Advanced As Boolean)
        Dim DeviceStatus As String = String.Empty
        Dim ReceivingData As String = String.Empty
        Dim ReceivingTerminator As String = String.Empty
        Dim a485 As Integer = -1

        ' Empty or non-numeric text fails TryParse, and "-1" fails the range check, so both fall
        ' through to the test.
        If Integer.TryParse(TextBox485.Text, a485) AndAlso a485 > -1 Then
            MsgBox("Not Available for 485 Address", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        'Connessione
        Try
            If _MyScale Is Nothing Then
                If _Scale Is Nothing Then
                    _Scale = New ClassScale
                End If
                _MyScale = _Scale
            End If

            ' Runs before the Select so _Parity, _IPAddress, _TCPPort and the proxy fields are in
            ' place when the constructors read them.
            GetParameters()

            ' Drops the old instance so each test starts from a freshly built interface.
            If _CommunicationInterface IsNot Nothing Then
                _CommunicationInterface = Nothing
            End If

            ' The first checked radio button wins; if none is checked, no interface is built and
            ' neither event is raised.
            Select Case True
                Case RadioButtonCOM.Checked
                    ' CInt and the stop-bit conversion throw on non-numeric combo text; the Catch
                    ' below turns that into GotInsuccess. The stop-bit text becomes an Integer,
                    ' then the StopBits value with that number, e.g. "1" gives StopBits.One.
                    _CommunicationInterface = New ClassCOMCommunication(ComboBoxPorts.Text, CInt(ComboBoxBaud.Text), _Parity, CInt(ComboBoxData.Text), CType(CType(ComboBoxStop.Text, Integer), StopBits))
                Case RadioButtonTCP.Checked
                    _CommunicationInterface = New ClassTCPCommunication(_IPAddress, _TCPPort, _UseProxy, _ProxyAddress, _ProxyPort)
                    ' Only the TCP transport receives the connection timeout.
                    _CommunicationInterface.ConnectionTimeOut = ConnectionTimeout
                Case RadioButtonUDP.Checked
                    ' UDP reuses the TCP port field, widened to Long.
                    _CommunicationInterface = New ClassUDPCommunication(_IPAddress, CLng(_TCPPort))

            End Select
            If _CommunicationInterface IsNot Nothing Then
                ' DeviceStatus is passed by reference, and its contents become the failure
                ' message.
                If _CommunicationInterface.Connect(DeviceStatus) Then
                    RaiseEvent GotSuccess()
                Else
                    RaiseEvent GotInsuccess(DeviceStatus)
                End If
            End If

        Catch ex As Exception
            RaiseEvent GotInsuccess(ex.Message)
        Finally
            ' Disconnects only when the status reads Connected. Errors from Disconnect are
            ' swallowed so they cannot replace the result already reported.
            If _CommunicationInterface IsNot Nothing AndAlso _CommunicationInterface.CommunicationStatus = ClassScale.CommunicationStatus.Connected Then
                Dim DeviceStatus2 As String = String.Empty
                Try
                    _CommunicationInterface.Disconnect(DeviceStatus2)
                Catch ex As Exception

                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends Common.DefaultCommunicationCommand once and lets GetRallCommandProperty inspect the
    ''' reply. An interface left over from an earlier call is kept, even if the transport selection
    ''' has changed since.
    ''' </summary>
    Public Sub ForceDefaultCommand()
        Dim ReceivingData As String = String.Empty
        Dim ReceivingTerminator As String = String.Empty
        Dim a485 As Integer = -1
        ' Non-numeric text leaves _Address485 unchanged, and negatives collapse to "-1"; e.g. "3"
        ' stores "3" and "-5" stores "-1".
        If Integer.TryParse(TextBox485.Text, a485) Then
            If a485 > -1 Then
                _Address485 = CStr(a485)
            Else
                _Address485 = CStr(-1)
            End If
        End If

        'Connessione
        Select Case True
            ' Each branch repeats the scale and parameter setup. A failure is reported but does
            ' not stop the connect step below if an interface already exists.
            Case RadioButtonCOM.Checked
                Try
                    If _MyScale Is Nothing Then
                        If _Scale Is Nothing Then
                            _Scale = New ClassScale
                        End If
                        _MyScale = _Scale
                    End If

                    GetParameters()

                    If _CommunicationInterface Is Nothing Then
                        _CommunicationInterface = New ClassCOMCommunication(ComboBoxPorts.Text, CInt(ComboBoxBaud.Text), _Parity, CInt(ComboBoxData.Text), CType(CType(ComboBoxStop.Text, Integer), StopBits))
                    End If
                Catch ex As Exception
                    RaiseEvent GotInsuccess(ex.Message)
                End Try
            Case RadioButtonTCP.Checked
                Try
                    If _MyScale Is Nothing Then
                        If _Scale Is Nothing Then
                            _Scale = New ClassScale
                        End If
                        _MyScale = _Scale
                    End If
                    GetParameters()

                    If _CommunicationInterface Is Nothing Then
                        _CommunicationInterface = New ClassTCPCommunication(_IPAddress, _TCPPort, _UseProxy, _ProxyAddress, _ProxyPort)
                    End If
                Catch ex As Exception
                    RaiseEvent GotInsuccess(ex.Message)
                End Try
            Case RadioButtonUDP.Checked
                Try

                    If _MyScale Is Nothing Then
                        If _Scale Is Nothing Then
                            _Scale = New ClassScale
                        End If
                        _MyScale = _Scale
                    End If
                    GetParameters()

                    If _CommunicationInterface Is Nothing Then
                        _CommunicationInterface = New ClassUDPCommunication(_IPAddress, CLng(_TCPPort))
                    End If
                Catch ex As Exception
                    RaiseEvent GotInsuccess(ex.Message)
                End Try
            ' With no transport selected, only an existing interface can still be used below.
            Case Else
                Exit Select
        End Select

        If _CommunicationInterface IsNot Nothing Then
            Try
                With _CommunicationInterface
                    ' The timeouts are set only after Connect succeeds; if the connection fails,
                    ' nothing is sent and the reply stays empty.
                    If .Connect("") Then
                        _CommunicationInterface.WriteTimeOut = 1000
                        _CommunicationInterface.ReadTimeOut = 1000
                        ' This call also fills ReceivingTerminator, which is later used to split
                        ' the reply.
                        _CommunicationInterface.Write(FormatCommandToTest(False, ReceivingTerminator, Common.DefaultCommunicationCommand))
                        ' Gives the device 300 ms to answer before a single Read collects whatever
                        ' has arrived.
                        System.Threading.Thread.Sleep(300)
                        ReceivingData &= _CommunicationInterface.Read()

                    End If
                End With
            Catch ex As Exception
                RaiseEvent GotInsuccess(ex.Message)
            Finally
                If _CommunicationInterface IsNot Nothing AndAlso _CommunicationInterface.CommunicationStatus = ClassScale.CommunicationStatus.Connected Then
                    Dim DeviceStatus2 As String = String.Empty
                    Try
                        _CommunicationInterface.Disconnect(DeviceStatus2)
                    Catch ex As Exception

                    End Try
                End If
            End Try
        End If
        ' An empty reply leaves the command settings untouched.
        If Not String.IsNullOrEmpty(ReceivingData) Then
            GetRallCommandProperty(ReceivingData, ReceivingTerminator)
        End If
    End Sub

    ''' <summary>
    ''' CChar keeps only the first character of the terminator, so "CRLF" splits on CR alone. The
    ''' second-to-last piece is taken: "01ABC" + CR splits into "01ABC" and "", giving "01ABC". With
    ''' address "01" the prefix is stripped to "ABC", so the command becomes RALL with length 3 and
    ''' timeout 500.
    ''' </summary>
    Private Sub GetRallCommandProperty(ByVal Data As String, ByVal Terminator As String)
        If Data.IndexOf(Terminator) <> -1 Then
            If Data.Split(CChar(Terminator)).Length >= 2 Then
                Data = Data.Split(CChar(Terminator))(Data.Split(CChar(Terminator)).Length - 2)
            End If


            ' Settings change only when a numeric address other than -1 is set.
            If IsNumeric(TextBox485.Text) AndAlso CDbl(TextBox485.Text) <> -1 Then
                ' Any exception is ignored, e.g. a NumericUpDown rejecting a value outside its
                ' Minimum–Maximum range, and the settings may stop part-way.
                Try
                    If Data.StartsWith(TextBox485.Text) Then
                        Data = Data.Substring(TextBox485.Text.Length)
                    End If
                    _CommunicationCommand = "RALL"
                    _CommunicationCommandLenght = CStr(Data.Length)
                    TextBoxCommunicationCommand.Text = _CommunicationCommand
                    NumericUpDownCommunicationCommandTimeout.Value = CDec("500")
                    NumericUpDownCommandLenght.Value = CDec(_CommunicationCommandLenght)
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' True for any non-blank text except exactly "-1"; the text is not checked for being numeric.
    ''' </summary>
    Private Function is485() As Boolean
        If TextBox485.Text.Trim <> "" Then
            If TextBox485.Text <> "-1" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirrors the check box into OnlyListen.
    ''' </summary>
    Private Sub CheckBoxlistenMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxlistenMode.CheckedChanged
        OnlyListen = CheckBoxlistenMode.Checked
    End Sub

    ''' <summary>
    ''' Expert mode shows the parser-file and command fields; the same flag becomes the Advanced
    ''' argument when testing.
    ''' </summary>
    Private Sub CheckBoxExpertMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxExpertMode.CheckedChanged
        LabelParserFile.Visible = CheckBoxExpertMode.Checked
        LabelCommunicationCommand.Visible = CheckBoxExpertMode.Checked
        NumericUpDownCommandLenght.Visible = CheckBoxExpertMode.Checked

        TextBoxParserFile.Visible = CheckBoxExpertMode.Checked
        TextBoxCommunicationCommand.Visible = CheckBoxExpertMode.Checked
        LabelCommandLenght.Visible = CheckBoxExpertMode.Checked
    End Sub

    ''' <summary>
    ''' Both test buttons share this handler.
    ''' </summary>
    Private Sub ButtonTestCOM_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonTestCOM.Click, ButtonTest.Click
        TestCommunication(CheckBoxExpertMode.Checked)
    End Sub

    ''' <summary>
    ''' Asks the host to show its on-screen keyboard at the position and size for this field, but
    ''' only when that option is enabled.
    ''' </summary>
    Private Sub TextBoxAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxAddress.Click
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_TCP_IP_KEYBOARD_LOCATION, TXT_TCP_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub TextBoxPort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TextBoxPort.Click
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_TCP_PORT_KEYBOARD_LOCATION, TXT_TCP_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub TextBox485_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBox485.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_485_KEYBOARD_LOCATION, TXT_485_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub NumericUpDownTimer_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NumericUpDownTimer.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_TIMER_KEYBOARD_LOCATION, TXT_TIMER_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub NumericUpDownConnectionTimeout_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NumericUpDownConnectionTimeout.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_TIMER_KEYBOARD_LOCATION, TXT_TIMER_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub TextBoxParserFile_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBoxParserFile.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_PARSERFILE_KEYBOARD_LOCATION, TXT_PARSERFILE_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub TextBoxCommunicationCommand_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TextBoxCommunicationCommand.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_COMMUNICATION_COMMAND_KEYBOARD_LOCATION, TXT_COMMUNICATION_COMMAND_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub NumericUpDownCommandLenght_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NumericUpDownCommandLenght.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_COMMAND_TIMEOUT_KEYBOARD_LOCATION, TXT_COMMAND_TIMEOUT_KEYBOARD_SIZE)
        End If
    End Sub

    Private Sub NumericUpDownCommunicationCommandTimeout_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NumericUpDownCommunicationCommandTimeout.MouseClick
        If _ShowKeyboardOnScreen = True Then
            RaiseEvent TextBox_Selected(sender, e, TXT_COMMAND_LENGHT_KEYBOARD_LOCATION, TXT_COMMAND_LENGHT_KEYBOARD_SIZE)
        End If
    End Sub

    ''' <summary>
    ''' A numeric address other than "-1" sets the command timeout to 200; any other text sets it to
    ''' 500. Both Text and Value are assigned.
    ''' </summary>
    Private Sub TextBox485_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox485.TextChanged
        If is485() And IsNumeric(TextBox485.Text) Then
            NumericUpDownCommunicationCommandTimeout.Text = CStr(200)
            NumericUpDownCommunicationCommandTimeout.Value = 200
        Else
            NumericUpDownCommunicationCommandTimeout.Text = CStr(500)
            NumericUpDownCommunicationCommandTimeout.Value = 500
        End If
    End Sub


    ''' <summary>
    ''' Applies the current language to the control's children, but only when a language set is
    ''' loaded.
    ''' </summary>
    Private Sub UCCommunication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not ModuleLanguage.Languages Is Nothing Then
            ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If

    End Sub

    ''' <summary>
    ''' Signatures of the events this control raises to report test results and ask for the
    ''' on-screen keyboard.
    ''' </summary>
    Public Delegate Sub GotInsuccessEventHandler(ByVal ErrorMessage As String)
    Public Delegate Sub GotSuccessEventHandler()
    Public Delegate Sub TextBox_SelectedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs, ByVal _KeybLocation As Point, ByVal _KeybSize As Size)
End Class
