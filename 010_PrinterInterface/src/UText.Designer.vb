<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UText
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTesto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NumUpDownY = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumUpDownX = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnColorText = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.NumUpDownSize = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbGraphicsUnit = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbFontStyle = New System.Windows.Forms.ComboBox()
        Me.cmbFamily = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtOriginalText = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.chkForEdit = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.NumUpDownEditWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NumUpDownMultilineHeight = New System.Windows.Forms.NumericUpDown()
        Me.chkMultiline = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.NumUpDownFontSize = New System.Windows.Forms.NumericUpDown()
        CType(Me.NumUpDownY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.NumUpDownSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.NumUpDownEditWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownMultilineHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "PRI119"
        Me.Label1.Text = "Caption"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Tag = "PRI118"
        Me.Label2.Text = "Testo"
        '
        'txtTesto
        '
        Me.txtTesto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTesto.Location = New System.Drawing.Point(55, 26)
        Me.txtTesto.Multiline = True
        Me.txtTesto.Name = "txtTesto"
        Me.txtTesto.Size = New System.Drawing.Size(96, 20)
        Me.txtTesto.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Tag = "PRI104"
        Me.Label3.Text = "X"
        '
        'NumUpDownY
        '
        Me.NumUpDownY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownY.Location = New System.Drawing.Point(93, 108)
        Me.NumUpDownY.Maximum = New Decimal(New Integer() {500000, 0, 0, 0})
        Me.NumUpDownY.Minimum = New Decimal(New Integer() {50000000, 0, 0, -2147483648})
        Me.NumUpDownY.Name = "NumUpDownY"
        Me.NumUpDownY.Size = New System.Drawing.Size(58, 20)
        Me.NumUpDownY.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Tag = "PRI120"
        Me.Label4.Text = "Posizione"
        '
        'NumUpDownX
        '
        Me.NumUpDownX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownX.Location = New System.Drawing.Point(93, 72)
        Me.NumUpDownX.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownX.Minimum = New Decimal(New Integer() {50000, 0, 0, -2147483648})
        Me.NumUpDownX.Name = "NumUpDownX"
        Me.NumUpDownX.Size = New System.Drawing.Size(58, 20)
        Me.NumUpDownX.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Tag = "PRI105"
        Me.Label5.Text = "Y"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(165, 237)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.btnColorText)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtTesto)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.NumUpDownX)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.NumUpDownY)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(157, 211)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "PRI118"
        Me.TabPage1.Text = "Text"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(31, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Tag = "PRI108"
        Me.Label10.Text = "Color"
        '
        'btnColorText
        '
        Me.btnColorText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColorText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnColorText.Location = New System.Drawing.Point(93, 157)
        Me.btnColorText.Name = "btnColorText"
        Me.btnColorText.Size = New System.Drawing.Size(58, 23)
        Me.btnColorText.TabIndex = 9
        Me.btnColorText.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Tag = "PRI108"
        Me.Label6.Text = "Color"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.NumUpDownSize)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.cmbGraphicsUnit)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.cmbFontStyle)
        Me.TabPage2.Controls.Add(Me.cmbFamily)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(157, 211)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "PRI047"
        Me.TabPage2.Text = "Font"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 148)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Tag = "PRI106"
        Me.Label11.Text = "Size"
        '
        'NumUpDownSize
        '
        Me.NumUpDownSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownSize.Location = New System.Drawing.Point(93, 145)
        Me.NumUpDownSize.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownSize.Name = "NumUpDownSize"
        Me.NumUpDownSize.Size = New System.Drawing.Size(58, 20)
        Me.NumUpDownSize.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(0, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Tag = "PRI123"
        Me.Label9.Text = "Graphics Unit"
        '
        'cmbGraphicsUnit
        '
        Me.cmbGraphicsUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbGraphicsUnit.FormattingEnabled = True
        Me.cmbGraphicsUnit.Location = New System.Drawing.Point(81, 105)
        Me.cmbGraphicsUnit.Name = "cmbGraphicsUnit"
        Me.cmbGraphicsUnit.Size = New System.Drawing.Size(70, 21)
        Me.cmbGraphicsUnit.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(0, 69)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Tag = "PRI122"
        Me.Label8.Text = "FontStyle"
        '
        'cmbFontStyle
        '
        Me.cmbFontStyle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFontStyle.FormattingEnabled = True
        Me.cmbFontStyle.Items.AddRange(New Object() {"Regular", "Bold", "Italic", "Underline", "Strikeout"})
        Me.cmbFontStyle.Location = New System.Drawing.Point(81, 66)
        Me.cmbFontStyle.Name = "cmbFontStyle"
        Me.cmbFontStyle.Size = New System.Drawing.Size(70, 21)
        Me.cmbFontStyle.TabIndex = 2
        '
        'cmbFamily
        '
        Me.cmbFamily.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbFamily.FormattingEnabled = True
        Me.cmbFamily.Location = New System.Drawing.Point(81, 22)
        Me.cmbFamily.Name = "cmbFamily"
        Me.cmbFamily.Size = New System.Drawing.Size(70, 21)
        Me.cmbFamily.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Tag = "PRI121"
        Me.Label7.Text = "Family"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtOriginalText)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.chkForEdit)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.NumUpDownEditWidth)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.NumUpDownMultilineHeight)
        Me.TabPage3.Controls.Add(Me.chkMultiline)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.NumUpDownFontSize)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(157, 211)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "PRI114"
        Me.TabPage3.Text = "Varie"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtOriginalText
        '
        Me.txtOriginalText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOriginalText.Location = New System.Drawing.Point(71, 157)
        Me.txtOriginalText.Multiline = True
        Me.txtOriginalText.Name = "txtOriginalText"
        Me.txtOriginalText.Size = New System.Drawing.Size(78, 17)
        Me.txtOriginalText.TabIndex = 11
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(-1, 159)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(66, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Tag = "PRI129"
        Me.Label18.Text = "Original Text"
        '
        'chkForEdit
        '
        Me.chkForEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkForEdit.AutoSize = True
        Me.chkForEdit.Location = New System.Drawing.Point(95, 126)
        Me.chkForEdit.Name = "chkForEdit"
        Me.chkForEdit.Size = New System.Drawing.Size(15, 14)
        Me.chkForEdit.TabIndex = 9
        Me.chkForEdit.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(-1, 126)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(43, 13)
        Me.Label17.TabIndex = 8
        Me.Label17.Tag = "PRI128"
        Me.Label17.Text = "For Edit"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(-1, 99)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 7
        Me.Label16.Tag = "PRI127"
        Me.Label16.Text = "Edit Width"
        '
        'NumUpDownEditWidth
        '
        Me.NumUpDownEditWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownEditWidth.Location = New System.Drawing.Point(94, 95)
        Me.NumUpDownEditWidth.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownEditWidth.Name = "NumUpDownEditWidth"
        Me.NumUpDownEditWidth.Size = New System.Drawing.Size(55, 20)
        Me.NumUpDownEditWidth.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(-3, 70)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(97, 13)
        Me.Label15.TabIndex = 5
        Me.Label15.Tag = "PRI126"
        Me.Label15.Text = "Edit MultilineHeight"
        '
        'NumUpDownMultilineHeight
        '
        Me.NumUpDownMultilineHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownMultilineHeight.Location = New System.Drawing.Point(94, 64)
        Me.NumUpDownMultilineHeight.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownMultilineHeight.Name = "NumUpDownMultilineHeight"
        Me.NumUpDownMultilineHeight.Size = New System.Drawing.Size(55, 20)
        Me.NumUpDownMultilineHeight.TabIndex = 4
        '
        'chkMultiline
        '
        Me.chkMultiline.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMultiline.AutoSize = True
        Me.chkMultiline.Location = New System.Drawing.Point(95, 44)
        Me.chkMultiline.Name = "chkMultiline"
        Me.chkMultiline.Size = New System.Drawing.Size(15, 14)
        Me.chkMultiline.TabIndex = 3
        Me.chkMultiline.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(-1, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Tag = "PRI125"
        Me.Label14.Text = "Edit Multiline"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(-1, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Tag = "PRI124"
        Me.Label13.Text = "Edit FontSize"
        '
        'NumUpDownFontSize
        '
        Me.NumUpDownFontSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownFontSize.Location = New System.Drawing.Point(94, 10)
        Me.NumUpDownFontSize.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownFontSize.Name = "NumUpDownFontSize"
        Me.NumUpDownFontSize.Size = New System.Drawing.Size(55, 20)
        Me.NumUpDownFontSize.TabIndex = 0
        '
        'UText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "UText"
        Me.Size = New System.Drawing.Size(165, 237)
        CType(Me.NumUpDownY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.NumUpDownSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.NumUpDownEditWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownMultilineHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTesto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumUpDownY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumUpDownX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cmbFamily As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbFontStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbGraphicsUnit As System.Windows.Forms.ComboBox
    Friend WithEvents NumUpDownSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents NumUpDownFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkMultiline As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents NumUpDownMultilineHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NumUpDownEditWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkForEdit As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtOriginalText As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnColorText As System.Windows.Forms.Button

End Class
