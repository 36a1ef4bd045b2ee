<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCPiattaforma
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCPiattaforma))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lblPortata = New CommunicationInterface.UCGradientLabel
        Me.chkEnable = New System.Windows.Forms.CheckBox
        Me.lblMax = New System.Windows.Forms.Label
        Me.lblE = New System.Windows.Forms.Label
        Me.lblDec = New System.Windows.Forms.Label
        Me.txtMax = New System.Windows.Forms.TextBox
        Me.txtE = New System.Windows.Forms.TextBox
        Me.txtDec = New System.Windows.Forms.TextBox
        Me.cbUdmMax = New System.Windows.Forms.ComboBox
        Me.cbUdmE = New System.Windows.Forms.ComboBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 53.84615!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 46.15385!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 13.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblPortata, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkEnable, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMax, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblE, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDec, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMax, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtE, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDec, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbUdmMax, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbUdmE, 2, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(180, 122)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblPortata
        '
        Me.lblPortata.BackgroundImage = CType(resources.GetObject("lblPortata.BackgroundImage"), System.Drawing.Image)
        Me.lblPortata.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.lblPortata.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPortata.Caption = "Platform"
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblPortata, 3)
        Me.lblPortata.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPortata.Location = New System.Drawing.Point(3, 3)
        Me.lblPortata.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.lblPortata.Name = "lblPortata"
        Me.lblPortata.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblPortata.Size = New System.Drawing.Size(127, 19)
        Me.lblPortata.TabIndex = 0
        Me.lblPortata.Tag = ""
        Me.lblPortata.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEnable
        '
        Me.chkEnable.AutoSize = True
        Me.chkEnable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkEnable.Location = New System.Drawing.Point(135, 5)
        Me.chkEnable.Margin = New System.Windows.Forms.Padding(5, 5, 3, 3)
        Me.chkEnable.Name = "chkEnable"
        Me.chkEnable.Padding = New System.Windows.Forms.Padding(8, 2, 0, 0)
        Me.chkEnable.Size = New System.Drawing.Size(42, 17)
        Me.chkEnable.TabIndex = 1
        Me.chkEnable.UseVisualStyleBackColor = True
        '
        'lblMax
        '
        Me.lblMax.AutoSize = True
        Me.lblMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMax.Location = New System.Drawing.Point(3, 25)
        Me.lblMax.Name = "lblMax"
        Me.lblMax.Size = New System.Drawing.Size(57, 24)
        Me.lblMax.TabIndex = 2
        Me.lblMax.Tag = "CMM0021"
        Me.lblMax.Text = "Capacity:"
        Me.lblMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblE
        '
        Me.lblE.AutoSize = True
        Me.lblE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblE.Location = New System.Drawing.Point(3, 49)
        Me.lblE.Name = "lblE"
        Me.lblE.Size = New System.Drawing.Size(57, 26)
        Me.lblE.TabIndex = 3
        Me.lblE.Tag = "CMM0022"
        Me.lblE.Text = "Division:"
        Me.lblE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDec
        '
        Me.lblDec.AutoSize = True
        Me.lblDec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDec.Location = New System.Drawing.Point(3, 75)
        Me.lblDec.Name = "lblDec"
        Me.lblDec.Size = New System.Drawing.Size(57, 26)
        Me.lblDec.TabIndex = 4
        Me.lblDec.Tag = "CMM0023"
        Me.lblDec.Text = "Decimals:"
        Me.lblDec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMax
        '
        Me.txtMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMax.Enabled = False
        Me.txtMax.Location = New System.Drawing.Point(66, 28)
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(48, 20)
        Me.txtMax.TabIndex = 5
        '
        'txtE
        '
        Me.txtE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtE.Enabled = False
        Me.txtE.Location = New System.Drawing.Point(66, 52)
        Me.txtE.Name = "txtE"
        Me.txtE.Size = New System.Drawing.Size(48, 20)
        Me.txtE.TabIndex = 6
        '
        'txtDec
        '
        Me.txtDec.Enabled = False
        Me.txtDec.Location = New System.Drawing.Point(66, 78)
        Me.txtDec.Name = "txtDec"
        Me.txtDec.Size = New System.Drawing.Size(30, 20)
        Me.txtDec.TabIndex = 7
        '
        'cbUdmMax
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbUdmMax, 2)
        Me.cbUdmMax.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbUdmMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUdmMax.Enabled = False
        Me.cbUdmMax.FormattingEnabled = True
        Me.cbUdmMax.Location = New System.Drawing.Point(120, 28)
        Me.cbUdmMax.Name = "cbUdmMax"
        Me.cbUdmMax.Size = New System.Drawing.Size(57, 21)
        Me.cbUdmMax.TabIndex = 8
        '
        'cbUdmE
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbUdmE, 2)
        Me.cbUdmE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbUdmE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUdmE.Enabled = False
        Me.cbUdmE.FormattingEnabled = True
        Me.cbUdmE.Location = New System.Drawing.Point(120, 52)
        Me.cbUdmE.Name = "cbUdmE"
        Me.cbUdmE.Size = New System.Drawing.Size(57, 21)
        Me.cbUdmE.TabIndex = 9
        '
        'UCPiattaforma
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "UCPiattaforma"
        Me.Size = New System.Drawing.Size(180, 122)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPortata As CommunicationInterface.UCGradientLabel
    Friend WithEvents chkEnable As System.Windows.Forms.CheckBox
    Friend WithEvents lblMax As System.Windows.Forms.Label
    Friend WithEvents lblE As System.Windows.Forms.Label
    Friend WithEvents lblDec As System.Windows.Forms.Label
    Friend WithEvents txtMax As System.Windows.Forms.TextBox
    Friend WithEvents txtE As System.Windows.Forms.TextBox
    Friend WithEvents txtDec As System.Windows.Forms.TextBox
    Friend WithEvents cbUdmMax As System.Windows.Forms.ComboBox
    Friend WithEvents cbUdmE As System.Windows.Forms.ComboBox

End Class
