<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UImage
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
        Me.NumUpDownHeight = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownWidth = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownX = New System.Windows.Forms.NumericUpDown
        Me.NumUpDownY = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.BtnImage = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtMacro = New System.Windows.Forms.TextBox
        Me.pbxAnteprima = New System.Windows.Forms.PictureBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        CType(Me.NumUpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDownY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxAnteprima, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NumUpDownHeight
        '
        Me.NumUpDownHeight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownHeight.Location = New System.Drawing.Point(76, 119)
        Me.NumUpDownHeight.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownHeight.Name = "NumUpDownHeight"
        Me.NumUpDownHeight.Size = New System.Drawing.Size(44, 20)
        Me.NumUpDownHeight.TabIndex = 0
        '
        'NumUpDownWidth
        '
        Me.NumUpDownWidth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownWidth.Location = New System.Drawing.Point(76, 145)
        Me.NumUpDownWidth.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownWidth.Name = "NumUpDownWidth"
        Me.NumUpDownWidth.Size = New System.Drawing.Size(44, 20)
        Me.NumUpDownWidth.TabIndex = 1
        '
        'NumUpDownX
        '
        Me.NumUpDownX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownX.Location = New System.Drawing.Point(76, 191)
        Me.NumUpDownX.Maximum = New Decimal(New Integer() {5000000, 0, 0, 0})
        Me.NumUpDownX.Minimum = New Decimal(New Integer() {500000, 0, 0, -2147483648})
        Me.NumUpDownX.Name = "NumUpDownX"
        Me.NumUpDownX.Size = New System.Drawing.Size(44, 20)
        Me.NumUpDownX.TabIndex = 2
        '
        'NumUpDownY
        '
        Me.NumUpDownY.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumUpDownY.Location = New System.Drawing.Point(76, 217)
        Me.NumUpDownY.Maximum = New Decimal(New Integer() {50000, 0, 0, 0})
        Me.NumUpDownY.Minimum = New Decimal(New Integer() {50000, 0, 0, -2147483648})
        Me.NumUpDownY.Name = "NumUpDownY"
        Me.NumUpDownY.Size = New System.Drawing.Size(44, 20)
        Me.NumUpDownY.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 121)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Tag = "PRI034"
        Me.Label1.Text = "Height"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Tag = "PRI042"
        Me.Label2.Text = "Width"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 195)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(14, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Tag = "PRI104"
        Me.Label3.Text = "X"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 219)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Tag = "PRI105"
        Me.Label4.Text = "Y"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 171)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Tag = "PRI107"
        Me.Label5.Text = "Start Point"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Tag = "PRI106"
        Me.Label6.Text = "Size"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 15)
        Me.Label7.TabIndex = 10
        Me.Label7.Tag = "PRI102"
        Me.Label7.Text = "Image"
        '
        'BtnImage
        '
        Me.BtnImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImage.Location = New System.Drawing.Point(126, 70)
        Me.BtnImage.Name = "BtnImage"
        Me.BtnImage.Size = New System.Drawing.Size(33, 20)
        Me.BtnImage.TabIndex = 12
        Me.BtnImage.Text = "..."
        Me.BtnImage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnImage.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Tag = "PRI103"
        Me.Label8.Text = "Dati"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 14
        Me.Label9.Tag = "PRI043"
        Me.Label9.Text = "Macro"
        '
        'txtMacro
        '
        Me.txtMacro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMacro.Location = New System.Drawing.Point(49, 24)
        Me.txtMacro.Name = "txtMacro"
        Me.txtMacro.Size = New System.Drawing.Size(110, 20)
        Me.txtMacro.TabIndex = 15
        '
        'pbxAnteprima
        '
        Me.pbxAnteprima.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbxAnteprima.Location = New System.Drawing.Point(49, 62)
        Me.pbxAnteprima.Name = "pbxAnteprima"
        Me.pbxAnteprima.Size = New System.Drawing.Size(42, 42)
        Me.pbxAnteprima.TabIndex = 16
        Me.pbxAnteprima.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 123)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Tag = "PRI034"
        Me.Label11.Text = "Height"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(11, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Tag = "PRI042"
        Me.Label12.Text = "Width"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 197)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(14, 13)
        Me.Label13.TabIndex = 6
        Me.Label13.Tag = "PRI104"
        Me.Label13.Text = "X"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 221)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(14, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Tag = "PRI105"
        Me.Label14.Text = "Y"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(3, 173)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 15)
        Me.Label15.TabIndex = 8
        Me.Label15.Tag = "PRI107"
        Me.Label15.Text = "Start Point"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(3, 100)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 15)
        Me.Label16.TabIndex = 9
        Me.Label16.Tag = "PRI106"
        Me.Label16.Text = "Size"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(3, 46)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 15)
        Me.Label17.TabIndex = 10
        Me.Label17.Tag = "PRI102"
        Me.Label17.Text = "Image"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(11, 26)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(37, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Tag = "PRI043"
        Me.Label18.Text = "Macro"
        '
        'UImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pbxAnteprima)
        Me.Controls.Add(Me.txtMacro)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.BtnImage)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumUpDownY)
        Me.Controls.Add(Me.NumUpDownX)
        Me.Controls.Add(Me.NumUpDownWidth)
        Me.Controls.Add(Me.NumUpDownHeight)
        Me.Name = "UImage"
        Me.Size = New System.Drawing.Size(165, 237)
        CType(Me.NumUpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDownY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxAnteprima, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NumUpDownHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownX As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumUpDownY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BtnImage As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtMacro As System.Windows.Forms.TextBox
    Friend WithEvents pbxAnteprima As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

End Class
