<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRegistra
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblMachine = New System.Windows.Forms.Label()
        Me.txtMachineCode = New System.Windows.Forms.TextBox()
        Me.lblKey = New System.Windows.Forms.Label()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblInfo.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblInfo.Location = New System.Drawing.Point(12, 9)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(392, 40)
        Me.lblInfo.Tag = "LIC009"
        Me.lblInfo.Text = "Comunicare il codice macchina per ricevere il codice di registrazione, poi inserirlo e premere Attiva."
        '
        'lblMachine
        '
        Me.lblMachine.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMachine.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblMachine.Location = New System.Drawing.Point(12, 50)
        Me.lblMachine.Name = "lblMachine"
        Me.lblMachine.Size = New System.Drawing.Size(392, 18)
        Me.lblMachine.Tag = "LIC010"
        Me.lblMachine.Text = "Codice macchina:"
        '
        'txtMachineCode
        '
        Me.txtMachineCode.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.txtMachineCode.Location = New System.Drawing.Point(12, 69)
        Me.txtMachineCode.Multiline = True
        Me.txtMachineCode.Name = "txtMachineCode"
        Me.txtMachineCode.ReadOnly = True
        Me.txtMachineCode.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMachineCode.Size = New System.Drawing.Size(392, 44)
        Me.txtMachineCode.TabStop = False
        '
        'lblKey
        '
        Me.lblKey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblKey.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblKey.Location = New System.Drawing.Point(12, 117)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(392, 18)
        Me.lblKey.Tag = "LIC011"
        Me.lblKey.Text = "Codice di registrazione:"
        '
        'lblContact
        '
        Me.lblContact.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblContact.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblContact.Location = New System.Drawing.Point(12, 172)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(392, 36)
        '
        'lblResult
        '
        Me.lblResult.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblResult.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblResult.Location = New System.Drawing.Point(12, 210)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(392, 38)
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(6, 250)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(404, 4)
        '
        'btnActivate
        '
        Me.btnActivate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnActivate.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnActivate.Location = New System.Drawing.Point(8, 258)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(87, 27)
        Me.btnActivate.TabIndex = 6
        Me.btnActivate.Tag = "LIC013"
        Me.btnActivate.Text = "Attiva"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnCancel.Location = New System.Drawing.Point(321, 258)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 27)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Tag = "LIC014"
        Me.btnCancel.Text = "Annulla"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FormRegistra
        '
        Me.AcceptButton = Me.btnActivate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(416, 291)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblMachine)
        Me.Controls.Add(Me.txtMachineCode)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.lblContact)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRegistra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "LIC008"
        Me.Text = "Registrazione Software"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblMachine As System.Windows.Forms.Label
    Friend WithEvents txtMachineCode As System.Windows.Forms.TextBox
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents lblContact As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
