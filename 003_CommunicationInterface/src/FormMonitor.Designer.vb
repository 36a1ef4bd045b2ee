<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMonitor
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
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelApproved = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelParser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelSpeed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelMonitor = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdStartStop = New System.Windows.Forms.Button()
        Me.cmdPrev = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.FlowLayoutPanelParametri = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNumeroRx = New System.Windows.Forms.Label()
        Me.lblNIntercept = New System.Windows.Forms.Label()
        Me.TrackBarIntercept = New System.Windows.Forms.TrackBar()
        Me.StatusStrip1.SuspendLayout()
        Me.PanelMonitor.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.TrackBarIntercept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelApproved, Me.ToolStripStatusLabelParser, Me.ToolStripStatusLabelSpeed})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 251)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(475, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabelApproved
        '
        Me.ToolStripStatusLabelApproved.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ToolStripStatusLabelApproved.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusLabelApproved.Name = "ToolStripStatusLabelApproved"
        Me.ToolStripStatusLabelApproved.Size = New System.Drawing.Size(20, 17)
        Me.ToolStripStatusLabelApproved.Text = "M"
        '
        'ToolStripStatusLabelParser
        '
        Me.ToolStripStatusLabelParser.Image = My.Resources.Resources.KD
        Me.ToolStripStatusLabelParser.Name = "ToolStripStatusLabelParser"
        Me.ToolStripStatusLabelParser.Size = New System.Drawing.Size(103, 17)
        Me.ToolStripStatusLabelParser.Text = "No Parser Found"
        Me.ToolStripStatusLabelParser.ToolTipText = "No Parser Found"
        '
        'ToolStripStatusLabelSpeed
        '
        Me.ToolStripStatusLabelSpeed.Image = My.Resources.Resources.RoundProgress
        Me.ToolStripStatusLabelSpeed.Name = "ToolStripStatusLabelSpeed"
        Me.ToolStripStatusLabelSpeed.Size = New System.Drawing.Size(31, 17)
        Me.ToolStripStatusLabelSpeed.Text = "--"
        '
        'PanelMonitor
        '
        Me.PanelMonitor.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelMonitor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelMonitor.Location = New System.Drawing.Point(0, 0)
        Me.PanelMonitor.Name = "PanelMonitor"
        Me.PanelMonitor.Size = New System.Drawing.Size(475, 251)
        Me.PanelMonitor.TabIndex = 2
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanelParametri, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(475, 251)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdStartStop)
        Me.Panel1.Controls.Add(Me.cmdPrev)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(377, 215)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(95, 33)
        Me.Panel1.TabIndex = 0
        '
        'cmdStartStop
        '
        Me.cmdStartStop.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdStartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStartStop.Location = New System.Drawing.Point(2, 5)
        Me.cmdStartStop.Name = "cmdStartStop"
        Me.cmdStartStop.Size = New System.Drawing.Size(26, 23)
        Me.cmdStartStop.TabIndex = 14
        Me.cmdStartStop.Text = "||"
        Me.cmdStartStop.UseVisualStyleBackColor = True
        '
        'cmdPrev
        '
        Me.cmdPrev.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrev.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrev.Location = New System.Drawing.Point(34, 5)
        Me.cmdPrev.Name = "cmdPrev"
        Me.cmdPrev.Size = New System.Drawing.Size(26, 23)
        Me.cmdPrev.TabIndex = 15
        Me.cmdPrev.Text = "<"
        Me.cmdPrev.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.Location = New System.Drawing.Point(66, 5)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(26, 23)
        Me.cmdNext.TabIndex = 16
        Me.cmdNext.Text = ">"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanelParametri
        '
        Me.FlowLayoutPanelParametri.AutoScroll = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanelParametri, 2)
        Me.FlowLayoutPanelParametri.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanelParametri.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanelParametri.Name = "FlowLayoutPanelParametri"
        Me.FlowLayoutPanelParametri.Size = New System.Drawing.Size(469, 206)
        Me.FlowLayoutPanelParametri.TabIndex = 2
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 59.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 68.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblNumeroRx, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNIntercept, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TrackBarIntercept, 1, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 215)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(368, 33)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'lblNumeroRx
        '
        Me.lblNumeroRx.AutoSize = True
        Me.lblNumeroRx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumeroRx.Location = New System.Drawing.Point(303, 10)
        Me.lblNumeroRx.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lblNumeroRx.Name = "lblNumeroRx"
        Me.lblNumeroRx.Size = New System.Drawing.Size(62, 23)
        Me.lblNumeroRx.TabIndex = 5
        Me.lblNumeroRx.Text = "All Rx"
        '
        'lblNIntercept
        '
        Me.lblNIntercept.AutoSize = True
        Me.lblNIntercept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNIntercept.Location = New System.Drawing.Point(3, 10)
        Me.lblNIntercept.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.lblNIntercept.Name = "lblNIntercept"
        Me.lblNIntercept.Size = New System.Drawing.Size(53, 23)
        Me.lblNIntercept.TabIndex = 3
        Me.lblNIntercept.Text = "Intercept:"
        '
        'TrackBarIntercept
        '
        Me.TrackBarIntercept.AutoSize = False
        Me.TrackBarIntercept.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrackBarIntercept.Location = New System.Drawing.Point(62, 3)
        Me.TrackBarIntercept.Minimum = 1
        Me.TrackBarIntercept.Name = "TrackBarIntercept"
        Me.TrackBarIntercept.Size = New System.Drawing.Size(235, 27)
        Me.TrackBarIntercept.TabIndex = 4
        Me.TrackBarIntercept.Value = 1
        '
        'FormMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(475, 273)
        Me.Controls.Add(Me.PanelMonitor)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMonitor"
        Me.ShowIcon = False
        Me.Text = "Monitor"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.PanelMonitor.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.TrackBarIntercept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents PanelMonitor As System.Windows.Forms.Panel
    Friend WithEvents ToolStripStatusLabelParser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelSpeed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelApproved As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdStartStop As System.Windows.Forms.Button
    Friend WithEvents cmdPrev As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanelParametri As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNumeroRx As System.Windows.Forms.Label
    Friend WithEvents lblNIntercept As System.Windows.Forms.Label
    Friend WithEvents TrackBarIntercept As System.Windows.Forms.TrackBar
End Class
