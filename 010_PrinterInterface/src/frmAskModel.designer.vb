<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAskModel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAskModel))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.UcGradientLabel1 = New SelraVio.UCGradientLabel()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(68, 31)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(189, 27)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.Location = New System.Drawing.Point(97, 64)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(129, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Tag = "PRI005"
        Me.Button1.Text = "Ok"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'UcGradientLabel1
        '
        Me.UcGradientLabel1.BackgroundImage = CType(resources.GetObject("UcGradientLabel1.BackgroundImage"), System.Drawing.Image)
        Me.UcGradientLabel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.UcGradientLabel1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        Me.UcGradientLabel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UcGradientLabel1.BorderWidth = 1
        Me.UcGradientLabel1.Caption = "Selezionare un modello:"
        Me.UcGradientLabel1.ColorFrom = System.Drawing.Color.FromArgb(CType(CType(3, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(175, Byte), Integer))
        Me.UcGradientLabel1.ColorTo = System.Drawing.Color.FromArgb(CType(CType(8, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(129, Byte), Integer))
        Me.UcGradientLabel1.Location = New System.Drawing.Point(3, 1)
        Me.UcGradientLabel1.Name = "UcGradientLabel1"
        Me.UcGradientLabel1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.UcGradientLabel1.Size = New System.Drawing.Size(313, 24)
        Me.UcGradientLabel1.TabIndex = 0
        Me.UcGradientLabel1.Tag = "PRI032"
        Me.UcGradientLabel1.Text = "Selezionare un modello:"
        Me.UcGradientLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAskModel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 99)
        Me.Controls.Add(Me.UcGradientLabel1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAskModel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "PRI031"
        Me.Text = "Selezione modello"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents UcGradientLabel1 As SelraVio.UCGradientLabel
End Class
