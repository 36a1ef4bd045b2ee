Partial Class FormWizard
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormWizard))
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.pnlLingua = New System.Windows.Forms.Panel
        Me.ddlLingua = New System.Windows.Forms.ComboBox
        Me.lblLingua = New System.Windows.Forms.Label
        Me.pnlBilancia = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txt485 = New System.Windows.Forms.TextBox
        Me.chk485 = New System.Windows.Forms.CheckBox
        Me.ddlCOMBitStop = New System.Windows.Forms.ComboBox
        Me.ddlCOMBitDato = New System.Windows.Forms.ComboBox
        Me.ddlCOMParita = New System.Windows.Forms.ComboBox
        Me.ddlCOMBaudrade = New System.Windows.Forms.ComboBox
        Me.ddlCOM = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPorta = New System.Windows.Forms.TextBox
        Me.txtIP = New System.Windows.Forms.TextBox
        Me.lblPorta = New System.Windows.Forms.Label
        Me.lblIP = New System.Windows.Forms.Label
        Me.btnTestConnessione = New System.Windows.Forms.Button
        Me.rdbTCPIP = New System.Windows.Forms.RadioButton
        Me.rdbCOM = New System.Windows.Forms.RadioButton
        Me.btnRicercaManuale = New System.Windows.Forms.Button
        Me.btnRicercaAutomatica = New System.Windows.Forms.Button
        Me.pnlFunzionamento = New System.Windows.Forms.Panel
        Me.txtMultilineTerminator = New System.Windows.Forms.TextBox
        Me.chkMultilineTerminator = New System.Windows.Forms.CheckBox
        Me.pnlFunzionamentoDaPc = New System.Windows.Forms.Panel
        Me.rdbTempoPC = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.txtFineTempo = New System.Windows.Forms.MaskedTextBox
        Me.txtInizioTempo = New System.Windows.Forms.MaskedTextBox
        Me.nboxMillisecondi = New System.Windows.Forms.NumericUpDown
        Me.nboxSecondi = New System.Windows.Forms.NumericUpDown
        Me.nboxMinuti = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.rdbMillisecondiTempo = New System.Windows.Forms.RadioButton
        Me.chkGiornalieroTempo = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.rdbSecondiTempo = New System.Windows.Forms.RadioButton
        Me.rdbMinutiTempo = New System.Windows.Forms.RadioButton
        Me.rdbTastiPC = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkPID = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.ddlTastiRichiesta2 = New System.Windows.Forms.ComboBox
        Me.ddlTastiRichiesta = New System.Windows.Forms.ComboBox
        Me.ddlSeparatore = New System.Windows.Forms.ComboBox
        Me.lblSeparatore = New System.Windows.Forms.Label
        Me.lblDaBilancia = New System.Windows.Forms.Label
        Me.rdbFunzionamentoBilancia = New System.Windows.Forms.RadioButton
        Me.rdbFunzionamentoPC = New System.Windows.Forms.RadioButton
        Me.pnlSalvataggio = New System.Windows.Forms.Panel
        Me.chkStampaFile = New System.Windows.Forms.CheckBox
        Me.gbStampaFile = New System.Windows.Forms.GroupBox
        Me.cmbStampantiFile = New System.Windows.Forms.ComboBox
        Me.lblStampantiFile = New System.Windows.Forms.Label
        Me.lblCampo = New System.Windows.Forms.Label
        Me.cmbCampi = New System.Windows.Forms.ComboBox
        Me.chkStampa = New System.Windows.Forms.CheckBox
        Me.gbStampa = New System.Windows.Forms.GroupBox
        Me.ddlStampanti = New System.Windows.Forms.ComboBox
        Me.lblStampante = New System.Windows.Forms.Label
        Me.lblEtichetta = New System.Windows.Forms.Label
        Me.ddlEtichette = New System.Windows.Forms.ComboBox
        Me.chkDbSave = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkSalvataggioFileSeparati = New System.Windows.Forms.CheckBox
        Me.lblPathFile = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnSelezionaPathSalvataggio = New System.Windows.Forms.Button
        Me.rdbSalvataggioFileAutomatico = New System.Windows.Forms.RadioButton
        Me.rdbSalvataggioFileSelezionato = New System.Windows.Forms.RadioButton
        Me.ddlTipoFileSalvataggio = New System.Windows.Forms.ComboBox
        Me.chkSalvataggioFile = New System.Windows.Forms.CheckBox
        Me.UcStep = New CommunicationInterface.UCGradientLabel
        Me.UcBar = New CommunicationInterface.UCGradientLabel
        Me.UcTitolo = New CommunicationInterface.UCGradientLabel
        Me.btnAdvance = New System.Windows.Forms.Button
        Me.pnlLingua.SuspendLayout()
        Me.pnlBilancia.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlFunzionamento.SuspendLayout()
        Me.pnlFunzionamentoDaPc.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.nboxMillisecondi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nboxSecondi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nboxMinuti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.pnlSalvataggio.SuspendLayout()
        Me.gbStampaFile.SuspendLayout()
        Me.gbStampa.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        'btnNext
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Image = My.Resources.Resources._next
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.Location = New System.Drawing.Point(457, 434)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(110, 45)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNext.UseVisualStyleBackColor = True
        'btnBack
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.Image = My.Resources.Resources.back
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBack.Location = New System.Drawing.Point(341, 434)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(110, 45)
        Me.btnBack.TabIndex = 7
        Me.btnBack.Tag = ""
        Me.btnBack.Text = "Back"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBack.UseVisualStyleBackColor = True
        'pnlLingua
        Me.pnlLingua.Controls.Add(Me.ddlLingua)
        Me.pnlLingua.Controls.Add(Me.lblLingua)
        Me.pnlLingua.Location = New System.Drawing.Point(3, 81)
        Me.pnlLingua.Name = "pnlLingua"
        Me.pnlLingua.Size = New System.Drawing.Size(568, 335)
        Me.pnlLingua.TabIndex = 8
        'ddlLingua
        Me.ddlLingua.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlLingua.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlLingua.FormattingEnabled = True
        Me.ddlLingua.Location = New System.Drawing.Point(203, 14)
        Me.ddlLingua.Name = "ddlLingua"
        Me.ddlLingua.Size = New System.Drawing.Size(258, 28)
        Me.ddlLingua.TabIndex = 1
        'lblLingua
        Me.lblLingua.AutoSize = True
        Me.lblLingua.BackColor = System.Drawing.Color.Transparent
        Me.lblLingua.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLingua.Location = New System.Drawing.Point(9, 17)
        Me.lblLingua.Name = "lblLingua"
        Me.lblLingua.Size = New System.Drawing.Size(191, 20)
        Me.lblLingua.TabIndex = 0
        Me.lblLingua.Tag = "0304"
        Me.lblLingua.Text = "La tua lingua utilizzata è : "
        'pnlBilancia
        Me.pnlBilancia.Controls.Add(Me.Label14)
        Me.pnlBilancia.Controls.Add(Me.GroupBox1)
        Me.pnlBilancia.Controls.Add(Me.btnRicercaManuale)
        Me.pnlBilancia.Controls.Add(Me.btnRicercaAutomatica)
        Me.pnlBilancia.Location = New System.Drawing.Point(3, 81)
        Me.pnlBilancia.Name = "pnlBilancia"
        Me.pnlBilancia.Size = New System.Drawing.Size(568, 335)
        Me.pnlBilancia.TabIndex = 9
        Me.pnlBilancia.Visible = False
        'Label14
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Location = New System.Drawing.Point(251, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(305, 45)
        Me.Label14.TabIndex = 30
        Me.Label14.Tag = ""
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.txt485)
        Me.GroupBox1.Controls.Add(Me.chk485)
        Me.GroupBox1.Controls.Add(Me.ddlCOMBitStop)
        Me.GroupBox1.Controls.Add(Me.ddlCOMBitDato)
        Me.GroupBox1.Controls.Add(Me.ddlCOMParita)
        Me.GroupBox1.Controls.Add(Me.ddlCOMBaudrade)
        Me.GroupBox1.Controls.Add(Me.ddlCOM)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtPorta)
        Me.GroupBox1.Controls.Add(Me.txtIP)
        Me.GroupBox1.Controls.Add(Me.lblPorta)
        Me.GroupBox1.Controls.Add(Me.lblIP)
        Me.GroupBox1.Controls.Add(Me.btnTestConnessione)
        Me.GroupBox1.Controls.Add(Me.rdbTCPIP)
        Me.GroupBox1.Controls.Add(Me.rdbCOM)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(6, 119)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(558, 213)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "0308"
        Me.GroupBox1.Text = "Impostazioni Manuali : "
        'txt485
        Me.txt485.Enabled = False
        Me.txt485.Location = New System.Drawing.Point(519, 133)
        Me.txt485.MaxLength = 2
        Me.txt485.Name = "txt485"
        Me.txt485.Size = New System.Drawing.Size(27, 20)
        Me.txt485.TabIndex = 31
        Me.txt485.Text = "00"
        Me.txt485.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'chk485
        Me.chk485.Location = New System.Drawing.Point(396, 132)
        Me.chk485.Name = "chk485"
        Me.chk485.Size = New System.Drawing.Size(116, 24)
        Me.chk485.TabIndex = 30
        Me.chk485.Tag = "0084"
        Me.chk485.Text = "Indirizzo 485"
        Me.chk485.UseVisualStyleBackColor = True
        'ddlCOMBitStop
        Me.ddlCOMBitStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCOMBitStop.Enabled = False
        Me.ddlCOMBitStop.FormattingEnabled = True
        Me.ddlCOMBitStop.Location = New System.Drawing.Point(114, 182)
        Me.ddlCOMBitStop.Name = "ddlCOMBitStop"
        Me.ddlCOMBitStop.Size = New System.Drawing.Size(77, 21)
        Me.ddlCOMBitStop.TabIndex = 29
        'ddlCOMBitDato
        Me.ddlCOMBitDato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCOMBitDato.Enabled = False
        Me.ddlCOMBitDato.FormattingEnabled = True
        Me.ddlCOMBitDato.Location = New System.Drawing.Point(114, 149)
        Me.ddlCOMBitDato.Name = "ddlCOMBitDato"
        Me.ddlCOMBitDato.Size = New System.Drawing.Size(77, 21)
        Me.ddlCOMBitDato.TabIndex = 28
        'ddlCOMParita
        Me.ddlCOMParita.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCOMParita.Enabled = False
        Me.ddlCOMParita.FormattingEnabled = True
        Me.ddlCOMParita.Location = New System.Drawing.Point(114, 116)
        Me.ddlCOMParita.Name = "ddlCOMParita"
        Me.ddlCOMParita.Size = New System.Drawing.Size(77, 21)
        Me.ddlCOMParita.TabIndex = 27
        'ddlCOMBaudrade
        Me.ddlCOMBaudrade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCOMBaudrade.Enabled = False
        Me.ddlCOMBaudrade.FormattingEnabled = True
        Me.ddlCOMBaudrade.Location = New System.Drawing.Point(114, 83)
        Me.ddlCOMBaudrade.Name = "ddlCOMBaudrade"
        Me.ddlCOMBaudrade.Size = New System.Drawing.Size(77, 21)
        Me.ddlCOMBaudrade.TabIndex = 26
        'ddlCOM
        Me.ddlCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCOM.Enabled = False
        Me.ddlCOM.FormattingEnabled = True
        Me.ddlCOM.Location = New System.Drawing.Point(114, 51)
        Me.ddlCOM.Name = "ddlCOM"
        Me.ddlCOM.Size = New System.Drawing.Size(77, 21)
        Me.ddlCOM.TabIndex = 25
        'Label5
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(6, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 16)
        Me.Label5.TabIndex = 24
        Me.Label5.Tag = "0319"
        Me.Label5.Text = "Bit di Stop:"
        'Label4
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Enabled = False
        Me.Label4.Location = New System.Drawing.Point(6, 152)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Tag = "0318"
        Me.Label4.Text = "Bit di Dato:"
        'Label3
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Enabled = False
        Me.Label3.Location = New System.Drawing.Point(6, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 16)
        Me.Label3.TabIndex = 22
        Me.Label3.Tag = "0317"
        Me.Label3.Text = "Parità:"
        'Label2
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(6, 86)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 16)
        Me.Label2.TabIndex = 21
        Me.Label2.Tag = "0316"
        Me.Label2.Text = "Baudrate:"
        'Label1
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(6, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Tag = "0315"
        Me.Label1.Text = "Porta Seriale:"
        'txtPorta
        Me.txtPorta.Enabled = False
        Me.txtPorta.Location = New System.Drawing.Point(288, 81)
        Me.txtPorta.Name = "txtPorta"
        Me.txtPorta.Size = New System.Drawing.Size(90, 20)
        Me.txtPorta.TabIndex = 17
        'txtIP
        Me.txtIP.Enabled = False
        Me.txtIP.Location = New System.Drawing.Point(288, 53)
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(90, 20)
        Me.txtIP.TabIndex = 16
        'lblPorta
        Me.lblPorta.BackColor = System.Drawing.Color.Transparent
        Me.lblPorta.Enabled = False
        Me.lblPorta.Location = New System.Drawing.Point(211, 84)
        Me.lblPorta.Name = "lblPorta"
        Me.lblPorta.Size = New System.Drawing.Size(70, 16)
        Me.lblPorta.TabIndex = 14
        Me.lblPorta.Tag = "0314"
        Me.lblPorta.Text = "Porta:"
        'lblIP
        Me.lblIP.BackColor = System.Drawing.Color.Transparent
        Me.lblIP.Enabled = False
        Me.lblIP.Location = New System.Drawing.Point(211, 58)
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(70, 16)
        Me.lblIP.TabIndex = 12
        Me.lblIP.Tag = "0313"
        Me.lblIP.Text = "Indirizzo IP:"
        'btnTestConnessione
        Me.btnTestConnessione.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTestConnessione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTestConnessione.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.btnTestConnessione.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTestConnessione.Location = New System.Drawing.Point(359, 160)
        Me.btnTestConnessione.Name = "Button1"
        Me.btnTestConnessione.Size = New System.Drawing.Size(194, 45)
        Me.btnTestConnessione.TabIndex = 11
        Me.btnTestConnessione.Tag = "0312"
        Me.btnTestConnessione.Text = "Test Connessione"
        Me.btnTestConnessione.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTestConnessione.UseVisualStyleBackColor = True
        'rdbTCPIP
        Me.rdbTCPIP.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbTCPIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbTCPIP.Location = New System.Drawing.Point(214, 19)
        Me.rdbTCPIP.Name = "rdbTCPIP"
        Me.rdbTCPIP.Size = New System.Drawing.Size(158, 20)
        Me.rdbTCPIP.TabIndex = 1
        Me.rdbTCPIP.TabStop = True
        Me.rdbTCPIP.Tag = "0310"
        Me.rdbTCPIP.Text = "TCP - IP (network)"
        Me.rdbTCPIP.UseVisualStyleBackColor = True
        'rdbCOM
        Me.rdbCOM.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbCOM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbCOM.Location = New System.Drawing.Point(7, 19)
        Me.rdbCOM.Name = "rdbCOM"
        Me.rdbCOM.Size = New System.Drawing.Size(184, 24)
        Me.rdbCOM.TabIndex = 0
        Me.rdbCOM.TabStop = True
        Me.rdbCOM.Tag = "0309"
        Me.rdbCOM.Text = "COM (porta seriale)"
        Me.rdbCOM.UseVisualStyleBackColor = True
        'btnRicercaManuale
        Me.btnRicercaManuale.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRicercaManuale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicercaManuale.Image = CType(resources.GetObject("btnRicercaManuale.Image"), System.Drawing.Image)
        Me.btnRicercaManuale.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRicercaManuale.Location = New System.Drawing.Point(6, 58)
        Me.btnRicercaManuale.Name = "btnRicercaManuale"
        Me.btnRicercaManuale.Size = New System.Drawing.Size(239, 45)
        Me.btnRicercaManuale.TabIndex = 9
        Me.btnRicercaManuale.Tag = "0307"
        Me.btnRicercaManuale.Text = "Ricerca Manuale"
        Me.btnRicercaManuale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRicercaManuale.UseVisualStyleBackColor = True
        'btnRicercaAutomatica
        Me.btnRicercaAutomatica.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRicercaAutomatica.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRicercaAutomatica.Image = CType(resources.GetObject("btnRicercaAutomatica.Image"), System.Drawing.Image)
        Me.btnRicercaAutomatica.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRicercaAutomatica.Location = New System.Drawing.Point(6, 7)
        Me.btnRicercaAutomatica.Name = "btnRicercaAutomatica"
        Me.btnRicercaAutomatica.Size = New System.Drawing.Size(239, 45)
        Me.btnRicercaAutomatica.TabIndex = 8
        Me.btnRicercaAutomatica.Tag = "0306"
        Me.btnRicercaAutomatica.Text = "Ricerca Automatica"
        Me.btnRicercaAutomatica.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRicercaAutomatica.UseVisualStyleBackColor = True
        'pnlFunzionamento
        Me.pnlFunzionamento.Controls.Add(Me.txtMultilineTerminator)
        Me.pnlFunzionamento.Controls.Add(Me.chkMultilineTerminator)
        Me.pnlFunzionamento.Controls.Add(Me.pnlFunzionamentoDaPc)
        Me.pnlFunzionamento.Controls.Add(Me.ddlSeparatore)
        Me.pnlFunzionamento.Controls.Add(Me.lblSeparatore)
        Me.pnlFunzionamento.Controls.Add(Me.lblDaBilancia)
        Me.pnlFunzionamento.Controls.Add(Me.rdbFunzionamentoBilancia)
        Me.pnlFunzionamento.Controls.Add(Me.rdbFunzionamentoPC)
        Me.pnlFunzionamento.Location = New System.Drawing.Point(3, 81)
        Me.pnlFunzionamento.Name = "pnlFunzionamento"
        Me.pnlFunzionamento.Size = New System.Drawing.Size(568, 351)
        Me.pnlFunzionamento.TabIndex = 10
        Me.pnlFunzionamento.Visible = False
        'txtMultilineTerminator
        Me.txtMultilineTerminator.Enabled = False
        Me.txtMultilineTerminator.Location = New System.Drawing.Point(53, 327)
        Me.txtMultilineTerminator.Name = "txtMultilineTerminator"
        Me.txtMultilineTerminator.Size = New System.Drawing.Size(105, 20)
        Me.txtMultilineTerminator.TabIndex = 22
        'chkMultilineTerminator
        Me.chkMultilineTerminator.AutoSize = True
        Me.chkMultilineTerminator.Enabled = False
        Me.chkMultilineTerminator.Location = New System.Drawing.Point(32, 306)
        Me.chkMultilineTerminator.Name = "chkMultilineTerminator"
        Me.chkMultilineTerminator.Size = New System.Drawing.Size(131, 17)
        Me.chkMultilineTerminator.TabIndex = 21
        Me.chkMultilineTerminator.Tag = "0542"
        Me.chkMultilineTerminator.Text = "Terminatore multi-linea"
        Me.chkMultilineTerminator.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkMultilineTerminator.UseVisualStyleBackColor = True
        'pnlFunzionamentoDaPc
        Me.pnlFunzionamentoDaPc.Controls.Add(Me.rdbTempoPC)
        Me.pnlFunzionamentoDaPc.Controls.Add(Me.GroupBox5)
        Me.pnlFunzionamentoDaPc.Controls.Add(Me.rdbTastiPC)
        Me.pnlFunzionamentoDaPc.Controls.Add(Me.GroupBox4)
        Me.pnlFunzionamentoDaPc.Location = New System.Drawing.Point(9, 34)
        Me.pnlFunzionamentoDaPc.Name = "pnlFunzionamentoDaPc"
        Me.pnlFunzionamentoDaPc.Size = New System.Drawing.Size(554, 208)
        Me.pnlFunzionamentoDaPc.TabIndex = 13
        'rdbTempoPC
        Me.rdbTempoPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbTempoPC.Location = New System.Drawing.Point(33, 89)
        Me.rdbTempoPC.Name = "rdbTempoPC"
        Me.rdbTempoPC.Size = New System.Drawing.Size(318, 24)
        Me.rdbTempoPC.TabIndex = 6
        Me.rdbTempoPC.Tag = "0337"
        Me.rdbTempoPC.Text = "A Tempo:"
        Me.rdbTempoPC.UseVisualStyleBackColor = True
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.txtFineTempo)
        Me.GroupBox5.Controls.Add(Me.txtInizioTempo)
        Me.GroupBox5.Controls.Add(Me.nboxMillisecondi)
        Me.GroupBox5.Controls.Add(Me.nboxSecondi)
        Me.GroupBox5.Controls.Add(Me.nboxMinuti)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.rdbMillisecondiTempo)
        Me.GroupBox5.Controls.Add(Me.chkGiornalieroTempo)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.rdbSecondiTempo)
        Me.GroupBox5.Controls.Add(Me.rdbMinutiTempo)
        Me.GroupBox5.Enabled = False
        Me.GroupBox5.Location = New System.Drawing.Point(46, 119)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(502, 80)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Tag = ""
        'txtFineTempo
        Me.txtFineTempo.Enabled = False
        Me.txtFineTempo.Location = New System.Drawing.Point(450, 47)
        Me.txtFineTempo.Mask = "00:00"
        Me.txtFineTempo.Name = "txtFineTempo"
        Me.txtFineTempo.Size = New System.Drawing.Size(46, 20)
        Me.txtFineTempo.TabIndex = 12
        Me.txtFineTempo.ValidatingType = GetType(Date)
        'txtInizioTempo
        Me.txtInizioTempo.Enabled = False
        Me.txtInizioTempo.Location = New System.Drawing.Point(259, 47)
        Me.txtInizioTempo.Mask = "00:00"
        Me.txtInizioTempo.Name = "txtInizioTempo"
        Me.txtInizioTempo.Size = New System.Drawing.Size(46, 20)
        Me.txtInizioTempo.TabIndex = 11
        Me.txtInizioTempo.ValidatingType = GetType(Date)
        'nboxMillisecondi
        Me.nboxMillisecondi.Location = New System.Drawing.Point(450, 18)
        Me.nboxMillisecondi.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nboxMillisecondi.Name = "nboxMillisecondi"
        Me.nboxMillisecondi.Size = New System.Drawing.Size(46, 20)
        Me.nboxMillisecondi.TabIndex = 10
        Me.nboxMillisecondi.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'nboxSecondi
        Me.nboxSecondi.Location = New System.Drawing.Point(259, 18)
        Me.nboxSecondi.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nboxSecondi.Name = "nboxSecondi"
        Me.nboxSecondi.Size = New System.Drawing.Size(46, 20)
        Me.nboxSecondi.TabIndex = 10
        Me.nboxSecondi.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'nboxMinuti
        Me.nboxMinuti.Location = New System.Drawing.Point(87, 18)
        Me.nboxMinuti.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nboxMinuti.Name = "nboxMinuti"
        Me.nboxMinuti.Size = New System.Drawing.Size(46, 20)
        Me.nboxMinuti.TabIndex = 9
        Me.nboxMinuti.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'Label11
        Me.Label11.Enabled = False
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(336, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 26)
        Me.Label11.TabIndex = 8
        Me.Label11.Tag = "0191"
        Me.Label11.Text = "Fine"
        'rdbMillisecondiTempo
        Me.rdbMillisecondiTempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbMillisecondiTempo.Location = New System.Drawing.Point(339, 14)
        Me.rdbMillisecondiTempo.Name = "rdbMillisecondiTempo"
        Me.rdbMillisecondiTempo.Size = New System.Drawing.Size(105, 24)
        Me.rdbMillisecondiTempo.TabIndex = 6
        Me.rdbMillisecondiTempo.TabStop = True
        Me.rdbMillisecondiTempo.Tag = "0340"
        Me.rdbMillisecondiTempo.Text = "Millisecondi"
        Me.rdbMillisecondiTempo.UseVisualStyleBackColor = True
        'chkGiornalieroTempo
        Me.chkGiornalieroTempo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkGiornalieroTempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGiornalieroTempo.Location = New System.Drawing.Point(5, 47)
        Me.chkGiornalieroTempo.Name = "chkGiornalieroTempo"
        Me.chkGiornalieroTempo.Size = New System.Drawing.Size(147, 20)
        Me.chkGiornalieroTempo.TabIndex = 0
        Me.chkGiornalieroTempo.Tag = "0341"
        Me.chkGiornalieroTempo.Text = "Giornaliero"
        Me.chkGiornalieroTempo.UseVisualStyleBackColor = True
        'Label12
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(169, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 26)
        Me.Label12.TabIndex = 5
        Me.Label12.Tag = "0190"
        Me.Label12.Text = "Inizio"
        'rdbSecondiTempo
        Me.rdbSecondiTempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSecondiTempo.Location = New System.Drawing.Point(163, 14)
        Me.rdbSecondiTempo.Name = "rdbSecondiTempo"
        Me.rdbSecondiTempo.Size = New System.Drawing.Size(91, 24)
        Me.rdbSecondiTempo.TabIndex = 5
        Me.rdbSecondiTempo.TabStop = True
        Me.rdbSecondiTempo.Tag = "0339"
        Me.rdbSecondiTempo.Text = "Secondi"
        Me.rdbSecondiTempo.UseVisualStyleBackColor = True
        'rdbMinutiTempo
        Me.rdbMinutiTempo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbMinutiTempo.Location = New System.Drawing.Point(6, 15)
        Me.rdbMinutiTempo.Name = "rdbMinutiTempo"
        Me.rdbMinutiTempo.Size = New System.Drawing.Size(75, 24)
        Me.rdbMinutiTempo.TabIndex = 3
        Me.rdbMinutiTempo.TabStop = True
        Me.rdbMinutiTempo.Tag = "0338"
        Me.rdbMinutiTempo.Text = "Minuti"
        Me.rdbMinutiTempo.UseVisualStyleBackColor = True
        'rdbTastiPC
        Me.rdbTastiPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbTastiPC.Location = New System.Drawing.Point(33, 10)
        Me.rdbTastiPC.Name = "rdbTastiPC"
        Me.rdbTastiPC.Size = New System.Drawing.Size(302, 24)
        Me.rdbTastiPC.TabIndex = 3
        Me.rdbTastiPC.Tag = "0335"
        Me.rdbTastiPC.Text = "Tramite Tastiera PC: "
        Me.rdbTastiPC.UseVisualStyleBackColor = True
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.chkPID)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.ddlTastiRichiesta2)
        Me.GroupBox4.Controls.Add(Me.ddlTastiRichiesta)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(46, 31)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(501, 42)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Tag = ""
        'chkPID
        Me.chkPID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkPID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPID.Location = New System.Drawing.Point(339, 13)
        Me.chkPID.Name = "chkPID"
        Me.chkPID.Size = New System.Drawing.Size(51, 20)
        Me.chkPID.TabIndex = 13
        Me.chkPID.Tag = ""
        Me.chkPID.Text = "PID"
        Me.chkPID.UseVisualStyleBackColor = True
        'Label13
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(9, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 14)
        Me.Label13.TabIndex = 9
        Me.Label13.Tag = "0336"
        Me.Label13.Text = "Tasti"
        'ddlTastiRichiesta2
        Me.ddlTastiRichiesta2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTastiRichiesta2.FormattingEnabled = True
        Me.ddlTastiRichiesta2.Items.AddRange(New Object() {"F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "F10", "F11"})
        Me.ddlTastiRichiesta2.Location = New System.Drawing.Point(215, 13)
        Me.ddlTastiRichiesta2.Name = "ddlTastiRichiesta2"
        Me.ddlTastiRichiesta2.Size = New System.Drawing.Size(107, 21)
        Me.ddlTastiRichiesta2.TabIndex = 4
        'ddlTastiRichiesta
        Me.ddlTastiRichiesta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTastiRichiesta.FormattingEnabled = True
        Me.ddlTastiRichiesta.Items.AddRange(New Object() {"None", "Alt", "Control", "Shift", "Win"})
        Me.ddlTastiRichiesta.Location = New System.Drawing.Point(80, 13)
        Me.ddlTastiRichiesta.Name = "ddlTastiRichiesta"
        Me.ddlTastiRichiesta.Size = New System.Drawing.Size(107, 21)
        Me.ddlTastiRichiesta.TabIndex = 1
        'ddlSeparatore
        Me.ddlSeparatore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlSeparatore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSeparatore.Enabled = False
        Me.ddlSeparatore.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlSeparatore.FormattingEnabled = True
        Me.ddlSeparatore.Items.AddRange(New Object() {"None", "Tab", "Space", ",", ";", ".", "-", "_", "*"})
        Me.ddlSeparatore.Location = New System.Drawing.Point(451, 274)
        Me.ddlSeparatore.Name = "ddlSeparatore"
        Me.ddlSeparatore.Size = New System.Drawing.Size(105, 24)
        Me.ddlSeparatore.TabIndex = 20
        'lblSeparatore
        Me.lblSeparatore.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeparatore.Enabled = False
        Me.lblSeparatore.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeparatore.Location = New System.Drawing.Point(370, 279)
        Me.lblSeparatore.Name = "lblSeparatore"
        Me.lblSeparatore.Size = New System.Drawing.Size(78, 14)
        Me.lblSeparatore.TabIndex = 15
        Me.lblSeparatore.Tag = "0353"
        Me.lblSeparatore.Text = "Separatore"
        Me.lblSeparatore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        'lblDaBilancia
        Me.lblDaBilancia.Enabled = False
        Me.lblDaBilancia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDaBilancia.Location = New System.Drawing.Point(29, 279)
        Me.lblDaBilancia.Name = "lblDaBilancia"
        Me.lblDaBilancia.Size = New System.Drawing.Size(335, 14)
        Me.lblDaBilancia.TabIndex = 14
        Me.lblDaBilancia.Tag = "0285"
        Me.lblDaBilancia.Text = "(Programmare da bilancia i dati da registrare)"
        'rdbFunzionamentoBilancia
        Me.rdbFunzionamentoBilancia.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbFunzionamentoBilancia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbFunzionamentoBilancia.Location = New System.Drawing.Point(6, 252)
        Me.rdbFunzionamentoBilancia.Name = "rdbFunzionamentoBilancia"
        Me.rdbFunzionamentoBilancia.Size = New System.Drawing.Size(225, 24)
        Me.rdbFunzionamentoBilancia.TabIndex = 2
        Me.rdbFunzionamentoBilancia.Tag = "0347"
        Me.rdbFunzionamentoBilancia.Text = "da Bilancia:"
        Me.rdbFunzionamentoBilancia.UseVisualStyleBackColor = True
        'rdbFunzionamentoPC
        Me.rdbFunzionamentoPC.Checked = True
        Me.rdbFunzionamentoPC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rdbFunzionamentoPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbFunzionamentoPC.Location = New System.Drawing.Point(13, 8)
        Me.rdbFunzionamentoPC.Name = "rdbFunzionamentoPC"
        Me.rdbFunzionamentoPC.Size = New System.Drawing.Size(218, 24)
        Me.rdbFunzionamentoPC.TabIndex = 0
        Me.rdbFunzionamentoPC.TabStop = True
        Me.rdbFunzionamentoPC.Tag = "0346"
        Me.rdbFunzionamentoPC.Text = "da PC:"
        Me.rdbFunzionamentoPC.UseVisualStyleBackColor = True
        'pnlSalvataggio
        Me.pnlSalvataggio.Controls.Add(Me.chkStampaFile)
        Me.pnlSalvataggio.Controls.Add(Me.gbStampaFile)
        Me.pnlSalvataggio.Controls.Add(Me.chkStampa)
        Me.pnlSalvataggio.Controls.Add(Me.gbStampa)
        Me.pnlSalvataggio.Controls.Add(Me.chkDbSave)
        Me.pnlSalvataggio.Controls.Add(Me.GroupBox3)
        Me.pnlSalvataggio.Controls.Add(Me.chkSalvataggioFile)
        Me.pnlSalvataggio.Location = New System.Drawing.Point(3, 81)
        Me.pnlSalvataggio.Name = "pnlSalvataggio"
        Me.pnlSalvataggio.Size = New System.Drawing.Size(568, 351)
        Me.pnlSalvataggio.TabIndex = 11
        'chkStampaFile
        Me.chkStampaFile.AutoSize = True
        Me.chkStampaFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkStampaFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStampaFile.Location = New System.Drawing.Point(9, 292)
        Me.chkStampaFile.Name = "chkStampaFile"
        Me.chkStampaFile.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.chkStampaFile.Size = New System.Drawing.Size(256, 20)
        Me.chkStampaFile.TabIndex = 18
        Me.chkStampaFile.Tag = "0539"
        Me.chkStampaFile.Text = "Attiva Stampa avanzata ( da bilancia )"
        Me.chkStampaFile.UseVisualStyleBackColor = True
        'gbStampaFile
        Me.gbStampaFile.Controls.Add(Me.cmbStampantiFile)
        Me.gbStampaFile.Controls.Add(Me.lblStampantiFile)
        Me.gbStampaFile.Controls.Add(Me.lblCampo)
        Me.gbStampaFile.Controls.Add(Me.cmbCampi)
        Me.gbStampaFile.Enabled = False
        Me.gbStampaFile.Location = New System.Drawing.Point(13, 308)
        Me.gbStampaFile.Name = "gbStampaFile"
        Me.gbStampaFile.Size = New System.Drawing.Size(543, 40)
        Me.gbStampaFile.TabIndex = 17
        Me.gbStampaFile.TabStop = False
        Me.gbStampaFile.Tag = ""
        'cmbStampantiFile
        Me.cmbStampantiFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStampantiFile.FormattingEnabled = True
        Me.cmbStampantiFile.Location = New System.Drawing.Point(355, 12)
        Me.cmbStampantiFile.Name = "cmbStampantiFile"
        Me.cmbStampantiFile.Size = New System.Drawing.Size(175, 21)
        Me.cmbStampantiFile.TabIndex = 4
        'lblStampantiFile
        Me.lblStampantiFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampantiFile.Location = New System.Drawing.Point(255, 13)
        Me.lblStampantiFile.Name = "lblStampantiFile"
        Me.lblStampantiFile.Size = New System.Drawing.Size(94, 21)
        Me.lblStampantiFile.TabIndex = 15
        Me.lblStampantiFile.Tag = "0531"
        Me.lblStampantiFile.Text = "Stampante:"
        Me.lblStampantiFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblCampo
        Me.lblCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCampo.Location = New System.Drawing.Point(17, 13)
        Me.lblCampo.Name = "lblCampo"
        Me.lblCampo.Size = New System.Drawing.Size(90, 21)
        Me.lblCampo.TabIndex = 14
        Me.lblCampo.Tag = "0538"
        Me.lblCampo.Text = "Campo"
        Me.lblCampo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'cmbCampi
        Me.cmbCampi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampi.FormattingEnabled = True
        Me.cmbCampi.Location = New System.Drawing.Point(112, 12)
        Me.cmbCampi.Name = "cmbCampi"
        Me.cmbCampi.Size = New System.Drawing.Size(118, 21)
        Me.cmbCampi.TabIndex = 3
        'chkStampa
        Me.chkStampa.AutoSize = True
        Me.chkStampa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkStampa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStampa.Location = New System.Drawing.Point(9, 234)
        Me.chkStampa.Name = "chkStampa"
        Me.chkStampa.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.chkStampa.Size = New System.Drawing.Size(115, 20)
        Me.chkStampa.TabIndex = 5
        Me.chkStampa.Tag = "0529"
        Me.chkStampa.Text = "Attiva Stampa"
        Me.chkStampa.UseVisualStyleBackColor = True
        'gbStampa
        Me.gbStampa.Controls.Add(Me.ddlStampanti)
        Me.gbStampa.Controls.Add(Me.lblStampante)
        Me.gbStampa.Controls.Add(Me.lblEtichetta)
        Me.gbStampa.Controls.Add(Me.ddlEtichette)
        Me.gbStampa.Enabled = False
        Me.gbStampa.Location = New System.Drawing.Point(14, 249)
        Me.gbStampa.Name = "gbStampa"
        Me.gbStampa.Size = New System.Drawing.Size(543, 40)
        Me.gbStampa.TabIndex = 16
        Me.gbStampa.TabStop = False
        Me.gbStampa.Tag = ""
        'ddlStampanti
        Me.ddlStampanti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlStampanti.FormattingEnabled = True
        Me.ddlStampanti.Location = New System.Drawing.Point(355, 12)
        Me.ddlStampanti.Name = "ddlStampanti"
        Me.ddlStampanti.Size = New System.Drawing.Size(175, 21)
        Me.ddlStampanti.TabIndex = 4
        'lblStampante
        Me.lblStampante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStampante.Location = New System.Drawing.Point(255, 13)
        Me.lblStampante.Name = "lblStampante"
        Me.lblStampante.Size = New System.Drawing.Size(94, 21)
        Me.lblStampante.TabIndex = 15
        Me.lblStampante.Tag = "0531"
        Me.lblStampante.Text = "Stampante:"
        Me.lblStampante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'lblEtichetta
        Me.lblEtichetta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtichetta.Location = New System.Drawing.Point(17, 13)
        Me.lblEtichetta.Name = "lblEtichetta"
        Me.lblEtichetta.Size = New System.Drawing.Size(90, 21)
        Me.lblEtichetta.TabIndex = 14
        Me.lblEtichetta.Tag = "0530"
        Me.lblEtichetta.Text = "Etichetta:"
        Me.lblEtichetta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ddlEtichette
        Me.ddlEtichette.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlEtichette.FormattingEnabled = True
        Me.ddlEtichette.Location = New System.Drawing.Point(112, 12)
        Me.ddlEtichette.Name = "ddlEtichette"
        Me.ddlEtichette.Size = New System.Drawing.Size(118, 21)
        Me.ddlEtichette.TabIndex = 3
        'chkDbSave
        Me.chkDbSave.AutoSize = True
        Me.chkDbSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkDbSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDbSave.Location = New System.Drawing.Point(13, 4)
        Me.chkDbSave.Name = "chkDbSave"
        Me.chkDbSave.Size = New System.Drawing.Size(216, 20)
        Me.chkDbSave.TabIndex = 2
        Me.chkDbSave.Tag = "0480"
        Me.chkDbSave.Text = "Attiva Salvataggio su Database"
        Me.chkDbSave.UseVisualStyleBackColor = True
        Me.chkDbSave.Visible = False
        'GroupBox3
        Me.GroupBox3.Controls.Add(Me.chkSalvataggioFileSeparati)
        Me.GroupBox3.Controls.Add(Me.lblPathFile)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.btnSelezionaPathSalvataggio)
        Me.GroupBox3.Controls.Add(Me.rdbSalvataggioFileAutomatico)
        Me.GroupBox3.Controls.Add(Me.rdbSalvataggioFileSelezionato)
        Me.GroupBox3.Controls.Add(Me.ddlTipoFileSalvataggio)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(15, 43)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(543, 190)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = "0329"
        Me.GroupBox3.Text = "Gestione File: "
        'chkSalvataggioFileSeparati
        Me.chkSalvataggioFileSeparati.AutoSize = True
        Me.chkSalvataggioFileSeparati.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSalvataggioFileSeparati.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSalvataggioFileSeparati.Location = New System.Drawing.Point(33, 83)
        Me.chkSalvataggioFileSeparati.Name = "chkSalvataggioFileSeparati"
        Me.chkSalvataggioFileSeparati.Size = New System.Drawing.Size(306, 17)
        Me.chkSalvataggioFileSeparati.TabIndex = 14
        Me.chkSalvataggioFileSeparati.Tag = "0520"
        Me.chkSalvataggioFileSeparati.Text = "Memorizza le pesate su file separati AAAA-MM-GG-NNNNN"
        Me.chkSalvataggioFileSeparati.UseVisualStyleBackColor = True
        'lblPathFile
        Me.lblPathFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPathFile.Location = New System.Drawing.Point(10, 151)
        Me.lblPathFile.Name = "lblPathFile"
        Me.lblPathFile.Size = New System.Drawing.Size(520, 29)
        Me.lblPathFile.TabIndex = 2
        Me.lblPathFile.Tag = ""
        Me.lblPathFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label10
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(233, 21)
        Me.Label10.TabIndex = 13
        Me.Label10.Tag = "0330"
        Me.Label10.Text = "Selezione del tipo di file:"
        'Label9
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(30, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(507, 14)
        Me.Label9.TabIndex = 5
        Me.Label9.Tag = "0332"
        Me.Label9.Text = "Verrà generato automaticamente  un file giornamliero con formato data AAAA-MM-GG"
        'btnSelezionaPathSalvataggio
        Me.btnSelezionaPathSalvataggio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelezionaPathSalvataggio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelezionaPathSalvataggio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelezionaPathSalvataggio.Image = CType(resources.GetObject("btnSelezionaPathSalvataggio.Image"), System.Drawing.Image)
        Me.btnSelezionaPathSalvataggio.Location = New System.Drawing.Point(355, 102)
        Me.btnSelezionaPathSalvataggio.Name = "btnSelezionaPathSalvataggio"
        Me.btnSelezionaPathSalvataggio.Size = New System.Drawing.Size(175, 48)
        Me.btnSelezionaPathSalvataggio.TabIndex = 12
        Me.btnSelezionaPathSalvataggio.Tag = "0333"
        Me.btnSelezionaPathSalvataggio.Text = "Cambia Percorso"
        Me.btnSelezionaPathSalvataggio.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSelezionaPathSalvataggio.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelezionaPathSalvataggio.UseVisualStyleBackColor = True
        'rdbSalvataggioFileAutomatico
        Me.rdbSalvataggioFileAutomatico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSalvataggioFileAutomatico.Location = New System.Drawing.Point(6, 36)
        Me.rdbSalvataggioFileAutomatico.Name = "rdbSalvataggioFileAutomatico"
        Me.rdbSalvataggioFileAutomatico.Size = New System.Drawing.Size(283, 24)
        Me.rdbSalvataggioFileAutomatico.TabIndex = 4
        Me.rdbSalvataggioFileAutomatico.Tag = "0331"
        Me.rdbSalvataggioFileAutomatico.Text = "Crea file con nome automatico"
        Me.rdbSalvataggioFileAutomatico.UseVisualStyleBackColor = True
        'rdbSalvataggioFileSelezionato
        Me.rdbSalvataggioFileSelezionato.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSalvataggioFileSelezionato.Location = New System.Drawing.Point(6, 13)
        Me.rdbSalvataggioFileSelezionato.Name = "rdbSalvataggioFileSelezionato"
        Me.rdbSalvataggioFileSelezionato.Size = New System.Drawing.Size(427, 24)
        Me.rdbSalvataggioFileSelezionato.TabIndex = 3
        Me.rdbSalvataggioFileSelezionato.Tag = "0352"
        Me.rdbSalvataggioFileSelezionato.Text = "Crea\Seleziona File"
        Me.rdbSalvataggioFileSelezionato.UseVisualStyleBackColor = True
        'ddlTipoFileSalvataggio
        Me.ddlTipoFileSalvataggio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTipoFileSalvataggio.FormattingEnabled = True
        Me.ddlTipoFileSalvataggio.Items.AddRange(New Object() {"TXT file", "CSV file"})
        Me.ddlTipoFileSalvataggio.Location = New System.Drawing.Point(13, 124)
        Me.ddlTipoFileSalvataggio.Name = "ddlTipoFileSalvataggio"
        Me.ddlTipoFileSalvataggio.Size = New System.Drawing.Size(107, 21)
        Me.ddlTipoFileSalvataggio.TabIndex = 1
        'chkSalvataggioFile
        Me.chkSalvataggioFile.AutoSize = True
        Me.chkSalvataggioFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkSalvataggioFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSalvataggioFile.Location = New System.Drawing.Point(13, 25)
        Me.chkSalvataggioFile.Name = "chkSalvataggioFile"
        Me.chkSalvataggioFile.Size = New System.Drawing.Size(216, 20)
        Me.chkSalvataggioFile.TabIndex = 0
        Me.chkSalvataggioFile.Tag = "0328"
        Me.chkSalvataggioFile.Text = "Attiva la memorizzazione su File"
        Me.chkSalvataggioFile.UseVisualStyleBackColor = True
        'UcStep
        Me.UcStep.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.UcStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcStep.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.UcStep.BackgroundImage = CType(resources.GetObject("UcStep.BackgroundImage"), System.Drawing.Image)
        Me.UcStep.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcStep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcStep.Caption = "Step : 0/0 "
        Me.UcStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStep.Location = New System.Drawing.Point(473, 0)
        Me.UcStep.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UcStep.Name = "UcStep"
        Me.UcStep.Padding = New System.Windows.Forms.Padding(13, 0, 0, 0)
        Me.UcStep.Size = New System.Drawing.Size(98, 51)
        Me.UcStep.TabIndex = 3
        Me.UcStep.TabStop = False
        Me.UcStep.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        'UcBar
        Me.UcBar.AutoSize = True
        Me.UcBar.BackgroundImage = CType(resources.GetObject("UcBar.BackgroundImage"), System.Drawing.Image)
        Me.UcBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcBar.Caption = ""
        Me.UcBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcBar.Location = New System.Drawing.Point(3, 57)
        Me.UcBar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UcBar.Name = "UcBar"
        Me.UcBar.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.UcBar.Size = New System.Drawing.Size(568, 16)
        Me.UcBar.TabIndex = 4
        Me.UcBar.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        'UcTitolo
        Me.UcTitolo.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.UcTitolo.BackgroundImage = CType(resources.GetObject("UcTitolo.BackgroundImage"), System.Drawing.Image)
        Me.UcTitolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcTitolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcTitolo.Caption = "Titolo"
        Me.UcTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcTitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcTitolo.Location = New System.Drawing.Point(0, 0)
        Me.UcTitolo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UcTitolo.Name = "UcTitolo"
        Me.UcTitolo.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.UcTitolo.Size = New System.Drawing.Size(574, 51)
        Me.UcTitolo.TabIndex = 2
        Me.UcTitolo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        'btnAdvance
        Me.btnAdvance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdvance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdvance.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAdvance.Location = New System.Drawing.Point(9, 453)
        Me.btnAdvance.Name = "btnAdvance"
        Me.btnAdvance.Size = New System.Drawing.Size(130, 26)
        Me.btnAdvance.TabIndex = 31
        Me.btnAdvance.Tag = ""
        Me.btnAdvance.Text = "Advanced Mode"
        Me.btnAdvance.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAdvance.UseVisualStyleBackColor = True
        Me.btnAdvance.Visible = False
        'FormWizard
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(574, 486)
        Me.Controls.Add(Me.pnlFunzionamento)
        Me.Controls.Add(Me.pnlSalvataggio)
        Me.Controls.Add(Me.pnlBilancia)
        Me.Controls.Add(Me.btnAdvance)
        Me.Controls.Add(Me.pnlLingua)
        Me.Controls.Add(Me.UcStep)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.UcBar)
        Me.Controls.Add(Me.UcTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormInstallazione"
        Me.pnlLingua.ResumeLayout(False)
        Me.pnlLingua.PerformLayout()
        Me.pnlBilancia.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlFunzionamento.ResumeLayout(False)
        Me.pnlFunzionamento.PerformLayout()
        Me.pnlFunzionamentoDaPc.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.nboxMillisecondi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nboxSecondi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nboxMinuti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.pnlSalvataggio.ResumeLayout(False)
        Me.pnlSalvataggio.PerformLayout()
        Me.gbStampaFile.ResumeLayout(False)
        Me.gbStampa.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
