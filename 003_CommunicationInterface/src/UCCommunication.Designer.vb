Partial Class UCCommunication
    Inherits System.Windows.Forms.UserControl

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCCommunication))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPageBase = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PanelCOM = New System.Windows.Forms.Panel
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.ComboBoxStop = New System.Windows.Forms.ComboBox
        Me.ComboBoxParity = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxData = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBoxPorts = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBoxBaud = New System.Windows.Forms.ComboBox
        Me.ButtonTestCOM = New System.Windows.Forms.Button
        Me.PanelTCP = New System.Windows.Forms.Panel
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.TextBoxProxyAddress = New System.Windows.Forms.TextBox
        Me.TextBoxAddress = New System.Windows.Forms.TextBox
        Me.TextBoxProxyPort = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBoxPort = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ButtonTest = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButtonTCP = New System.Windows.Forms.RadioButton
        Me.RadioButtonUDP = New System.Windows.Forms.RadioButton
        Me.RadioButtonCOM = New System.Windows.Forms.RadioButton
        Me.ButtonAutoDetect = New System.Windows.Forms.Button
        Me.TabPageAdvanced = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.CheckBoxAPI = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBox485 = New System.Windows.Forms.TextBox
        Me.NumericUpDownTimer = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.ComboBoxTSuffix = New System.Windows.Forms.ComboBox
        Me.ComboBoxRSuffix = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.CheckBoxlistenMode = New System.Windows.Forms.CheckBox
        Me.CheckBoxExpertMode = New System.Windows.Forms.CheckBox
        Me.LabelParserFile = New System.Windows.Forms.Label
        Me.TextBoxParserFile = New System.Windows.Forms.TextBox
        Me.LabelCommunicationCommand = New System.Windows.Forms.Label
        Me.TextBoxCommunicationCommand = New System.Windows.Forms.TextBox
        Me.LabelCommandLenght = New System.Windows.Forms.Label
        Me.NumericUpDownCommandLenght = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxEnableLog = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ComboBoxTPrefix = New System.Windows.Forms.ComboBox
        Me.ComboBoxRPrefix = New System.Windows.Forms.ComboBox
        Me.CheckBoxCheckSum = New System.Windows.Forms.CheckBox
        Me.LabelCommunicationCommandTimeout = New System.Windows.Forms.Label
        Me.NumericUpDownCommunicationCommandTimeout = New System.Windows.Forms.NumericUpDown
        Me.chkKeepAliveCommand = New System.Windows.Forms.CheckBox
        Me.LabelConnectionTimeout = New System.Windows.Forms.Label
        Me.NumericUpDownConnectionTimeout = New System.Windows.Forms.NumericUpDown
        Me.TabPageServer = New System.Windows.Forms.TabPage
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.NumericUpDownConnections = New System.Windows.Forms.NumericUpDown
        Me.CheckBoxEnableSocketServer = New System.Windows.Forms.CheckBox
        Me.LabelMaxConnection = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.ComboBoxAddressList = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.UcGradientLabelSerialConfiguration = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelNetworkConfiguration = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelCommunicationMode = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelAdvanced = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelListenMode = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelExpertMode = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelLog = New CommunicationInterface.UCGradientLabel
        Me.UcGradientLabelServerSettings = New CommunicationInterface.UCGradientLabel
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageBase.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelCOM.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.PanelTCP.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabPageAdvanced.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.NumericUpDownTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownCommandLenght, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownCommunicationCommandTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownConnectionTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageServer.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        CType(Me.NumericUpDownConnections, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(555, 442)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "CMM0009"
        Me.GroupBox1.Text = "Communication Configuration"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageBase)
        Me.TabControl1.Controls.Add(Me.TabPageAdvanced)
        Me.TabControl1.Controls.Add(Me.TabPageServer)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(3, 16)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(549, 423)
        Me.TabControl1.TabIndex = 3
        '
        'TabPageBase
        '
        Me.TabPageBase.Controls.Add(Me.Panel1)
        Me.TabPageBase.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPageBase.Location = New System.Drawing.Point(4, 22)
        Me.TabPageBase.Name = "TabPageBase"
        Me.TabPageBase.Size = New System.Drawing.Size(541, 397)
        Me.TabPageBase.TabIndex = 2
        Me.TabPageBase.Tag = "CMM0013"
        Me.TabPageBase.Text = "Communication"
        Me.TabPageBase.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelCOM)
        Me.Panel1.Controls.Add(Me.PanelTCP)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 123)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(541, 274)
        Me.Panel1.TabIndex = 19
        '
        'PanelCOM
        '
        Me.PanelCOM.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelCOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelCOM.Location = New System.Drawing.Point(0, 0)
        Me.PanelCOM.Name = "PanelCOM"
        Me.PanelCOM.Size = New System.Drawing.Size(541, 274)
        Me.PanelCOM.TabIndex = 4
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxStop, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxParity, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxData, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxPorts, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.ComboBoxBaud, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.ButtonTestCOM, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.UcGradientLabelSerialConfiguration, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 9
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(541, 274)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'ComboBoxStop
        '
        Me.ComboBoxStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxStop.FormattingEnabled = True
        Me.ComboBoxStop.Location = New System.Drawing.Point(64, 133)
        Me.ComboBoxStop.Name = "ComboBoxStop"
        Me.ComboBoxStop.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxStop.TabIndex = 4
        '
        'ComboBoxParity
        '
        Me.ComboBoxParity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxParity.FormattingEnabled = True
        Me.ComboBoxParity.Location = New System.Drawing.Point(64, 83)
        Me.ComboBoxParity.Name = "ComboBoxParity"
        Me.ComboBoxParity.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxParity.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Location = New System.Drawing.Point(3, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 25)
        Me.Label4.TabIndex = 6
        Me.Label4.Tag = "CMM0030"
        Me.Label4.Text = "Stopbit"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Location = New System.Drawing.Point(3, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "CMM0026"
        Me.Label1.Text = "Serial Port"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxData
        '
        Me.ComboBoxData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxData.FormattingEnabled = True
        Me.ComboBoxData.Location = New System.Drawing.Point(64, 108)
        Me.ComboBoxData.Name = "ComboBoxData"
        Me.ComboBoxData.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxData.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Location = New System.Drawing.Point(3, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 25)
        Me.Label5.TabIndex = 8
        Me.Label5.Tag = "CMM0028"
        Me.Label5.Text = "Parity"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Location = New System.Drawing.Point(3, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 25)
        Me.Label3.TabIndex = 3
        Me.Label3.Tag = "CMM0029"
        Me.Label3.Text = "Databit"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxPorts
        '
        Me.ComboBoxPorts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxPorts.FormattingEnabled = True
        Me.ComboBoxPorts.Location = New System.Drawing.Point(64, 33)
        Me.ComboBoxPorts.Name = "ComboBoxPorts"
        Me.ComboBoxPorts.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxPorts.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Location = New System.Drawing.Point(3, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Tag = "CMM0027"
        Me.Label2.Text = "Baudrate"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxBaud
        '
        Me.ComboBoxBaud.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBaud.FormattingEnabled = True
        Me.ComboBoxBaud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.ComboBoxBaud.Location = New System.Drawing.Point(64, 58)
        Me.ComboBoxBaud.Name = "ComboBoxBaud"
        Me.ComboBoxBaud.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxBaud.TabIndex = 1
        '
        'ButtonTestCOM
        '
        Me.ButtonTestCOM.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.ButtonTestCOM, 2)
        Me.ButtonTestCOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonTestCOM.Location = New System.Drawing.Point(3, 158)
        Me.ButtonTestCOM.Name = "ButtonTestCOM"
        Me.ButtonTestCOM.Size = New System.Drawing.Size(199, 23)
        Me.ButtonTestCOM.TabIndex = 5
        Me.ButtonTestCOM.Tag = "CMM0031"
        Me.ButtonTestCOM.Text = "Test Connection"
        Me.ButtonTestCOM.UseVisualStyleBackColor = True
        '
        'PanelTCP
        '
        Me.PanelTCP.Controls.Add(Me.TableLayoutPanel3)
        Me.PanelTCP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTCP.Location = New System.Drawing.Point(0, 0)
        Me.PanelTCP.Name = "PanelTCP"
        Me.PanelTCP.Size = New System.Drawing.Size(541, 274)
        Me.PanelTCP.TabIndex = 18
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxProxyAddress, 1, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxAddress, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxProxyPort, 1, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.Label10, 0, 5)
        Me.TableLayoutPanel3.Controls.Add(Me.TextBoxPort, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label9, 0, 4)
        Me.TableLayoutPanel3.Controls.Add(Me.CheckBox1, 0, 3)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.UcGradientLabelNetworkConfiguration, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ButtonTest, 0, 6)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 8
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(541, 274)
        Me.TableLayoutPanel3.TabIndex = 16
        '
        'TextBoxProxyAddress
        '
        Me.TextBoxProxyAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxProxyAddress.Enabled = False
        Me.TextBoxProxyAddress.Location = New System.Drawing.Point(67, 103)
        Me.TextBoxProxyAddress.MaxLength = 15
        Me.TextBoxProxyAddress.Name = "TextBoxProxyAddress"
        Me.TextBoxProxyAddress.Size = New System.Drawing.Size(137, 20)
        Me.TextBoxProxyAddress.TabIndex = 6
        Me.TextBoxProxyAddress.Visible = False
        '
        'TextBoxAddress
        '
        Me.TextBoxAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxAddress.Location = New System.Drawing.Point(67, 28)
        Me.TextBoxAddress.MaxLength = 50
        Me.TextBoxAddress.Name = "TextBoxAddress"
        Me.TextBoxAddress.Size = New System.Drawing.Size(137, 20)
        Me.TextBoxAddress.TabIndex = 0
        '
        'TextBoxProxyPort
        '
        Me.TextBoxProxyPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxProxyPort.Enabled = False
        Me.TextBoxProxyPort.Location = New System.Drawing.Point(67, 129)
        Me.TextBoxProxyPort.MaxLength = 15
        Me.TextBoxProxyPort.Name = "TextBoxProxyPort"
        Me.TextBoxProxyPort.Size = New System.Drawing.Size(137, 20)
        Me.TextBoxProxyPort.TabIndex = 8
        Me.TextBoxProxyPort.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(3, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 26)
        Me.Label10.TabIndex = 7
        Me.Label10.Tag = "CMM0073"
        Me.Label10.Text = "Port"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label10.Visible = False
        '
        'TextBoxPort
        '
        Me.TextBoxPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxPort.Location = New System.Drawing.Point(67, 54)
        Me.TextBoxPort.MaxLength = 15
        Me.TextBoxPort.Name = "TextBoxPort"
        Me.TextBoxPort.Size = New System.Drawing.Size(137, 20)
        Me.TextBoxPort.TabIndex = 1
        Me.TextBoxPort.Tag = ""
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(3, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 26)
        Me.Label9.TabIndex = 5
        Me.Label9.Tag = "CMM0072"
        Me.Label9.Text = "IP Address"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.CheckBox1, 2)
        Me.CheckBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(3, 80)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(201, 17)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Tag = "CMM0071"
        Me.CheckBox1.Text = "Use proxy server"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Location = New System.Drawing.Point(3, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 26)
        Me.Label7.TabIndex = 0
        Me.Label7.Tag = "CMM0069"
        Me.Label7.Text = "IP Address"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Location = New System.Drawing.Point(3, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 26)
        Me.Label8.TabIndex = 2
        Me.Label8.Tag = "CMM0070"
        Me.Label8.Text = "Port"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonTest
        '
        Me.ButtonTest.AutoSize = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.ButtonTest, 3)
        Me.ButtonTest.Location = New System.Drawing.Point(3, 155)
        Me.ButtonTest.Name = "ButtonTest"
        Me.ButtonTest.Size = New System.Drawing.Size(128, 23)
        Me.ButtonTest.TabIndex = 2
        Me.ButtonTest.Tag = "CMM0031"
        Me.ButtonTest.Text = "Test Connection"
        Me.ButtonTest.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 181.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButtonTCP, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButtonUDP, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButtonCOM, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UcGradientLabelCommunicationMode, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonAutoDetect, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(541, 123)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'RadioButtonTCP
        '
        Me.RadioButtonTCP.AutoSize = True
        Me.RadioButtonTCP.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadioButtonTCP.Location = New System.Drawing.Point(3, 76)
        Me.RadioButtonTCP.Name = "RadioButtonTCP"
        Me.RadioButtonTCP.Size = New System.Drawing.Size(114, 18)
        Me.RadioButtonTCP.TabIndex = 0
        Me.RadioButtonTCP.Text = "TCP - IP (Network)"
        Me.RadioButtonTCP.UseVisualStyleBackColor = True
        '
        'RadioButtonUDP
        '
        Me.RadioButtonUDP.AutoSize = True
        Me.RadioButtonUDP.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadioButtonUDP.Location = New System.Drawing.Point(3, 100)
        Me.RadioButtonUDP.Name = "RadioButtonUDP"
        Me.RadioButtonUDP.Size = New System.Drawing.Size(97, 20)
        Me.RadioButtonUDP.TabIndex = 6
        Me.RadioButtonUDP.Text = "UDP (Network)"
        Me.RadioButtonUDP.UseVisualStyleBackColor = True
        '
        'RadioButtonCOM
        '
        Me.RadioButtonCOM.AutoSize = True
        Me.RadioButtonCOM.Checked = True
        Me.RadioButtonCOM.Dock = System.Windows.Forms.DockStyle.Left
        Me.RadioButtonCOM.Location = New System.Drawing.Point(3, 50)
        Me.RadioButtonCOM.Name = "RadioButtonCOM"
        Me.RadioButtonCOM.Size = New System.Drawing.Size(106, 20)
        Me.RadioButtonCOM.TabIndex = 1
        Me.RadioButtonCOM.TabStop = True
        Me.RadioButtonCOM.Text = "COM (Serial Port)"
        Me.RadioButtonCOM.UseVisualStyleBackColor = True
        '
        'ButtonAutoDetect
        '
        Me.ButtonAutoDetect.AutoSize = True
        Me.ButtonAutoDetect.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonAutoDetect.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.ButtonAutoDetect.Image = CType(resources.GetObject("ButtonAutoDetect.Image"), System.Drawing.Image)
        Me.ButtonAutoDetect.Location = New System.Drawing.Point(363, 3)
        Me.ButtonAutoDetect.Name = "ButtonAutoDetect"
        Me.ButtonAutoDetect.Size = New System.Drawing.Size(175, 41)
        Me.ButtonAutoDetect.TabIndex = 11
        Me.ButtonAutoDetect.Tag = "CMM0017"
        Me.ButtonAutoDetect.Text = "Automatic Search"
        Me.ButtonAutoDetect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonAutoDetect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonAutoDetect.UseVisualStyleBackColor = True
        '
        'TabPageAdvanced
        '
        Me.TabPageAdvanced.Controls.Add(Me.TableLayoutPanel4)
        Me.TabPageAdvanced.Location = New System.Drawing.Point(4, 22)
        Me.TabPageAdvanced.Name = "TabPageAdvanced"
        Me.TabPageAdvanced.Size = New System.Drawing.Size(541, 397)
        Me.TabPageAdvanced.TabIndex = 3
        Me.TabPageAdvanced.Tag = "CMM0014"
        Me.TabPageAdvanced.Text = "Advanced"
        Me.TabPageAdvanced.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 4
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxAPI, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label14, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBox485, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.NumericUpDownTimer, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.Label15, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label17, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxTSuffix, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxRSuffix, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label16, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.UcGradientLabelAdvanced, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.UcGradientLabelListenMode, 0, 6)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxlistenMode, 0, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.UcGradientLabelExpertMode, 0, 8)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxExpertMode, 0, 9)
        Me.TableLayoutPanel4.Controls.Add(Me.LabelParserFile, 0, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxParserFile, 1, 10)
        Me.TableLayoutPanel4.Controls.Add(Me.LabelCommunicationCommand, 0, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.TextBoxCommunicationCommand, 1, 11)
        Me.TableLayoutPanel4.Controls.Add(Me.LabelCommandLenght, 0, 12)
        Me.TableLayoutPanel4.Controls.Add(Me.NumericUpDownCommandLenght, 1, 12)
        Me.TableLayoutPanel4.Controls.Add(Me.UcGradientLabelLog, 0, 15)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxEnableLog, 0, 16)
        Me.TableLayoutPanel4.Controls.Add(Me.Label6, 2, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label11, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxTPrefix, 3, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.ComboBoxRPrefix, 3, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.CheckBoxCheckSum, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.LabelCommunicationCommandTimeout, 2, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.NumericUpDownCommunicationCommandTimeout, 3, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.chkKeepAliveCommand, 2, 7)
        Me.TableLayoutPanel4.Controls.Add(Me.LabelConnectionTimeout, 2, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.NumericUpDownConnectionTimeout, 3, 5)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 18
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(541, 397)
        Me.TableLayoutPanel4.TabIndex = 24
        '
        'CheckBoxAPI
        '
        Me.CheckBoxAPI.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckBoxAPI, 2)
        Me.CheckBoxAPI.Dock = System.Windows.Forms.DockStyle.Top
        Me.CheckBoxAPI.Location = New System.Drawing.Point(3, 134)
        Me.CheckBoxAPI.Name = "CheckBoxAPI"
        Me.CheckBoxAPI.Size = New System.Drawing.Size(248, 17)
        Me.CheckBoxAPI.TabIndex = 23
        Me.CheckBoxAPI.Tag = "CMM0042"
        Me.CheckBoxAPI.Text = "Use kernel API"
        Me.CheckBoxAPI.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CheckBoxAPI.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Location = New System.Drawing.Point(3, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 26)
        Me.Label14.TabIndex = 13
        Me.Label14.Tag = "CMM0033"
        Me.Label14.Text = "Address 485"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox485
        '
        Me.TextBox485.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox485.Location = New System.Drawing.Point(135, 28)
        Me.TextBox485.MaxLength = 2
        Me.TextBox485.Name = "TextBox485"
        Me.TextBox485.Size = New System.Drawing.Size(116, 20)
        Me.TextBox485.TabIndex = 14
        Me.TextBox485.Text = "-1"
        '
        'NumericUpDownTimer
        '
        Me.NumericUpDownTimer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownTimer.Location = New System.Drawing.Point(135, 108)
        Me.NumericUpDownTimer.Maximum = New Decimal(New Integer() {3600000, 0, 0, 0})
        Me.NumericUpDownTimer.Name = "NumericUpDownTimer"
        Me.NumericUpDownTimer.Size = New System.Drawing.Size(116, 20)
        Me.NumericUpDownTimer.TabIndex = 20
        Me.NumericUpDownTimer.Value = New Decimal(New Integer() {150, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Location = New System.Drawing.Point(3, 51)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(126, 27)
        Me.Label15.TabIndex = 15
        Me.Label15.Tag = "CMM0034"
        Me.Label15.Text = "Transmission suffix"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Location = New System.Drawing.Point(3, 105)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(126, 26)
        Me.Label17.TabIndex = 19
        Me.Label17.Tag = "CMM0036"
        Me.Label17.Text = "Timer request"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxTSuffix
        '
        Me.ComboBoxTSuffix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTSuffix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTSuffix.FormattingEnabled = True
        Me.ComboBoxTSuffix.Location = New System.Drawing.Point(135, 54)
        Me.ComboBoxTSuffix.Name = "ComboBoxTSuffix"
        Me.ComboBoxTSuffix.Size = New System.Drawing.Size(116, 21)
        Me.ComboBoxTSuffix.TabIndex = 16
        '
        'ComboBoxRSuffix
        '
        Me.ComboBoxRSuffix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxRSuffix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRSuffix.FormattingEnabled = True
        Me.ComboBoxRSuffix.Location = New System.Drawing.Point(135, 81)
        Me.ComboBoxRSuffix.Name = "ComboBoxRSuffix"
        Me.ComboBoxRSuffix.Size = New System.Drawing.Size(116, 21)
        Me.ComboBoxRSuffix.TabIndex = 18
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Location = New System.Drawing.Point(3, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(126, 27)
        Me.Label16.TabIndex = 17
        Me.Label16.Tag = "CMM0035"
        Me.Label16.Text = "Receiving suffix"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBoxlistenMode
        '
        Me.CheckBoxlistenMode.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckBoxlistenMode, 2)
        Me.CheckBoxlistenMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxlistenMode.Location = New System.Drawing.Point(3, 185)
        Me.CheckBoxlistenMode.Name = "CheckBoxlistenMode"
        Me.CheckBoxlistenMode.Size = New System.Drawing.Size(248, 17)
        Me.CheckBoxlistenMode.TabIndex = 26
        Me.CheckBoxlistenMode.Tag = "CMM0044"
        Me.CheckBoxlistenMode.Text = "Use only listen Mode"
        Me.CheckBoxlistenMode.UseVisualStyleBackColor = True
        '
        'CheckBoxExpertMode
        '
        Me.CheckBoxExpertMode.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckBoxExpertMode, 3)
        Me.CheckBoxExpertMode.Location = New System.Drawing.Point(3, 233)
        Me.CheckBoxExpertMode.Name = "CheckBoxExpertMode"
        Me.CheckBoxExpertMode.Size = New System.Drawing.Size(122, 17)
        Me.CheckBoxExpertMode.TabIndex = 28
        Me.CheckBoxExpertMode.Tag = "CMM0047"
        Me.CheckBoxExpertMode.Text = "Enable Expert Mode"
        Me.CheckBoxExpertMode.UseVisualStyleBackColor = True
        '
        'LabelParserFile
        '
        Me.LabelParserFile.AutoSize = True
        Me.LabelParserFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelParserFile.Location = New System.Drawing.Point(3, 253)
        Me.LabelParserFile.Name = "LabelParserFile"
        Me.LabelParserFile.Size = New System.Drawing.Size(126, 26)
        Me.LabelParserFile.TabIndex = 29
        Me.LabelParserFile.Tag = "CMM0048"
        Me.LabelParserFile.Text = "XML parser file"
        Me.LabelParserFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelParserFile.Visible = False
        '
        'TextBoxParserFile
        '
        Me.TextBoxParserFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxParserFile.Location = New System.Drawing.Point(135, 256)
        Me.TextBoxParserFile.Name = "TextBoxParserFile"
        Me.TextBoxParserFile.Size = New System.Drawing.Size(116, 20)
        Me.TextBoxParserFile.TabIndex = 30
        Me.TextBoxParserFile.Visible = False
        '
        'LabelCommunicationCommand
        '
        Me.LabelCommunicationCommand.AutoSize = True
        Me.LabelCommunicationCommand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCommunicationCommand.Location = New System.Drawing.Point(3, 279)
        Me.LabelCommunicationCommand.Name = "LabelCommunicationCommand"
        Me.LabelCommunicationCommand.Size = New System.Drawing.Size(126, 26)
        Me.LabelCommunicationCommand.TabIndex = 31
        Me.LabelCommunicationCommand.Tag = "CMM0049"
        Me.LabelCommunicationCommand.Text = "CommunicationCommand"
        Me.LabelCommunicationCommand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCommunicationCommand.Visible = False
        '
        'TextBoxCommunicationCommand
        '
        Me.TextBoxCommunicationCommand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxCommunicationCommand.Location = New System.Drawing.Point(135, 282)
        Me.TextBoxCommunicationCommand.Name = "TextBoxCommunicationCommand"
        Me.TextBoxCommunicationCommand.Size = New System.Drawing.Size(116, 20)
        Me.TextBoxCommunicationCommand.TabIndex = 32
        Me.TextBoxCommunicationCommand.Visible = False
        '
        'LabelCommandLenght
        '
        Me.LabelCommandLenght.AutoSize = True
        Me.LabelCommandLenght.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCommandLenght.Location = New System.Drawing.Point(3, 305)
        Me.LabelCommandLenght.Name = "LabelCommandLenght"
        Me.LabelCommandLenght.Size = New System.Drawing.Size(126, 26)
        Me.LabelCommandLenght.TabIndex = 34
        Me.LabelCommandLenght.Tag = "CMM0050"
        Me.LabelCommandLenght.Text = "Command Lenght "
        Me.LabelCommandLenght.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelCommandLenght.Visible = False
        '
        'NumericUpDownCommandLenght
        '
        Me.NumericUpDownCommandLenght.Dock = System.Windows.Forms.DockStyle.Left
        Me.NumericUpDownCommandLenght.Location = New System.Drawing.Point(135, 308)
        Me.NumericUpDownCommandLenght.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumericUpDownCommandLenght.Name = "NumericUpDownCommandLenght"
        Me.NumericUpDownCommandLenght.Size = New System.Drawing.Size(116, 20)
        Me.NumericUpDownCommandLenght.TabIndex = 38
        Me.NumericUpDownCommandLenght.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDownCommandLenght.Visible = False
        '
        'CheckBoxEnableLog
        '
        Me.CheckBoxEnableLog.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.CheckBoxEnableLog, 3)
        Me.CheckBoxEnableLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxEnableLog.Location = New System.Drawing.Point(3, 359)
        Me.CheckBoxEnableLog.Name = "CheckBoxEnableLog"
        Me.CheckBoxEnableLog.Size = New System.Drawing.Size(391, 17)
        Me.CheckBoxEnableLog.TabIndex = 40
        Me.CheckBoxEnableLog.Tag = "CMM0052"
        Me.CheckBoxEnableLog.Text = "Enable Log"
        Me.CheckBoxEnableLog.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Location = New System.Drawing.Point(257, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 27)
        Me.Label6.TabIndex = 41
        Me.Label6.Tag = "CMM0038"
        Me.Label6.Text = "Transmission prefix"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Location = New System.Drawing.Point(257, 78)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(137, 27)
        Me.Label11.TabIndex = 42
        Me.Label11.Tag = "CMM0039"
        Me.Label11.Text = "Receiving prefix"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxTPrefix
        '
        Me.ComboBoxTPrefix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxTPrefix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTPrefix.FormattingEnabled = True
        Me.ComboBoxTPrefix.Location = New System.Drawing.Point(400, 54)
        Me.ComboBoxTPrefix.Name = "ComboBoxTPrefix"
        Me.ComboBoxTPrefix.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxTPrefix.TabIndex = 43
        '
        'ComboBoxRPrefix
        '
        Me.ComboBoxRPrefix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxRPrefix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxRPrefix.FormattingEnabled = True
        Me.ComboBoxRPrefix.Location = New System.Drawing.Point(400, 81)
        Me.ComboBoxRPrefix.Name = "ComboBoxRPrefix"
        Me.ComboBoxRPrefix.Size = New System.Drawing.Size(138, 21)
        Me.ComboBoxRPrefix.TabIndex = 44
        '
        'CheckBoxCheckSum
        '
        Me.CheckBoxCheckSum.AutoSize = True
        Me.CheckBoxCheckSum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxCheckSum.Location = New System.Drawing.Point(257, 28)
        Me.CheckBoxCheckSum.Name = "CheckBoxCheckSum"
        Me.CheckBoxCheckSum.Size = New System.Drawing.Size(137, 20)
        Me.CheckBoxCheckSum.TabIndex = 45
        Me.CheckBoxCheckSum.Tag = "CMM0037"
        Me.CheckBoxCheckSum.Text = "Calcola CheckSum"
        Me.CheckBoxCheckSum.UseVisualStyleBackColor = True
        '
        'LabelCommunicationCommandTimeout
        '
        Me.LabelCommunicationCommandTimeout.AutoSize = True
        Me.LabelCommunicationCommandTimeout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCommunicationCommandTimeout.Location = New System.Drawing.Point(257, 105)
        Me.LabelCommunicationCommandTimeout.Name = "LabelCommunicationCommandTimeout"
        Me.LabelCommunicationCommandTimeout.Size = New System.Drawing.Size(137, 26)
        Me.LabelCommunicationCommandTimeout.TabIndex = 36
        Me.LabelCommunicationCommandTimeout.Tag = "CMM0040"
        Me.LabelCommunicationCommandTimeout.Text = "Command Timeout"
        Me.LabelCommunicationCommandTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDownCommunicationCommandTimeout
        '
        Me.NumericUpDownCommunicationCommandTimeout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownCommunicationCommandTimeout.Location = New System.Drawing.Point(400, 108)
        Me.NumericUpDownCommunicationCommandTimeout.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumericUpDownCommunicationCommandTimeout.Name = "NumericUpDownCommunicationCommandTimeout"
        Me.NumericUpDownCommunicationCommandTimeout.Size = New System.Drawing.Size(138, 20)
        Me.NumericUpDownCommunicationCommandTimeout.TabIndex = 37
        Me.NumericUpDownCommunicationCommandTimeout.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'chkKeepAliveCommand
        '
        Me.chkKeepAliveCommand.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.chkKeepAliveCommand, 2)
        Me.chkKeepAliveCommand.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkKeepAliveCommand.Location = New System.Drawing.Point(257, 185)
        Me.chkKeepAliveCommand.Name = "chkKeepAliveCommand"
        Me.chkKeepAliveCommand.Size = New System.Drawing.Size(281, 17)
        Me.chkKeepAliveCommand.TabIndex = 46
        Me.chkKeepAliveCommand.Tag = "CMM0045"
        Me.chkKeepAliveCommand.Text = "Use keep alive command"
        Me.chkKeepAliveCommand.UseVisualStyleBackColor = True
        '
        'LabelConnectionTimeout
        '
        Me.LabelConnectionTimeout.AutoSize = True
        Me.LabelConnectionTimeout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelConnectionTimeout.Location = New System.Drawing.Point(257, 131)
        Me.LabelConnectionTimeout.Name = "LabelConnectionTimeout"
        Me.LabelConnectionTimeout.Size = New System.Drawing.Size(137, 26)
        Me.LabelConnectionTimeout.TabIndex = 47
        Me.LabelConnectionTimeout.Tag = "CMM0041"
        Me.LabelConnectionTimeout.Text = "Connection Timeout"
        Me.LabelConnectionTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDownConnectionTimeout
        '
        Me.NumericUpDownConnectionTimeout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownConnectionTimeout.Location = New System.Drawing.Point(400, 134)
        Me.NumericUpDownConnectionTimeout.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumericUpDownConnectionTimeout.Name = "NumericUpDownConnectionTimeout"
        Me.NumericUpDownConnectionTimeout.Size = New System.Drawing.Size(138, 20)
        Me.NumericUpDownConnectionTimeout.TabIndex = 48
        Me.NumericUpDownConnectionTimeout.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'TabPageServer
        '
        Me.TabPageServer.Controls.Add(Me.TableLayoutPanel5)
        Me.TabPageServer.Location = New System.Drawing.Point(4, 22)
        Me.TabPageServer.Name = "TabPageServer"
        Me.TabPageServer.Size = New System.Drawing.Size(541, 397)
        Me.TabPageServer.TabIndex = 4
        Me.TabPageServer.Tag = "CMM0015"
        Me.TabPageServer.Text = "Server"
        Me.TabPageServer.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 3
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.NumericUpDownConnections, 1, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.CheckBoxEnableSocketServer, 0, 1)
        Me.TableLayoutPanel5.Controls.Add(Me.LabelMaxConnection, 0, 4)
        Me.TableLayoutPanel5.Controls.Add(Me.Label19, 0, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.NumericUpDown1, 1, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.ComboBoxAddressList, 1, 2)
        Me.TableLayoutPanel5.Controls.Add(Me.Label20, 0, 3)
        Me.TableLayoutPanel5.Controls.Add(Me.UcGradientLabelServerSettings, 0, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 5
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(541, 397)
        Me.TableLayoutPanel5.TabIndex = 23
        '
        'NumericUpDownConnections
        '
        Me.NumericUpDownConnections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDownConnections.Location = New System.Drawing.Point(117, 103)
        Me.NumericUpDownConnections.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownConnections.Name = "NumericUpDownConnections"
        Me.NumericUpDownConnections.Size = New System.Drawing.Size(122, 20)
        Me.NumericUpDownConnections.TabIndex = 20
        Me.NumericUpDownConnections.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBoxEnableSocketServer
        '
        Me.CheckBoxEnableSocketServer.AutoSize = True
        Me.TableLayoutPanel5.SetColumnSpan(Me.CheckBoxEnableSocketServer, 2)
        Me.CheckBoxEnableSocketServer.Location = New System.Drawing.Point(3, 28)
        Me.CheckBoxEnableSocketServer.Name = "CheckBoxEnableSocketServer"
        Me.CheckBoxEnableSocketServer.Size = New System.Drawing.Size(93, 17)
        Me.CheckBoxEnableSocketServer.TabIndex = 22
        Me.CheckBoxEnableSocketServer.Tag = "CMM0054"
        Me.CheckBoxEnableSocketServer.Text = "Enable Server"
        Me.CheckBoxEnableSocketServer.UseVisualStyleBackColor = True
        '
        'LabelMaxConnection
        '
        Me.LabelMaxConnection.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelMaxConnection.Location = New System.Drawing.Point(3, 100)
        Me.LabelMaxConnection.Name = "LabelMaxConnection"
        Me.LabelMaxConnection.Size = New System.Drawing.Size(108, 31)
        Me.LabelMaxConnection.TabIndex = 19
        Me.LabelMaxConnection.Tag = "CMM0057"
        Me.LabelMaxConnection.Text = "Max Pending Connection Queue Lenght"
        Me.LabelMaxConnection.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Location = New System.Drawing.Point(3, 50)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(108, 25)
        Me.Label19.TabIndex = 16
        Me.Label19.Tag = "CMM0055"
        Me.Label19.Text = "Select Local Address"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NumericUpDown1.Location = New System.Drawing.Point(117, 78)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(122, 20)
        Me.NumericUpDown1.TabIndex = 18
        Me.NumericUpDown1.Value = New Decimal(New Integer() {65001, 0, 0, 0})
        '
        'ComboBoxAddressList
        '
        Me.ComboBoxAddressList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxAddressList.FormattingEnabled = True
        Me.ComboBoxAddressList.Location = New System.Drawing.Point(117, 53)
        Me.ComboBoxAddressList.Name = "ComboBoxAddressList"
        Me.ComboBoxAddressList.Size = New System.Drawing.Size(122, 21)
        Me.ComboBoxAddressList.TabIndex = 15
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Location = New System.Drawing.Point(3, 75)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(108, 25)
        Me.Label20.TabIndex = 17
        Me.Label20.Tag = "CMM0056"
        Me.Label20.Text = "Select Local Port"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelSerialConfiguration
        '
        Me.UcGradientLabelSerialConfiguration.BackgroundImage = CType(resources.GetObject("UcGradientLabelSerialConfiguration.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelSerialConfiguration.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelSerialConfiguration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelSerialConfiguration.Caption = "Serial port configuration"
        Me.TableLayoutPanel2.SetColumnSpan(Me.UcGradientLabelSerialConfiguration, 3)
        Me.UcGradientLabelSerialConfiguration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelSerialConfiguration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcGradientLabelSerialConfiguration.Location = New System.Drawing.Point(4, 4)
        Me.UcGradientLabelSerialConfiguration.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UcGradientLabelSerialConfiguration.Name = "UcGradientLabelSerialConfiguration"
        Me.UcGradientLabelSerialConfiguration.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelSerialConfiguration.Size = New System.Drawing.Size(533, 22)
        Me.UcGradientLabelSerialConfiguration.TabIndex = 10
        Me.UcGradientLabelSerialConfiguration.Tag = "CMM0025"
        Me.UcGradientLabelSerialConfiguration.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelNetworkConfiguration
        '
        Me.UcGradientLabelNetworkConfiguration.BackgroundImage = CType(resources.GetObject("UcGradientLabelNetworkConfiguration.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelNetworkConfiguration.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelNetworkConfiguration.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelNetworkConfiguration.Caption = "Network configuration"
        Me.TableLayoutPanel3.SetColumnSpan(Me.UcGradientLabelNetworkConfiguration, 3)
        Me.UcGradientLabelNetworkConfiguration.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelNetworkConfiguration.Location = New System.Drawing.Point(3, 3)
        Me.UcGradientLabelNetworkConfiguration.Name = "UcGradientLabelNetworkConfiguration"
        Me.UcGradientLabelNetworkConfiguration.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelNetworkConfiguration.Size = New System.Drawing.Size(535, 19)
        Me.UcGradientLabelNetworkConfiguration.TabIndex = 14
        Me.UcGradientLabelNetworkConfiguration.Tag = "CMM0068"
        Me.UcGradientLabelNetworkConfiguration.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelCommunicationMode
        '
        Me.UcGradientLabelCommunicationMode.BackgroundImage = CType(resources.GetObject("UcGradientLabelCommunicationMode.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelCommunicationMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelCommunicationMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelCommunicationMode.Caption = "Select communication mode"
        Me.UcGradientLabelCommunicationMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelCommunicationMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcGradientLabelCommunicationMode.Location = New System.Drawing.Point(5, 5)
        Me.UcGradientLabelCommunicationMode.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
        Me.UcGradientLabelCommunicationMode.Name = "UcGradientLabelCommunicationMode"
        Me.UcGradientLabelCommunicationMode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelCommunicationMode.Size = New System.Drawing.Size(350, 37)
        Me.UcGradientLabelCommunicationMode.TabIndex = 5
        Me.UcGradientLabelCommunicationMode.Tag = "CMM0016"
        Me.UcGradientLabelCommunicationMode.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelAdvanced
        '
        Me.UcGradientLabelAdvanced.BackgroundImage = CType(resources.GetObject("UcGradientLabelAdvanced.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelAdvanced.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelAdvanced.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelAdvanced.Caption = "Advanced settings"
        Me.TableLayoutPanel4.SetColumnSpan(Me.UcGradientLabelAdvanced, 4)
        Me.UcGradientLabelAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelAdvanced.Location = New System.Drawing.Point(3, 3)
        Me.UcGradientLabelAdvanced.Name = "UcGradientLabelAdvanced"
        Me.UcGradientLabelAdvanced.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelAdvanced.Size = New System.Drawing.Size(535, 19)
        Me.UcGradientLabelAdvanced.TabIndex = 24
        Me.UcGradientLabelAdvanced.Tag = "CMM0032"
        Me.UcGradientLabelAdvanced.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelListenMode
        '
        Me.UcGradientLabelListenMode.BackgroundImage = CType(resources.GetObject("UcGradientLabelListenMode.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelListenMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelListenMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelListenMode.Caption = "Listen Mode"
        Me.TableLayoutPanel4.SetColumnSpan(Me.UcGradientLabelListenMode, 4)
        Me.UcGradientLabelListenMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelListenMode.Location = New System.Drawing.Point(3, 160)
        Me.UcGradientLabelListenMode.Name = "UcGradientLabelListenMode"
        Me.UcGradientLabelListenMode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelListenMode.Size = New System.Drawing.Size(535, 19)
        Me.UcGradientLabelListenMode.TabIndex = 25
        Me.UcGradientLabelListenMode.Tag = "CMM0043"
        Me.UcGradientLabelListenMode.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelExpertMode
        '
        Me.UcGradientLabelExpertMode.BackgroundImage = CType(resources.GetObject("UcGradientLabelExpertMode.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelExpertMode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelExpertMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelExpertMode.Caption = "Expert Mode"
        Me.TableLayoutPanel4.SetColumnSpan(Me.UcGradientLabelExpertMode, 4)
        Me.UcGradientLabelExpertMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelExpertMode.Location = New System.Drawing.Point(3, 208)
        Me.UcGradientLabelExpertMode.Name = "UcGradientLabelExpertMode"
        Me.UcGradientLabelExpertMode.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelExpertMode.Size = New System.Drawing.Size(535, 19)
        Me.UcGradientLabelExpertMode.TabIndex = 27
        Me.UcGradientLabelExpertMode.Tag = "CMM0046"
        Me.UcGradientLabelExpertMode.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelLog
        '
        Me.UcGradientLabelLog.BackgroundImage = CType(resources.GetObject("UcGradientLabelLog.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelLog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelLog.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelLog.Caption = "Log Settings"
        Me.TableLayoutPanel4.SetColumnSpan(Me.UcGradientLabelLog, 4)
        Me.UcGradientLabelLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelLog.Location = New System.Drawing.Point(3, 334)
        Me.UcGradientLabelLog.Name = "UcGradientLabelLog"
        Me.UcGradientLabelLog.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelLog.Size = New System.Drawing.Size(535, 19)
        Me.UcGradientLabelLog.TabIndex = 39
        Me.UcGradientLabelLog.Tag = "CMM0051"
        Me.UcGradientLabelLog.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcGradientLabelServerSettings
        '
        Me.UcGradientLabelServerSettings.BackgroundImage = CType(resources.GetObject("UcGradientLabelServerSettings.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabelServerSettings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabelServerSettings.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabelServerSettings.Caption = "Server Settings"
        Me.TableLayoutPanel5.SetColumnSpan(Me.UcGradientLabelServerSettings, 3)
        Me.UcGradientLabelServerSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcGradientLabelServerSettings.Location = New System.Drawing.Point(3, 3)
        Me.UcGradientLabelServerSettings.Name = "UcGradientLabelServerSettings"
        Me.UcGradientLabelServerSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabelServerSettings.Size = New System.Drawing.Size(535, 19)
        Me.UcGradientLabelServerSettings.TabIndex = 23
        Me.UcGradientLabelServerSettings.Tag = "CMM0053"
        Me.UcGradientLabelServerSettings.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UCCommunication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "UCCommunication"
        Me.Size = New System.Drawing.Size(555, 442)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageBase.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelCOM.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.PanelTCP.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabPageAdvanced.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.NumericUpDownTimer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownCommandLenght, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownCommunicationCommandTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownConnectionTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageServer.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        CType(Me.NumericUpDownConnections, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
