Imports System.IO
Imports System.IO.Ports
Imports CommunicationInterface
Imports CommunicationInterface.ClassScale
Imports LanguageInterface

Partial Public Class FormWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection of the new scale, kept from AssegnaNomeBilancia until SalvaDati writes it
    ''' to Configuration\ComConfig\Scales\&lt;name&gt;.xml.
    ''' </summary>
    Private _Configurazione As ClassDeSerConfiguration = Nothing

#Region "Proprieta pubbliche"

    ''' <summary>
    ''' True runs the four steps of the wizard; False edits the single page of modificaStato.
    ''' </summary>
    Public Property WizardConfigurazione() As Boolean
        Get
            Return _WizardConfigurazione
        End Get
        Set(ByVal value As Boolean)
            _WizardConfigurazione = value
        End Set
    End Property

    Public Property modificaStato() As Integer
        Get
            Return _modificaStato
        End Get
        Set(ByVal value As Integer)
            _modificaStato = value
        End Set
    End Property

    Public Property NomeBilancia() As String
        Get
            Return _NomeBilancia
        End Get
        Set(ByVal value As String)
            _NomeBilancia = value
        End Set
    End Property

    Public Property TipoBilancia() As String
        Get
            Return _TipoBilancia
        End Get
        Set(ByVal value As String)
            _TipoBilancia = value
        End Set
    End Property

    ''' <summary>
    ''' The scale being edited. It hides Control.Scale, which the wizard does not use.
    ''' </summary>
    Public Shadows Property Scale() As CommunicationInterface.ClassScale
        Get
            Return _Scale
        End Get
        Set(ByVal value As CommunicationInterface.ClassScale)
            _Scale = value
        End Set
    End Property

    ''' <summary>
    ''' On first use, leaving the wizard before the last step asks to quit the application.
    ''' </summary>
    Public WriteOnly Property PrimoUtilizzo() As Boolean
        Set(ByVal value As Boolean)
            _PrimoUtilizzo = value
        End Set
    End Property

    ''' <summary>
    ''' The COM ports already used by the configured scales.
    ''' </summary>
    Public WriteOnly Property ComScalesConnectedList() As List(Of String)
        Set(ByVal value As List(Of String))
            _ComScalesConnectedList = value
        End Set
    End Property

#End Region

