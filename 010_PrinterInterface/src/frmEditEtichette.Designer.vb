<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditEtichette
    Inherits PrinterInterface.frmAnagBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditEtichette))
        Me.lblModello = New SelraVio.UCGradientLabel
        Me.gbElementData = New System.Windows.Forms.GroupBox
        Me.txtNome = New SelraVio.SYTextBox
        Me.UcGradientLabel2 = New SelraVio.UCGradientLabel
        Me.nudHeight = New System.Windows.Forms.NumericUpDown
        Me.nudWidth = New System.Windows.Forms.NumericUpDown
        Me.tbZoom = New System.Windows.Forms.TrackBar
        Me.MenuEtichetta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopiaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IncollaCTRLVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EliminaCANCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ULabelPreview1 = New PrinterInterface.ULabelPreview
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.pnlSeriale = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButtonQrCode = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.pnlWindows = New System.Windows.Forms.Panel
        Me.btnEditorWindows = New System.Windows.Forms.Button
        Me.pnlSerialeTesto = New System.Windows.Forms.Panel
        Me.txtTestoSeriale = New System.Windows.Forms.TextBox
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuEtichetta.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlSeriale.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlWindows.SuspendLayout()
        Me.pnlSerialeTesto.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel3)
        Me.SplitContainer2.Size = New System.Drawing.Size(547, 324)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Size = New System.Drawing.Size(706, 398)
        Me.SplitContainer1.SplitterDistance = 158
        '
        'lblModello
        '
        Me.lblModello.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblModello.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.lblModello.BorderColor = System.Drawing.Color.Transparent
        Me.lblModello.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModello.BorderWidth = 0
        Me.lblModello.Caption = "Modello:"
        Me.lblModello.ColorFrom = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.lblModello.ColorTo = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.lblModello.Location = New System.Drawing.Point(327, 0)
        Me.lblModello.Margin = New System.Windows.Forms.Padding(0)
        Me.lblModello.Name = "lblModello"
        Me.lblModello.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblModello.Size = New System.Drawing.Size(220, 24)
        Me.lblModello.TabIndex = 40
        Me.lblModello.Tag = "PRI014"
        Me.lblModello.Text = "Modello:"
        Me.lblModello.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbElementData
        '
        Me.gbElementData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbElementData.Location = New System.Drawing.Point(3, 3)
        Me.gbElementData.Name = "gbElementData"
        Me.gbElementData.Size = New System.Drawing.Size(504, 99)
        Me.gbElementData.TabIndex = 36
        Me.gbElementData.TabStop = False
        '
        'txtNome
        '
        Me.txtNome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNome.BackColor = System.Drawing.SystemColors.Window
        Me.txtNome.ContentType = SelraVio.SYTextBox.enContentType.IsString
        Me.txtNome.EnableFocusBackColor = True
        Me.txtNome.ErrorColor = System.Drawing.Color.Salmon
        Me.txtNome.FocusBackColor = System.Drawing.Color.Yellow
        Me.txtNome.Location = New System.Drawing.Point(106, 2)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(218, 20)
        Me.txtNome.TabIndex = 1
        '
        'UcGradientLabel2
        '
        Me.UcGradientLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcGradientLabel2.BackgroundImage = CType(resources.GetObject("UcGradientLabel2.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabel2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.UcGradientLabel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabel2.BorderWidth = 1
        Me.UcGradientLabel2.Caption = "Nome Etichetta:"
        Me.UcGradientLabel2.ColorFrom = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.UcGradientLabel2.ColorTo = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.UcGradientLabel2.Location = New System.Drawing.Point(0, 0)
        Me.UcGradientLabel2.Name = "UcGradientLabel2"
        Me.UcGradientLabel2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabel2.Size = New System.Drawing.Size(332, 24)
        Me.UcGradientLabel2.TabIndex = 0
        Me.UcGradientLabel2.Tag = "PRI013"
        Me.UcGradientLabel2.Text = "Nome Etichetta:"
        Me.UcGradientLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(206, 9)
        Me.nudHeight.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(59, 20)
        Me.nudHeight.TabIndex = 2
        '
        'nudWidth
        '
        Me.nudWidth.Location = New System.Drawing.Point(124, 9)
        Me.nudWidth.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(59, 20)
        Me.nudWidth.TabIndex = 1
        '
        'tbZoom
        '
        Me.tbZoom.AutoSize = False
        Me.tbZoom.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tbZoom.Location = New System.Drawing.Point(124, 32)
        Me.tbZoom.Maximum = 20
        Me.tbZoom.Minimum = 1
        Me.tbZoom.Name = "tbZoom"
        Me.tbZoom.Size = New System.Drawing.Size(151, 25)
        Me.tbZoom.TabIndex = 0
        Me.tbZoom.Value = 5
        '
        'MenuEtichetta
        '
        Me.MenuEtichetta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopiaToolStripMenuItem, Me.IncollaCTRLVToolStripMenuItem, Me.EliminaCANCToolStripMenuItem})
        Me.MenuEtichetta.Name = "MenuEtichetta"
        Me.MenuEtichetta.Size = New System.Drawing.Size(151, 70)
        '
        'CopiaToolStripMenuItem
        '
        Me.CopiaToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CopiaToolStripMenuItem.Name = "CopiaToolStripMenuItem"
        Me.CopiaToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopiaToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CopiaToolStripMenuItem.Text = "Copia"
        '
        'IncollaCTRLVToolStripMenuItem
        '
        Me.IncollaCTRLVToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.IncollaCTRLVToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.IncollaCTRLVToolStripMenuItem.Name = "IncollaCTRLVToolStripMenuItem"
        Me.IncollaCTRLVToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.IncollaCTRLVToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.IncollaCTRLVToolStripMenuItem.Text = "Incolla"
        '
        'EliminaCANCToolStripMenuItem
        '
        Me.EliminaCANCToolStripMenuItem.Name = "EliminaCANCToolStripMenuItem"
        Me.EliminaCANCToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.EliminaCANCToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.EliminaCANCToolStripMenuItem.Text = "Elimina"
        '
        'ULabelPreview1
        '
        Me.ULabelPreview1.BackColor = System.Drawing.Color.White
        Me.ULabelPreview1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ULabelPreview1.ContextMenuStrip = Me.MenuEtichetta
        Me.ULabelPreview1.LabelHeight = 0
        Me.ULabelPreview1.LabelWidth = 0
        Me.ULabelPreview1.Location = New System.Drawing.Point(3, 3)
        Me.ULabelPreview1.Name = "ULabelPreview1"
        Me.ULabelPreview1.Scala = New Decimal(New Integer() {9, 0, 0, 65536})
        Me.ULabelPreview1.SelectedElement = Nothing
        Me.ULabelPreview1.Size = New System.Drawing.Size(148, 148)
        Me.ULabelPreview1.TabIndex = 41
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.AutoScroll = True
        Me.Panel2.BackColor = System.Drawing.Color.Silver
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ULabelPreview1)
        Me.Panel2.Location = New System.Drawing.Point(2, 160)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(542, 200)
        Me.Panel2.TabIndex = 42
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel3.Controls.Add(Me.pnlSeriale)
        Me.Panel3.Controls.Add(Me.lblModello)
        Me.Panel3.Controls.Add(Me.txtNome)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.UcGradientLabel2)
        Me.Panel3.Controls.Add(Me.pnlWindows)
        Me.Panel3.Controls.Add(Me.pnlSerialeTesto)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(547, 324)
        Me.Panel3.TabIndex = 43
        '
        'pnlSeriale
        '
        Me.pnlSeriale.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSeriale.Controls.Add(Me.TabControl1)
        Me.pnlSeriale.Controls.Add(Me.ToolStrip1)
        Me.pnlSeriale.Location = New System.Drawing.Point(0, 24)
        Me.pnlSeriale.Name = "pnlSeriale"
        Me.pnlSeriale.Size = New System.Drawing.Size(547, 134)
        Me.pnlSeriale.TabIndex = 45
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(28, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(519, 131)
        Me.TabControl1.TabIndex = 44
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.gbElementData)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(511, 105)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "PRI015"
        Me.TabPage1.Text = "Impostazioni Elemento"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.tbZoom)
        Me.TabPage2.Controls.Add(Me.nudWidth)
        Me.TabPage2.Controls.Add(Me.nudHeight)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(559, 105)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "PRI016"
        Me.TabPage2.Text = "Impostazioni Etichetta"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Tag = "PRI030"
        Me.Label3.Text = "Zoom :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(189, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(11, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "x"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 23)
        Me.Label1.TabIndex = 2
        Me.Label1.Tag = "PRI029"
        Me.Label1.Text = "Dimensioni (mm)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton5, Me.ToolStripButton3, Me.ToolStripButtonQrCode, Me.ToolStripButton4})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(24, 140)
        Me.ToolStrip1.TabIndex = 43
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton1.Tag = "PRI024"
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Inserisci Linea"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton2.Tag = "PRI025"
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Inserisci Testo"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.AutoSize = False
        Me.ToolStripButton5.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton5.Tag = "PRI026"
        Me.ToolStripButton5.Text = "ToolStripButton4"
        Me.ToolStripButton5.ToolTipText = "Inserisci Immagine"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.AutoSize = False
        Me.ToolStripButton3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton3.Tag = "PRI027"
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Inserisci Barcode"
        '
        'ToolStripButtonQrCode
        '
        Me.ToolStripButtonQrCode.AutoSize = False
        Me.ToolStripButtonQrCode.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButtonQrCode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonQrCode.Image = CType(resources.GetObject("ToolStripButtonQrCode.Image"), System.Drawing.Image)
        Me.ToolStripButtonQrCode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonQrCode.Name = "ToolStripButtonQrCode"
        Me.ToolStripButtonQrCode.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButtonQrCode.Text = "ToolStripButton4"
        Me.ToolStripButtonQrCode.ToolTipText = "Inserisci QR Code"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.AutoSize = False
        Me.ToolStripButton4.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButton4.Tag = "PRI028"
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Rimuovi Oggetto"
        '
        'pnlWindows
        '
        Me.pnlWindows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlWindows.Controls.Add(Me.btnEditorWindows)
        Me.pnlWindows.Location = New System.Drawing.Point(0, 25)
        Me.pnlWindows.Name = "pnlWindows"
        Me.pnlWindows.Size = New System.Drawing.Size(548, 120)
        Me.pnlWindows.TabIndex = 46
        '
        'btnEditorWindows
        '
        Me.btnEditorWindows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEditorWindows.BackColor = System.Drawing.Color.Transparent
        Me.btnEditorWindows.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditorWindows.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditorWindows.Image = CType(resources.GetObject("btnEditorWindows.Image"), System.Drawing.Image)
        Me.btnEditorWindows.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEditorWindows.Location = New System.Drawing.Point(6, 82)
        Me.btnEditorWindows.Name = "btnEditorWindows"
        Me.btnEditorWindows.Size = New System.Drawing.Size(134, 32)
        Me.btnEditorWindows.TabIndex = 0
        Me.btnEditorWindows.Tag = "PRI090"
        Me.btnEditorWindows.Text = "Editor Etichette"
        Me.btnEditorWindows.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEditorWindows.UseVisualStyleBackColor = False
        '
        'pnlSerialeTesto
        '
        Me.pnlSerialeTesto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSerialeTesto.Controls.Add(Me.txtTestoSeriale)
        Me.pnlSerialeTesto.Location = New System.Drawing.Point(0, 24)
        Me.pnlSerialeTesto.Name = "pnlSerialeTesto"
        Me.pnlSerialeTesto.Size = New System.Drawing.Size(545, 340)
        Me.pnlSerialeTesto.TabIndex = 42
        Me.pnlSerialeTesto.Visible = False
        '
        'txtTestoSeriale
        '
        Me.txtTestoSeriale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTestoSeriale.Location = New System.Drawing.Point(0, 0)
        Me.txtTestoSeriale.Multiline = True
        Me.txtTestoSeriale.Name = "txtTestoSeriale"
        Me.txtTestoSeriale.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtTestoSeriale.Size = New System.Drawing.Size(545, 340)
        Me.txtTestoSeriale.TabIndex = 0
        '
        'frmEditEtichette
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 398)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(722, 436)
        Me.Name = "frmEditEtichette"
        Me.ShowClone = True
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestione Etichette"
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuEtichetta.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlSeriale.ResumeLayout(False)
        Me.pnlSeriale.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlWindows.ResumeLayout(False)
        Me.pnlSerialeTesto.ResumeLayout(False)
        Me.pnlSerialeTesto.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbElementData As System.Windows.Forms.GroupBox
    Friend WithEvents UcGradientLabel2 As SelraVio.UCGradientLabel
    Friend WithEvents MenuEtichetta As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopiaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncollaCTRLVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EliminaCANCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtNome As SelraVio.SYTextBox
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents tbZoom As System.Windows.Forms.TrackBar
    Friend WithEvents lblModello As SelraVio.UCGradientLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ULabelPreview1 As PrinterInterface.ULabelPreview
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlSeriale As System.Windows.Forms.Panel
    Friend WithEvents pnlWindows As System.Windows.Forms.Panel
    Friend WithEvents btnEditorWindows As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlSerialeTesto As System.Windows.Forms.Panel
    Friend WithEvents txtTestoSeriale As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButtonQrCode As System.Windows.Forms.ToolStripButton

End Class
