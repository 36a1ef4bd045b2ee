<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPreferenze
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificare nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPreferenze))
        Me.btnSalva = New System.Windows.Forms.Button
        Me.lstPreferenze = New System.Windows.Forms.ListBox
        Me.lblTitolo = New System.Windows.Forms.Label
        Me.pnlGeneral = New System.Windows.Forms.Panel
        Me.chkErrorData = New System.Windows.Forms.CheckBox
        Me.chkLog = New System.Windows.Forms.CheckBox
        Me.lblIntervalloPcOk = New System.Windows.Forms.Label
        Me.NudPcOk = New System.Windows.Forms.NumericUpDown
        Me.chkControllaValoriSalvataggio = New System.Windows.Forms.CheckBox
        Me.chkMostraPulsantiTaraZero = New System.Windows.Forms.CheckBox
        Me.lblSeparatoreCSV = New System.Windows.Forms.Label
        Me.ddlCsvSepator = New System.Windows.Forms.ComboBox
        Me.chkPcOk = New System.Windows.Forms.CheckBox
        Me.chkMillisecondi = New System.Windows.Forms.CheckBox
        Me.chkSuono = New System.Windows.Forms.CheckBox
        Me.chkAvvioIcona = New System.Windows.Forms.CheckBox
        Me.chkAutomaticStart = New System.Windows.Forms.CheckBox
        Me.pnlPassword = New System.Windows.Forms.Panel
        Me.pnlManagePassword = New System.Windows.Forms.Panel
        Me.btnShowPassword = New SMUtils.FlatButton
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkPasswordChiusura = New System.Windows.Forms.CheckBox
        Me.chkAbilitaPassword = New System.Windows.Forms.CheckBox
        Me.pnlDatabase = New System.Windows.Forms.Panel
        Me.btnCambiaDb = New System.Windows.Forms.Button
        Me.lblPathDb = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlAggiornamento = New System.Windows.Forms.Panel
        Me.btnControllaAggiornamento = New System.Windows.Forms.Button
        Me.rdbAggMai = New System.Windows.Forms.RadioButton
        Me.rdbAggSempre = New System.Windows.Forms.RadioButton
        Me.rdbAggChiedi = New System.Windows.Forms.RadioButton
        Me.pnlAvanzate = New System.Windows.Forms.Panel
        Me.txtScript = New SyntaxHighlighter.SyntaxRichTextBox
        Me.chkUseScript = New System.Windows.Forms.CheckBox
        Me.pnlGeneral.SuspendLayout()
        CType(Me.NudPcOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPassword.SuspendLayout()
        Me.pnlManagePassword.SuspendLayout()
        Me.pnlDatabase.SuspendLayout()
        Me.pnlAggiornamento.SuspendLayout()
        Me.pnlAvanzate.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSalva
        '
        Me.btnSalva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalva.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.btnSalva.Image = CType(resources.GetObject("btnSalva.Image"), System.Drawing.Image)
        Me.btnSalva.Location = New System.Drawing.Point(463, 289)
        Me.btnSalva.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(135, 50)
        Me.btnSalva.TabIndex = 0
        Me.btnSalva.Tag = "0455"
        Me.btnSalva.Text = "Salva"
        Me.btnSalva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSalva.UseVisualStyleBackColor = True
        '
        'lstPreferenze
        '
        Me.lstPreferenze.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstPreferenze.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lstPreferenze.FormattingEnabled = True
        Me.lstPreferenze.ItemHeight = 15
        Me.lstPreferenze.Location = New System.Drawing.Point(13, 13)
        Me.lstPreferenze.Name = "lstPreferenze"
        Me.lstPreferenze.Size = New System.Drawing.Size(185, 259)
        Me.lstPreferenze.TabIndex = 1
        '
        'lblTitolo
        '
        Me.lblTitolo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lblTitolo.Location = New System.Drawing.Point(204, 13)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(394, 28)
        Me.lblTitolo.TabIndex = 2
        Me.lblTitolo.Text = "Titolo"
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlGeneral
        '
        Me.pnlGeneral.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlGeneral.Controls.Add(Me.chkErrorData)
        Me.pnlGeneral.Controls.Add(Me.chkLog)
        Me.pnlGeneral.Controls.Add(Me.lblIntervalloPcOk)
        Me.pnlGeneral.Controls.Add(Me.NudPcOk)
        Me.pnlGeneral.Controls.Add(Me.chkControllaValoriSalvataggio)
        Me.pnlGeneral.Controls.Add(Me.chkMostraPulsantiTaraZero)
        Me.pnlGeneral.Controls.Add(Me.lblSeparatoreCSV)
        Me.pnlGeneral.Controls.Add(Me.ddlCsvSepator)
        Me.pnlGeneral.Controls.Add(Me.chkPcOk)
        Me.pnlGeneral.Controls.Add(Me.chkMillisecondi)
        Me.pnlGeneral.Controls.Add(Me.chkSuono)
        Me.pnlGeneral.Controls.Add(Me.chkAvvioIcona)
        Me.pnlGeneral.Controls.Add(Me.chkAutomaticStart)
        Me.pnlGeneral.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.pnlGeneral.Location = New System.Drawing.Point(204, 50)
        Me.pnlGeneral.Name = "pnlGeneral"
        Me.pnlGeneral.Size = New System.Drawing.Size(392, 224)
        Me.pnlGeneral.TabIndex = 3
        '
        'chkErrorData
        '
        Me.chkErrorData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkErrorData.BackColor = System.Drawing.Color.Transparent
        Me.chkErrorData.Location = New System.Drawing.Point(15, 171)
        Me.chkErrorData.Name = "chkErrorData"
        Me.chkErrorData.Size = New System.Drawing.Size(362, 26)
        Me.chkErrorData.TabIndex = 13
        Me.chkErrorData.Tag = "0540"
        Me.chkErrorData.Text = "Abilita Messaggio ""Error Data"" "
        Me.chkErrorData.UseVisualStyleBackColor = False
        '
        'chkLog
        '
        Me.chkLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkLog.BackColor = System.Drawing.Color.Transparent
        Me.chkLog.Location = New System.Drawing.Point(15, 150)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(362, 26)
        Me.chkLog.TabIndex = 12
        Me.chkLog.Tag = ""
        Me.chkLog.Text = "Log"
        Me.chkLog.UseVisualStyleBackColor = False
        '
        'lblIntervalloPcOk
        '
        Me.lblIntervalloPcOk.Location = New System.Drawing.Point(329, 65)
        Me.lblIntervalloPcOk.Name = "lblIntervalloPcOk"
        Me.lblIntervalloPcOk.Size = New System.Drawing.Size(33, 26)
        Me.lblIntervalloPcOk.TabIndex = 11
        Me.lblIntervalloPcOk.Text = "ms"
        Me.lblIntervalloPcOk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudPcOk
        '
        Me.NudPcOk.Location = New System.Drawing.Point(271, 66)
        Me.NudPcOk.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NudPcOk.Name = "NudPcOk"
        Me.NudPcOk.Size = New System.Drawing.Size(55, 25)
        Me.NudPcOk.TabIndex = 10
        '
        'chkControllaValoriSalvataggio
        '
        Me.chkControllaValoriSalvataggio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkControllaValoriSalvataggio.BackColor = System.Drawing.Color.Transparent
        Me.chkControllaValoriSalvataggio.Location = New System.Drawing.Point(15, 129)
        Me.chkControllaValoriSalvataggio.Name = "chkControllaValoriSalvataggio"
        Me.chkControllaValoriSalvataggio.Size = New System.Drawing.Size(362, 26)
        Me.chkControllaValoriSalvataggio.TabIndex = 9
        Me.chkControllaValoriSalvataggio.Tag = "0523"
        Me.chkControllaValoriSalvataggio.Text = "Controlla Valori da Salvare (Modalità Bilancia)"
        Me.chkControllaValoriSalvataggio.UseVisualStyleBackColor = False
        '
        'chkMostraPulsantiTaraZero
        '
        Me.chkMostraPulsantiTaraZero.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMostraPulsantiTaraZero.BackColor = System.Drawing.Color.Transparent
        Me.chkMostraPulsantiTaraZero.Location = New System.Drawing.Point(15, 108)
        Me.chkMostraPulsantiTaraZero.Name = "chkMostraPulsantiTaraZero"
        Me.chkMostraPulsantiTaraZero.Size = New System.Drawing.Size(362, 26)
        Me.chkMostraPulsantiTaraZero.TabIndex = 8
        Me.chkMostraPulsantiTaraZero.Tag = "0478"
        Me.chkMostraPulsantiTaraZero.Text = "Mostra i pulsanti Zero e Tara"
        Me.chkMostraPulsantiTaraZero.UseVisualStyleBackColor = False
        '
        'lblSeparatoreCSV
        '
        Me.lblSeparatoreCSV.Location = New System.Drawing.Point(15, 195)
        Me.lblSeparatoreCSV.Name = "lblSeparatoreCSV"
        Me.lblSeparatoreCSV.Size = New System.Drawing.Size(143, 26)
        Me.lblSeparatoreCSV.TabIndex = 7
        Me.lblSeparatoreCSV.Text = "Separatore CSV"
        Me.lblSeparatoreCSV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ddlCsvSepator
        '
        Me.ddlCsvSepator.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlCsvSepator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCsvSepator.FormattingEnabled = True
        Me.ddlCsvSepator.Items.AddRange(New Object() {";", ","})
        Me.ddlCsvSepator.Location = New System.Drawing.Point(298, 197)
        Me.ddlCsvSepator.Name = "ddlCsvSepator"
        Me.ddlCsvSepator.Size = New System.Drawing.Size(79, 25)
        Me.ddlCsvSepator.TabIndex = 6
        '
        'chkPcOk
        '
        Me.chkPcOk.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPcOk.BackColor = System.Drawing.Color.Transparent
        Me.chkPcOk.Location = New System.Drawing.Point(15, 66)
        Me.chkPcOk.Name = "chkPcOk"
        Me.chkPcOk.Size = New System.Drawing.Size(220, 26)
        Me.chkPcOk.TabIndex = 5
        Me.chkPcOk.Tag = "0479"
        Me.chkPcOk.Text = "Ricevi conferma di salvataggio"
        Me.chkPcOk.UseVisualStyleBackColor = False
        '
        'chkMillisecondi
        '
        Me.chkMillisecondi.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMillisecondi.BackColor = System.Drawing.Color.Transparent
        Me.chkMillisecondi.Location = New System.Drawing.Point(15, 87)
        Me.chkMillisecondi.Name = "chkMillisecondi"
        Me.chkMillisecondi.Size = New System.Drawing.Size(362, 26)
        Me.chkMillisecondi.TabIndex = 4
        Me.chkMillisecondi.Tag = "0484"
        Me.chkMillisecondi.Text = "Utilizza millisecondi (ms)"
        Me.chkMillisecondi.UseVisualStyleBackColor = False
        '
        'chkSuono
        '
        Me.chkSuono.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSuono.BackColor = System.Drawing.Color.Transparent
        Me.chkSuono.Location = New System.Drawing.Point(15, 45)
        Me.chkSuono.Name = "chkSuono"
        Me.chkSuono.Size = New System.Drawing.Size(362, 26)
        Me.chkSuono.TabIndex = 2
        Me.chkSuono.Tag = "0482"
        Me.chkSuono.Text = "Abilita Suono"
        Me.chkSuono.UseVisualStyleBackColor = False
        '
        'chkAvvioIcona
        '
        Me.chkAvvioIcona.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAvvioIcona.BackColor = System.Drawing.Color.Transparent
        Me.chkAvvioIcona.Location = New System.Drawing.Point(15, 24)
        Me.chkAvvioIcona.Name = "chkAvvioIcona"
        Me.chkAvvioIcona.Size = New System.Drawing.Size(362, 26)
        Me.chkAvvioIcona.TabIndex = 1
        Me.chkAvvioIcona.Tag = "0295"
        Me.chkAvvioIcona.Text = "Avvio ad icona"
        Me.chkAvvioIcona.UseVisualStyleBackColor = False
        '
        'chkAutomaticStart
        '
        Me.chkAutomaticStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutomaticStart.BackColor = System.Drawing.Color.Transparent
        Me.chkAutomaticStart.Location = New System.Drawing.Point(15, 3)
        Me.chkAutomaticStart.Name = "chkAutomaticStart"
        Me.chkAutomaticStart.Size = New System.Drawing.Size(362, 26)
        Me.chkAutomaticStart.TabIndex = 3
        Me.chkAutomaticStart.Tag = "0483"
        Me.chkAutomaticStart.Text = "Avvia all' apertura di Windows"
        Me.chkAutomaticStart.UseVisualStyleBackColor = False
        '
        'pnlPassword
        '
        Me.pnlPassword.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPassword.Controls.Add(Me.pnlManagePassword)
        Me.pnlPassword.Controls.Add(Me.chkPasswordChiusura)
        Me.pnlPassword.Controls.Add(Me.chkAbilitaPassword)
        Me.pnlPassword.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.pnlPassword.Location = New System.Drawing.Point(206, 50)
        Me.pnlPassword.Name = "pnlPassword"
        Me.pnlPassword.Size = New System.Drawing.Size(392, 224)
        Me.pnlPassword.TabIndex = 4
        '
        'pnlManagePassword
        '
        Me.pnlManagePassword.Controls.Add(Me.btnShowPassword)
        Me.pnlManagePassword.Controls.Add(Me.txtPassword)
        Me.pnlManagePassword.Controls.Add(Me.Label2)
        Me.pnlManagePassword.Enabled = False
        Me.pnlManagePassword.Location = New System.Drawing.Point(15, 42)
        Me.pnlManagePassword.Name = "pnlManagePassword"
        Me.pnlManagePassword.Size = New System.Drawing.Size(342, 41)
        Me.pnlManagePassword.TabIndex = 1
        '
        'btnShowPassword
        '
        Me.btnShowPassword.BackColorClick = System.Drawing.SystemColors.Control
        Me.btnShowPassword.BackColorHover = System.Drawing.SystemColors.Control
        Me.btnShowPassword.BorderColor = System.Drawing.Color.Black
        Me.btnShowPassword.BorderWidth = 0
        Me.btnShowPassword.ImageAlign = SMUtils.FlatButton.eImageAlign.Center
        Me.btnShowPassword.ImageButton = CType(resources.GetObject("btnShowPassword.ImageButton"), System.Drawing.Image)
        Me.btnShowPassword.ImageStyle = SMUtils.FlatButton.eImageStyle.Normal
        Me.btnShowPassword.Location = New System.Drawing.Point(268, 8)
        Me.btnShowPassword.Name = "btnShowPassword"
        Me.btnShowPassword.Size = New System.Drawing.Size(30, 25)
        Me.btnShowPassword.Style = SMUtils.FlatButton.eStyle.Flat
        Me.btnShowPassword.TabIndex = 3
        Me.btnShowPassword.TextAlign = SMUtils.FlatButton.eTextAlign.Center
        '
        'txtPassword
        '
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.Location = New System.Drawing.Point(98, 8)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(8226)
        Me.txtPassword.Size = New System.Drawing.Size(170, 25)
        Me.txtPassword.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Password :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPasswordChiusura
        '
        Me.chkPasswordChiusura.BackColor = System.Drawing.Color.Transparent
        Me.chkPasswordChiusura.Location = New System.Drawing.Point(35, 89)
        Me.chkPasswordChiusura.Name = "chkPasswordChiusura"
        Me.chkPasswordChiusura.Size = New System.Drawing.Size(322, 26)
        Me.chkPasswordChiusura.TabIndex = 3
        Me.chkPasswordChiusura.Text = "Password Chiusura"
        Me.chkPasswordChiusura.UseVisualStyleBackColor = False
        '
        'chkAbilitaPassword
        '
        Me.chkAbilitaPassword.BackColor = System.Drawing.Color.Transparent
        Me.chkAbilitaPassword.Location = New System.Drawing.Point(15, 15)
        Me.chkAbilitaPassword.Name = "chkAbilitaPassword"
        Me.chkAbilitaPassword.Size = New System.Drawing.Size(342, 26)
        Me.chkAbilitaPassword.TabIndex = 0
        Me.chkAbilitaPassword.Tag = "0294"
        Me.chkAbilitaPassword.Text = "Protezione da Password"
        Me.chkAbilitaPassword.UseVisualStyleBackColor = False
        '
        'pnlDatabase
        '
        Me.pnlDatabase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDatabase.Controls.Add(Me.btnCambiaDb)
        Me.pnlDatabase.Controls.Add(Me.lblPathDb)
        Me.pnlDatabase.Controls.Add(Me.Label1)
        Me.pnlDatabase.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.pnlDatabase.Location = New System.Drawing.Point(206, 50)
        Me.pnlDatabase.Name = "pnlDatabase"
        Me.pnlDatabase.Size = New System.Drawing.Size(392, 224)
        Me.pnlDatabase.TabIndex = 5
        '
        'btnCambiaDb
        '
        Me.btnCambiaDb.Location = New System.Drawing.Point(15, 15)
        Me.btnCambiaDb.Name = "btnCambiaDb"
        Me.btnCambiaDb.Size = New System.Drawing.Size(342, 31)
        Me.btnCambiaDb.TabIndex = 5
        Me.btnCambiaDb.Tag = "0504"
        Me.btnCambiaDb.Text = "Imposta Database"
        Me.btnCambiaDb.UseVisualStyleBackColor = True
        '
        'lblPathDb
        '
        Me.lblPathDb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblPathDb.Location = New System.Drawing.Point(12, 85)
        Me.lblPathDb.Name = "lblPathDb"
        Me.lblPathDb.Size = New System.Drawing.Size(345, 49)
        Me.lblPathDb.TabIndex = 4
        Me.lblPathDb.Text = "Percorso del Database"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(354, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Database path : "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAggiornamento
        '
        Me.pnlAggiornamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAggiornamento.Controls.Add(Me.btnControllaAggiornamento)
        Me.pnlAggiornamento.Controls.Add(Me.rdbAggMai)
        Me.pnlAggiornamento.Controls.Add(Me.rdbAggSempre)
        Me.pnlAggiornamento.Controls.Add(Me.rdbAggChiedi)
        Me.pnlAggiornamento.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.pnlAggiornamento.Location = New System.Drawing.Point(206, 50)
        Me.pnlAggiornamento.Name = "pnlAggiornamento"
        Me.pnlAggiornamento.Size = New System.Drawing.Size(392, 224)
        Me.pnlAggiornamento.TabIndex = 6
        '
        'btnControllaAggiornamento
        '
        Me.btnControllaAggiornamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnControllaAggiornamento.Location = New System.Drawing.Point(35, 174)
        Me.btnControllaAggiornamento.Name = "btnControllaAggiornamento"
        Me.btnControllaAggiornamento.Size = New System.Drawing.Size(342, 30)
        Me.btnControllaAggiornamento.TabIndex = 3
        Me.btnControllaAggiornamento.Tag = "0514"
        Me.btnControllaAggiornamento.Text = "Controlla Aggiornamenti"
        Me.btnControllaAggiornamento.UseVisualStyleBackColor = True
        '
        'rdbAggMai
        '
        Me.rdbAggMai.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.rdbAggMai.Location = New System.Drawing.Point(15, 71)
        Me.rdbAggMai.Name = "rdbAggMai"
        Me.rdbAggMai.Size = New System.Drawing.Size(342, 25)
        Me.rdbAggMai.TabIndex = 2
        Me.rdbAggMai.TabStop = True
        Me.rdbAggMai.Tag = "0507"
        Me.rdbAggMai.Text = "Non chiedere mai di aggiornare il programma"
        Me.rdbAggMai.UseVisualStyleBackColor = True
        '
        'rdbAggSempre
        '
        Me.rdbAggSempre.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.rdbAggSempre.Location = New System.Drawing.Point(15, 43)
        Me.rdbAggSempre.Name = "rdbAggSempre"
        Me.rdbAggSempre.Size = New System.Drawing.Size(342, 25)
        Me.rdbAggSempre.TabIndex = 1
        Me.rdbAggSempre.TabStop = True
        Me.rdbAggSempre.Tag = "0506"
        Me.rdbAggSempre.Text = "Installa automaticamente gli aggiornamenti"
        Me.rdbAggSempre.UseVisualStyleBackColor = True
        '
        'rdbAggChiedi
        '
        Me.rdbAggChiedi.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.rdbAggChiedi.Location = New System.Drawing.Point(15, 16)
        Me.rdbAggChiedi.Name = "rdbAggChiedi"
        Me.rdbAggChiedi.Size = New System.Drawing.Size(342, 25)
        Me.rdbAggChiedi.TabIndex = 0
        Me.rdbAggChiedi.TabStop = True
        Me.rdbAggChiedi.Tag = "0505"
        Me.rdbAggChiedi.Text = "Controlla sempre se sono disponibili degli aggiornamenti"
        Me.rdbAggChiedi.UseVisualStyleBackColor = True
        '
        'pnlAvanzate
        '
        Me.pnlAvanzate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAvanzate.Controls.Add(Me.txtScript)
        Me.pnlAvanzate.Controls.Add(Me.chkUseScript)
        Me.pnlAvanzate.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.pnlAvanzate.Location = New System.Drawing.Point(204, 50)
        Me.pnlAvanzate.Name = "pnlAvanzate"
        Me.pnlAvanzate.Size = New System.Drawing.Size(392, 224)
        Me.pnlAvanzate.TabIndex = 5
        '
        'txtScript
        '
        Me.txtScript.Location = New System.Drawing.Point(4, 27)
        Me.txtScript.Name = "txtScript"
        Me.txtScript.Size = New System.Drawing.Size(382, 190)
        Me.txtScript.TabIndex = 5
        Me.txtScript.Text = ""
        Me.txtScript.Visible = False
        Me.txtScript.WordWrap = False
        '
        'chkUseScript
        '
        Me.chkUseScript.AutoSize = True
        Me.chkUseScript.Location = New System.Drawing.Point(9, 4)
        Me.chkUseScript.Name = "chkUseScript"
        Me.chkUseScript.Size = New System.Drawing.Size(62, 23)
        Me.chkUseScript.TabIndex = 0
        Me.chkUseScript.Text = "Script"
        Me.chkUseScript.UseVisualStyleBackColor = True
        '
        'FormPreferenze
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 352)
        Me.Controls.Add(Me.lblTitolo)
        Me.Controls.Add(Me.lstPreferenze)
        Me.Controls.Add(Me.btnSalva)
        Me.Controls.Add(Me.pnlAvanzate)
        Me.Controls.Add(Me.pnlPassword)
        Me.Controls.Add(Me.pnlAggiornamento)
        Me.Controls.Add(Me.pnlDatabase)
        Me.Controls.Add(Me.pnlGeneral)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPreferenze"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "0388"
        Me.Text = "Preferenze"
        Me.pnlGeneral.ResumeLayout(False)
        CType(Me.NudPcOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPassword.ResumeLayout(False)
        Me.pnlManagePassword.ResumeLayout(False)
        Me.pnlManagePassword.PerformLayout()
        Me.pnlDatabase.ResumeLayout(False)
        Me.pnlAggiornamento.ResumeLayout(False)
        Me.pnlAvanzate.ResumeLayout(False)
        Me.pnlAvanzate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents lstPreferenze As System.Windows.Forms.ListBox
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents pnlGeneral As System.Windows.Forms.Panel
    Friend WithEvents pnlPassword As System.Windows.Forms.Panel
    Friend WithEvents pnlDatabase As System.Windows.Forms.Panel
    Friend WithEvents pnlAggiornamento As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPathDb As System.Windows.Forms.Label
    Friend WithEvents btnCambiaDb As System.Windows.Forms.Button
    Friend WithEvents chkAbilitaPassword As System.Windows.Forms.CheckBox
    Friend WithEvents pnlManagePassword As System.Windows.Forms.Panel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkAvvioIcona As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuono As System.Windows.Forms.CheckBox
    Friend WithEvents rdbAggMai As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAggSempre As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAggChiedi As System.Windows.Forms.RadioButton
    Friend WithEvents btnControllaAggiornamento As System.Windows.Forms.Button
    Friend WithEvents chkAutomaticStart As System.Windows.Forms.CheckBox
    Friend WithEvents btnShowPassword As SMUtils.FlatButton
    Friend WithEvents chkMillisecondi As System.Windows.Forms.CheckBox
    Friend WithEvents chkPcOk As System.Windows.Forms.CheckBox
    Friend WithEvents lblSeparatoreCSV As System.Windows.Forms.Label
    Friend WithEvents ddlCsvSepator As System.Windows.Forms.ComboBox
    Friend WithEvents chkMostraPulsantiTaraZero As System.Windows.Forms.CheckBox
    Friend WithEvents chkControllaValoriSalvataggio As System.Windows.Forms.CheckBox
    Friend WithEvents lblIntervalloPcOk As System.Windows.Forms.Label
    Friend WithEvents NudPcOk As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkPasswordChiusura As System.Windows.Forms.CheckBox
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkErrorData As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAvanzate As System.Windows.Forms.Panel
    Friend WithEvents chkUseScript As System.Windows.Forms.CheckBox
    Friend WithEvents txtScript As SyntaxHighlighter.SyntaxRichTextBox
End Class
