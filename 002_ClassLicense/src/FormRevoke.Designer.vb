<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRevoke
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRevoke))
        Me.btnAnnulla = New System.Windows.Forms.Button()
        Me.pnlEnd = New System.Windows.Forms.Panel()
        Me.lblFine = New System.Windows.Forms.Label()
        Me.pnlProgress = New System.Windows.Forms.Panel()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlStart = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlEnd.SuspendLayout()
        Me.pnlProgress.SuspendLayout()
        Me.pnlStart.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAnnulla
        ' 
        Me.btnAnnulla.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAnnulla.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnAnnulla.Location = New System.Drawing.Point(211, 126)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(87, 27)
        Me.btnAnnulla.TabIndex = 8
        Me.btnAnnulla.Tag = "LIC024"
        Me.btnAnnulla.Text = "Annulla"
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'pnlEnd
        ' 
        Me.pnlEnd.Controls.Add(Me.lblFine)
        Me.pnlEnd.Location = New System.Drawing.Point(8, 9)
        Me.pnlEnd.Name = "pnlEnd"
        Me.pnlEnd.Size = New System.Drawing.Size(400, 90)
        Me.pnlEnd.TabIndex = 11
        Me.pnlEnd.Visible = False
        '
        'lblFine
        ' 
        Me.lblFine.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFine.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblFine.Location = New System.Drawing.Point(2, 14)
        Me.lblFine.Name = "lblFine"
        Me.lblFine.Size = New System.Drawing.Size(395, 68)
        Me.lblFine.TabIndex = 0
        Me.lblFine.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlProgress
        ' 
        Me.pnlProgress.Controls.Add(Me.pbProgress)
        Me.pnlProgress.Controls.Add(Me.Label2)
        Me.pnlProgress.Location = New System.Drawing.Point(8, 9)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(400, 90)
        Me.pnlProgress.TabIndex = 10
        Me.pnlProgress.Visible = False
        '
        'pbProgress
        ' 
        Me.pbProgress.Location = New System.Drawing.Point(63, 52)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(275, 17)
        Me.pbProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbProgress.TabIndex = 1
        '
        'Label2
        ' 
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label2.Location = New System.Drawing.Point(10, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(380, 36)
        Me.Label2.TabIndex = 0
        Me.Label2.Tag = "LIC036"
        Me.Label2.Text = "Procedura di revoca in corso" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Attendere prego..."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnNext
        ' 
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnNext.Location = New System.Drawing.Point(321, 126)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(87, 27)
        Me.btnNext.TabIndex = 7
        Me.btnNext.Tag = "LIC025"
        Me.btnNext.Text = "Continua"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'Panel1
        ' 
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(8, 112)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(397, 4)
        Me.Panel1.TabIndex = 6
        '
        'pnlStart
        ' 
        Me.pnlStart.Controls.Add(Me.Label1)
        Me.pnlStart.Location = New System.Drawing.Point(8, 9)
        Me.pnlStart.Name = "pnlStart"
        Me.pnlStart.Size = New System.Drawing.Size(400, 101)
        Me.pnlStart.TabIndex = 9
        '
        'Label1
        ' 
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(2, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(395, 94)
        Me.Label1.TabIndex = 0
        Me.Label1.Tag = "LIC035"
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'FormRevoke
        ' 
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 159)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlStart)
        Me.Controls.Add(Me.pnlEnd)
        Me.Controls.Add(Me.pnlProgress)
        Me.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormRevoke"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Tag = "LIC034"
        Me.Text = "Rimozione Licenza Software"
        Me.pnlEnd.ResumeLayout(False)
        Me.pnlProgress.ResumeLayout(False)
        Me.pnlStart.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAnnulla As System.Windows.Forms.Button
    Friend WithEvents pnlEnd As System.Windows.Forms.Panel
    Friend WithEvents lblFine As System.Windows.Forms.Label
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlStart As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
