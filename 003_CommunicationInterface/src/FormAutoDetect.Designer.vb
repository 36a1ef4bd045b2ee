<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAutoDetect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAutoDetect))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelAutodetect = New System.Windows.Forms.Label()
        Me.LabelSettings = New System.Windows.Forms.Label()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.LabelDetect = New System.Windows.Forms.Label()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.NumericUpDownStart = New System.Windows.Forms.NumericUpDown()
        Me.LabelStop = New System.Windows.Forms.Label()
        Me.NumericUpDownStop = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxAdd485 = New System.Windows.Forms.CheckBox()
        Me.CheckBoxForce = New System.Windows.Forms.CheckBox()
        Me.LabelAdvanced = New System.Windows.Forms.Label()
        Me.LabelStart = New System.Windows.Forms.Label()
        Me.UcGradientBar1 = New CommunicationInterface.UCGradientBar()
        CType(Me.NumericUpDownStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UcGradientBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 20
        '
        'LabelAutodetect
        '
        Me.LabelAutodetect.BackColor = System.Drawing.Color.Transparent
        Me.LabelAutodetect.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelAutodetect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAutodetect.ForeColor = System.Drawing.Color.White
        Me.LabelAutodetect.Location = New System.Drawing.Point(0, 0)
        Me.LabelAutodetect.Name = "LabelAutodetect"
        Me.LabelAutodetect.Size = New System.Drawing.Size(415, 33)
        Me.LabelAutodetect.TabIndex = 1
        Me.LabelAutodetect.Text = "Serial communication settings auto-detection"
        Me.LabelAutodetect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSettings
        '
        Me.LabelSettings.BackColor = System.Drawing.Color.Transparent
        Me.LabelSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSettings.ForeColor = System.Drawing.Color.White
        Me.LabelSettings.Location = New System.Drawing.Point(0, 33)
        Me.LabelSettings.Name = "LabelSettings"
        Me.LabelSettings.Size = New System.Drawing.Size(85, 26)
        Me.LabelSettings.TabIndex = 2
        Me.LabelSettings.Text = "Now trying :"
        Me.LabelSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelSettings.Visible = False
        '
        'ButtonStop
        '
        Me.ButtonStop.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonStop.Location = New System.Drawing.Point(317, 33)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(86, 24)
        Me.ButtonStop.TabIndex = 3
        Me.ButtonStop.Text = "Stop Test"
        Me.ButtonStop.UseVisualStyleBackColor = False
        Me.ButtonStop.Visible = False
        '
        'LabelDetect
        '
        Me.LabelDetect.BackColor = System.Drawing.Color.Transparent
        Me.LabelDetect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDetect.ForeColor = System.Drawing.Color.White
        Me.LabelDetect.Location = New System.Drawing.Point(91, 35)
        Me.LabelDetect.Name = "LabelDetect"
        Me.LabelDetect.Size = New System.Drawing.Size(220, 26)
        Me.LabelDetect.TabIndex = 4
        Me.LabelDetect.Text = "9600-n-8-1"
        Me.LabelDetect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelDetect.Visible = False
        '
        'ButtonStart
        '
        Me.ButtonStart.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonStart.Location = New System.Drawing.Point(317, 4)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(86, 24)
        Me.ButtonStart.TabIndex = 5
        Me.ButtonStart.Text = "Start Test"
        Me.ButtonStart.UseVisualStyleBackColor = False
        '
        'NumericUpDownStart
        '
        Me.NumericUpDownStart.Location = New System.Drawing.Point(147, 111)
        Me.NumericUpDownStart.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDownStart.Name = "NumericUpDownStart"
        Me.NumericUpDownStart.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownStart.TabIndex = 8
        Me.NumericUpDownStart.Visible = False
        '
        'LabelStop
        '
        Me.LabelStop.AutoSize = True
        Me.LabelStop.BackColor = System.Drawing.Color.Transparent
        Me.LabelStop.ForeColor = System.Drawing.Color.White
        Me.LabelStop.Location = New System.Drawing.Point(203, 113)
        Me.LabelStop.Name = "LabelStop"
        Me.LabelStop.Size = New System.Drawing.Size(16, 13)
        Me.LabelStop.TabIndex = 9
        Me.LabelStop.Text = "to"
        Me.LabelStop.Visible = False
        '
        'NumericUpDownStop
        '
        Me.NumericUpDownStop.Location = New System.Drawing.Point(225, 111)
        Me.NumericUpDownStop.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDownStop.Name = "NumericUpDownStop"
        Me.NumericUpDownStop.Size = New System.Drawing.Size(50, 20)
        Me.NumericUpDownStop.TabIndex = 10
        Me.NumericUpDownStop.Visible = False
        '
        'CheckBoxAdd485
        '
        Me.CheckBoxAdd485.AutoSize = True
        Me.CheckBoxAdd485.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxAdd485.ForeColor = System.Drawing.Color.White
        Me.CheckBoxAdd485.Location = New System.Drawing.Point(33, 114)
        Me.CheckBoxAdd485.Name = "CheckBoxAdd485"
        Me.CheckBoxAdd485.Size = New System.Drawing.Size(78, 17)
        Me.CheckBoxAdd485.TabIndex = 11
        Me.CheckBoxAdd485.Text = "Check 485"
        Me.CheckBoxAdd485.UseVisualStyleBackColor = False
        '
        'CheckBoxForce
        '
        Me.CheckBoxForce.AutoSize = True
        Me.CheckBoxForce.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxForce.Checked = True
        Me.CheckBoxForce.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxForce.ForeColor = System.Drawing.Color.White
        Me.CheckBoxForce.Location = New System.Drawing.Point(33, 91)
        Me.CheckBoxForce.Name = "CheckBoxForce"
        Me.CheckBoxForce.Size = New System.Drawing.Size(109, 17)
        Me.CheckBoxForce.TabIndex = 12
        Me.CheckBoxForce.Text = "Force 9600-N-8-1"
        Me.CheckBoxForce.UseVisualStyleBackColor = False
        '
        'LabelAdvanced
        '
        Me.LabelAdvanced.AutoSize = True
        Me.LabelAdvanced.BackColor = System.Drawing.Color.Transparent
        Me.LabelAdvanced.ForeColor = System.Drawing.Color.White
        Me.LabelAdvanced.Location = New System.Drawing.Point(3, 68)
        Me.LabelAdvanced.Name = "LabelAdvanced"
        Me.LabelAdvanced.Size = New System.Drawing.Size(97, 13)
        Me.LabelAdvanced.TabIndex = 13
        Me.LabelAdvanced.Text = "Advanced Settings"
        '
        'LabelStart
        '
        Me.LabelStart.AutoSize = True
        Me.LabelStart.BackColor = System.Drawing.Color.Transparent
        Me.LabelStart.ForeColor = System.Drawing.Color.White
        Me.LabelStart.Location = New System.Drawing.Point(114, 115)
        Me.LabelStart.Name = "LabelStart"
        Me.LabelStart.Size = New System.Drawing.Size(27, 13)
        Me.LabelStart.TabIndex = 14
        Me.LabelStart.Text = "from"
        Me.LabelStart.Visible = False
        '
        'UcGradientBar1
        '
        Me.UcGradientBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.UcGradientBar1.Enabled = False
        Me.UcGradientBar1.GradientBackColor = System.Drawing.Color.MidnightBlue
        Me.UcGradientBar1.GradientForeColor = System.Drawing.Color.White
        Me.UcGradientBar1.GradientLenght = 300
        Me.UcGradientBar1.Location = New System.Drawing.Point(0, 140)
        Me.UcGradientBar1.Name = "UcGradientBar1"
        Me.UcGradientBar1.Size = New System.Drawing.Size(415, 18)
        Me.UcGradientBar1.Speed = 20
        Me.UcGradientBar1.TabIndex = 0
        Me.UcGradientBar1.TabStop = False
        Me.UcGradientBar1.Visible = False
        '
        'FormAutoDetect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.MidnightBlue
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(415, 158)
        Me.Controls.Add(Me.LabelStart)
        Me.Controls.Add(Me.LabelAdvanced)
        Me.Controls.Add(Me.CheckBoxForce)
        Me.Controls.Add(Me.CheckBoxAdd485)
        Me.Controls.Add(Me.NumericUpDownStop)
        Me.Controls.Add(Me.LabelStop)
        Me.Controls.Add(Me.NumericUpDownStart)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.UcGradientBar1)
        Me.Controls.Add(Me.LabelDetect)
        Me.Controls.Add(Me.LabelSettings)
        Me.Controls.Add(Me.LabelAutodetect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAutoDetect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Serial Settings Auto Detect"
        Me.TopMost = True
        CType(Me.NumericUpDownStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UcGradientBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents UcGradientBar1 As UCGradientBar
    Friend WithEvents LabelAutodetect As System.Windows.Forms.Label
    Friend WithEvents LabelSettings As System.Windows.Forms.Label
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents LabelDetect As System.Windows.Forms.Label
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents NumericUpDownStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelStop As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownStop As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxAdd485 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxForce As System.Windows.Forms.CheckBox
    Friend WithEvents LabelAdvanced As System.Windows.Forms.Label
    Friend WithEvents LabelStart As System.Windows.Forms.Label
End Class