#Region "Pannelli"

    ''' <summary>
    ''' Shows the panel of the current step with its title, step number and buttons.
    ''' </summary>
    Private Sub CaricaPannello()
        pnlLingua.Visible = (m_stato = eInstallazione.Lingua)
        pnlBilancia.Visible = (m_stato = eInstallazione.Bilancia)
        pnlFunzionamento.Visible = (m_stato = eInstallazione.Funzionamento)
        pnlSalvataggio.Visible = (m_stato = eInstallazione.Salvataggio)
        btnAdvance.Visible = pnlBilancia.Visible
        btnNext.Enabled = True

        Select Case m_stato
            Case eInstallazione.Lingua
                UcTitolo.Caption = Languages.GetValue("0301", "Benvenuto, seleziona la lingua predefinita")
                If ddlLingua.DataSource Is Nothing Then
                    ' Binding the list selects its first language, so the current one is read first.
                    Dim Lingua As Integer = Languages.SelectedLanguage.IndexValue
                    ddlLingua.DisplayMember = "Description"
                    ddlLingua.ValueMember = "IndexValue"
                    ddlLingua.DataSource = Languages
                    ddlLingua.SelectedValue = Lingua
                End If
            Case eInstallazione.Bilancia
                UcTitolo.Caption = Languages.GetValue("0305", "Ricerca della bilancia")
                If ddlCOM.Items.Count = 0 Then
                    ddlCOM.Items.AddRange(SerialPort.GetPortNames())
                    ddlCOMBaudrade.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
                    ddlCOMParita.Items.AddRange(New Object() {Parity.None, Parity.Odd, Parity.Even, Parity.Mark, Parity.Space})
                    ddlCOMBitDato.Items.AddRange(New Object() {"7", "8"})
                    ddlCOMBitStop.Items.AddRange(New Object() {"1", "2"})
                    If ddlCOM.Items.Count > 0 Then ddlCOM.SelectedIndex = 0
                    ddlCOMBaudrade.Text = "9600"
                    ddlCOMParita.SelectedIndex = 0
                    ddlCOMBitDato.Text = "8"
                    ddlCOMBitStop.Text = "1"
                End If
            Case eInstallazione.Funzionamento
                UcTitolo.Caption = Languages.GetValue("0322", "Modalità di funzionamento")
                ' Without a parser for the scale only the scale itself can send the data.
                rdbFunzionamentoPC.Enabled = Not _SoloLavoroBilancia
                If _SoloLavoroBilancia Then rdbFunzionamentoBilancia.Checked = True
            Case eInstallazione.Salvataggio
                UcTitolo.Caption = Languages.GetValue("0323", "Salvataggio dei dati")
        End Select

        If WizardConfigurazione Then
            UcStep.Caption = Languages.GetValue("0302", "Passo:") & " " & (m_stato + 1) & "/4"
            btnBack.Text = Languages.GetValue("0230", "Indietro")
            btnNext.Text = IIf(m_stato = eInstallazione.Salvataggio, Languages.GetValue("0324", "Fine"), Languages.GetValue("0303", "Avanti"))
        Else
            UcStep.Caption = String.Empty
            btnBack.Text = Languages.GetValue("0456", "Annulla")
            btnNext.Text = Languages.GetValue("0455", "Salva")
        End If
    End Sub

#End Region

#Region "Bilancia"

    ''' <summary>
    ''' Sends VER (after the 485 address, if any) and returns the reply without CRLF, for example
    ''' "01VER,1.00,STANDIN", or an empty string when the port is not connected or nothing came back.
    ''' </summary>
    Private Function TestaPorta(ByVal Porta As CommunicationInterface.InterfacePort, ByVal Indirizzo485 As String) As String
        Dim Risp As String = String.Empty
        If Porta.CommunicationStatus = CommunicationStatus.Connected Then
            Porta.Write(Indirizzo485 & "VER" & vbCrLf)
            For i As Integer = 1 To 4
                System.Threading.Thread.Sleep(100)
                Risp = Risp & Porta.Read()
                If Risp.EndsWith(vbCrLf) OrElse _Ricerca.Abort Then Exit For
            Next
            If Risp.EndsWith(vbCrLf) Then Risp = Risp.Substring(0, Risp.Length - 2)
            ' Stop in FormRicerca ends the test as if the scale had not answered.
            If _Ricerca.Abort Then Risp = String.Empty
        End If
        Return Risp
    End Function

    ''' <summary>
    ''' FormRicerca runs on its own thread while the connection test holds this one: it is created
    ''' there, so that its timer ticks there, shows StatusContent and closes it once CloseMe is set.
    ''' </summary>
    Private _Ricerca As FormRicerca = Nothing
    Private _RicercaThread As System.Threading.Thread = Nothing

    Private Sub ApriRicerca(ByVal Test As String)
        Dim Pronta As New System.Threading.ManualResetEvent(False)
        _RicercaThread = New System.Threading.Thread(Sub()
                                                         _Ricerca = New FormRicerca With {.StatusContent = Test}
                                                         Pronta.Set()
                                                         Application.Run(_Ricerca)
                                                     End Sub)
        _RicercaThread.SetApartmentState(System.Threading.ApartmentState.STA)
        _RicercaThread.IsBackground = True
        _RicercaThread.Start()
        Pronta.WaitOne()
    End Sub

    Private Sub ChiudiRicerca()
        _Ricerca.CloseMe = True
        _RicercaThread.Join()
    End Sub

    ''' <summary>
    ''' True when the parser file of the scale type, &lt;type&gt;.xml, is in the parser folder.
    ''' </summary>
    Private Function ControllaParser() As Boolean
        Return Not String.IsNullOrEmpty(_TipoBilancia) AndAlso File.Exists(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Parser\" & _TipoBilancia & ".xml")
    End Function

    ''' <summary>
    ''' Names the scale found by the test or the search and keeps its connection for SalvaDati. A
    ''' name already used by another scale gets a number ("STANDIN_2"); without a name the wizard
    ''' stays on the scale step.
    ''' </summary>
    Private Sub AssegnaNomeBilancia()
        If String.IsNullOrEmpty(_NomeBilancia) Then
            MsgBox(Languages.GetValue("0325", "Nessuna bilancia trovata: eseguire il test o la ricerca"), MsgBoxStyle.Exclamation, NomeProgramma)
            m_stato = eInstallazione.Bilancia
            Exit Sub
        End If

        Dim Nome As String = _NomeBilancia
        Dim n As Integer = 1
        Do While File.Exists(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Scales\" & Nome & ".xml")
            n += 1
            Nome = _NomeBilancia & "_" & n
        Loop
        _NomeBilancia = Nome

        _Configurazione = New ClassDeSerConfiguration
        With _Configurazione
            .Description = _NomeBilancia
            .CommunicationMode = IIf(UsaTCP, ComunicationMode.UseTCP, ComunicationMode.UseCOM)
            .COM_Port = COM
            .COM_Baudrate = BAUDRATE
            .COM_Parity = PARITA
            .COM_Databits = DATABIT
            .COM_StopBits = STOPBIT
            .Socket_IPAddress = INDIRIZZOIP
            .Socket_TCPPort = CStr(PORTAIP)
            .Address485 = IIf(chk485.Checked, txt485.Text, "")
            .CommandTerminator = GetEncodedSuffix(vbCrLf)
            .ReceivingSuffix = GetEncodedSuffix(vbCrLf)
        End With
    End Sub

    ''' <summary>
    ''' Takes the name and the connection from the advanced configuration dialog.
    ''' </summary>
    Private Sub AssegnaNomeBilancia(ByVal Configurazione As FormConfiguration)
        _NomeBilancia = Configurazione.ConfigurationFileName
        _Configurazione = New ClassDeSerConfiguration(Configurazione.UCCommunication)
        _Configurazione.Description = _NomeBilancia
        _Configurazione.Capacities = Configurazione.Capacities
        CaricaConnessione(_Configurazione)
    End Sub

    ''' <summary>
    ''' Takes the connection that ControllaAlibi opens from a scale or a scale configuration, which
    ''' name their settings alike.
    ''' </summary>
    Private Sub CaricaConnessione(ByVal Connessione As Object)
        UsaCom = (Connessione.CommunicationMode = ComunicationMode.UseCOM)
        UsaTCP = Not UsaCom
        COM = Connessione.COM_Port
        BAUDRATE = Connessione.COM_Baudrate
        PARITA = Connessione.COM_Parity
        DATABIT = Connessione.COM_Databits
        STOPBIT = Connessione.COM_StopBits
        INDIRIZZOIP = Connessione.Socket_IPAddress
        PORTAIP = CInt(Val(Connessione.Socket_TCPPort))
    End Sub

    ''' <summary>
    ''' Undoes AssegnaNomeBilancia when going back to the scale step.
    ''' </summary>
    Private Sub EliminaBilancia()
        _Configurazione = Nothing
        _NomeBilancia = _TipoBilancia
    End Sub

#End Region

#Region "Dati"

    ''' <summary>
    ''' Shows the path of the data file. A folder gets the file &lt;name&gt;.&lt;type&gt; inside it.
    ''' </summary>
    Private Sub SetFileSalvataggio(ByVal Percorso As String)
        If Directory.Exists(Percorso) Then Percorso = Percorso & "\" & _NomeBilancia & "." & ddlTipoFileSalvataggio.Text.Substring(0, 3).ToLower
        m_PathSalvataggioFile = Percorso
        lblPathFile.Text = Percorso
    End Sub

    ''' <summary>
    ''' Shows the settings of the scale's activity, Configuration\SMConfig\Activities\&lt;name&gt;.xml,
    ''' and takes the connection of the scale being edited.
    ''' </summary>
    Private Sub CaricaDati()
        Activity = ClassActivity.Deserialize(AppPath & "\Configuration\SMConfig\Activities\" & _NomeBilancia & ".xml")
        If Activity Is Nothing Then Activity = New ClassActivity

        If Scale IsNot Nothing Then CaricaConnessione(Scale)

        With Activity
            rdbFunzionamentoPC.Checked = .daPC
            rdbFunzionamentoBilancia.Checked = .daBilancia
            ddlSeparatore.Text = .Separatore
            chkMultilineTerminator.Checked = .UseMultilineTerminator
            txtMultilineTerminator.Text = .MultilineTerminator
            rdbTastiPC.Checked = .AbilitaTastiRichiesta
            ddlTastiRichiesta.Text = .TastoModifiRichiesta
            ddlTastiRichiesta2.Text = .TastoRichiesta
            chkPID.Checked = .PID
            rdbTempoPC.Checked = .AbilitaTempoRichiesta
            rdbMinutiTempo.Checked = .AbiltaTempoRichiestaMinuti
            rdbSecondiTempo.Checked = .AbiltaTempoRichiestaSecondi
            rdbMillisecondiTempo.Checked = .AbiltaTempoRichiestaMillisecondi
            nboxMinuti.Value = .MinutiRichiesta
            nboxSecondi.Value = .SecondiRichiesta
            nboxMillisecondi.Value = .MillisecondiRichiesta
            chkGiornalieroTempo.Checked = .AbilitaGiornalieroRichiesta
            txtInizioTempo.Text = .OrarioInizioRichiesta.ToString("HH:mm")
            txtFineTempo.Text = .OrarioFineRichiesta.ToString("HH:mm")

            chkSalvataggioFile.Checked = .AbilitaSalvataggioFile
            ddlTipoFileSalvataggio.Text = .TipoSalvataggioFile
            rdbSalvataggioFileAutomatico.Checked = .SalvataggioFileAutomatico
            rdbSalvataggioFileSelezionato.Checked = .AbilitaSalvataggioFile And Not .SalvataggioFileAutomatico
            chkSalvataggioFileSeparati.Checked = .SalvataggioFileAutomaticoFileSeparati
            SetFileSalvataggio(.NomeSalvataggioFile)
            chkDbSave.Checked = .SalvataggioDb
            chkStampa.Checked = .StampaEtichetta
            ddlEtichette.Text = .NomeEtichetta
            ddlStampanti.Text = .NomeStampante
            chkStampaFile.Checked = .StampaEtichettaFile
            cmbCampi.Text = .CampoStampa
            cmbStampantiFile.Text = .NomeStampanteFile
        End With
    End Sub

    ''' <summary>
    ''' Writes the controls into the activity of the scale, Configuration\SMConfig\Activities\&lt;name&gt;.xml,
    ''' and, for a new scale, its connection into Configuration\ComConfig\Scales\&lt;name&gt;.xml. A
    ''' scale that has no alibi memory cannot give the PID.
    ''' </summary>
    Private Sub SalvaDati()
        If Activity Is Nothing Then Activity = ClassActivity.Deserialize(AppPath & "\Configuration\SMConfig\Activities\" & _NomeBilancia & ".xml")
        If Activity Is Nothing Then Activity = New ClassActivity

        If chkPID.Checked AndAlso Not ControllaAlibi() Then
            MsgBox(Languages.GetValue("0326", "La bilancia non ha la memoria alibi: il PID non verrà richiesto"), MsgBoxStyle.Exclamation, NomeProgramma)
            chkPID.Checked = False
        End If

        With Activity
            .daPC = rdbFunzionamentoPC.Checked
            .daBilancia = rdbFunzionamentoBilancia.Checked
            .SoloAscolto = rdbFunzionamentoBilancia.Checked
            .Separatore = ddlSeparatore.Text
            .UseMultilineTerminator = chkMultilineTerminator.Checked
            .MultilineTerminator = txtMultilineTerminator.Text
            .AbilitaTastiRichiesta = rdbTastiPC.Checked
            .TastoModifiRichiesta = ddlTastiRichiesta.Text
            .TastoRichiesta = ddlTastiRichiesta2.Text
            .PID = chkPID.Checked
            .AbilitaTempoRichiesta = rdbTempoPC.Checked
            .AbiltaTempoRichiestaMinuti = rdbMinutiTempo.Checked
            .AbiltaTempoRichiestaSecondi = rdbSecondiTempo.Checked
            .AbiltaTempoRichiestaMillisecondi = rdbMillisecondiTempo.Checked
            .MinutiRichiesta = nboxMinuti.Value
            .SecondiRichiesta = nboxSecondi.Value
            .MillisecondiRichiesta = nboxMillisecondi.Value
            .AbilitaGiornalieroRichiesta = chkGiornalieroTempo.Checked
            If IsDate(txtInizioTempo.Text) Then .OrarioInizioRichiesta = CDate(txtInizioTempo.Text)
            If IsDate(txtFineTempo.Text) Then .OrarioFineRichiesta = CDate(txtFineTempo.Text)

            .AbilitaSalvataggioFile = chkSalvataggioFile.Checked
            .TipoSalvataggioFile = ddlTipoFileSalvataggio.Text
            .SalvataggioFileAutomatico = rdbSalvataggioFileAutomatico.Checked
            .SalvataggioFileAutomaticoFileSeparati = chkSalvataggioFileSeparati.Checked
            .NomeSalvataggioFile = m_PathSalvataggioFile
            .SalvataggioDb = chkDbSave.Checked
            .StampaEtichetta = chkStampa.Checked
            .NomeEtichetta = ddlEtichette.Text
            .NomeStampante = ddlStampanti.Text
            .StampaEtichettaFile = chkStampaFile.Checked
            .CampoStampa = cmbCampi.Text
            .NomeStampanteFile = cmbStampantiFile.Text
        End With

        Directory.CreateDirectory(AppPath & "\Configuration\SMConfig\Activities")
        Activity.Serialize(AppPath & "\Configuration\SMConfig\Activities\" & _NomeBilancia & ".xml")

        If _Configurazione IsNot Nothing Then
            _Configurazione.OnlyListen = Activity.SoloAscolto
            _Configurazione.Alibi = Activity.PID
            _Configurazione.SerializeConfig(My.Application.Info.DirectoryPath & "\Configuration\ComConfig\Scales\" & _NomeBilancia & ".xml")
        End If
    End Sub

#End Region

End Class
