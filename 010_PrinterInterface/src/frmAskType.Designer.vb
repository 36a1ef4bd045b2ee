<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAskType))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.rdbEtiWin = New SelraVio.SYRadioButton()
        Me.UcGradientLabel1 = New SelraVio.UCGradientLabel()
        Me.rdbEtiSerial = New SelraVio.SYRadioButton()
        Me.rdbEtiSerialeTesto = New SelraVio.SYRadioButton()
        Me.cmdAnnulla = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.Location = New System.Drawing.Point(12, 124)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(129, 26)
        Me.Button1.TabIndex = 2
        Me.Button1.Tag = "PRI005"
        Me.Button1.Text = "Ok"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'rdbEtiWin
        '
        Me.rdbEtiWin.BackColor = System.Drawing.Color.Transparent
        Me.rdbEtiWin.Checked = True
        Me.rdbEtiWin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbEtiWin.Location = New System.Drawing.Point(12, 31)
        Me.rdbEtiWin.Name = "rdbEtiWin"
        Me.rdbEtiWin.Padding = New System.Windows.Forms.Padding(0)
        Me.rdbEtiWin.Size = New System.Drawing.Size(295, 24)
        Me.rdbEtiWin.TabIndex = 3
        Me.rdbEtiWin.TabStop = True
        Me.rdbEtiWin.Tag = "PRI074"
        Me.rdbEtiWin.Text = "Etichetta Windows"
        Me.rdbEtiWin.UseVisualStyleBackColor = False
        '
        'UcGradientLabel1
        '
        Me.UcGradientLabel1.BackgroundImage = CType(resources.GetObject("UcGradientLabel1.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.UcGradientLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabel1.BorderWidth = 1
        Me.UcGradientLabel1.Caption = "Selezione tipo di etichetta;"
        Me.UcGradientLabel1.ColorFrom = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.UcGradientLabel1.ColorTo = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.UcGradientLabel1.Location = New System.Drawing.Point(3, 1)
        Me.UcGradientLabel1.Name = "UcGradientLabel1"
        Me.UcGradientLabel1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabel1.Size = New System.Drawing.Size(313, 24)
        Me.UcGradientLabel1.TabIndex = 0
        Me.UcGradientLabel1.Tag = "PRI008"
        Me.UcGradientLabel1.Text = "Selezione tipo di etichetta;"
        Me.UcGradientLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rdbEtiSerial
        '
        Me.rdbEtiSerial.BackColor = System.Drawing.Color.Transparent
        Me.rdbEtiSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbEtiSerial.Location = New System.Drawing.Point(12, 61)
        Me.rdbEtiSerial.Name = "rdbEtiSerial"
        Me.rdbEtiSerial.Padding = New System.Windows.Forms.Padding(0)
        Me.rdbEtiSerial.Size = New System.Drawing.Size(295, 24)
        Me.rdbEtiSerial.TabIndex = 4
        Me.rdbEtiSerial.Tag = "PRI009"
        Me.rdbEtiSerial.Text = "Etichetta Seriale"
        Me.rdbEtiSerial.UseVisualStyleBackColor = False
        '
        'rdbEtiSerialeTesto
        '
        Me.rdbEtiSerialeTesto.BackColor = System.Drawing.Color.Transparent
        Me.rdbEtiSerialeTesto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbEtiSerialeTesto.Location = New System.Drawing.Point(12, 91)
        Me.rdbEtiSerialeTesto.Name = "rdbEtiSerialeTesto"
        Me.rdbEtiSerialeTesto.Padding = New System.Windows.Forms.Padding(0)
        Me.rdbEtiSerialeTesto.Size = New System.Drawing.Size(295, 24)
        Me.rdbEtiSerialeTesto.TabIndex = 5
        Me.rdbEtiSerialeTesto.Tag = "PRI010"
        Me.rdbEtiSerialeTesto.Text = "Etichetta Seriale Solo Testo"
        Me.rdbEtiSerialeTesto.UseVisualStyleBackColor = False
        '
        'cmdAnnulla
        '
        Me.cmdAnnulla.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnulla.Location = New System.Drawing.Point(178, 124)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Size = New System.Drawing.Size(129, 26)
        Me.cmdAnnulla.TabIndex = 6
        Me.cmdAnnulla.Tag = "PRI006"
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.UseVisualStyleBackColor = True
        '
        'frmAskType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 162)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdAnnulla)
        Me.Controls.Add(Me.rdbEtiSerialeTesto)
        Me.Controls.Add(Me.rdbEtiSerial)
        Me.Controls.Add(Me.rdbEtiWin)
        Me.Controls.Add(Me.UcGradientLabel1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAskType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "PRI008"
        Me.Text = "Selezione Tipo di Etichetta"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents UcGradientLabel1 As SelraVio.UCGradientLabel
    Friend WithEvents rdbEtiWin As SelraVio.SYRadioButton
    Friend WithEvents rdbEtiSerial As SelraVio.SYRadioButton
    Friend WithEvents rdbEtiSerialeTesto As SelraVio.SYRadioButton
    Friend WithEvents cmdAnnulla As System.Windows.Forms.Button
End Class
