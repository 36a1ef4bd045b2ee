<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUpdate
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
        Me.lblState = New System.Windows.Forms.Label
        Me.lblTitolo = New System.Windows.Forms.Label
        Me.btnChiudi = New System.Windows.Forms.Button
        Me.prgProgress = New ScaleMonitorCore.FlatProgressBar
        Me.SuspendLayout()
        '
        'lblState
        '
        Me.lblState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblState.BackColor = System.Drawing.Color.Transparent
        Me.lblState.Location = New System.Drawing.Point(10, 113)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(393, 17)
        Me.lblState.TabIndex = 1
        Me.lblState.Text = "Status : "
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitolo
        '
        Me.lblTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitolo.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.Location = New System.Drawing.Point(10, 12)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(463, 38)
        Me.lblTitolo.TabIndex = 2
        Me.lblTitolo.Tag = ""
        Me.lblTitolo.Text = "Aggiornamento in corso ..."
        Me.lblTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChiudi
        '
        Me.btnChiudi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChiudi.Enabled = False
        Me.btnChiudi.Location = New System.Drawing.Point(409, 108)
        Me.btnChiudi.Name = "btnChiudi"
        Me.btnChiudi.Size = New System.Drawing.Size(61, 26)
        Me.btnChiudi.TabIndex = 3
        Me.btnChiudi.Text = "OK"
        Me.btnChiudi.UseVisualStyleBackColor = True
        '
        'prgProgress
        '
        Me.prgProgress.BorderColor = System.Drawing.Color.Black
        Me.prgProgress.BorderWidth = 1
        Me.prgProgress.ColorProgress = System.Drawing.Color.DodgerBlue
        Me.prgProgress.DecimalValueNumber = 0
        Me.prgProgress.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.prgProgress.Location = New System.Drawing.Point(16, 63)
        Me.prgProgress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.prgProgress.MaximumValue = 100
        Me.prgProgress.MinimumValue = 0
        Me.prgProgress.Name = "prgProgress"
        Me.prgProgress.ShowValue = True
        Me.prgProgress.Size = New System.Drawing.Size(454, 28)
        Me.prgProgress.Style = ScaleMonitorCore.FlatProgressBar.eStyle.Flat
        Me.prgProgress.StyleAlign = ScaleMonitorCore.FlatProgressBar.eStyleAlign.Horizontal
        Me.prgProgress.TabIndex = 0
        Me.prgProgress.Text = "FlatProgressBar1"
        Me.prgProgress.TextAlign = ScaleMonitorCore.FlatProgressBar.eTextAlign.Center
        Me.prgProgress.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'FormUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 142)
        Me.Controls.Add(Me.btnChiudi)
        Me.Controls.Add(Me.lblTitolo)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.prgProgress)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormUpdate"
        Me.Padding = New System.Windows.Forms.Padding(10, 12, 10, 12)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "0503"
        Me.Text = "Aggiornamento"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents prgProgress As ScaleMonitorCore.FlatProgressBar
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents btnChiudi As System.Windows.Forms.Button
End Class
