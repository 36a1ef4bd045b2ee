' Runs the steps of a setup wizard whose current step is held in m_stato: the Next and Back
' handlers move it through Lingua, Bilancia, Funzionamento and Salvataggio, and each move ends
' with a call to CaricaPannello. In the scale step the scale is found either through the automatic
' search dialog or by a manual COM or TCP test. Both open a temporary port, send a command and
' poll the reply, then compare the reply's length with the first command of the parser loaded from
' the scale type's XML file. The results go into shared fields: UsaCom/UsaTCP, the serial and IP
' settings, _TipoBilancia, _NomeBilancia and _SoloLavoroBilancia. Closing the form turns
' fineConfigurazione into the dialog result.
Imports System.IO
Imports System.Xml
Imports CommunicationInterface
Imports CommunicationInterface.ClassScale
Imports LanguageInterface
Imports System.IO.Ports

Partial Public Class FormWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when the scale's reply to the ALRD command contains ERR02 or ERR03. A
    ''' port that fails to connect or a scale that stays silent leaves Risp empty, and that also
    ''' returns True. Requires UsaCom or UsaTCP to be set, because p stays Nothing otherwise. If
    ''' both flags are set, the TCP port wins because it is assigned second.
    ''' </summary>
    Private Function ControllaAlibi() As Boolean
        Dim p As CommunicationInterface.InterfacePort = Nothing
        Dim Risp As String

        If Scale IsNot Nothing Then
            ' The running Scale connection is closed first because a serial port can be opened by
            ' only one handle at a time. The same device is then reached through the temporary
            ' port p.
            Scale.Disconnect("")
        End If

        If UsaCom Then
            p = New ClassCOMCommunication(COM, BAUDRATE, PARITA, DATABIT, STOPBIT)
        End If
        If UsaTCP Then
            p = New ClassTCPCommunication(INDIRIZZOIP, CStr(PORTAIP), False, Nothing, Nothing)
        End If

        p.Connect("")
        Risp = String.Empty
        If p.CommunicationStatus = CommunicationStatus.Connected Then
            p.Write("ALRD00000-000000" & vbCrLf)
            ' Polls at most four times, 100 ms apart, so the wait is about 400 ms at most. The
            ' loop stops early as soon as the accumulated text ends with CR LF, which marks a
            ' complete reply.
            For i As Integer = 1 To 4
                System.Threading.Thread.Sleep(100)
                Risp = Risp & p.Read()
                If Risp.EndsWith(vbCrLf) Then Exit For
            Next
            ' Removes the trailing CR LF so the checks below see only the payload. For example,
            ' "ERR03" followed by CR LF becomes "ERR03".
            If Not String.IsNullOrEmpty(Risp) AndAlso Risp.EndsWith(vbCrLf) Then Risp = Risp.Substring(0, Risp.Length - 2)
        End If
        p.Disconnect("")

        If Scale IsNot Nothing Then
            ' The previous Scale connection is restarted whatever the check found, so the caller
            ' gets its scale back running before the result is returned.
            Scale.Go()
        End If

        ' A reply such as "ERR02" or "xxERR03xx" gives False. Any other text, including an empty
        ' string, gives True.
        If Not Risp.Contains("ERR03") AndAlso Not Risp.Contains("ERR02") Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub CaricaEtichette()
        ' The list is rebuilt from scratch on every call, so loading it twice does not duplicate
        ' entries.
        ddlEtichette.Items.Clear()
        ' The blank first entry lets the user choose no label. Each label name is trimmed before
        ' it is added.
        ddlEtichette.Items.Add("")
        For Each nomeEtichetta As String In PrinterInterface.Common.GetLabelNames()
            ddlEtichette.Items.Add(nomeEtichetta.Trim)
        Next
    End Sub
    Private Sub CaricaStampanti()
        ddlStampanti.Items.Clear()
        cmbStampantiFile.Items.Clear()
        ' Both printer lists get the same installed printers in the same order. Each one then
        ' selects its first entry only when at least one printer exists, which avoids setting
        ' SelectedIndex on an empty list.
        For Each stampante As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            ddlStampanti.Items.Add(stampante)
            cmbStampantiFile.Items.Add(stampante)
        Next
        If ddlStampanti.Items.Count > 0 Then ddlStampanti.SelectedIndex = 0
        If cmbStampantiFile.Items.Count > 0 Then cmbStampantiFile.SelectedIndex = 0
    End Sub
    Private Sub CaricaCampi()
        ' Adds field names DATA01 to DATA20. PadLeft(2, "0") turns 1 into "01", while 10 to 20
        ' stay as they are. Items are appended without clearing the list first.
        For i As Integer = 1 To 20
            cmbCampi.Items.Add("DATA" & i.ToString.PadLeft(2, "0"c))
        Next
    End Sub
    ''' <summary>
    ''' Encodes each character as its UTF-16 code from AscW and joins the codes with "+". For
    ''' example, CR LF becomes "13+10". An empty input stays an empty string.
    ''' </summary>
    Private Function GetEncodedSuffix(ByVal terminatorChars As String) As String
        Dim suffix As String = String.Empty
        For Each c As Char In terminatorChars.ToCharArray
            suffix = suffix & CStr(AscW(c)) & "+"
        Next
        ' Removes only the last "+", which is left over after the final code.
        If suffix.EndsWith("+") Then suffix = suffix.Substring(0, suffix.Length - 1)
        Return suffix
    End Function

    '-----------------------------------------------------------------------------------------------
    '########################### GESTIONE PULSANTI E EVENTI GENERALI #############################
    '-----------------------------------------------------------------------------------------------
    Private Sub FormInstallazione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            'Recupero del parent form
            Me.TopLevelControl.Visible = False
            Dim lingua As String = IIf(Globalization.CultureInfo.CurrentCulture.Name.ToUpper.StartsWith("IT-"), "0", "1")

            ' The selected language is applied to the form before the title and panels are filled,
            ' so every text that follows reads in that language.
            Languages.SelectedLanguage.CercaControlli(Me)
            Me.Text = NomeProgramma & " - " & Languages.GetValue("0300", "Configurazione Guidata")

            'Visualizzazione Dati
            ddlTipoFileSalvataggio.SelectedIndex = 0 'TXT

            CaricaEtichette()
            CaricaStampanti()
            CaricaCampi()

            ' A value other than -1 in modificaStato opens the wizard directly at that step and
            ' fills the controls with the saved settings through CaricaDati. Otherwise the wizard
            ' starts at the language step.
            If modificaStato <> -1 Then
                m_stato = modificaStato
                CaricaDati()
            Else
                m_stato = eInstallazione.Lingua
            End If

            ' The database save option is shown only in ScaleMonitor mode and is otherwise left as
            ' the designer set it.
            If AppMode = eAppMode.ScaleMonitor Then
                chkDbSave.Visible = True
            End If

            ' CaricaPannello runs last, after m_stato and the lists have been set, so the panel it
            ' shows for the step finds its data already loaded.
            CaricaPannello()

        Catch ex As Exception
            ' Any failure during loading is shown in a critical message box and is not rethrown,
            ' so the form still opens.
            MsgBox(ex.Message, MsgBoxStyle.Critical, NomeProgramma)
        End Try

    End Sub
    Private Sub FormInstallazione_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        With e.Graphics
            Dim mb As Integer = 10
            .DrawLine(Pens.Silver, mb, Me.btnBack.Top - mb, Me.Width - mb * 2, Me.btnBack.Top - mb)
        End With
    End Sub
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' Each case moves m_stato one step forward or closes the form. CaricaPannello then redraws
        ' whatever step results.
        Select Case m_stato
            Case eInstallazione.Lingua

                'Salvo la lingua nelle impostazioni dell'utente
                Dim Settings As ClassSettings = ClassSettings.DeserializeConfig(SettingsFileName)
                ' The chosen language is saved to the settings file before it is applied. The
                ' choice therefore persists even when the form closes right after this step.
                Settings.SelectedLanguage = ddlLingua.SelectedValue
                Settings.SerializeConfiguration(SettingsFileName)
                Languages.SetSelectedLanguage(CInt(ddlLingua.SelectedValue))
                Languages.SelectedLanguage.CercaControlli(Me)
                ' When WizardConfigurazione is False only the language step is used, so Next saves
                ' the language and closes the form.
                If WizardConfigurazione Then
                    m_stato = eInstallazione.Bilancia
                Else
                    Me.Close()
                End If

            Case eInstallazione.Bilancia
                If WizardConfigurazione Then
                    m_stato = eInstallazione.Funzionamento
                    ' The scale name is assigned only after the step moves on to Funzionamento.
                    ' Back from Funzionamento undoes it with EliminaBilancia.
                    AssegnaNomeBilancia()
                Else
                    Me.Close()
                End If

            Case eInstallazione.Funzionamento
                m_stato = eInstallazione.Salvataggio

            Case eInstallazione.Salvataggio
                SalvaDati()
                ' fineConfigurazione must be set before Close. FormClosing reads it to return OK
                ' and to show the top-level control again.
                fineConfigurazione = True
                Me.Close()

        End Select
        CaricaPannello()
    End Sub
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        ' Mirrors btnNext_Click. In wizard mode each step goes back one step, and at the language
        ' step nothing happens. Outside wizard mode Back closes the form as a cancel.
        Select Case m_stato
            Case eInstallazione.Lingua
                If WizardConfigurazione = False Then
                    Me.Close()
                End If
            Case eInstallazione.Bilancia
                If WizardConfigurazione Then
                    m_stato = eInstallazione.Lingua
                Else
                    Me.Close()
                End If
            Case eInstallazione.Funzionamento
                If WizardConfigurazione Then
                    ' The scale registered when moving forward from Bilancia is removed before
                    ' returning there, so going forward again does not register it a second time.
                    EliminaBilancia()
                    m_stato = eInstallazione.Bilancia
                Else
                    Me.Close()
                End If
            Case eInstallazione.Salvataggio
                If WizardConfigurazione Then
                    m_stato = eInstallazione.Funzionamento
                Else
                    Me.Close()
                End If
        End Select

        CaricaPannello()
    End Sub
    Private Sub FormInstallazione_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a finished configuration yields OK and shows the top-level control again. Every
        ' other close is reported as Cancel.
        If fineConfigurazione Then
            DialogResult = Windows.Forms.DialogResult.OK
            Me.TopLevelControl.Visible = True
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        ' On first use, closing before the save panel is visible asks whether to quit. Yes ends
        ' the application thread, and No cancels this close so the wizard stays open.
        If _PrimoUtilizzo Then
            If Not pnlSalvataggio.Visible Then
                If MessageBox.Show(Languages.GetValue("0209", "Really exit application ?"), NomeProgramma, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    Application.ExitThread()
                    Exit Sub
                Else
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Private Sub ddlLingua_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlLingua.SelectedIndexChanged
        ' Changing the language applies it at once, without saving it. The title, step caption and
        ' button texts are then set again because they depend on the wizard mode.
        Languages.SetSelectedLanguage(CInt(ddlLingua.SelectedValue))
        Languages.SelectedLanguage.CercaControlli(Me)
        Me.Text = NomeProgramma & " - " & Languages.GetValue("0300", "Configurazione Guidata")
        UcTitolo.Caption = Languages.GetValue("0301", "Benvenuto, seleziona la lingua predefinita")
        If WizardConfigurazione Then
            ' The step caption shows the fixed text "1/4" because this handler belongs to the
            ' first of the four wizard steps. Outside the wizard the caption is empty and the
            ' buttons read as cancel and save.
            UcStep.Caption = Languages.GetValue("0302", "Passo:") & " 1/4"
            btnBack.Text = Languages.GetValue("0230", "Indietro")
            btnNext.Text = Languages.GetValue("0303", "Avanti")
        Else
            UcStep.Caption = String.Empty
            btnBack.Text = Languages.GetValue("0456", "Annulla")
            btnNext.Text = Languages.GetValue("0455", "Salva")
        End If
        SetupMacros()
    End Sub


    '-----------------------------------------------------------------------------------------------
    '########################### GESTIONE PULSANTI E EVENTI BILANCIA  ############################
    '-----------------------------------------------------------------------------------------------
    Private Sub btnRicercaManuale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRicercaManuale.Click
        ' Next stays disabled until a manual test finds a scale. Checking rdbCOM fires its
        ' CheckedChanged handler, which sets UsaCom and enables the serial fields.
        btnNext.Enabled = False
        Label14.Text = String.Empty
        Label14.Image = Nothing
        GroupBox1.Enabled = True
        rdbCOM.Checked = True
    End Sub
    Private Sub rdbTCPIP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbTCPIP.CheckedChanged
        ' UsaTCP follows the radio state, and the IP and port fields can be edited only while TCP
        ' is selected.
        If rdbTCPIP.Checked Then
            UsaTCP = True
            lblIP.Enabled = True
            lblPorta.Enabled = True
            txtIP.Enabled = True
            txtPorta.Enabled = True
        Else
            UsaTCP = False
            lblIP.Enabled = False
            lblPorta.Enabled = False
            txtIP.Enabled = False
            txtPorta.Enabled = False
        End If
    End Sub
    Private Sub rdbCOM_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbCOM.CheckedChanged
        ' UsaCom follows the radio state, and the port, baud rate, data bit, stop bit and parity
        ' fields can be edited only while COM is selected.
        If rdbCOM.Checked Then
            UsaCom = True
            Label1.Enabled = True
            Label2.Enabled = True
            Label3.Enabled = True
            Label4.Enabled = True
            Label5.Enabled = True
            ddlCOM.Enabled = True
            ddlCOMBaudrade.Enabled = True
            ddlCOMBitDato.Enabled = True
            ddlCOMBitStop.Enabled = True
            ddlCOMParita.Enabled = True
        Else
            UsaCom = False
            Label1.Enabled = False
            Label2.Enabled = False
            Label3.Enabled = False
            Label4.Enabled = False
            Label5.Enabled = False
            ddlCOM.Enabled = False
            ddlCOMBaudrade.Enabled = False
            ddlCOMBitDato.Enabled = False
            ddlCOMBitStop.Enabled = False
            ddlCOMParita.Enabled = False
        End If
    End Sub
    Private Sub chk485_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk485.CheckedChanged
        ' The address field is editable only while chk485 is checked. btnTestConnessione_Click
        ' sends its text as a prefix in that case.
        txt485.Enabled = chk485.Checked
    End Sub
    Private Sub txt485_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt485.KeyPress
        'riconosce solo i numeri
        If Not (e.KeyChar = ChrW(Keys.Back)) Then
            If Not Char.IsNumber(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub


    '-----------------------------------------------------------------------------------------------
    '#################################### RICERCA BILANCIA #######################################
    '########################### GESTIONE PULSANTI E EVENTI COMANDI ##############################
    '-----------------------------------------------------------------------------------------------
    Private Sub btnRicercaAutomatica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRicercaAutomatica.Click
        ' Next and the manual fields are disabled before the search. Only a successful check of
        ' the chosen device enables Next again.
        btnNext.Enabled = False
        GroupBox1.Enabled = False
        Me.TopLevelControl.Visible = False
        ' The new ClassScale instance is handed to the search dialog, and GetSelectedDevice is
        ' read after the dialog closes.
        Dim ClassScale As New ClassScale
        Using cas As New FormAutomaticSearch(ClassScale)
            cas.Text = Languages.GetValue("0306", "Ricerca Automatica")
            cas.LanguageSearching = Languages.GetValue("0342", "Ricerca in corso...")
            cas.LanguageSearchFinish = Languages.GetValue("0343", "Ho trovato questi dispositivi:")
            cas.ShowDialog()
            Dim selDevice As CommunicationInterface.UCDeviceItem.sInfo = cas.GetSelectedDevice

            ' A COM port already listed in _ComScalesConnectedList is rejected. Clearing
            ' selDevice.COM lets the test below skip a serial device.
            If _ComScalesConnectedList.Contains(selDevice.COM) Then
                MsgBox(Languages.GetValue("0521", "Impossibile utilizzare questa COM perchè associata ad un'altra bilancia!"), MsgBoxStyle.Exclamation, NomeProgramma)
                selDevice.COM = String.Empty
            End If


            ' The device is used only when it has a COM port or an IP address. Otherwise the
            ' result label is cleared and Next stays disabled.
            If Not String.IsNullOrEmpty(selDevice.COM) OrElse Not String.IsNullOrEmpty(selDevice.IP) Then

                Select Case selDevice.Type

                    Case CommunicationInterface.UCDeviceItem.eDeviceType.Com
                        UsaCom = True
                        UsaTCP = False
                        COM = selDevice.COM
                        BAUDRATE = selDevice.Baudrate
                        PARITA = selDevice.Parita
                        DATABIT = selDevice.DataBit
                        STOPBIT = selDevice.StopBit

                    Case CommunicationInterface.UCDeviceItem.eDeviceType.Tcp
                        UsaCom = False
                        UsaTCP = True
                        INDIRIZZOIP = selDevice.IP
                        PORTAIP = CInt(selDevice.TCPPort)

                End Select

                'estraggo la bilancia selezionata e elimino il brand
                _TipoBilancia = selDevice.Description.Substring(selDevice.Description.LastIndexOf(" - ") + 2).Trim
                _NomeBilancia = TipoBilancia

                Dim Comando As String
                Dim Risp As String
                Dim p As CommunicationInterface.InterfacePort = Nothing

                ' The test port is built from the selected device's own settings, not from the
                ' manual fields.
                If UsaCom Then
                    p = New ClassCOMCommunication(selDevice.COM, selDevice.Baudrate, selDevice.Parita, selDevice.DataBit, selDevice.StopBit)
                Else
                    p = New ClassTCPCommunication(selDevice.IP, selDevice.TCPPort, False, Nothing, Nothing)
                End If

                p.Connect("")
                Risp = String.Empty
                If p.CommunicationStatus = CommunicationStatus.Connected Then
                    ' Sends RALL and collects the reply with the same loop used in ControllaAlibi:
                    ' up to four reads 100 ms apart, ending early at CR LF.
                    Comando = "RALL" & vbCrLf
                    p.Write(Comando)

                    For i As Integer = 1 To 4
                        System.Threading.Thread.Sleep(100)
                        Risp = Risp & p.Read()
                        If Risp.EndsWith(vbCrLf) Then Exit For
                    Next

                    If Not String.IsNullOrEmpty(Risp) Then
                        If Risp.EndsWith(vbCrLf) Then Risp = Risp.Substring(0, Risp.Length - 2)
                        Dim tr As Boolean = False
                        ' The driver counts as compatible only when ControllaParser succeeds and
                        ' the reply length equals CommandLenght of the first command in the parser
                        ' loaded from "<type>.xml".
                        If ControllaParser() Then
                            Dim Parser As CommunicationInterface.ClassParser = CommunicationInterface.ClassParser.LoadExpertMode(_TipoBilancia & ".xml")
                            If Risp.Length = Parser.CommandsList(0).CommandLenght Then
                                tr = True
                                Label14.Image = My.Resources.finish
                                Label14.Text = Languages.GetValue("0320", "Bilancia Trovata") & " : " & _TipoBilancia
                                _SoloLavoroBilancia = False
                                btnNext.Enabled = True
                            End If
                        End If
                        ' Without a compatible driver the user may go on working from the scale
                        ' alone. Yes sets _SoloLavoroBilancia, shows a warning icon and enables
                        ' Next, while No leaves Next disabled.
                        If Not tr Then
                            If MsgBox(Languages.GetValue("0297", "Nessun driver compatibile trovato!") & vbCrLf & Languages.GetValue("0320", "Bilancia Trovata") & " : " & TipoBilancia & vbCrLf & Languages.GetValue("0299", "Vuoi continuare lavorando solo da Bilancia?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, NomeProgramma) = MsgBoxResult.Yes Then
                                _SoloLavoroBilancia = True
                                Label14.Image = My.Resources.warning
                                Label14.Text = Languages.GetValue("0320", "Bilancia Trovata") & " : " & _TipoBilancia
                                btnNext.Enabled = True
                            End If
                        End If
                    Else
                        ' A connected port that returns no reply at all is reported as a driver
                        ' error, and Next stays disabled.
                        MsgBox(Languages.GetValue("0298", "Errore Driver!"), MsgBoxStyle.Critical, NomeProgramma)
                        _SoloLavoroBilancia = False
                    End If
                End If
                ' The test port is closed on every path once the device is chosen, including when
                ' it never connected.
                p.Disconnect("")
                p = Nothing

            Else
                Label14.Image = Nothing
                Label14.Text = ""
                btnNext.Enabled = False
            End If
        End Using
        ' The top-level control hidden at the start of the search is shown again after the dialog
        ' is disposed.
        Me.TopLevelControl.Visible = True
    End Sub
    Private Sub btnTestConnessione_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnessione.Click

        Dim _port As CommunicationInterface.InterfacePort = Nothing
        ' The serial port is built from the manual dropdowns. CInt turns the parity item into the
        ' number that ClassCOMCommunication takes.
        If rdbCOM.Checked Then
            _port = New ClassCOMCommunication(ddlCOM.Text, CInt(ddlCOMBaudrade.Text), CInt(ddlCOMParita.SelectedItem), CInt(ddlCOMBitDato.Text), CInt(ddlCOMBitStop.Text))
            UsaCom = True
            UsaTCP = False
            Dim skipSearch As Boolean = False
            ' Without RS-485, a COM port already used by another scale jumps straight to the "no
            ' scale found" branch. With chk485 checked this check is skipped.
            If Not chk485.Checked Then
                For Each scalename As String In _ComScalesConnectedList
                    If scalename = ddlCOM.Text Then
                        skipSearch = True
                        Exit For
                    End If
                Next
            End If
            If skipSearch Then GoTo Stop_Search
        End If
        If rdbTCPIP.Checked Then
            ' Both IP and port must be filled in. Otherwise a warning is shown and the method
            ' returns before any port is opened.
            If txtIP.Text <> "" And txtPorta.Text <> "" Then
                INDIRIZZOIP = txtIP.Text
                PORTAIP = CInt(txtPorta.Text)
                _port = New ClassTCPCommunication(txtIP.Text, txtPorta.Text, False, Nothing, Nothing)
                UsaCom = False
                UsaTCP = True
            Else
                MsgBox(Languages.GetValue("0344", "Inserire l'indirizzo IP e la Porta corretti!"), MsgBoxStyle.Exclamation, NomeProgramma)
                Exit Sub
            End If
        End If


        Me.Cursor = Cursors.WaitCursor
        ' The search window shows "COM name baud rate" for serial, or "host:port" for TCP, while
        ' TestaPorta runs.
        ApriRicerca(IIf(UsaCom, ddlCOM.Text & " " & ddlCOMBaudrade.Text, txtIP.Text & ":" & txtPorta.Text))
        _port.Connect("")
        Dim Risp As String = String.Empty
        ' The address prefix is passed to TestaPorta only when chk485 is checked and the address
        ' is not empty. Otherwise an empty prefix is used.
        If chk485.Checked And Not String.IsNullOrEmpty(txt485.Text) Then
            Risp = TestaPorta(_port, txt485.Text)
        Else
            Risp = TestaPorta(_port, "")
        End If
        ChiudiRicerca()

        ' A valid reply has three comma-separated fields: the first ends with "VER" and the second
        ' and third are not empty. For example, "xVER,1.0,X100" gives the scale type "X100" from
        ' the third field.
        Dim dati As String() = Risp.Split(",")

        If dati.Length = 3 AndAlso (Not String.IsNullOrEmpty(Risp) And dati(0).EndsWith("VER")) AndAlso dati(1) <> "" AndAlso dati(2) <> "" Then
            If dati.Length >= 3 AndAlso (Not String.IsNullOrEmpty(Risp) And dati(0).EndsWith("VER")) AndAlso dati(1) <> "" AndAlso dati(2) <> "" Then

                Me.Cursor = Cursors.Default
                _TipoBilancia = dati(2).Trim
                Risp = String.Empty

                If _port.CommunicationStatus = CommunicationStatus.Connected Then
                    ' In RS-485 mode the address is written in front of RALL so that only the
                    ' addressed scale answers.
                    _port.Write(IIf(chk485.Checked, txt485.Text, "") & "RALL" & vbCrLf)
                    For i As Integer = 1 To 4
                        System.Threading.Thread.Sleep(100)
                        Risp = Risp & _port.Read()
                        If Risp.EndsWith(vbCrLf) Then Exit For
                    Next
                    If Not String.IsNullOrEmpty(Risp) Then
                        If Risp.EndsWith(vbCrLf) Then Risp = Risp.Substring(0, Risp.Length - 2)
                        ' In RS-485 mode the first two characters of the reply are dropped before
                        ' the length is compared with the parser.
                        If chk485.Checked Then Risp = Risp.Substring(2)
                        Dim tr As Boolean = False
                        If ControllaParser() Then
                            Dim Parser As CommunicationInterface.ClassParser = CommunicationInterface.ClassParser.LoadExpertMode(_TipoBilancia & ".xml")
                            If Risp.Length = Parser.CommandsList(0).CommandLenght Then
                                tr = True
                                Label14.Image = My.Resources.finish
                                Label14.Text = Languages.GetValue("0320", "Bilancia Trovata") & " : " & _TipoBilancia
                                _SoloLavoroBilancia = False
                                btnNext.Enabled = True
                                ' The serial settings are read back from the dropdowns.
                                COM = CStr(ddlCOM.SelectedItem)
                                ' Only the dropdown fields are read back here, and _NomeBilancia
                                ' is set to the detected scale type.
                                BAUDRATE = CInt(ddlCOMBaudrade.SelectedItem)
                                PARITA = CInt(ddlCOMParita.SelectedItem)
                                DATABIT = CInt(ddlCOMBitDato.SelectedItem)
                                STOPBIT = CInt(ddlCOMBitStop.SelectedItem)
                                _NomeBilancia = _TipoBilancia
                            End If
                        End If
                        ' The same scale-only fallback as in the automatic search. Accepting it
                        ' still saves the serial settings and the scale name.
                        If Not tr Then
                            If MsgBox(Languages.GetValue("0297", "Nessun driver compatibile trovato!") & vbCrLf & Languages.GetValue("0320", "Bilancia Trovata") & " : " & TipoBilancia & vbCrLf & Languages.GetValue("0299", "Vuoi continuare lavorando solo da Bilancia?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, NomeProgramma) = MsgBoxResult.Yes Then
                                _SoloLavoroBilancia = True
                                Label14.Image = My.Resources.warning
                                Label14.Text = Languages.GetValue("0320", "Bilancia Trovata") & " : " & _TipoBilancia
                                btnNext.Enabled = True
                                COM = CStr(ddlCOM.SelectedItem)
                                BAUDRATE = CInt(ddlCOMBaudrade.SelectedItem)
                                PARITA = CInt(ddlCOMParita.SelectedItem)
                                DATABIT = CInt(ddlCOMBitDato.SelectedItem)
                                STOPBIT = CInt(ddlCOMBitStop.SelectedItem)
                                _NomeBilancia = _TipoBilancia
                            End If
                        End If
                    Else
                        ' A scale that answered the first test but gives nothing back to RALL is
                        ' reported as a driver error.
                        MsgBox(Languages.GetValue("0298", "Errore Driver!"), MsgBoxStyle.Critical, NomeProgramma)
                        _SoloLavoroBilancia = False
                    End If
                End If
            End If
        Else
' Reached either through the GoTo for an occupied COM port or through a reply that is not valid.
' Either way the user is told no scale was found and Next is disabled.
Stop_Search:
            Me.Cursor = Cursors.Default
            Label14.Image = Nothing
            MsgBox(Languages.GetValue("0321", "Nessuna Bilancia Trovata"), MsgBoxStyle.Exclamation, NomeProgramma)
            Label14.Text = ""
            btnNext.Enabled = False
        End If

        ' The test port is closed on both the success and the failure paths.
        _port.Disconnect("")
    End Sub
    Private Sub btnAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvance.Click
        Using fc As New FormConfiguration


            ' ConfigurationComplited receives the scale set up in the advanced dialog. Using
            ' disposes the dialog, together with its handler reference, when the block ends.
            AddHandler fc.ConfigurationComplited, AddressOf ConfigurationComplited
            If fc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Confirming the advanced dialog skips straight to the operating step without
                ' going through btnNext_Click.
                m_stato = eInstallazione.Funzionamento
            End If

        End Using
        CaricaPannello()
    End Sub


    '-----------------------------------------------------------------------------------------------
    '#################################### FUNZIONAMENTO ##########################################
    '########################### GESTIONE PULSANTI E EVENTI COMANDI ##############################
    '-----------------------------------------------------------------------------------------------
    Private Sub ConfigurationComplited(ByVal sender As Global.CommunicationInterface.FormConfiguration)
        ' _TipoBilancia is cleared so that AssegnaNomeBilancia works from the configuration dialog
        ' passed in and not from a type found earlier.
        _TipoBilancia = ""
        AssegnaNomeBilancia(sender)
    End Sub
    Private Sub rdbFunzionamentoPC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbFunzionamentoPC.CheckedChanged
        ' Enabling PC operation also selects rdbTastiPC as its default mode, which in turn enables
        ' GroupBox4.
        If rdbFunzionamentoPC.Checked Then
            pnlFunzionamentoDaPc.Enabled = True
            rdbTastiPC.Checked = True
        Else
            pnlFunzionamentoDaPc.Enabled = False
        End If
    End Sub
    Private Sub rdbFunzionamentoBilancia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbFunzionamentoBilancia.CheckedChanged
        lblDaBilancia.Enabled = rdbFunzionamentoBilancia.Checked
        lblSeparatore.Enabled = rdbFunzionamentoBilancia.Checked
        ddlSeparatore.Enabled = rdbFunzionamentoBilancia.Checked
        chkMultilineTerminator.Enabled = rdbFunzionamentoBilancia.Checked
        If rdbFunzionamentoBilancia.Checked Then
            ' Scale operation fills in "," when the separator is empty. The terminator text box
            ' follows chkMultilineTerminator only while this mode is on.
            If ddlSeparatore.Text = "" Then ddlSeparatore.Text = ","
            txtMultilineTerminator.Enabled = chkMultilineTerminator.Checked
        Else
            ' Leaving scale operation resets the separator to the first entry and locks the
            ' terminator text box.
            ddlSeparatore.SelectedIndex = 0
            txtMultilineTerminator.Enabled = False
        End If
    End Sub
    Private Sub rdbTempoPC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If rdbTempoPC.Checked Then
            GroupBox5.Enabled = True
        Else
            GroupBox5.Enabled = False
        End If
    End Sub
    Private Sub chkUseMultilineTerminator_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMultilineTerminator.CheckedChanged
        txtMultilineTerminator.Enabled = chkMultilineTerminator.Checked
    End Sub
    Private Sub rdbTastiPC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbTastiPC.CheckedChanged
        If rdbTastiPC.Checked Then
            GroupBox4.Enabled = True
        Else
            GroupBox4.Enabled = False
        End If
        ' Either keyboard dropdown that has no selection is set to its first entry whenever this
        ' option changes.
        If ddlTastiRichiesta.SelectedIndex < 0 Then ddlTastiRichiesta.SelectedIndex = 0
        If ddlTastiRichiesta2.SelectedIndex < 0 Then ddlTastiRichiesta2.SelectedIndex = 0
    End Sub
    Private Sub rdbTempoRichiesta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbTempoPC.CheckedChanged
        ' Timed requests also select rdbSecondiTempo as the default unit. Turning them off clears
        ' that choice.
        If rdbTempoPC.Checked Then
            GroupBox5.Enabled = True
            rdbSecondiTempo.Checked = True
        Else
            GroupBox5.Enabled = False
            rdbSecondiTempo.Checked = False
        End If
    End Sub
    Private Sub TempoGiornaliero_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtInizioTempo.Validating, txtFineTempo.Validating
        ' A time that cannot be parsed is emptied instead of cancelling validation, so focus can
        ' still leave the field.
        Dim Ora As MaskedTextBox = CType(sender, MaskedTextBox)
        If Not OrarioValido(Ora.Text) Then
            Ora.Text = ""
        End If
    End Sub
    Private Function OrarioValido(ByVal str As String) As Boolean
        ' IsDate decides validity. For example, "08:30" is accepted and "25:00" is rejected, and
        ' the result depends on the current culture.
        If IsDate(str) Then
            Return True
        Else
            Return False
        End If
    End Function
    Private Sub chkGiornalieroTempo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGiornalieroTempo.CheckedChanged
        ' The start and end time fields and their labels can be edited only while the daily time
        ' window is checked.
        If chkGiornalieroTempo.Checked Then
            Label11.Enabled = True
            Label12.Enabled = True
            txtInizioTempo.Enabled = True
            txtFineTempo.Enabled = True
        Else
            Label11.Enabled = False
            Label12.Enabled = False
            txtInizioTempo.Enabled = False
            txtFineTempo.Enabled = False
        End If
    End Sub


    '-----------------------------------------------------------------------------------------------
    '#################################### SALVATAGGIO ############################################
    '###################### GESTIONE PULSANTI E EVENTI COMANDI SALVATAGGIO #######################
    '-----------------------------------------------------------------------------------------------
    Private Sub chkSalvataggioFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSalvataggioFile.CheckedChanged
        ' Turning on file saving also selects automatic mode by default. Turning it off clears the
        ' shown path as well.
        If chkSalvataggioFile.Checked Then
            GroupBox3.Enabled = True
            rdbSalvataggioFileAutomatico.Checked = True
        Else
            GroupBox3.Enabled = False
            rdbSalvataggioFileAutomatico.Checked = False
            lblPathFile.Text = ""
        End If
    End Sub
    Private Sub rdbSalvataggioFileAutomatico_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSalvataggioFileAutomatico.CheckedChanged
        If rdbSalvataggioFileAutomatico.Checked Then
            Label9.Enabled = True
            chkSalvataggioFileSeparati.Enabled = True
            ' The Data folder under AppPath is created if it is missing, before SetFileSalvataggio
            ' is pointed at it.
            If Not Directory.Exists(AppPath & "\Data") Then
                Directory.CreateDirectory(AppPath & "\Data")
            End If
            SetFileSalvataggio(AppPath & "\Data")
        Else
            Label9.Enabled = False
            chkSalvataggioFileSeparati.Enabled = False
        End If

    End Sub

End Class
