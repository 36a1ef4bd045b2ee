<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCPrinterConfig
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
        Me.nudSpeed = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudDensity = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.ddlDirection = New SelraVio.SYComboBox
        Me.chkPeel = New SelraVio.SYCheckBox
        Me.chkCutter = New SelraVio.SYCheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ddlTransfer = New SelraVio.SYComboBox
        Me.nudOffY = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.nudOffX = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        CType(Me.nudSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDensity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOffY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOffX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "PRI057"
        Me.Label1.Text = "Velocità:"
        '
        'nudSpeed
        '
        Me.nudSpeed.Location = New System.Drawing.Point(58, 1)
        Me.nudSpeed.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudSpeed.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSpeed.Name = "nudSpeed"
        Me.nudSpeed.Size = New System.Drawing.Size(68, 20)
        Me.nudSpeed.TabIndex = 1
        Me.nudSpeed.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Tag = "PRI058"
        Me.Label2.Text = "Intensità:"
        '
        'nudDensity
        '
        Me.nudDensity.Location = New System.Drawing.Point(58, 33)
        Me.nudDensity.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudDensity.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDensity.Name = "nudDensity"
        Me.nudDensity.Size = New System.Drawing.Size(68, 20)
        Me.nudDensity.TabIndex = 3
        Me.nudDensity.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Tag = "PRI059"
        Me.Label3.Text = "Direzione:"
        '
        'ddlDirection
        '
        Me.ddlDirection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.ddlDirection.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.ddlDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDirection.isTouch = False
        Me.ddlDirection.Location = New System.Drawing.Point(58, 69)
        Me.ddlDirection.Name = "ddlDirection"
        Me.ddlDirection.SelectedIndex = -1
        Me.ddlDirection.SelectedItem = Nothing
        Me.ddlDirection.SelectedText = ""
        Me.ddlDirection.Size = New System.Drawing.Size(68, 21)
        Me.ddlDirection.TabIndex = 5
        '
        'chkPeel
        '
        Me.chkPeel.AutoSize = True
        Me.chkPeel.Location = New System.Drawing.Point(143, 61)
        Me.chkPeel.Name = "chkPeel"
        Me.chkPeel.Size = New System.Drawing.Size(89, 17)
        Me.chkPeel.TabIndex = 6
        Me.chkPeel.Tag = "PRI063"
        Me.chkPeel.Text = "Spellicolatore"
        Me.chkPeel.UseVisualStyleBackColor = True
        '
        'chkCutter
        '
        Me.chkCutter.AutoSize = True
        Me.chkCutter.Location = New System.Drawing.Point(143, 84)
        Me.chkCutter.Name = "chkCutter"
        Me.chkCutter.Size = New System.Drawing.Size(72, 17)
        Me.chkCutter.TabIndex = 7
        Me.chkCutter.Tag = "PRI064"
        Me.chkCutter.Text = "Taglierina"
        Me.chkCutter.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Tag = "PRI060"
        Me.Label4.Text = "Tipo di supporto:"
        '
        'ddlTransfer
        '
        Me.ddlTransfer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.ddlTransfer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.ddlTransfer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlTransfer.isTouch = False
        Me.ddlTransfer.Location = New System.Drawing.Point(92, 110)
        Me.ddlTransfer.Name = "ddlTransfer"
        Me.ddlTransfer.SelectedIndex = -1
        Me.ddlTransfer.SelectedItem = Nothing
        Me.ddlTransfer.SelectedText = ""
        Me.ddlTransfer.Size = New System.Drawing.Size(179, 21)
        Me.ddlTransfer.TabIndex = 9
        '
        'nudOffY
        '
        Me.nudOffY.Location = New System.Drawing.Point(203, 33)
        Me.nudOffY.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudOffY.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me.nudOffY.Name = "nudOffY"
        Me.nudOffY.Size = New System.Drawing.Size(68, 20)
        Me.nudOffY.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(140, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Tag = "PRI062"
        Me.Label5.Text = "Offset Y:"
        '
        'nudOffX
        '
        Me.nudOffX.Location = New System.Drawing.Point(203, 1)
        Me.nudOffX.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudOffX.Minimum = New Decimal(New Integer() {999, 0, 0, -2147483648})
        Me.nudOffX.Name = "nudOffX"
        Me.nudOffX.Size = New System.Drawing.Size(68, 20)
        Me.nudOffX.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(140, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Tag = "PRI061"
        Me.Label6.Text = "Offset X:"
        '
        'UCPrinterConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.nudOffY)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudOffX)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ddlTransfer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkCutter)
        Me.Controls.Add(Me.chkPeel)
        Me.Controls.Add(Me.ddlDirection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nudDensity)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudSpeed)
        Me.Controls.Add(Me.Label1)
        Me.Name = "UCPrinterConfig"
        Me.Size = New System.Drawing.Size(273, 134)
        CType(Me.nudSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDensity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOffY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOffX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudDensity As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ddlDirection As SelraVio.SYComboBox
    Friend WithEvents chkPeel As SelraVio.SYCheckBox
    Friend WithEvents chkCutter As SelraVio.SYCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ddlTransfer As SelraVio.SYComboBox
    Friend WithEvents nudOffY As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents nudOffX As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
