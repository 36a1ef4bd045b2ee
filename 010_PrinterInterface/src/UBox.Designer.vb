<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UBox
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.NumUpDownX = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownY = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownHeight = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownWidth = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.btnBorderBrushColor = New System.Windows.Forms.Button
        Me.btnFillerBrushColor = New System.Windows.Forms.Button
        Me.chkFilled = New System.Windows.Forms.CheckBox
        CType(Me.NumUpDownX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "PRI108"
        Me.Label1.Text = "Color"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Tag = "PRI106"
        Me.Label2.Text = "Size"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 157)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Tag = "PRI107"
        Me.Label3.Text = "Start Point"
        '
        'NumUpDownX
        '
        Me.NumUpDownX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownX.Location = New System.Drawing.Point(105, 182)
        Me.NumUpDownX.Maximum = New Decimal(New Integer() {500000, 0, 0, 0})
        Me.NumUpDownX.Name = "NumUpDownX"
        Me.NumUpDownX.Size = New System.Drawing.Size(49, 20)
        Me.NumUpDownX.TabIndex = 3
        '
        'NumUpDownY
        '
        Me.NumUpDownY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownY.Location = New System.Drawing.Point(105, 209)
        Me.NumUpDownY.Maximum = New Decimal(New Integer() {500000, 0, 0, 0})
        Me.NumUpDownY.Name = "NumUpDownY"
        Me.NumUpDownY.Size = New System.Drawing.Size(49, 20)
        Me.NumUpDownY.TabIndex = 4
        '
        'NumUpDownHeight
        '
        Me.NumUpDownHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownHeight.Location = New System.Drawing.Point(105, 112)
        Me.NumUpDownHeight.Maximum = New Decimal(New Integer() {500000, 0, 0, 0})
        Me.NumUpDownHeight.Name = "NumUpDownHeight"
        Me.NumUpDownHeight.Size = New System.Drawing.Size(49, 20)
        Me.NumUpDownHeight.TabIndex = 5
        '
        'NumUpDownWidth
        '
        Me.NumUpDownWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownWidth.Location = New System.Drawing.Point(105, 137)
        Me.NumUpDownWidth.Maximum = New Decimal(New Integer() {500000, 0, 0, 0})
        Me.NumUpDownWidth.Name = "NumUpDownWidth"
        Me.NumUpDownWidth.Size = New System.Drawing.Size(49, 20)
        Me.NumUpDownWidth.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Tag = "PRI034"
        Me.Label4.Text = "Height"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Tag = "PRI042"
        Me.Label5.Text = "Width"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 186)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Tag = "PRI104"
        Me.Label6.Text = "X"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Tag = "PRI105"
        Me.Label7.Text = "Y"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(-1, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(98, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Tag = "PRI115"
        Me.Label8.Text = "Border Brush Color "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(-1, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Tag = "PRI116"
        Me.Label9.Text = "Filled"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(-1, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Tag = "PRI117"
        Me.Label10.Text = "Filler Brush Color"
        '
        'btnBorderBrushColor
        '
        Me.btnBorderBrushColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBorderBrushColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBorderBrushColor.Location = New System.Drawing.Point(105, 20)
        Me.btnBorderBrushColor.Name = "btnBorderBrushColor"
        Me.btnBorderBrushColor.Size = New System.Drawing.Size(49, 23)
        Me.btnBorderBrushColor.TabIndex = 14
        Me.btnBorderBrushColor.UseVisualStyleBackColor = True
        '
        'btnFillerBrushColor
        '
        Me.btnFillerBrushColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFillerBrushColor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFillerBrushColor.Location = New System.Drawing.Point(105, 69)
        Me.btnFillerBrushColor.Name = "btnFillerBrushColor"
        Me.btnFillerBrushColor.Size = New System.Drawing.Size(49, 23)
        Me.btnFillerBrushColor.TabIndex = 15
        Me.btnFillerBrushColor.UseVisualStyleBackColor = True
        '
        'chkFilled
        '
        Me.chkFilled.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFilled.AutoSize = True
        Me.chkFilled.Location = New System.Drawing.Point(105, 48)
        Me.chkFilled.Name = "chkFilled"
        Me.chkFilled.Size = New System.Drawing.Size(15, 14)
        Me.chkFilled.TabIndex = 16
        Me.chkFilled.UseVisualStyleBackColor = True
        '
        'UBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkFilled)
        Me.Controls.Add(Me.btnFillerBrushColor)
        Me.Controls.Add(Me.btnBorderBrushColor)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.NumUpDownWidth)
        Me.Controls.Add(Me.NumUpDownHeight)
        Me.Controls.Add(Me.NumUpDownY)
        Me.Controls.Add(Me.NumUpDownX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "UBox"
        Me.Size = New System.Drawing.Size(165, 237)
        CType(Me.NumUpDownX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NumUpDownX As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownY As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnBorderBrushColor As System.Windows.Forms.Button
    Friend WithEvents btnFillerBrushColor As System.Windows.Forms.Button
    Friend WithEvents chkFilled As System.Windows.Forms.CheckBox

End Class
