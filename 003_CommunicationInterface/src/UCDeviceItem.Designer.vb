<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCDeviceItem
    Inherits System.Windows.Forms.UserControl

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
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.imgDevice = New System.Windows.Forms.PictureBox()
        CType(Me.imgDevice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescription.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(50, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Padding = New System.Windows.Forms.Padding(2)
        Me.lblDescription.Size = New System.Drawing.Size(265, 37)
        Me.lblDescription.TabIndex = 1
        Me.lblDescription.Text = "Descrizione"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'imgDevice
        '
        Me.imgDevice.BackColor = System.Drawing.Color.Transparent
        Me.imgDevice.Dock = System.Windows.Forms.DockStyle.Left
        Me.imgDevice.Image = My.Resources.Resources.ETH
        Me.imgDevice.Location = New System.Drawing.Point(0, 0)
        Me.imgDevice.Name = "imgDevice"
        Me.imgDevice.Size = New System.Drawing.Size(50, 37)
        Me.imgDevice.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgDevice.TabIndex = 0
        Me.imgDevice.TabStop = False
        '
        'UCDeviceItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.imgDevice)
        Me.DoubleBuffered = True
        Me.Name = "UCDeviceItem"
        Me.Size = New System.Drawing.Size(315, 37)
        CType(Me.imgDevice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgDevice As System.Windows.Forms.PictureBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label

End Class
