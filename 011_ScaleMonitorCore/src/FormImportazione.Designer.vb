<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormImportazione
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormImportazione))
        Me.btnNext = New System.Windows.Forms.Button()
        Me.pnlDispositivo = New System.Windows.Forms.Panel()
        Me.chkControlloPesateDoppie = New System.Windows.Forms.CheckBox()
        Me.cmbCampo = New System.Windows.Forms.ComboBox()
        Me.ddlDispositivo = New System.Windows.Forms.ComboBox()
        Me.lblDispositivo = New System.Windows.Forms.Label()
        Me.pnlFine = New System.Windows.Forms.Panel()
        Me.imgDettagliErrore = New System.Windows.Forms.PictureBox()
        Me.imgFineImportazione = New System.Windows.Forms.PictureBox()
        Me.lblFine = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlWait = New System.Windows.Forms.Panel()
        Me.lblWait = New System.Windows.Forms.Label()
        Me.prgWait = New FlatProgressBar()
        Me.txtWaitImport = New System.Windows.Forms.RichTextBox()
        Me.UcStep = New CommunicationInterface.UCGradientLabel()
        Me.UcBar = New CommunicationInterface.UCGradientLabel()
        Me.UcTitolo = New CommunicationInterface.UCGradientLabel()
        Me.pnlDispositivo.SuspendLayout()
        Me.pnlFine.SuspendLayout()
        CType(Me.imgDettagliErrore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgFineImportazione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWait.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Image = My.Resources.Resources._next
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.Location = New System.Drawing.Point(452, 190)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(110, 45)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = "Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'pnlDispositivo
        '
        Me.pnlDispositivo.Controls.Add(Me.chkControlloPesateDoppie)
        Me.pnlDispositivo.Controls.Add(Me.cmbCampo)
        Me.pnlDispositivo.Controls.Add(Me.ddlDispositivo)
        Me.pnlDispositivo.Controls.Add(Me.lblDispositivo)
        Me.pnlDispositivo.Location = New System.Drawing.Point(3, 81)
        Me.pnlDispositivo.Name = "pnlDispositivo"
        Me.pnlDispositivo.Size = New System.Drawing.Size(568, 90)
        Me.pnlDispositivo.TabIndex = 8
        '
        'chkControlloPesateDoppie
        '
        Me.chkControlloPesateDoppie.AutoSize = True
        Me.chkControlloPesateDoppie.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkControlloPesateDoppie.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.chkControlloPesateDoppie.Location = New System.Drawing.Point(13, 54)
        Me.chkControlloPesateDoppie.Name = "chkControlloPesateDoppie"
        Me.chkControlloPesateDoppie.Size = New System.Drawing.Size(273, 24)
        Me.chkControlloPesateDoppie.TabIndex = 3
        Me.chkControlloPesateDoppie.Tag = "0536"
        Me.chkControlloPesateDoppie.Text = "Selezionare parametro di controllo "
        Me.chkControlloPesateDoppie.UseVisualStyleBackColor = True
        '
        'cmbCampo
        '
        Me.cmbCampo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCampo.FormattingEnabled = True
        Me.cmbCampo.Location = New System.Drawing.Point(334, 51)
        Me.cmbCampo.Name = "cmbCampo"
        Me.cmbCampo.Size = New System.Drawing.Size(197, 28)
        Me.cmbCampo.TabIndex = 2
        '
        'ddlDispositivo
        '
        Me.ddlDispositivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlDispositivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ddlDispositivo.FormattingEnabled = True
        Me.ddlDispositivo.Location = New System.Drawing.Point(334, 14)
        Me.ddlDispositivo.Name = "ddlDispositivo"
        Me.ddlDispositivo.Size = New System.Drawing.Size(197, 28)
        Me.ddlDispositivo.TabIndex = 1
        '
        'lblDispositivo
        '
        Me.lblDispositivo.BackColor = System.Drawing.Color.Transparent
        Me.lblDispositivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDispositivo.Location = New System.Drawing.Point(12, 13)
        Me.lblDispositivo.Name = "lblDispositivo"
        Me.lblDispositivo.Size = New System.Drawing.Size(242, 28)
        Me.lblDispositivo.TabIndex = 0
        Me.lblDispositivo.Tag = "0488"
        Me.lblDispositivo.Text = "Importazione da dispositivo"
        Me.lblDispositivo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFine
        '
        Me.pnlFine.Controls.Add(Me.imgDettagliErrore)
        Me.pnlFine.Controls.Add(Me.imgFineImportazione)
        Me.pnlFine.Controls.Add(Me.lblFine)
        Me.pnlFine.Location = New System.Drawing.Point(3, 81)
        Me.pnlFine.Name = "pnlFine"
        Me.pnlFine.Size = New System.Drawing.Size(568, 103)
        Me.pnlFine.TabIndex = 10
        Me.pnlFine.Visible = False
        '
        'imgDettagliErrore
        '
        Me.imgDettagliErrore.BackColor = System.Drawing.Color.Transparent
        Me.imgDettagliErrore.Image = CType(resources.GetObject("imgDettagliErrore.Image"), System.Drawing.Image)
        Me.imgDettagliErrore.Location = New System.Drawing.Point(11, 3)
        Me.imgDettagliErrore.Name = "imgDettagliErrore"
        Me.imgDettagliErrore.Size = New System.Drawing.Size(24, 24)
        Me.imgDettagliErrore.TabIndex = 3
        Me.imgDettagliErrore.TabStop = False
        '
        'imgFineImportazione
        '
        Me.imgFineImportazione.BackColor = System.Drawing.Color.Transparent
        Me.imgFineImportazione.Image = My.Resources.Resources.no
        Me.imgFineImportazione.Location = New System.Drawing.Point(24, 23)
        Me.imgFineImportazione.Name = "imgFineImportazione"
        Me.imgFineImportazione.Size = New System.Drawing.Size(32, 32)
        Me.imgFineImportazione.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgFineImportazione.TabIndex = 0
        Me.imgFineImportazione.TabStop = False
        '
        'lblFine
        '
        Me.lblFine.BackColor = System.Drawing.Color.Transparent
        Me.lblFine.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFine.Location = New System.Drawing.Point(62, 13)
        Me.lblFine.Name = "lblFine"
        Me.lblFine.Size = New System.Drawing.Size(488, 49)
        Me.lblFine.TabIndex = 2
        Me.lblFine.Tag = ""
        Me.lblFine.Text = "La sincronizzazione ..."
        Me.lblFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.LightYellow
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Error
        '
        'pnlWait
        '
        Me.pnlWait.Controls.Add(Me.lblWait)
        Me.pnlWait.Controls.Add(Me.prgWait)
        Me.pnlWait.Controls.Add(Me.txtWaitImport)
        Me.pnlWait.Location = New System.Drawing.Point(3, 81)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(568, 103)
        Me.pnlWait.TabIndex = 12
        Me.pnlWait.Visible = False
        '
        'lblWait
        '
        Me.lblWait.BackColor = System.Drawing.Color.Transparent
        Me.lblWait.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWait.Location = New System.Drawing.Point(3, 13)
        Me.lblWait.Name = "lblWait"
        Me.lblWait.Size = New System.Drawing.Size(562, 42)
        Me.lblWait.TabIndex = 2
        Me.lblWait.Tag = ""
        Me.lblWait.Text = "Attendere prego ..."
        Me.lblWait.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'prgWait
        '
        Me.prgWait.BackColor = System.Drawing.Color.WhiteSmoke
        Me.prgWait.BorderColor = System.Drawing.Color.Gray
        Me.prgWait.BorderWidth = 1
        Me.prgWait.ColorProgress = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.prgWait.DecimalValueNumber = 0
        Me.prgWait.Location = New System.Drawing.Point(46, 65)
        Me.prgWait.MaximumValue = 11
        Me.prgWait.MinimumValue = 0
        Me.prgWait.Name = "prgWait"
        Me.prgWait.ShowValue = False
        Me.prgWait.Size = New System.Drawing.Size(476, 22)
        Me.prgWait.Style = FlatProgressBar.eStyle.Xbox
        Me.prgWait.StyleAlign = FlatProgressBar.eStyleAlign.Horizontal
        Me.prgWait.TabIndex = 11
        Me.prgWait.Text = "FlatProgressBar1"
        Me.prgWait.TextAlign = FlatProgressBar.eTextAlign.Center
        Me.prgWait.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'txtWaitImport
        '
        Me.txtWaitImport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWaitImport.Location = New System.Drawing.Point(13, 13)
        Me.txtWaitImport.Name = "txtWaitImport"
        Me.txtWaitImport.Size = New System.Drawing.Size(540, 77)
        Me.txtWaitImport.TabIndex = 12
        Me.txtWaitImport.Text = ""
        '
        'UcStep
        '
        Me.UcStep.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.UcStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcStep.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.UcStep.BackgroundImage = CType(resources.GetObject("UcStep.BackgroundImage"), System.Drawing.Image)
        Me.UcStep.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcStep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcStep.Caption = "Step : 0/0 "
        Me.UcStep.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcStep.Location = New System.Drawing.Point(473, 0)
        Me.UcStep.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UcStep.Name = "UcStep"
        Me.UcStep.Padding = New System.Windows.Forms.Padding(13, 0, 0, 0)
        Me.UcStep.Size = New System.Drawing.Size(98, 51)
        Me.UcStep.TabIndex = 3
        Me.UcStep.TabStop = False
        Me.UcStep.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UcBar
        '
        Me.UcBar.AutoSize = True
        Me.UcBar.BackgroundImage = CType(resources.GetObject("UcBar.BackgroundImage"), System.Drawing.Image)
        Me.UcBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcBar.Caption = ""
        Me.UcBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcBar.Location = New System.Drawing.Point(3, 57)
        Me.UcBar.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UcBar.Name = "UcBar"
        Me.UcBar.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.UcBar.Size = New System.Drawing.Size(568, 16)
        Me.UcBar.TabIndex = 4
        Me.UcBar.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UcTitolo
        '
        Me.UcTitolo.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.UcTitolo.BackgroundImage = CType(resources.GetObject("UcTitolo.BackgroundImage"), System.Drawing.Image)
        Me.UcTitolo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcTitolo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcTitolo.Caption = "Titolo"
        Me.UcTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.UcTitolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UcTitolo.Location = New System.Drawing.Point(0, 0)
        Me.UcTitolo.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.UcTitolo.Name = "UcTitolo"
        Me.UcTitolo.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.UcTitolo.Size = New System.Drawing.Size(574, 51)
        Me.UcTitolo.TabIndex = 2
        Me.UcTitolo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FormImportazione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(574, 247)
        Me.Controls.Add(Me.pnlDispositivo)
        Me.Controls.Add(Me.pnlWait)
        Me.Controls.Add(Me.pnlFine)
        Me.Controls.Add(Me.UcStep)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.UcBar)
        Me.Controls.Add(Me.UcTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormImportazione"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "FormInstallazione"
        Me.TopMost = True
        Me.pnlDispositivo.ResumeLayout(False)
        Me.pnlDispositivo.PerformLayout()
        Me.pnlFine.ResumeLayout(False)
        CType(Me.imgDettagliErrore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgFineImportazione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWait.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UcTitolo As CommunicationInterface.UCGradientLabel
    Friend WithEvents UcStep As CommunicationInterface.UCGradientLabel
    Friend WithEvents UcBar As CommunicationInterface.UCGradientLabel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents pnlDispositivo As System.Windows.Forms.Panel
    Friend WithEvents ddlDispositivo As System.Windows.Forms.ComboBox
    Friend WithEvents lblDispositivo As System.Windows.Forms.Label
    Friend WithEvents pnlFine As System.Windows.Forms.Panel
    Friend WithEvents imgFineImportazione As System.Windows.Forms.PictureBox
    Friend WithEvents lblFine As System.Windows.Forms.Label
    Friend WithEvents imgDettagliErrore As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents prgWait As FlatProgressBar
    Friend WithEvents pnlWait As System.Windows.Forms.Panel
    Friend WithEvents lblWait As System.Windows.Forms.Label
    Friend WithEvents txtWaitImport As System.Windows.Forms.RichTextBox
    Friend WithEvents cmbCampo As System.Windows.Forms.ComboBox
    Friend WithEvents chkControlloPesateDoppie As System.Windows.Forms.CheckBox
End Class
