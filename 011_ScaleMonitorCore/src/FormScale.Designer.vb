Imports ZedGraph
Imports CustomControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormScale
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormScale))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDescrizione = New ScaleMonitorCore.FlatButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnTare = New System.Windows.Forms.Button()
        Me.btnZero = New System.Windows.Forms.Button()
        Me.ULEDs1 = New CustomControls.uLEDs()
        Me.lblDato = New System.Windows.Forms.Label()
        Me.lblStability = New System.Windows.Forms.Label()
        Me.lblUM = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPesate = New System.Windows.Forms.TabPage()
        Me.TabGrafico = New System.Windows.Forms.TabPage()
        Me.lblTimer = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblUmMarker3 = New System.Windows.Forms.Label()
        Me.lblUmMarker2 = New System.Windows.Forms.Label()
        Me.lblUmMarker1 = New System.Windows.Forms.Label()
        Me.imgLineaGrafico1 = New System.Windows.Forms.PictureBox()
        Me.imgLineaGrafico3 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.imgLineaGrafico = New System.Windows.Forms.PictureBox()
        Me.imgLineaGrafico2 = New System.Windows.Forms.PictureBox()
        Me.chkLineaGrafico1 = New System.Windows.Forms.CheckBox()
        Me.chkLineaGrafico2 = New System.Windows.Forms.CheckBox()
        Me.txtLineaGrafico3 = New System.Windows.Forms.TextBox()
        Me.chkLineaGrafico3 = New System.Windows.Forms.CheckBox()
        Me.txtLineaGrafico2 = New System.Windows.Forms.TextBox()
        Me.txtLineaGrafico1 = New System.Windows.Forms.TextBox()
        Me.ddlValoreGrafico = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkPuntiGrafico = New System.Windows.Forms.CheckBox()
        Me.Grafico = New ZedGraph.ZedGraphControl()
        Me.TabEmulazione = New System.Windows.Forms.TabPage()
        Me.flpEmulazione = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlEmulazioneSettings = New System.Windows.Forms.Panel()
        Me.chkNoUM = New System.Windows.Forms.CheckBox()
        Me.chkEmulazioneTrasparente = New System.Windows.Forms.CheckBox()
        Me.ddlTerminatoreEmulazione = New System.Windows.Forms.ComboBox()
        Me.lblTerminatoreEmulazione = New System.Windows.Forms.Label()
        Me.ddlSeparatoreEmulazione = New System.Windows.Forms.ComboBox()
        Me.lblSeparatoreEmulazione = New System.Windows.Forms.Label()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.lblEmulazione = New System.Windows.Forms.Label()
        Me.chkEmulazione = New System.Windows.Forms.CheckBox()
        Me.IconTabs = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.imgConfigTouch = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonClear = New System.Windows.Forms.ToolStripButton()
        Me.btnConfigure = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDeleteScale = New System.Windows.Forms.ToolStripButton()
        Me.btnOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonMonitorMode = New System.Windows.Forms.ToolStripButton()
        Me.TimerATempo = New System.Windows.Forms.Timer(Me.components)
        Me.TState = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMonitor = New System.Windows.Forms.Panel()
        Me.imgContenitore = New System.Windows.Forms.PictureBox()
        Me.ULEDs2 = New CustomControls.uLEDs()
        Me.lblUM2 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabGrafico.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.imgLineaGrafico1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLineaGrafico3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLineaGrafico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgLineaGrafico2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEmulazione.SuspendLayout()
        Me.pnlEmulazioneSettings.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgConfigTouch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlMonitor.SuspendLayout()
        CType(Me.imgContenitore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Controls.Add(Me.btnDescrizione)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Location = New System.Drawing.Point(0, 41)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(827, 571)
        Me.Panel1.TabIndex = 2
        '
        'btnDescrizione
        '
        Me.btnDescrizione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDescrizione.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnDescrizione.BackColorClick = System.Drawing.SystemColors.Control
        Me.btnDescrizione.BackColorHover = System.Drawing.SystemColors.Control
        Me.btnDescrizione.BorderColor = System.Drawing.Color.Black
        Me.btnDescrizione.BorderWidth = 1
        Me.btnDescrizione.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDescrizione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDescrizione.ForeColor = System.Drawing.Color.White
        Me.btnDescrizione.ImageAlign = ScaleMonitorCore.FlatButton.eImageAlign.Left
        Me.btnDescrizione.ImageButton = Nothing
        Me.btnDescrizione.ImageStyle = ScaleMonitorCore.FlatButton.eImageStyle.Normal
        Me.btnDescrizione.Location = New System.Drawing.Point(0, 0)
        Me.btnDescrizione.Name = "btnDescrizione"
        Me.btnDescrizione.Size = New System.Drawing.Size(827, 25)
        Me.btnDescrizione.Style = ScaleMonitorCore.FlatButton.eStyle.Vista
        Me.btnDescrizione.TabIndex = 13
        Me.btnDescrizione.Text = "Descrizione"
        Me.btnDescrizione.TextAlign = ScaleMonitorCore.FlatButton.eTextAlign.Left
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.BackgroundImage = CType(resources.GetObject("TableLayoutPanel1.BackgroundImage"), System.Drawing.Image)
        Me.TableLayoutPanel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(-3, 21)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(831, 98)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.btnTare)
        Me.Panel2.Controls.Add(Me.btnZero)
        Me.Panel2.Controls.Add(Me.ULEDs1)
        Me.Panel2.Controls.Add(Me.lblDato)
        Me.Panel2.Controls.Add(Me.lblStability)
        Me.Panel2.Controls.Add(Me.lblUM)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(185, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(460, 92)
        Me.Panel2.TabIndex = 5
        '
        'btnTare
        '
        Me.btnTare.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTare.BackgroundImage = My.Resources.Scale_Off
        Me.btnTare.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnTare.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnTare.FlatAppearance.BorderSize = 0
        Me.btnTare.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnTare.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTare.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTare.ForeColor = System.Drawing.Color.White
        Me.btnTare.Location = New System.Drawing.Point(402, 3)
        Me.btnTare.Name = "btnTare"
        Me.btnTare.Size = New System.Drawing.Size(56, 42)
        Me.btnTare.TabIndex = 10
        Me.btnTare.Text = "T"
        Me.btnTare.UseVisualStyleBackColor = True
        '
        'btnZero
        '
        Me.btnZero.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZero.BackgroundImage = My.Resources.Scale_Off
        Me.btnZero.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnZero.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZero.FlatAppearance.BorderSize = 0
        Me.btnZero.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnZero.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZero.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnZero.ForeColor = System.Drawing.Color.White
        Me.btnZero.Location = New System.Drawing.Point(402, 47)
        Me.btnZero.Name = "btnZero"
        Me.btnZero.Size = New System.Drawing.Size(56, 42)
        Me.btnZero.TabIndex = 9
        Me.btnZero.Text = "0"
        Me.btnZero.UseVisualStyleBackColor = True
        '
        'ULEDs1
        '
        Me.ULEDs1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ULEDs1.ArrayCount = 7
        Me.ULEDs1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ULEDs1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ULEDs1.ColorBackground = System.Drawing.Color.Black
        Me.ULEDs1.ColorDark = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ULEDs1.ColorLight = System.Drawing.Color.Red
        Me.ULEDs1.DecimalShow = True
        Me.ULEDs1.ElementPadding = New System.Windows.Forms.Padding(4)
        Me.ULEDs1.ElementWidth = 10
        Me.ULEDs1.ItalicFactor = 0.0!
        Me.ULEDs1.Location = New System.Drawing.Point(2, 3)
        Me.ULEDs1.Name = "ULEDs1"
        Me.ULEDs1.Size = New System.Drawing.Size(326, 86)
        Me.ULEDs1.TabIndex = 4
        Me.ULEDs1.TabStop = False
        Me.ULEDs1.Value = "0.000"
        '
        'lblDato
        '
        Me.lblDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDato.BackColor = System.Drawing.Color.Transparent
        Me.lblDato.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDato.ForeColor = System.Drawing.Color.Black
        Me.lblDato.Location = New System.Drawing.Point(327, 56)
        Me.lblDato.Name = "lblDato"
        Me.lblDato.Size = New System.Drawing.Size(67, 33)
        Me.lblDato.TabIndex = 6
        Me.lblDato.Text = "NET"
        Me.lblDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStability
        '
        Me.lblStability.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStability.BackColor = System.Drawing.Color.Transparent
        Me.lblStability.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStability.ForeColor = System.Drawing.Color.Black
        Me.lblStability.Location = New System.Drawing.Point(327, 42)
        Me.lblStability.Name = "lblStability"
        Me.lblStability.Size = New System.Drawing.Size(47, 37)
        Me.lblStability.TabIndex = 7
        Me.lblStability.Text = "~"
        Me.lblStability.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUM
        '
        Me.lblUM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUM.BackColor = System.Drawing.Color.Transparent
        Me.lblUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUM.ForeColor = System.Drawing.Color.Black
        Me.lblUM.Location = New System.Drawing.Point(327, 3)
        Me.lblUM.Name = "lblUM"
        Me.lblUM.Size = New System.Drawing.Size(67, 35)
        Me.lblUM.TabIndex = 5
        Me.lblUM.Text = "Kg"
        Me.lblUM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPesate)
        Me.TabControl1.Controls.Add(Me.TabGrafico)
        Me.TabControl1.Controls.Add(Me.TabEmulazione)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ImageList = Me.IconTabs
        Me.TabControl1.Location = New System.Drawing.Point(0, 120)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(827, 349)
        Me.TabControl1.TabIndex = 3
        Me.TabControl1.Tag = ""
        '
        'TabPesate
        '
        Me.TabPesate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPesate.ImageIndex = 0
        Me.TabPesate.Location = New System.Drawing.Point(4, 28)
        Me.TabPesate.Name = "TabPesate"
        Me.TabPesate.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPesate.Size = New System.Drawing.Size(819, 317)
        Me.TabPesate.TabIndex = 0
        Me.TabPesate.Tag = "0470"
        Me.TabPesate.Text = "Pesate"
        Me.TabPesate.UseVisualStyleBackColor = True
        '
        'TabGrafico
        '
        Me.TabGrafico.Controls.Add(Me.lblTimer)
        Me.TabGrafico.Controls.Add(Me.GroupBox1)
        Me.TabGrafico.Controls.Add(Me.ddlValoreGrafico)
        Me.TabGrafico.Controls.Add(Me.Label2)
        Me.TabGrafico.Controls.Add(Me.chkPuntiGrafico)
        Me.TabGrafico.Controls.Add(Me.Grafico)
        Me.TabGrafico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabGrafico.ImageIndex = 1
        Me.TabGrafico.Location = New System.Drawing.Point(4, 28)
        Me.TabGrafico.Name = "TabGrafico"
        Me.TabGrafico.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGrafico.Size = New System.Drawing.Size(819, 317)
        Me.TabGrafico.TabIndex = 1
        Me.TabGrafico.Tag = "0471"
        Me.TabGrafico.Text = "Grafico"
        Me.TabGrafico.UseVisualStyleBackColor = True
        '
        'lblTimer
        '
        Me.lblTimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTimer.Location = New System.Drawing.Point(6, 285)
        Me.lblTimer.Name = "lblTimer"
        Me.lblTimer.Size = New System.Drawing.Size(172, 22)
        Me.lblTimer.TabIndex = 26
        Me.lblTimer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblUmMarker3)
        Me.GroupBox1.Controls.Add(Me.lblUmMarker2)
        Me.GroupBox1.Controls.Add(Me.lblUmMarker1)
        Me.GroupBox1.Controls.Add(Me.imgLineaGrafico1)
        Me.GroupBox1.Controls.Add(Me.imgLineaGrafico3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.imgLineaGrafico)
        Me.GroupBox1.Controls.Add(Me.imgLineaGrafico2)
        Me.GroupBox1.Controls.Add(Me.chkLineaGrafico1)
        Me.GroupBox1.Controls.Add(Me.chkLineaGrafico2)
        Me.GroupBox1.Controls.Add(Me.txtLineaGrafico3)
        Me.GroupBox1.Controls.Add(Me.chkLineaGrafico3)
        Me.GroupBox1.Controls.Add(Me.txtLineaGrafico2)
        Me.GroupBox1.Controls.Add(Me.txtLineaGrafico1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 139)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 139)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "0472"
        Me.GroupBox1.Text = "GroupBox1"
        '
        'lblUmMarker3
        '
        Me.lblUmMarker3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUmMarker3.Enabled = False
        Me.lblUmMarker3.Location = New System.Drawing.Point(141, 83)
        Me.lblUmMarker3.Name = "lblUmMarker3"
        Me.lblUmMarker3.Size = New System.Drawing.Size(20, 17)
        Me.lblUmMarker3.TabIndex = 13
        Me.lblUmMarker3.Text = "Kg"
        '
        'lblUmMarker2
        '
        Me.lblUmMarker2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUmMarker2.Enabled = False
        Me.lblUmMarker2.Location = New System.Drawing.Point(141, 53)
        Me.lblUmMarker2.Name = "lblUmMarker2"
        Me.lblUmMarker2.Size = New System.Drawing.Size(20, 17)
        Me.lblUmMarker2.TabIndex = 12
        Me.lblUmMarker2.Text = "Kg"
        '
        'lblUmMarker1
        '
        Me.lblUmMarker1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUmMarker1.Enabled = False
        Me.lblUmMarker1.Location = New System.Drawing.Point(141, 23)
        Me.lblUmMarker1.Name = "lblUmMarker1"
        Me.lblUmMarker1.Size = New System.Drawing.Size(20, 17)
        Me.lblUmMarker1.TabIndex = 11
        Me.lblUmMarker1.Text = "Kg"
        '
        'imgLineaGrafico1
        '
        Me.imgLineaGrafico1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLineaGrafico1.BackColor = System.Drawing.Color.Red
        Me.imgLineaGrafico1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgLineaGrafico1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgLineaGrafico1.Enabled = False
        Me.imgLineaGrafico1.Location = New System.Drawing.Point(36, 18)
        Me.imgLineaGrafico1.Name = "imgLineaGrafico1"
        Me.imgLineaGrafico1.Size = New System.Drawing.Size(24, 24)
        Me.imgLineaGrafico1.TabIndex = 1
        Me.imgLineaGrafico1.TabStop = False
        '
        'imgLineaGrafico3
        '
        Me.imgLineaGrafico3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLineaGrafico3.BackColor = System.Drawing.Color.DarkOrange
        Me.imgLineaGrafico3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgLineaGrafico3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgLineaGrafico3.Enabled = False
        Me.imgLineaGrafico3.Location = New System.Drawing.Point(36, 78)
        Me.imgLineaGrafico3.Name = "imgLineaGrafico3"
        Me.imgLineaGrafico3.Size = New System.Drawing.Size(24, 24)
        Me.imgLineaGrafico3.TabIndex = 2
        Me.imgLineaGrafico3.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(66, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Tag = "0460"
        Me.Label1.Text = "Colore Linea"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgLineaGrafico
        '
        Me.imgLineaGrafico.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLineaGrafico.BackColor = System.Drawing.Color.Blue
        Me.imgLineaGrafico.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgLineaGrafico.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgLineaGrafico.Location = New System.Drawing.Point(36, 108)
        Me.imgLineaGrafico.Name = "imgLineaGrafico"
        Me.imgLineaGrafico.Size = New System.Drawing.Size(24, 24)
        Me.imgLineaGrafico.TabIndex = 4
        Me.imgLineaGrafico.TabStop = False
        '
        'imgLineaGrafico2
        '
        Me.imgLineaGrafico2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgLineaGrafico2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.imgLineaGrafico2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgLineaGrafico2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgLineaGrafico2.Enabled = False
        Me.imgLineaGrafico2.Location = New System.Drawing.Point(36, 48)
        Me.imgLineaGrafico2.Name = "imgLineaGrafico2"
        Me.imgLineaGrafico2.Size = New System.Drawing.Size(24, 24)
        Me.imgLineaGrafico2.TabIndex = 3
        Me.imgLineaGrafico2.TabStop = False
        '
        'chkLineaGrafico1
        '
        Me.chkLineaGrafico1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLineaGrafico1.Location = New System.Drawing.Point(12, 18)
        Me.chkLineaGrafico1.Name = "chkLineaGrafico1"
        Me.chkLineaGrafico1.Size = New System.Drawing.Size(15, 24)
        Me.chkLineaGrafico1.TabIndex = 5
        Me.chkLineaGrafico1.UseVisualStyleBackColor = True
        '
        'chkLineaGrafico2
        '
        Me.chkLineaGrafico2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLineaGrafico2.Location = New System.Drawing.Point(12, 48)
        Me.chkLineaGrafico2.Name = "chkLineaGrafico2"
        Me.chkLineaGrafico2.Size = New System.Drawing.Size(15, 24)
        Me.chkLineaGrafico2.TabIndex = 6
        Me.chkLineaGrafico2.UseVisualStyleBackColor = True
        '
        'txtLineaGrafico3
        '
        Me.txtLineaGrafico3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtLineaGrafico3.Enabled = False
        Me.txtLineaGrafico3.Location = New System.Drawing.Point(70, 80)
        Me.txtLineaGrafico3.Name = "txtLineaGrafico3"
        Me.txtLineaGrafico3.Size = New System.Drawing.Size(70, 20)
        Me.txtLineaGrafico3.TabIndex = 10
        '
        'chkLineaGrafico3
        '
        Me.chkLineaGrafico3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLineaGrafico3.Location = New System.Drawing.Point(12, 78)
        Me.chkLineaGrafico3.Name = "chkLineaGrafico3"
        Me.chkLineaGrafico3.Size = New System.Drawing.Size(15, 24)
        Me.chkLineaGrafico3.TabIndex = 7
        Me.chkLineaGrafico3.UseVisualStyleBackColor = True
        '
        'txtLineaGrafico2
        '
        Me.txtLineaGrafico2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtLineaGrafico2.Enabled = False
        Me.txtLineaGrafico2.Location = New System.Drawing.Point(70, 50)
        Me.txtLineaGrafico2.Name = "txtLineaGrafico2"
        Me.txtLineaGrafico2.Size = New System.Drawing.Size(70, 20)
        Me.txtLineaGrafico2.TabIndex = 9
        '
        'txtLineaGrafico1
        '
        Me.txtLineaGrafico1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtLineaGrafico1.Enabled = False
        Me.txtLineaGrafico1.Location = New System.Drawing.Point(70, 20)
        Me.txtLineaGrafico1.Name = "txtLineaGrafico1"
        Me.txtLineaGrafico1.Size = New System.Drawing.Size(70, 20)
        Me.txtLineaGrafico1.TabIndex = 8
        '
        'ddlValoreGrafico
        '
        Me.ddlValoreGrafico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlValoreGrafico.Enabled = False
        Me.ddlValoreGrafico.FormattingEnabled = True
        Me.ddlValoreGrafico.Location = New System.Drawing.Point(30, 25)
        Me.ddlValoreGrafico.Name = "ddlValoreGrafico"
        Me.ddlValoreGrafico.Size = New System.Drawing.Size(118, 21)
        Me.ddlValoreGrafico.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 24)
        Me.Label2.TabIndex = 20
        Me.Label2.Tag = ""
        Me.Label2.Text = "Y"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPuntiGrafico
        '
        Me.chkPuntiGrafico.Location = New System.Drawing.Point(9, 52)
        Me.chkPuntiGrafico.Name = "chkPuntiGrafico"
        Me.chkPuntiGrafico.Size = New System.Drawing.Size(169, 39)
        Me.chkPuntiGrafico.TabIndex = 12
        Me.chkPuntiGrafico.Tag = "0459"
        Me.chkPuntiGrafico.Text = "Visualizza punti sul grafico"
        Me.chkPuntiGrafico.UseVisualStyleBackColor = True
        '
        'Grafico
        '
        Me.Grafico.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grafico.IsEnableHPan = False
        Me.Grafico.IsEnableHZoom = False
        Me.Grafico.IsEnableVPan = False
        Me.Grafico.IsEnableVZoom = False
        Me.Grafico.IsShowCopyMessage = False
        Me.Grafico.Location = New System.Drawing.Point(183, 8)
        Me.Grafico.Name = "Grafico"
        Me.Grafico.ScrollGrace = 0.0R
        Me.Grafico.ScrollMaxX = 0.0R
        Me.Grafico.ScrollMaxY = 0.0R
        Me.Grafico.ScrollMaxY2 = 0.0R
        Me.Grafico.ScrollMinX = 0.0R
        Me.Grafico.ScrollMinY = 0.0R
        Me.Grafico.ScrollMinY2 = 0.0R
        Me.Grafico.Size = New System.Drawing.Size(628, 299)
        Me.Grafico.TabIndex = 0
        Me.Grafico.ZoomButtons = System.Windows.Forms.MouseButtons.None
        '
        'TabEmulazione
        '
        Me.TabEmulazione.Controls.Add(Me.flpEmulazione)
        Me.TabEmulazione.Controls.Add(Me.pnlEmulazioneSettings)
        Me.TabEmulazione.ImageIndex = 2
        Me.TabEmulazione.Location = New System.Drawing.Point(4, 28)
        Me.TabEmulazione.Name = "TabEmulazione"
        Me.TabEmulazione.Size = New System.Drawing.Size(819, 317)
        Me.TabEmulazione.TabIndex = 2
        Me.TabEmulazione.Tag = "0473"
        Me.TabEmulazione.Text = "Emulazione"
        Me.TabEmulazione.UseVisualStyleBackColor = True
        '
        'flpEmulazione
        '
        Me.flpEmulazione.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpEmulazione.AutoScroll = True
        Me.flpEmulazione.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.flpEmulazione.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flpEmulazione.Enabled = False
        Me.flpEmulazione.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpEmulazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.flpEmulazione.Location = New System.Drawing.Point(8, 67)
        Me.flpEmulazione.Name = "flpEmulazione"
        Me.flpEmulazione.Size = New System.Drawing.Size(803, 190)
        Me.flpEmulazione.TabIndex = 0
        '
        'pnlEmulazioneSettings
        '
        Me.pnlEmulazioneSettings.Controls.Add(Me.chkNoUM)
        Me.pnlEmulazioneSettings.Controls.Add(Me.chkEmulazioneTrasparente)
        Me.pnlEmulazioneSettings.Controls.Add(Me.ddlTerminatoreEmulazione)
        Me.pnlEmulazioneSettings.Controls.Add(Me.lblTerminatoreEmulazione)
        Me.pnlEmulazioneSettings.Controls.Add(Me.ddlSeparatoreEmulazione)
        Me.pnlEmulazioneSettings.Controls.Add(Me.lblSeparatoreEmulazione)
        Me.pnlEmulazioneSettings.Controls.Add(Me.btnSelectAll)
        Me.pnlEmulazioneSettings.Controls.Add(Me.lblEmulazione)
        Me.pnlEmulazioneSettings.Controls.Add(Me.chkEmulazione)
        Me.pnlEmulazioneSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEmulazioneSettings.Location = New System.Drawing.Point(0, 0)
        Me.pnlEmulazioneSettings.Name = "pnlEmulazioneSettings"
        Me.pnlEmulazioneSettings.Size = New System.Drawing.Size(819, 317)
        Me.pnlEmulazioneSettings.TabIndex = 1
        '
        'chkNoUM
        '
        Me.chkNoUM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkNoUM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.chkNoUM.Location = New System.Drawing.Point(675, 264)
        Me.chkNoUM.Name = "chkNoUM"
        Me.chkNoUM.Size = New System.Drawing.Size(147, 24)
        Me.chkNoUM.TabIndex = 23
        Me.chkNoUM.Tag = ""
        Me.chkNoUM.Text = "No unità Misura"
        Me.chkNoUM.UseVisualStyleBackColor = True
        '
        'chkEmulazioneTrasparente
        '
        Me.chkEmulazioneTrasparente.Enabled = False
        Me.chkEmulazioneTrasparente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmulazioneTrasparente.Location = New System.Drawing.Point(26, 36)
        Me.chkEmulazioneTrasparente.Name = "chkEmulazioneTrasparente"
        Me.chkEmulazioneTrasparente.Size = New System.Drawing.Size(185, 24)
        Me.chkEmulazioneTrasparente.TabIndex = 22
        Me.chkEmulazioneTrasparente.Tag = "0476"
        Me.chkEmulazioneTrasparente.Text = "Modalità Trasparente"
        Me.chkEmulazioneTrasparente.UseVisualStyleBackColor = True
        '
        'ddlTerminatoreEmulazione
        '
        Me.ddlTerminatoreEmulazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlTerminatoreEmulazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTerminatoreEmulazione.Enabled = False
        Me.ddlTerminatoreEmulazione.FormattingEnabled = True
        Me.ddlTerminatoreEmulazione.Items.AddRange(New Object() {"None", "Crlf", "Cr", "Lf"})
        Me.ddlTerminatoreEmulazione.Location = New System.Drawing.Point(720, 37)
        Me.ddlTerminatoreEmulazione.Name = "ddlTerminatoreEmulazione"
        Me.ddlTerminatoreEmulazione.Size = New System.Drawing.Size(94, 24)
        Me.ddlTerminatoreEmulazione.TabIndex = 21
        '
        'lblTerminatoreEmulazione
        '
        Me.lblTerminatoreEmulazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTerminatoreEmulazione.Enabled = False
        Me.lblTerminatoreEmulazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTerminatoreEmulazione.Location = New System.Drawing.Point(607, 41)
        Me.lblTerminatoreEmulazione.Name = "lblTerminatoreEmulazione"
        Me.lblTerminatoreEmulazione.Size = New System.Drawing.Size(107, 14)
        Me.lblTerminatoreEmulazione.TabIndex = 20
        Me.lblTerminatoreEmulazione.Tag = "0475"
        Me.lblTerminatoreEmulazione.Text = "Terminatore"
        Me.lblTerminatoreEmulazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ddlSeparatoreEmulazione
        '
        Me.ddlSeparatoreEmulazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlSeparatoreEmulazione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlSeparatoreEmulazione.Enabled = False
        Me.ddlSeparatoreEmulazione.FormattingEnabled = True
        Me.ddlSeparatoreEmulazione.Items.AddRange(New Object() {"None", "Tab", "Space", ",", ";", ".", "-", "_", "*", "&", "@"})
        Me.ddlSeparatoreEmulazione.Location = New System.Drawing.Point(720, 7)
        Me.ddlSeparatoreEmulazione.Name = "ddlSeparatoreEmulazione"
        Me.ddlSeparatoreEmulazione.Size = New System.Drawing.Size(94, 24)
        Me.ddlSeparatoreEmulazione.TabIndex = 19
        '
        'lblSeparatoreEmulazione
        '
        Me.lblSeparatoreEmulazione.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeparatoreEmulazione.Enabled = False
        Me.lblSeparatoreEmulazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeparatoreEmulazione.Location = New System.Drawing.Point(610, 11)
        Me.lblSeparatoreEmulazione.Name = "lblSeparatoreEmulazione"
        Me.lblSeparatoreEmulazione.Size = New System.Drawing.Size(104, 14)
        Me.lblSeparatoreEmulazione.TabIndex = 17
        Me.lblSeparatoreEmulazione.Tag = "0353"
        Me.lblSeparatoreEmulazione.Text = "Separatore"
        Me.lblSeparatoreEmulazione.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAll.Enabled = False
        Me.btnSelectAll.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectAll.Location = New System.Drawing.Point(675, 289)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(140, 25)
        Me.btnSelectAll.TabIndex = 14
        Me.btnSelectAll.Tag = "0017"
        Me.btnSelectAll.Text = "Select All"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'lblEmulazione
        '
        Me.lblEmulazione.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEmulazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmulazione.Location = New System.Drawing.Point(5, 262)
        Me.lblEmulazione.Name = "lblEmulazione"
        Me.lblEmulazione.Size = New System.Drawing.Size(662, 52)
        Me.lblEmulazione.TabIndex = 13
        Me.lblEmulazione.Tag = "0289"
        Me.lblEmulazione.Text = "Info Emulazione"
        Me.lblEmulazione.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEmulazione
        '
        Me.chkEmulazione.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmulazione.Location = New System.Drawing.Point(8, 7)
        Me.chkEmulazione.Name = "chkEmulazione"
        Me.chkEmulazione.Size = New System.Drawing.Size(185, 24)
        Me.chkEmulazione.TabIndex = 12
        Me.chkEmulazione.Tag = "0288"
        Me.chkEmulazione.Text = "Abilita Emulazione"
        Me.chkEmulazione.UseVisualStyleBackColor = True
        '
        'IconTabs
        '
        Me.IconTabs.ImageStream = CType(resources.GetObject("IconTabs.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconTabs.TransparentColor = System.Drawing.Color.Transparent
        Me.IconTabs.Images.SetKeyName(0, "scales.png")
        Me.IconTabs.Images.SetKeyName(1, "statistics.png")
        Me.IconTabs.Images.SetKeyName(2, "comments.png")
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.BackgroundImage = CType(resources.GetObject("TableLayoutPanel2.BackgroundImage"), System.Drawing.Image)
        Me.TableLayoutPanel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.imgLogo, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 469)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(827, 102)
        Me.TableLayoutPanel2.TabIndex = 11
        '
        'imgLogo
        '
        Me.imgLogo.BackColor = System.Drawing.Color.Transparent
        Me.imgLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.imgLogo.Location = New System.Drawing.Point(232, 15)
        Me.imgLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(362, 71)
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgLogo.TabIndex = 6
        Me.imgLogo.TabStop = False
        '
        'imgConfigTouch
        '
        Me.imgConfigTouch.BackColor = System.Drawing.Color.Transparent
        Me.imgConfigTouch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgConfigTouch.Image = CType(resources.GetObject("imgConfigTouch.Image"), System.Drawing.Image)
        Me.imgConfigTouch.Location = New System.Drawing.Point(4, 4)
        Me.imgConfigTouch.Name = "imgConfigTouch"
        Me.imgConfigTouch.Size = New System.Drawing.Size(25, 25)
        Me.imgConfigTouch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgConfigTouch.TabIndex = 18
        Me.imgConfigTouch.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonStart, Me.ToolStripButtonStop, Me.ToolStripButtonClear, Me.btnConfigure, Me.ToolStripDeleteScale, Me.btnOpenFile, Me.ToolStripButtonImport, Me.ToolStripButtonMonitorMode})
        Me.ToolStrip1.Location = New System.Drawing.Point(-6, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(834, 41)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonStart
        '
        Me.ToolStripButtonStart.Image = CType(resources.GetObject("ToolStripButtonStart.Image"), System.Drawing.Image)
        Me.ToolStripButtonStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStart.Name = "ToolStripButtonStart"
        Me.ToolStripButtonStart.Size = New System.Drawing.Size(35, 38)
        Me.ToolStripButtonStart.Tag = "0445"
        Me.ToolStripButtonStart.Text = "Start"
        Me.ToolStripButtonStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonStop
        '
        Me.ToolStripButtonStop.Image = CType(resources.GetObject("ToolStripButtonStop.Image"), System.Drawing.Image)
        Me.ToolStripButtonStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStop.Name = "ToolStripButtonStop"
        Me.ToolStripButtonStop.Size = New System.Drawing.Size(35, 38)
        Me.ToolStripButtonStop.Tag = "0447"
        Me.ToolStripButtonStop.Text = "Stop"
        Me.ToolStripButtonStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonClear
        '
        Me.ToolStripButtonClear.Image = CType(resources.GetObject("ToolStripButtonClear.Image"), System.Drawing.Image)
        Me.ToolStripButtonClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonClear.Name = "ToolStripButtonClear"
        Me.ToolStripButtonClear.Size = New System.Drawing.Size(38, 38)
        Me.ToolStripButtonClear.Tag = "0448"
        Me.ToolStripButtonClear.Text = "Clear"
        Me.ToolStripButtonClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnConfigure
        '
        Me.btnConfigure.BackColor = System.Drawing.Color.Transparent
        Me.btnConfigure.Image = CType(resources.GetObject("btnConfigure.Image"), System.Drawing.Image)
        Me.btnConfigure.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfigure.Name = "btnConfigure"
        Me.btnConfigure.Size = New System.Drawing.Size(64, 38)
        Me.btnConfigure.Tag = "0449"
        Me.btnConfigure.Text = "Configure"
        Me.btnConfigure.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConfigure.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripDeleteScale
        '
        Me.ToolStripDeleteScale.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDeleteScale.Enabled = False
        Me.ToolStripDeleteScale.Image = CType(resources.GetObject("ToolStripDeleteScale.Image"), System.Drawing.Image)
        Me.ToolStripDeleteScale.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDeleteScale.Name = "ToolStripDeleteScale"
        Me.ToolStripDeleteScale.Size = New System.Drawing.Size(50, 38)
        Me.ToolStripDeleteScale.Tag = "0238"
        Me.ToolStripDeleteScale.Text = "Elimina"
        Me.ToolStripDeleteScale.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripDeleteScale.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnOpenFile
        '
        Me.btnOpenFile.BackColor = System.Drawing.Color.Transparent
        Me.btnOpenFile.Image = My.Resources.file
        Me.btnOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(97, 38)
        Me.btnOpenFile.Tag = "0451"
        Me.btnOpenFile.Text = "Apri Salvataggio"
        Me.btnOpenFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOpenFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonImport
        '
        Me.ToolStripButtonImport.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButtonImport.Image = CType(resources.GetObject("ToolStripButtonImport.Image"), System.Drawing.Image)
        Me.ToolStripButtonImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonImport.Name = "ToolStripButtonImport"
        Me.ToolStripButtonImport.Size = New System.Drawing.Size(47, 38)
        Me.ToolStripButtonImport.Tag = "0490"
        Me.ToolStripButtonImport.Text = "Import"
        Me.ToolStripButtonImport.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripButtonMonitorMode
        '
        Me.ToolStripButtonMonitorMode.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButtonMonitorMode.Image = CType(resources.GetObject("ToolStripButtonMonitorMode.Image"), System.Drawing.Image)
        Me.ToolStripButtonMonitorMode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonMonitorMode.Name = "ToolStripButtonMonitorMode"
        Me.ToolStripButtonMonitorMode.Size = New System.Drawing.Size(45, 38)
        Me.ToolStripButtonMonitorMode.Tag = ""
        Me.ToolStripButtonMonitorMode.Text = "Touch"
        Me.ToolStripButtonMonitorMode.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolStripButtonMonitorMode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TimerATempo
        '
        Me.TimerATempo.Interval = 1000
        '
        'TState
        '
        Me.TState.Enabled = True
        '
        'pnlMonitor
        '
        Me.pnlMonitor.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMonitor.Controls.Add(Me.imgConfigTouch)
        Me.pnlMonitor.Controls.Add(Me.imgContenitore)
        Me.pnlMonitor.Controls.Add(Me.ULEDs2)
        Me.pnlMonitor.Controls.Add(Me.lblUM2)
        Me.pnlMonitor.Location = New System.Drawing.Point(0, 65)
        Me.pnlMonitor.Name = "pnlMonitor"
        Me.pnlMonitor.Size = New System.Drawing.Size(827, 547)
        Me.pnlMonitor.TabIndex = 4
        '
        'imgContenitore
        '
        Me.imgContenitore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgContenitore.Location = New System.Drawing.Point(63, 4)
        Me.imgContenitore.Name = "imgContenitore"
        Me.imgContenitore.Size = New System.Drawing.Size(761, 500)
        Me.imgContenitore.TabIndex = 17
        Me.imgContenitore.TabStop = False
        '
        'ULEDs2
        '
        Me.ULEDs2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ULEDs2.ArrayCount = 7
        Me.ULEDs2.ColorBackground = System.Drawing.Color.Black
        Me.ULEDs2.ColorDark = System.Drawing.Color.FromArgb(CType(CType(36, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ULEDs2.ColorLight = System.Drawing.Color.Red
        Me.ULEDs2.DecimalShow = True
        Me.ULEDs2.ElementPadding = New System.Windows.Forms.Padding(4)
        Me.ULEDs2.ElementWidth = 10
        Me.ULEDs2.ItalicFactor = 0.0!
        Me.ULEDs2.Location = New System.Drawing.Point(638, 507)
        Me.ULEDs2.Name = "ULEDs2"
        Me.ULEDs2.Size = New System.Drawing.Size(185, 35)
        Me.ULEDs2.TabIndex = 14
        Me.ULEDs2.TabStop = False
        Me.ULEDs2.Value = "0.000"
        '
        'lblUM2
        '
        Me.lblUM2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUM2.BackColor = System.Drawing.Color.Black
        Me.lblUM2.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lblUM2.ForeColor = System.Drawing.Color.Red
        Me.lblUM2.Location = New System.Drawing.Point(605, 507)
        Me.lblUM2.Name = "lblUM2"
        Me.lblUM2.Size = New System.Drawing.Size(35, 35)
        Me.lblUM2.TabIndex = 15
        Me.lblUM2.Text = "Kg"
        Me.lblUM2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FormScale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(827, 612)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlMonitor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(242, 265)
        Me.Name = "FormScale"
        Me.Text = "Scale"
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabGrafico.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.imgLineaGrafico1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLineaGrafico3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLineaGrafico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgLineaGrafico2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEmulazione.ResumeLayout(False)
        Me.pnlEmulazioneSettings.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgConfigTouch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlMonitor.ResumeLayout(False)
        CType(Me.imgContenitore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPesate As System.Windows.Forms.TabPage
    Friend WithEvents TabGrafico As System.Windows.Forms.TabPage
    Friend WithEvents Grafico As ZedGraph.ZedGraphControl
    Friend WithEvents imgLineaGrafico2 As System.Windows.Forms.PictureBox
    Friend WithEvents imgLineaGrafico3 As System.Windows.Forms.PictureBox
    Friend WithEvents imgLineaGrafico1 As System.Windows.Forms.PictureBox
    Friend WithEvents imgLineaGrafico As System.Windows.Forms.PictureBox
    Friend WithEvents chkLineaGrafico1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtLineaGrafico1 As System.Windows.Forms.TextBox
    Friend WithEvents chkLineaGrafico3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkLineaGrafico2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtLineaGrafico3 As System.Windows.Forms.TextBox
    Friend WithEvents txtLineaGrafico2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkPuntiGrafico As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ddlValoreGrafico As System.Windows.Forms.ComboBox
    Friend WithEvents ULEDs1 As CustomControls.uLEDs
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnConfigure As System.Windows.Forms.ToolStripButton
    Friend WithEvents IconTabs As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripDeleteScale As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblUM As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblDato As System.Windows.Forms.Label
    Friend WithEvents lblStability As System.Windows.Forms.Label
    Friend WithEvents btnZero As System.Windows.Forms.Button
    Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnTare As System.Windows.Forms.Button
    Friend WithEvents lblTimer As System.Windows.Forms.Label
    Friend WithEvents TimerATempo As System.Windows.Forms.Timer
    Friend WithEvents lblUmMarker1 As System.Windows.Forms.Label
    Friend WithEvents lblUmMarker3 As System.Windows.Forms.Label
    Friend WithEvents lblUmMarker2 As System.Windows.Forms.Label
    Friend WithEvents TabEmulazione As System.Windows.Forms.TabPage
    Friend WithEvents flpEmulazione As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlEmulazioneSettings As System.Windows.Forms.Panel
    Friend WithEvents chkEmulazione As System.Windows.Forms.CheckBox
    Friend WithEvents lblEmulazione As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents lblSeparatoreEmulazione As System.Windows.Forms.Label
    Friend WithEvents ddlSeparatoreEmulazione As System.Windows.Forms.ComboBox
    Friend WithEvents ddlTerminatoreEmulazione As System.Windows.Forms.ComboBox
    Friend WithEvents lblTerminatoreEmulazione As System.Windows.Forms.Label
    Friend WithEvents chkEmulazioneTrasparente As System.Windows.Forms.CheckBox
    Friend WithEvents btnDescrizione As ScaleMonitorCore.FlatButton
    Friend WithEvents ToolStripButtonImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents TState As System.Windows.Forms.Timer
    Friend WithEvents chkNoUM As System.Windows.Forms.CheckBox
    Friend WithEvents pnlMonitor As System.Windows.Forms.Panel
    Friend WithEvents ToolStripButtonMonitorMode As System.Windows.Forms.ToolStripButton
    Friend WithEvents ULEDs2 As CustomControls.uLEDs
    Friend WithEvents lblUM2 As System.Windows.Forms.Label
    Friend WithEvents imgContenitore As System.Windows.Forms.PictureBox
    Friend WithEvents imgConfigTouch As System.Windows.Forms.PictureBox
End Class
