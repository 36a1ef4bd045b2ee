<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCIPAddress
    Inherits UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.SuspendLayout()
        '
        'MaskEdBox1
        '
        Me.MaskEdBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MaskEdBox1.Location = New System.Drawing.Point(0, 0)
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.MaskEdBox1.Size = New System.Drawing.Size(123, 20)
        Me.MaskEdBox1.TabIndex = 0
        '
        'UCIPAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MaskEdBox1)
        Me.Name = "UCIPAddress"
        Me.Size = New System.Drawing.Size(123, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox

End Class
