<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStartup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormStartup))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnRegister = New System.Windows.Forms.Button
        Me.btnTry = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblPrd = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblVer = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(14, 185)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 4)
        Me.Panel1.TabIndex = 0
        '
        'btnRegister
        '
        Me.btnRegister.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRegister.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnRegister.Location = New System.Drawing.Point(13, 197)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(156, 39)
        Me.btnRegister.TabIndex = 1
        Me.btnRegister.Tag = "LIC003"
        Me.btnRegister.Text = "Register Now"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'btnTry
        '
        Me.btnTry.Enabled = False
        Me.btnTry.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTry.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnTry.Location = New System.Drawing.Point(176, 197)
        Me.btnTry.Name = "btnTry"
        Me.btnTry.Size = New System.Drawing.Size(156, 39)
        Me.btnTry.TabIndex = 2
        Me.btnTry.Tag = "LIC004"
        Me.btnTry.Text = "Wait... (10)"
        Me.btnTry.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnClose.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.btnClose.Location = New System.Drawing.Point(341, 197)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(156, 39)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Tag = "LIC005"
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.logo_little
        Me.PictureBox1.Location = New System.Drawing.Point(14, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(82, 82)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'lblPrd
        '
        Me.lblPrd.AutoSize = True
        Me.lblPrd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPrd.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrd.Location = New System.Drawing.Point(101, 26)
        Me.lblPrd.Name = "lblPrd"
        Me.lblPrd.Size = New System.Drawing.Size(286, 37)
        Me.lblPrd.TabIndex = 5
        Me.lblPrd.Text = "ScaleMonitor .NET"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(14, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(483, 90)
        Me.Label1.TabIndex = 6
        Me.Label1.Tag = "LIC002"
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblVer.Font = New System.Drawing.Font("Calibri", 11.0!)
        Me.lblVer.Location = New System.Drawing.Point(102, 63)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(75, 18)
        Me.lblVer.TabIndex = 7
        Me.lblVer.Text = "Ver 1.00.00"
        '
        'FormStartup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 250)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPrd)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnTry)
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Calibri", 10.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormStartup"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "LIC001"
        Me.Text = "Unregistered Software"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnTry As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPrd As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblVer As System.Windows.Forms.Label
End Class
