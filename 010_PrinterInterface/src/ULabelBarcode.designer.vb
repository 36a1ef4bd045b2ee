<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ULabelBarcode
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
        Me.nudY = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudX = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbMacro = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTesto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbCodifica = New System.Windows.Forms.ComboBox()
        Me.btnStrutturaEAN = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudDensity = New System.Windows.Forms.NumericUpDown()
        Me.chkReadable = New System.Windows.Forms.CheckBox()
        Me.cbLabelPos = New System.Windows.Forms.ComboBox()
        Me.cmdMFont = New System.Windows.Forms.Button()
        Me.cmdPFont = New System.Windows.Forms.Button()
        Me.chkUseSpaces = New System.Windows.Forms.CheckBox()
        CType(Me.nudY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDensity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nudY
        '
        Me.nudY.Location = New System.Drawing.Point(110, 3)
        Me.nudY.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudY.Name = "nudY"
        Me.nudY.Size = New System.Drawing.Size(50, 20)
        Me.nudY.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(91, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Y:"
        '
        'nudX
        '
        Me.nudX.Location = New System.Drawing.Point(38, 3)
        Me.nudX.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudX.Name = "nudX"
        Me.nudX.Size = New System.Drawing.Size(50, 20)
        Me.nudX.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "X:"
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(210, 3)
        Me.nudHeight.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(50, 20)
        Me.nudHeight.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(164, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Tag = "PRI034"
        Me.Label3.Text = "Altezza:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Tag = "PRI049"
        Me.Label5.Text = "Macro:"
        '
        'cbMacro
        '
        Me.cbMacro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMacro.FormattingEnabled = True
        Me.cbMacro.Location = New System.Drawing.Point(38, 25)
        Me.cbMacro.Name = "cbMacro"
        Me.cbMacro.Size = New System.Drawing.Size(122, 21)
        Me.cbMacro.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Tag = "PRI038"
        Me.Label4.Text = "Testo:"
        '
        'txtTesto
        '
        Me.txtTesto.Location = New System.Drawing.Point(38, 49)
        Me.txtTesto.Name = "txtTesto"
        Me.txtTesto.Size = New System.Drawing.Size(122, 20)
        Me.txtTesto.TabIndex = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(163, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Tag = "PRI037"
        Me.Label6.Text = "Codifica:"
        '
        'cbCodifica
        '
        Me.cbCodifica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCodifica.FormattingEnabled = True
        Me.cbCodifica.Location = New System.Drawing.Point(210, 25)
        Me.cbCodifica.Name = "cbCodifica"
        Me.cbCodifica.Size = New System.Drawing.Size(73, 21)
        Me.cbCodifica.TabIndex = 19
        '
        'btnStrutturaEAN
        '
        Me.btnStrutturaEAN.Location = New System.Drawing.Point(162, 47)
        Me.btnStrutturaEAN.Name = "btnStrutturaEAN"
        Me.btnStrutturaEAN.Size = New System.Drawing.Size(63, 23)
        Me.btnStrutturaEAN.TabIndex = 20
        Me.btnStrutturaEAN.Tag = "PRI039"
        Me.btnStrutturaEAN.Text = "Structure"
        Me.btnStrutturaEAN.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(263, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Tag = "PRI035"
        Me.Label7.Text = "Espansione:"
        '
        'nudDensity
        '
        Me.nudDensity.Location = New System.Drawing.Point(328, 3)
        Me.nudDensity.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudDensity.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDensity.Name = "nudDensity"
        Me.nudDensity.Size = New System.Drawing.Size(37, 20)
        Me.nudDensity.TabIndex = 22
        Me.nudDensity.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkReadable
        '
        Me.chkReadable.AutoSize = True
        Me.chkReadable.Location = New System.Drawing.Point(226, 52)
        Me.chkReadable.Name = "chkReadable"
        Me.chkReadable.Size = New System.Drawing.Size(68, 17)
        Me.chkReadable.TabIndex = 23
        Me.chkReadable.Tag = "PRI040"
        Me.chkReadable.Text = "Leggibile"
        Me.chkReadable.UseVisualStyleBackColor = True
        '
        'cbLabelPos
        '
        Me.cbLabelPos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLabelPos.Enabled = False
        Me.cbLabelPos.FormattingEnabled = True
        Me.cbLabelPos.Location = New System.Drawing.Point(290, 25)
        Me.cbLabelPos.Name = "cbLabelPos"
        Me.cbLabelPos.Size = New System.Drawing.Size(75, 21)
        Me.cbLabelPos.TabIndex = 24
        '
        'cmdMFont
        '
        Me.cmdMFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMFont.Location = New System.Drawing.Point(314, 48)
        Me.cmdMFont.Name = "cmdMFont"
        Me.cmdMFont.Size = New System.Drawing.Size(24, 21)
        Me.cmdMFont.TabIndex = 28
        Me.cmdMFont.Text = "-"
        Me.cmdMFont.UseVisualStyleBackColor = True
        '
        'cmdPFont
        '
        Me.cmdPFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPFont.Location = New System.Drawing.Point(290, 48)
        Me.cmdPFont.Name = "cmdPFont"
        Me.cmdPFont.Size = New System.Drawing.Size(24, 21)
        Me.cmdPFont.TabIndex = 27
        Me.cmdPFont.Text = "+"
        Me.cmdPFont.UseVisualStyleBackColor = True
        '
        'chkUseSpaces
        '
        Me.chkUseSpaces.AutoSize = True
        Me.chkUseSpaces.Location = New System.Drawing.Point(340, 51)
        Me.chkUseSpaces.Name = "chkUseSpaces"
        Me.chkUseSpaces.Size = New System.Drawing.Size(35, 17)
        Me.chkUseSpaces.TabIndex = 29
        Me.chkUseSpaces.Text = "( )"
        Me.chkUseSpaces.UseVisualStyleBackColor = True
        '
        'ULabelBarcode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkUseSpaces)
        Me.Controls.Add(Me.cmdMFont)
        Me.Controls.Add(Me.cmdPFont)
        Me.Controls.Add(Me.cbLabelPos)
        Me.Controls.Add(Me.chkReadable)
        Me.Controls.Add(Me.nudDensity)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnStrutturaEAN)
        Me.Controls.Add(Me.cbCodifica)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtTesto)
        Me.Controls.Add(Me.cbMacro)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudHeight)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudY)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudX)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ULabelBarcode"
        Me.Size = New System.Drawing.Size(369, 72)
        CType(Me.nudY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDensity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nudY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbMacro As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtTesto As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbCodifica As System.Windows.Forms.ComboBox
    Friend WithEvents btnStrutturaEAN As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudDensity As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkReadable As System.Windows.Forms.CheckBox
    Friend WithEvents cbLabelPos As System.Windows.Forms.ComboBox
    Friend WithEvents cmdMFont As System.Windows.Forms.Button
    Friend WithEvents cmdPFont As System.Windows.Forms.Button
    Friend WithEvents chkUseSpaces As System.Windows.Forms.CheckBox

End Class
