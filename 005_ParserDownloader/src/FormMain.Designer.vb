<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Me.pnlParsers = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnDownloadAll = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'pnlParsers
        '
        Me.pnlParsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlParsers.AutoScroll = True
        Me.pnlParsers.BackColor = System.Drawing.Color.White
        Me.pnlParsers.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlParsers.Location = New System.Drawing.Point(0, 0)
        Me.pnlParsers.Name = "pnlParsers"
        Me.pnlParsers.Size = New System.Drawing.Size(464, 340)
        Me.pnlParsers.TabIndex = 0
        Me.pnlParsers.WrapContents = False
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownloadAll.Location = New System.Drawing.Point(334, 348)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(120, 30)
        Me.btnDownloadAll.TabIndex = 1
        Me.btnDownloadAll.Text = "Download all"
        Me.btnDownloadAll.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 386)
        Me.Controls.Add(Me.btnDownloadAll)
        Me.Controls.Add(Me.pnlParsers)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parser Downloader"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlParsers As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnDownloadAll As System.Windows.Forms.Button
End Class
