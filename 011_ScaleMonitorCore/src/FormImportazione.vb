''' <summary>
''' Wizard dialog that imports a text file for an activity and stores its lines in ImportTextsFile.
''' The source is a removable drive, any chosen file, or the memory of a connected scale. _Stato
''' drives the flow: btnNext_Click advances the state, and CaricaPannello shows the matching panel.
''' Its ScegliFile case performs the import and then re-enters itself in Fine or Dispositivo. A
''' scale import opens a port that matches the scale's communication mode, runs a handshake through
''' SendCommand, then copies a file packet by packet with frames built by EncodeMessage.
''' CurrentScale must be set before the form loads; on success the last step saves the
''' double-weighing settings to the activity's XML file and closes with OK.
''' </summary>
Public Class FormImportazione
    ''' <summary>
    ''' Wizard steps, branched on by both CaricaPannello and btnNext_Click. FileBilancia and
    ''' Attendere are entered only from code during a scale transfer, and Next does nothing in them.
    ''' </summary>
    Public Enum eStato
        Dispositivo = 0
        ScegliFile = 1
        FileBilancia = 2
        Attendere = 3
        Fine = 4
    End Enum

#Region " Variables "
    ''' <summary>
    ''' Starts at the device choice, so Load shows that panel first.
    ''' </summary>
    Private _Stato As eStato = eStato.Dispositivo
    ''' <summary>
    ''' Both import paths append one entry per CRLF-separated line here, and the caller reads the
    ''' result after the dialog returns OK.
    ''' </summary>
    Private _ImportTextsFile As New List(Of String)
    Private _Scale As CommunicationInterface.ClassScale = Nothing
    Private _NomeBilancia As String = String.Empty
    ''' <summary>
    ''' Set by ddlDispositivo_SelectedIndexChanged. Together with _ImportazioneDaFile it picks the
    ''' ScegliFile branch; when both are False, the scale memory is read.
    ''' </summary>
    Private _ImportazioneUSB As Boolean = False
    Private _ImportazioneDaFile As Boolean = False
    ''' <summary>
    ''' Set by a completed import and cleared by any communication or read error. It decides the
    ''' Fine panel, what Next does there, and the dialog result.
    ''' </summary>
    Private _ImportazioneRiuscita As Boolean = False
    ''' <summary>
    ''' Sent as one ASCII digit at the head of every framed command and advanced after each
    ''' connected send. After 9, the next command uses 1 again.
    ''' </summary>
    Private _CommandCounter As Integer = 1 '0 Reserved for Future Use
    ''' <summary>
    ''' Opened in TakeTextFromScale and shared by every send function; each of them does nothing
    ''' unless the port reports Connected.
    ''' </summary>
    Private _port As CommunicationInterface.InterfacePort
    Private _activity As ClassActivity = Nothing
#End Region

#Region "Properties"

    Public Property CurrentScale() As CommunicationInterface.ClassScale
        Get
            Return _Scale
        End Get
        Set(ByVal value As CommunicationInterface.ClassScale)
            ' The description is read at once, so Nothing cannot be assigned. The device list also
            ' reads the communication mode, so this must be set before Load.
            _Scale = value
            _NomeBilancia = _Scale.Description
        End Set
    End Property

    Public Property ImportTextsFile() As List(Of String)
        Get
            Return _ImportTextsFile
        End Get
        Set(ByVal value As List(Of String))
            _ImportTextsFile = value
        End Set
    End Property

    Public ReadOnly Property Activity() As ClassActivity
        Get
            Return _activity
        End Get
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Fills the source list with each ready removable drive, then a scale-memory entry (serial
    ''' scales only), then the choose-file entry last. For example, a drive named "E:\" is listed as
    ''' "USB (E:)".
    ''' </summary>
    Private Sub CaricaPeriferiche()
        ddlDispositivo.Items.Clear()

        For Each netDrive As System.IO.DriveInfo In My.Computer.FileSystem.Drives
            If netDrive.DriveType = IO.DriveType.Removable Then
                If netDrive.IsReady = True Then
                    ddlDispositivo.Items.Add(String.Format("USB ({0})", netDrive.Name.Replace("\", "")))
                End If
            End If
        Next

        If _Scale.CommunicationMode = CommunicationInterface.ClassScale.ComunicationMode.Seriale Then
            ddlDispositivo.Items.Add(LanguageInterface.ModuleLanguage.Languages.GetValue("0492", "Memoria Bilancia"))
        End If

        ddlDispositivo.Items.Add(LanguageInterface.ModuleLanguage.Languages.GetValue("0535", "Scegli File"))

        If ddlDispositivo.Items.Count = 0 Then
            ddlDispositivo.Enabled = False
            btnNext.Enabled = False
        Else
            ' Choosing the first entry raises SelectedIndexChanged, which sets the source flags to
            ' match it.
            ddlDispositivo.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Offers the activity's columns with Indice 2 or higher as the field for the double-weighing
    ''' check. The Colonna objects themselves are stored as the items.
    ''' </summary>
    Private Sub CaricaDatiControllo()
        cmbCampo.Items.Clear()
        'Carica le colonne dell'attività
        For Each col As Colonna In _activity.Colonne
            If col.Indice >= 2 Then
                cmbCampo.Items.Add(col)
            End If
        Next
    End Sub

    Private Sub CaricaPannello()
        Select Case _Stato
            Case eStato.Dispositivo

                pnlDispositivo.Visible = True
                pnlFine.Visible = False
                pnlWait.Visible = False

                CaricaDatiControllo()
                ' Restores the activity's saved check setting; the field list is usable only while
                ' the check is on.
                chkControlloPesateDoppie.Checked = Activity.ControlloPesateDoppie
                cmbCampo.Enabled = chkControlloPesateDoppie.Checked

                If _activity.CampoPesateDoppie.Trim.Length > 0 Then
                    For Each col As Colonna In _activity.Colonne
                        ' A column matches when the stored name is DATA plus its Indice minus one
                        ' in two digits. For example, Indice 3 gives DATA02 and Indice 12 gives
                        ' DATA11; btnNext_Click builds the name the same way when saving.
                        If String.Format("DATA{0}", (col.Indice - 1).ToString.PadLeft(2, "0")).Trim = _activity.CampoPesateDoppie.Trim Then
                            cmbCampo.SelectedItem = col
                            Exit For
                        End If
                    Next
                End If

                UcTitolo.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0493", "Scegli il tipo di importazione")
                UcStep.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0302", "Passo:") & " 1/3"

                btnNext.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0303", "Avanti")
                btnNext.Enabled = True
                ' Resetting the flag on every return to the first step stops an earlier attempt
                ' from counting as success.
                _ImportazioneRiuscita = False

                CaricaPeriferiche()

            ' The import runs here, not in btnNext_Click. Each branch sets the next state: Fine
            ' after a read attempt, or Dispositivo when a dialog is cancelled. The recursive
            ' CaricaPannello call then shows that state.
            Case eStato.ScegliFile
                pnlDispositivo.Visible = False
                pnlFine.Visible = False
                pnlWait.Visible = False

                If _ImportazioneUSB Then
                    'Scaricare da USB
                    Dim ofdFileDaImportare As New OpenFileDialog()

                    ofdFileDaImportare.Title = LanguageInterface.ModuleLanguage.Languages.GetValue("0489", "Scegli il file da importare")
                    ' Rebuilds the drive root from the list text; for example, "USB (E:)" becomes
                    ' "E:\".
                    ofdFileDaImportare.InitialDirectory = ddlDispositivo.Text.Replace("USB", "").Replace("(", "").Replace(")", "").Trim & "\"
                    ofdFileDaImportare.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
                    ofdFileDaImportare.FileName = "PRINTER.txt"
                    ofdFileDaImportare.Multiselect = False

                    ' TakeTextFromUSB sets the success flag itself, so Fine is shown whether or
                    ' not the read worked.
                    If ofdFileDaImportare.ShowDialog = Windows.Forms.DialogResult.OK Then
                        TakeTextFromUSB(ofdFileDaImportare.FileName)
                        _Stato = eStato.Fine
                    Else
                        _Stato = eStato.Dispositivo
                    End If

                    ofdFileDaImportare.Dispose()
                    ofdFileDaImportare = Nothing

                ElseIf _ImportazioneDaFile Then
                    'Scegliere dal sistema
                    Using ofdFileDaImportare As New OpenFileDialog()
                        ofdFileDaImportare.Title = LanguageInterface.ModuleLanguage.Languages.GetValue("0489", "Scegli il file da importare")
                        ofdFileDaImportare.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
                        ofdFileDaImportare.FileName = "PRINTER.txt"

                        If ofdFileDaImportare.ShowDialog = Windows.Forms.DialogResult.OK Then
                            TakeTextFromUSB(ofdFileDaImportare.FileName)
                            _Stato = eStato.Fine
                        Else
                            _Stato = eStato.Dispositivo
                        End If
                    End Using
                Else
                    'Scaricare da Bilancia

                    TakeTextFromScale()
                    _Stato = eStato.Fine
                End If

                CaricaPannello()

            ' Shown while the scale file is transferred. CopyScaleFile adds each packet to the
            ' text box, and DoEvents lets the panel paint before the blocking transfer starts.
            Case eStato.FileBilancia
                pnlDispositivo.Visible = False
                pnlFine.Visible = False
                pnlWait.Visible = True

                UcTitolo.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("xxxx", "Verifica dati in corso")
                UcStep.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0302", "Passo:") & " 2/3"

                btnNext.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0303", "Avanti")
                btnNext.Enabled = False
                btnNext.Image = My.Resources._next
                lblWait.Visible = False
                txtWaitImport.Visible = True
                prgWait.Value = 0
                prgWait.Visible = False
                Me.Invalidate()
                Application.DoEvents()
            Case eStato.Attendere
                pnlDispositivo.Visible = False
                pnlFine.Visible = False
                pnlWait.Visible = True

                UcTitolo.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("xxxx", "Verifica dati in corso")
                UcStep.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0302", "Passo:") & " 2/3"
                lblWait.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("xxxx", "Attendere prego ...")

                btnNext.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0303", "Avanti")
                btnNext.Enabled = False
                lblWait.Visible = True
                txtWaitImport.Visible = False
                prgWait.Value = 0
                prgWait.Visible = True
                Me.Invalidate()

                ' Blocks the UI thread for about ten seconds (ten 1 s sleeps) while the bar moves
                ' through values 0 to 9. DoEvents between steps keeps the window repainting.
                For Counter As Integer = 0 To 9

                    prgWait.Value = Counter
                    Me.Invalidate()
                    Application.DoEvents()

                    System.Threading.Thread.Sleep(1000)

                Next

                btnNext.Enabled = True
            ' The error image's tooltip carries the message of the exception that cleared the
            ' success flag.
            Case eStato.Fine

                pnlDispositivo.Visible = False
                pnlFine.Visible = True
                pnlWait.Visible = False

                If _ImportazioneRiuscita = True Then
                    UcTitolo.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0495", "Verifica dati eseguita con successo")
                    btnNext.Image = My.Resources.finish
                    btnNext.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0490", "Importa")
                    imgFineImportazione.Image = My.Resources.finish
                    lblFine.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0496", "La verifica dei dati è stata eseguita con successo!")
                    imgDettagliErrore.Visible = False
                Else
                    UcTitolo.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0497", "Verifica interrotta!")
                    btnNext.Image = My.Resources.sync
                    btnNext.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0498", "Riprova")
                    imgFineImportazione.Image = My.Resources.no
                    lblFine.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("0499", "Si è verificato un errore!")
                    imgDettagliErrore.Visible = True
                End If
                UcStep.Caption = LanguageInterface.ModuleLanguage.Languages.GetValue("0302", "Passo:") & " 3/3"
                btnNext.Enabled = True

        End Select

    End Sub

    ''' <summary>
    ''' Reads the whole file and appends each CRLF-separated line, keeping any entries already in
    ''' the list. A file ending in CRLF adds a final empty line. Any read error goes to the error
    ''' tooltip and clears the success flag.
    ''' </summary>
    Private Sub TakeTextFromUSB(ByVal Path As String)

        Try
            Dim userText As String = System.IO.File.ReadAllText(Path)

            Dim textArray As String() = Split(userText, vbCrLf)

            For Each riga As String In textArray
                _ImportTextsFile.Add(riga)
            Next

            _ImportazioneRiuscita = True
            btnNext.Enabled = True

        Catch ex As Exception
            ToolTip1.SetToolTip(imgDettagliErrore, ex.Message)
            _ImportazioneRiuscita = False
        End Try

    End Sub

    ''' <summary>
    ''' Shows the transfer panel and opens a port for the scale's mode. It then runs the text
    ''' handshake and copies the scale's PRINTER.TXT into Import.txt in the program folder, reads
    ''' that copy, and ends on the Fine panel.
    ''' </summary>
    Private Sub TakeTextFromScale()
        _Stato = eStato.FileBilancia
        CaricaPannello()

        Select Case _Scale.CommunicationMode
            Case CommunicationInterface.ClassScale.ComunicationMode.Seriale

                _port = New CommunicationInterface.ClassCOMCommunication(_Scale.COM_Port, _Scale.COM_Baudrate, _Scale.COM_Parity, _Scale.COM_Databits, _Scale.COM_StopBits)

            Case CommunicationInterface.ClassScale.ComunicationMode.Socket_TCP

                _port = New CommunicationInterface.ClassTCPCommunication(_Scale.Socket_IPAddress, _Scale.Socket_TCPPort, _Scale.Socket_UseProxy, _Scale.Socket_ProxyAddress, _Scale.Socket_ProxyPort)

            Case CommunicationInterface.ClassScale.ComunicationMode.Socket_UDP

                _port = New CommunicationInterface.ClassUDPCommunication(_Scale.Socket_ProxyAddress, _Scale.Socket_TCPPort)

        End Select

        _port.Connect("")

        Try

            Dim NomeFile As String = My.Application.Info.DirectoryPath + "\" + "Import.txt"
            ' Starts from an empty file, so nothing left by an earlier transfer is read.
            System.IO.File.Delete(NomeFile)

            Dim TestoRicevuto As String = String.Empty
            TestoRicevuto = SendCommand("BRIDGE1", True)

            ' Each reply is trimmed and compared. The copy runs only when a reply reads ON, either
            ' straight after the first ESC #P or after a second one sent on OFF. Any other reply
            ' skips the copy, so the later ReadAllText fails on the missing file and the failure
            ' panel follows.
            If TestoRicevuto.Trim = "OK" Then
                TestoRicevuto = SendCommand(Chr(27) & "#P", False)
            End If

            If TestoRicevuto.Trim = "OFF" Then
                TestoRicevuto = SendCommand(Chr(27) & "#P", False)    'Abilita aggiornamento automatico
            End If

            If TestoRicevuto.Trim = "ON" Then
                CopyScaleFile("PRINTER.TXT", NomeFile)
                SendCommand(Chr(27) & "#P", False)
            End If

            ' The ten-second pause of the Attendere step runs while the port is still open; the
            ' disconnect comes after it.
            _Stato = eStato.Attendere
            CaricaPannello()

            If _port.CommunicationStatus = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then
                _port.Disconnect("")
            End If

            Dim userText As String = System.IO.File.ReadAllText(NomeFile)

            Dim textArray As String() = Split(userText, vbCrLf)

            For Each riga As String In textArray
                _ImportTextsFile.Add(riga)
            Next

            ' Success is set only once Import.txt has been read; the temporary file is removed
            ' afterwards.
            _ImportazioneRiuscita = True
            btnNext.Enabled = True

            System.IO.File.Delete(NomeFile)

        Catch ex As Exception

            ' Closes the port only if it is still connected, then reports the error.
            If _port.CommunicationStatus = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then
                _port.Disconnect("")
            End If

            ToolTip1.SetToolTip(imgDettagliErrore, ex.Message)
            _ImportazioneRiuscita = False
        End Try

        _Stato = eStato.Fine
        CaricaPannello()

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Translates the controls, sets the title and shows the first panel. Any exception shows up in
    ''' a message box, for example when no activity was passed to the constructor and its columns
    ''' cannot be read.
    ''' </summary>
    Private Sub FormInstallazione_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
            Me.Text = Common.NomeProgramma & " - " & LanguageInterface.ModuleLanguage.Languages.GetValue("0491", "Importazione Guidata")
            CaricaPannello()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Common.NomeProgramma)
        End Try

    End Sub

    ''' <summary>
    ''' In Dispositivo, Next moves to ScegliFile, and the closing CaricaPannello call then runs the
    ''' import. In Fine it either saves and closes, or after a failure returns to ScegliFile so the
    ''' same source is imported again into the existing list.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Select Case _Stato
            Case eStato.Dispositivo
                _Stato = eStato.ScegliFile
            Case eStato.ScegliFile
                _ImportTextsFile = New List(Of String)
                _Stato = eStato.Fine
            Case eStato.FileBilancia

            Case eStato.Attendere

            Case eStato.Fine
                If _ImportazioneRiuscita = True Then

                    If chkControlloPesateDoppie.Checked Then

                        _activity.ControlloPesateDoppie = True

                        Try
                            ' With no column selected, reading Indice throws, so an empty field
                            ' name is stored.
                            Dim selezionata As Colonna = cmbCampo.SelectedItem
                            _activity.CampoPesateDoppie = String.Format("DATA{0}", (selezionata.Indice - 1).ToString.PadLeft(2, "0"))
                        Catch ex As Exception
                            _activity.CampoPesateDoppie = ""
                        End Try

                    Else
                        _activity.ControlloPesateDoppie = False
                        _activity.CampoPesateDoppie = ""
                    End If

                    ' Saves the whole activity as XML, named after its scale's description, under
                    ' Configuration\SMConfig\Activities.
                    _activity.Serialize(Common.AppPath & "\Configuration\SMConfig\Activities\" & _activity.ActivityScale.Description & ".xml")

                    Me.Close()
                Else
                    _Stato = eStato.ScegliFile
                End If

        End Select

        CaricaPannello()

    End Sub

    ''' <summary>
    ''' Maps the success flag to the dialog result, so closing the window any way after a successful
    ''' import still returns OK.
    ''' </summary>
    Private Sub FormInstallazione_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If _ImportazioneRiuscita = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    ''' <summary>
    ''' Works out the source from the displayed text: a "USB" prefix means a removable drive. The
    ''' scale-memory caption is recognised in each of the listed languages, and every other entry
    ''' means the choose-file option.
    ''' </summary>
    Private Sub ddlDispositivo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ddlDispositivo.SelectedIndexChanged
        If ddlDispositivo.Text.StartsWith("USB") Then
            _ImportazioneUSB = True
        Else
            _ImportazioneUSB = False
        End If

        If _ImportazioneUSB = False And ddlDispositivo.Text.Contains("Geheugen van de weegschaal") = False And ddlDispositivo.Text.Contains("Memoria Bilancia") = False And ddlDispositivo.Text.Contains("Memory of the Scale") = False And ddlDispositivo.Text.Contains("Mémoire de la balance") = False And ddlDispositivo.Text.Contains("Datenbank der Waage") = False Then
            _ImportazioneDaFile = True
        Else
            _ImportazioneDaFile = False
        End If
    End Sub
#End Region

#Region "Costructors"

    Public Sub New()
        ' Chiamata richiesta dalla finestraazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _activity = Nothing
    End Sub

    ''' <summary>
    ''' The first panel reads this activity's columns and settings, so a real activity is needed
    ''' before the form is shown.
    ''' </summary>
    Public Sub New(ByVal Activity As ClassActivity)
        ' Chiamata richiesta dalla finestraazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _activity = Activity

    End Sub

#End Region

#Region "Controlli"

    Private Sub chkControlloDoppio_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkControlloPesateDoppie.CheckedChanged
        cmbCampo.Enabled = chkControlloPesateDoppie.Checked
    End Sub

#End Region

#Region "Comunicazione Bilancia"

    ''' <summary>
    ''' Sends a text command, adding CRLF when UseTerminator is True, then polls twice at 100 ms,
    ''' stopping early once the text ends in CRLF. A terminated reply loses the CRLF and has commas
    ''' turned into semicolons; for example, "ON" plus CRLF gives "ON". It returns an empty string
    ''' when the port is not connected or on error, and an error also clears the success flag.
    ''' </summary>
    Private Function SendCommand(ByVal CommandName As String, Optional ByVal UseTerminator As Boolean = True) As String
        Dim result As String = String.Empty
        Try
            If _port.CommunicationStatus = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then
                _port.Write(CommandName & IIf(UseTerminator, vbCrLf, String.Empty))

                For count As Integer = 1 To 2
                    Threading.Thread.Sleep(100)
                    result &= _port.Read()
                    If result.EndsWith(vbCrLf) Then Exit For
                Next

                If Not String.IsNullOrEmpty(result) AndAlso result.EndsWith(vbCrLf) Then result = result.Substring(0, result.Length - 2).Replace(",", ";")
            End If
        Catch ex As Exception
            ToolTip1.SetToolTip(imgDettagliErrore, ex.Message)
            _ImportazioneRiuscita = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds the counter digit, the command name, a NUL, then the parameter padded with NULs to
    ''' ParameterLenght. For example, counter 1, "FO", "PRINTER.TXT" and 13 give "1FO", NUL, the 11
    ''' name characters and two NULs. After framing it waits 200 ms, polls up to three times at 100
    ''' ms, and returns the bytes as characters.
    ''' </summary>
    Private Function SendMotorolaCommand(ByVal CommandName As String, Optional ByVal Parameter As String = "", Optional ByVal ParameterLenght As Integer = 0) As String

        Dim Result As String = String.Empty
        Try

            If _port.CommunicationStatus = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then

                _port.WriteBytes(EncodeMessage(StrToBytes(_CommandCounter & CommandName & Chr(0) & Parameter.PadRight(ParameterLenght, Chr(0)))))
                Threading.Thread.Sleep(200)

                Dim bytes(0) As Byte
                For count As Integer = 1 To 3
                    Threading.Thread.Sleep(100)
                    ' Each read replaces the array, so only the first non-empty read is kept.
                    bytes = _port.ReadByte
                    If bytes.Length > 0 Then Exit For
                Next

                Result = BytesToStr(bytes)

                _CommandCounter += 1
                If _CommandCounter > 9 Then _CommandCounter = 1

            End If

        Catch ex As Exception
            ToolTip1.SetToolTip(imgDettagliErrore, ex.Message)
            _ImportazioneRiuscita = False
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Binary variant used for file packets: a 4-byte header (counter digit, two command
    ''' characters, zero) followed by exactly ParameterLenght parameter bytes. It gathers reads
    ''' until the data ends with ETX and returns the reply bytes with no DLE unescaping, so callers
    ''' index the framed reply. It returns Nothing when not connected or on error.
    ''' </summary>
    Private Function SendMotorolaCommandByte(ByVal CommandName As String, ByVal Parameter() As Byte, ByVal ParameterLenght As Integer, Optional ByRef ToString As String = "") As Byte()

        Dim bytes(3) As Byte
        Dim returnBytes() As Byte = Nothing

        Try
            If _port.CommunicationStatus = CommunicationInterface.ClassScale.CommunicationStatus.Connected Then

                ' Pads a short parameter with zeros or cuts a long one; for example, {5} with
                ' length 2 becomes {5, 0}.
                Array.Resize(Parameter, ParameterLenght)

                ' Only the first character is taken, which is the whole counter since it stays
                ' between 1 and 9.
                bytes(0) = StrToBytes(_CommandCounter.ToString)(0)
                bytes(1) = StrToBytes(CommandName.Substring(0, 1))(0)
                bytes(2) = StrToBytes(CommandName.Substring(1, 1))(0)
                bytes(3) = 0


                If Parameter IsNot Nothing Then
                    For count As Integer = 0 To ParameterLenght - 1
                        Array.Resize(bytes, bytes.Length + 1)
                        Try
                            bytes(count + 4) = Parameter(count)
                        Catch ex As Exception
                            bytes(count + 4) = 0
                        End Try
                    Next
                End If

                _port.WriteBytes(EncodeMessage(bytes))
                ' Emptying the request buffer lets the same array collect the reply from its
                ' start.
                Array.Resize(bytes, 0)
                Dim idle As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

                ' Keeps reading until the collected bytes end with ETX (0x03). Fails when no byte
                ' arrives for as long as SendMotorolaCommand waits for its reply (200 + 3 x 100 ms).
                Do
                    Threading.Thread.Sleep(1)

                    Dim bytes1 As Byte() = _port.ReadByte()

                    If bytes1 IsNot Nothing AndAlso bytes1.Length > 0 Then
                        idle.Reset()
                        idle.Start()
                        Dim oldLen As Integer = bytes.Length
                        Array.Resize(bytes, bytes.Length + bytes1.Length)
                        For count As Integer = 0 To bytes1.Length - 1
                            bytes(oldLen + count) = bytes1(count)
                        Next
                    ElseIf idle.ElapsedMilliseconds > 500 Then
                        Throw New TimeoutException()
                    End If
                Loop Until bytes.Length > 0 AndAlso bytes(bytes.Length - 1) = &H3

                returnBytes = bytes

                ' The decoded reply is always written back to the passed string.
                ToString = BytesToStr(bytes)

                _CommandCounter += 1
                If _CommandCounter > 9 Then _CommandCounter = 1
            End If
        Catch ex As Exception
            ToolTip1.SetToolTip(imgDettagliErrore, ex.Message)
            _ImportazioneRiuscita = False
        End Try

        Return returnBytes

    End Function

    ''' <summary>
    ''' Maps each byte to the character with the same code, 0 to 255. StrToBytes does the reverse,
    ''' so text in that range round-trips between the two.
    ''' </summary>
    Private Function BytesToStr(ByVal bytes As Byte()) As String

        Dim Result As String = String.Empty
        For Each b In bytes
            Result += ChrW(b)
        Next
        Return Result

    End Function

    Private Function StrToBytes(ByVal str As String) As Byte()

        Dim Result(str.Length - 1) As Byte
        For count As Integer = 0 To str.Length - 1
            Result(count) = AscW(str(count))
        Next
        Return Result

    End Function

    ''' <summary>
    ''' Opens the named scale file with FO (name padded to 13 characters), then asks for packets
    ''' with FB until the last-packet mark, and finally sends FC. Each packet's text is appended to
    ''' dest and to the wait text box. The FB parameter is FF,0 over serial and 5,0 on the other
    ''' modes.
    ''' </summary>
    Private Sub CopyScaleFile(ByVal filename As String, ByVal dest As String)

        Dim Result As String = ""
        Dim bytes(0) As Byte
        Dim packetinfo(0) As Byte

        Result = SendMotorolaCommand("FO", filename, 13)

        Try
            Do
                If _Scale.CommunicationMode = CommunicationInterface.ClassScale.ComunicationMode.Seriale Then
                    ' Result is passed by reference and overwritten with each reply's text.
                    bytes = SendMotorolaCommandByte("FB", {&HFF, 0}, 2, Result)
                Else
                    bytes = SendMotorolaCommandByte("FB", {5, 0}, 2, Result)
                End If

                Try
                    ' Drops the first 9 and the last 3 characters of the reply text; only what
                    ' remains is stored.
                    Result = Result.Substring(9)
                    Result = Result.Substring(0, Result.Length - 3)
                    System.IO.File.AppendAllText(dest, Result)
                    txtWaitImport.Text &= Result
                    txtWaitImport.Invalidate()
                    Application.DoEvents()
                    ' A reply whose byte 6 is 1 marks the last packet. A reply too short to trim
                    ' or index ends the transfer and discards the partial copy.
                    If bytes(6) = 1 Then Exit Do
                Catch ex As Exception
                    System.IO.File.Delete(dest)
                    Exit Do
                End Try

            Loop

        Catch ex As Exception
        End Try

        SendMotorolaCommand("FC")

    End Sub

    ''' <summary>
    ''' Frames a message as STX, the message bytes, the low then the high byte of the
    ''' CRC16.Calculate value over the message, then ETX. Each data or CRC byte flagged by IsToMask
    ''' gets a DLE (0x10) before it and bit 0x80 set. For example, data 0x31, 0x02 becomes 0x02,
    ''' 0x31, 0x10, 0x82, the CRC bytes, 0x03.
    ''' </summary>
    Public Function EncodeMessage(ByVal msg() As Byte) As Byte()

        ' For n message bytes the worst case is 2n+6 bytes (every data and CRC byte escaped, plus
        ' STX and ETX), which fits in 2n+11.
        Dim Result(msg.Length * 2 + 10) As Byte

        Dim count As Integer = 1

        Dim preset As UInt16 = 33800
        Dim initval As UInt16 = 57034
        Dim data As Byte

        Dim crc As UInt16 = CRC16.Calculate(msg, msg.Length, preset, initval)

        CRC16.Calc(msg, msg.Length, initval)

        Result(0) = &H2S

        For c = 0 To msg.Length - 1

            data = msg(c)

            If IsToMask(data) Then
                Result(count) = &H10              ' DLE Data Link Escape
                count += 1
                data = CByte(data Or &H80)
            End If

            Result(count) = data
            count += 1

        Next

        data = CByte(crc And &HFF)

        If IsToMask(data) Then
            Result(count) = &H10              ' DLE Data Link Escape
            count += 1
            data = CByte(data Or &H80)
        End If

        Result(count) = data
        count += 1

        data = CByte(crc >> 8)

        If IsToMask(data) Then
            Result(count) = &H10              ' DLE Data Link Escape
            count += 1
            data = CByte(data Or &H80)
        End If

        Result(count) = data
        count += 1

        Result(count) = &H3S
        ' Keeps elements 0 to count, so the array ends at the ETX just written.
        ReDim Preserve Result(count)

        Return Result

    End Function

    ''' <summary>
    ''' True for STX (0x02), ETX (0x03) and 0x0A, the values EncodeMessage escapes so they never
    ''' appear raw between the frame's own STX and ETX.
    ''' </summary>
    Private Function IsToMask(ByVal val As Byte) As Boolean

        Dim Result As Boolean = False
        Dim bytesToEncode() As Byte = {&H2S, &H3S, &HAS}

        For count As Integer = 0 To bytesToEncode.Length - 1
            If val = bytesToEncode(count) Then
                Result = True
                Exit For
            End If
        Next

        Return Result

    End Function

#End Region

End Class
