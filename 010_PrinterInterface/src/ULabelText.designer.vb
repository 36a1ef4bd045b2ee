<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ULabelText
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.nudY = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudX = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ddlFont = New System.Windows.Forms.ComboBox
        Me.txtTesto = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.nudStretchX = New System.Windows.Forms.NumericUpDown
        Me.nudStretchY = New System.Windows.Forms.NumericUpDown
        Me.cbMacro = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnStrutturaEAN = New System.Windows.Forms.Button
        Me.chkMultiline = New SelraVio.SYCheckBox
        Me.lblMultilineWidth = New System.Windows.Forms.Label
        Me.nudMultilineWidth = New System.Windows.Forms.NumericUpDown
        Me.lblInterlinea = New System.Windows.Forms.Label
        Me.nudInterlinea = New System.Windows.Forms.NumericUpDown
        CType(Me.nudY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStretchX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStretchY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMultilineWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudInterlinea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudY
        '
        Me.nudY.Location = New System.Drawing.Point(101, 3)
        Me.nudY.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudY.Name = "nudY"
        Me.nudY.Size = New System.Drawing.Size(50, 20)
        Me.nudY.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(81, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Y:"
        '
        'nudX
        '
        Me.nudX.Location = New System.Drawing.Point(19, 3)
        Me.nudX.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudX.Name = "nudX"
        Me.nudX.Size = New System.Drawing.Size(50, 20)
        Me.nudX.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "X:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(156, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Tag = "PRI047"
        Me.Label3.Text = "Font:"
        '
        'ddlFont
        '
        Me.ddlFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlFont.FormattingEnabled = True
        Me.ddlFont.Location = New System.Drawing.Point(188, 2)
        Me.ddlFont.Name = "ddlFont"
        Me.ddlFont.Size = New System.Drawing.Size(165, 21)
        Me.ddlFont.TabIndex = 7
        '
        'txtTesto
        '
        Me.txtTesto.Location = New System.Drawing.Point(39, 51)
        Me.txtTesto.Name = "txtTesto"
        Me.txtTesto.Size = New System.Drawing.Size(229, 20)
        Me.txtTesto.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(-1, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Tag = "PRI052"
        Me.Label4.Text = "Valore:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(156, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Tag = "PRI050"
        Me.Label5.Text = "Estensione:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(215, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "X:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(287, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Y:"
        '
        'nudStretchX
        '
        Me.nudStretchX.Location = New System.Drawing.Point(238, 28)
        Me.nudStretchX.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudStretchX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStretchX.Name = "nudStretchX"
        Me.nudStretchX.Size = New System.Drawing.Size(43, 20)
        Me.nudStretchX.TabIndex = 5
        Me.nudStretchX.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudStretchY
        '
        Me.nudStretchY.Location = New System.Drawing.Point(310, 28)
        Me.nudStretchY.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudStretchY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStretchY.Name = "nudStretchY"
        Me.nudStretchY.Size = New System.Drawing.Size(43, 20)
        Me.nudStretchY.TabIndex = 5
        Me.nudStretchY.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbMacro
        '
        Me.cbMacro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMacro.DropDownWidth = 220
        Me.cbMacro.FormattingEnabled = True
        Me.cbMacro.Location = New System.Drawing.Point(39, 27)
        Me.cbMacro.Name = "cbMacro"
        Me.cbMacro.Size = New System.Drawing.Size(112, 21)
        Me.cbMacro.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(-1, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Tag = "PRI036"
        Me.Label8.Text = "Macro:"
        '
        'btnStrutturaEAN
        '
        Me.btnStrutturaEAN.Location = New System.Drawing.Point(274, 48)
        Me.btnStrutturaEAN.Name = "btnStrutturaEAN"
        Me.btnStrutturaEAN.Size = New System.Drawing.Size(79, 23)
        Me.btnStrutturaEAN.TabIndex = 21
        Me.btnStrutturaEAN.Tag = "PRI039"
        Me.btnStrutturaEAN.Text = "Structure"
        Me.btnStrutturaEAN.UseVisualStyleBackColor = True
        '
        'chkMultiline
        '
        Me.chkMultiline.AutoSize = True
        Me.chkMultiline.Location = New System.Drawing.Point(365, 4)
        Me.chkMultiline.Name = "chkMultiline"
        Me.chkMultiline.Size = New System.Drawing.Size(64, 17)
        Me.chkMultiline.TabIndex = 22
        Me.chkMultiline.Tag = "PRI048"
        Me.chkMultiline.Text = "Multiline"
        Me.chkMultiline.UseVisualStyleBackColor = True
        '
        'lblMultilineWidth
        '
        Me.lblMultilineWidth.AutoSize = True
        Me.lblMultilineWidth.Location = New System.Drawing.Point(362, 31)
        Me.lblMultilineWidth.Name = "lblMultilineWidth"
        Me.lblMultilineWidth.Size = New System.Drawing.Size(59, 13)
        Me.lblMultilineWidth.TabIndex = 23
        Me.lblMultilineWidth.Tag = "PRI042"
        Me.lblMultilineWidth.Text = "Larghezza:"
        Me.lblMultilineWidth.Visible = False
        '
        'nudMultilineWidth
        '
        Me.nudMultilineWidth.Location = New System.Drawing.Point(427, 28)
        Me.nudMultilineWidth.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudMultilineWidth.Name = "nudMultilineWidth"
        Me.nudMultilineWidth.Size = New System.Drawing.Size(54, 20)
        Me.nudMultilineWidth.TabIndex = 24
        Me.nudMultilineWidth.Value = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudMultilineWidth.Visible = False
        '
        'lblInterlinea
        '
        Me.lblInterlinea.AutoSize = True
        Me.lblInterlinea.Location = New System.Drawing.Point(362, 54)
        Me.lblInterlinea.Name = "lblInterlinea"
        Me.lblInterlinea.Size = New System.Drawing.Size(53, 13)
        Me.lblInterlinea.TabIndex = 25
        Me.lblInterlinea.Tag = "PRI054"
        Me.lblInterlinea.Text = "Interlinea:"
        Me.lblInterlinea.Visible = False
        '
        'nudInterlinea
        '
        Me.nudInterlinea.Location = New System.Drawing.Point(427, 51)
        Me.nudInterlinea.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudInterlinea.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me.nudInterlinea.Name = "nudInterlinea"
        Me.nudInterlinea.Size = New System.Drawing.Size(54, 20)
        Me.nudInterlinea.TabIndex = 26
        Me.nudInterlinea.Visible = False
        '
        'ULabelText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.nudInterlinea)
        Me.Controls.Add(Me.lblInterlinea)
        Me.Controls.Add(Me.nudMultilineWidth)
        Me.Controls.Add(Me.lblMultilineWidth)
        Me.Controls.Add(Me.chkMultiline)
        Me.Controls.Add(Me.btnStrutturaEAN)
        Me.Controls.Add(Me.cbMacro)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTesto)
        Me.Controls.Add(Me.ddlFont)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudY)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudStretchY)
        Me.Controls.Add(Me.nudStretchX)
        Me.Controls.Add(Me.nudX)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ULabelText"
        Me.Size = New System.Drawing.Size(486, 71)
        CType(Me.nudY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStretchX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStretchY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMultilineWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudInterlinea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ddlFont As System.Windows.Forms.ComboBox
    Friend WithEvents txtTesto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudStretchX As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudStretchY As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbMacro As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnStrutturaEAN As System.Windows.Forms.Button
    Friend WithEvents chkMultiline As SelraVio.SYCheckBox
    Friend WithEvents lblMultilineWidth As System.Windows.Forms.Label
    Friend WithEvents nudMultilineWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblInterlinea As System.Windows.Forms.Label
    Friend WithEvents nudInterlinea As System.Windows.Forms.NumericUpDown

End Class
