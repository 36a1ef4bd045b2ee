<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMonitoringConfiguration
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMonitoringConfiguration))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnSalva = New System.Windows.Forms.Button()
        Me.txtSogliaMax = New System.Windows.Forms.TextBox()
        Me.txtSogliaMin = New System.Windows.Forms.TextBox()
        Me.chkSogliaMax = New System.Windows.Forms.CheckBox()
        Me.chkSogliaMin = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ddlContenitore = New System.Windows.Forms.ComboBox()
        Me.imgWarningMin = New System.Windows.Forms.PictureBox()
        Me.imgwarningMax = New System.Windows.Forms.PictureBox()
        Me.lblUMMax = New System.Windows.Forms.Label()
        Me.lblUMMin = New System.Windows.Forms.Label()
        CType(Me.imgWarningMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgwarningMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(366, 33)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Tag = "0095"
        Me.lblTitle.Text = "Configurazione bilancia"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSalva
        '
        Me.btnSalva.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalva.Font = New System.Drawing.Font("Segoe UI", 13.0!)
        Me.btnSalva.Image = CType(resources.GetObject("btnSalva.Image"), System.Drawing.Image)
        Me.btnSalva.Location = New System.Drawing.Point(259, 162)
        Me.btnSalva.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSalva.Name = "btnSalva"
        Me.btnSalva.Size = New System.Drawing.Size(119, 50)
        Me.btnSalva.TabIndex = 3
        Me.btnSalva.Tag = "0455"
        Me.btnSalva.Text = "Salva"
        Me.btnSalva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSalva.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSalva.UseVisualStyleBackColor = True
        '
        'txtSogliaMax
        '
        Me.txtSogliaMax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSogliaMax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSogliaMax.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSogliaMax.Location = New System.Drawing.Point(261, 92)
        Me.txtSogliaMax.Name = "txtSogliaMax"
        Me.txtSogliaMax.Size = New System.Drawing.Size(93, 25)
        Me.txtSogliaMax.TabIndex = 4
        '
        'txtSogliaMin
        '
        Me.txtSogliaMin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSogliaMin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSogliaMin.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSogliaMin.Location = New System.Drawing.Point(261, 124)
        Me.txtSogliaMin.Name = "txtSogliaMin"
        Me.txtSogliaMin.Size = New System.Drawing.Size(93, 25)
        Me.txtSogliaMin.TabIndex = 5
        '
        'chkSogliaMax
        '
        Me.chkSogliaMax.BackColor = System.Drawing.Color.Transparent
        Me.chkSogliaMax.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSogliaMax.Location = New System.Drawing.Point(16, 92)
        Me.chkSogliaMax.Name = "chkSogliaMax"
        Me.chkSogliaMax.Size = New System.Drawing.Size(208, 24)
        Me.chkSogliaMax.TabIndex = 6
        Me.chkSogliaMax.Tag = "0516"
        Me.chkSogliaMax.Text = "Soglia Massima:"
        Me.chkSogliaMax.UseVisualStyleBackColor = False
        '
        'chkSogliaMin
        '
        Me.chkSogliaMin.BackColor = System.Drawing.Color.Transparent
        Me.chkSogliaMin.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSogliaMin.Location = New System.Drawing.Point(16, 123)
        Me.chkSogliaMin.Name = "chkSogliaMin"
        Me.chkSogliaMin.Size = New System.Drawing.Size(208, 24)
        Me.chkSogliaMin.TabIndex = 7
        Me.chkSogliaMin.Tag = "0517"
        Me.chkSogliaMin.Text = "Soglia Minima:"
        Me.chkSogliaMin.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(191, 26)
        Me.Label1.TabIndex = 8
        Me.Label1.Tag = "0515"
        Me.Label1.Text = "Contenitore:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ddlContenitore
        '
        Me.ddlContenitore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlContenitore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlContenitore.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ddlContenitore.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlContenitore.FormattingEnabled = True
        Me.ddlContenitore.Location = New System.Drawing.Point(259, 61)
        Me.ddlContenitore.Name = "ddlContenitore"
        Me.ddlContenitore.Size = New System.Drawing.Size(119, 25)
        Me.ddlContenitore.TabIndex = 9
        '
        'imgWarningMin
        '
        Me.imgWarningMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgWarningMin.BackColor = System.Drawing.Color.Transparent
        Me.imgWarningMin.Image = My.Resources.Resources.warning
        Me.imgWarningMin.Location = New System.Drawing.Point(234, 123)
        Me.imgWarningMin.Name = "imgWarningMin"
        Me.imgWarningMin.Size = New System.Drawing.Size(25, 25)
        Me.imgWarningMin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgWarningMin.TabIndex = 10
        Me.imgWarningMin.TabStop = False
        '
        'imgwarningMax
        '
        Me.imgwarningMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgwarningMax.BackColor = System.Drawing.Color.Transparent
        Me.imgwarningMax.Image = My.Resources.Resources.warning
        Me.imgwarningMax.Location = New System.Drawing.Point(234, 92)
        Me.imgwarningMax.Name = "imgwarningMax"
        Me.imgwarningMax.Size = New System.Drawing.Size(25, 25)
        Me.imgwarningMax.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgwarningMax.TabIndex = 11
        Me.imgwarningMax.TabStop = False
        '
        'lblUMMax
        '
        Me.lblUMMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUMMax.BackColor = System.Drawing.Color.Transparent
        Me.lblUMMax.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUMMax.Location = New System.Drawing.Point(355, 92)
        Me.lblUMMax.Name = "lblUMMax"
        Me.lblUMMax.Size = New System.Drawing.Size(23, 25)
        Me.lblUMMax.TabIndex = 12
        Me.lblUMMax.Text = "kg"
        Me.lblUMMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUMMin
        '
        Me.lblUMMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUMMin.BackColor = System.Drawing.Color.Transparent
        Me.lblUMMin.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUMMin.Location = New System.Drawing.Point(355, 124)
        Me.lblUMMin.Name = "lblUMMin"
        Me.lblUMMin.Size = New System.Drawing.Size(23, 25)
        Me.lblUMMin.TabIndex = 13
        Me.lblUMMin.Text = "kg"
        Me.lblUMMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormMonitoringConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 225)
        Me.Controls.Add(Me.lblUMMin)
        Me.Controls.Add(Me.lblUMMax)
        Me.Controls.Add(Me.imgwarningMax)
        Me.Controls.Add(Me.imgWarningMin)
        Me.Controls.Add(Me.ddlContenitore)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkSogliaMin)
        Me.Controls.Add(Me.chkSogliaMax)
        Me.Controls.Add(Me.txtSogliaMin)
        Me.Controls.Add(Me.txtSogliaMax)
        Me.Controls.Add(Me.btnSalva)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMonitoringConfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        CType(Me.imgWarningMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgwarningMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSalva As System.Windows.Forms.Button
    Friend WithEvents txtSogliaMax As System.Windows.Forms.TextBox
    Friend WithEvents txtSogliaMin As System.Windows.Forms.TextBox
    Friend WithEvents chkSogliaMax As System.Windows.Forms.CheckBox
    Friend WithEvents chkSogliaMin As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlContenitore As System.Windows.Forms.ComboBox
    Friend WithEvents imgWarningMin As System.Windows.Forms.PictureBox
    Friend WithEvents imgwarningMax As System.Windows.Forms.PictureBox
    Friend WithEvents lblUMMax As System.Windows.Forms.Label
    Friend WithEvents lblUMMin As System.Windows.Forms.Label
End Class
