<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParentMain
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewScale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLabels = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScaleList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlScales = New System.Windows.Forms.Panel()
        Me.UcScales = New CommunicationInterface.UCScales()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.pnlScales.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuWindows, Me.mnuHelp})
        Me.MenuStrip1.MdiWindowListItem = Me.mnuWindows
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewScale, Me.mnuPreferences, Me.mnuLabels, Me.mnuSeparator, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuNewScale
        '
        Me.mnuNewScale.Name = "mnuNewScale"
        Me.mnuNewScale.Tag = "0544"
        Me.mnuNewScale.Text = "Nuova bilancia..."
        '
        'mnuPreferences
        '
        Me.mnuPreferences.Name = "mnuPreferences"
        Me.mnuPreferences.Tag = "0545"
        Me.mnuPreferences.Text = "Preferenze..."
        '
        'mnuLabels
        '
        Me.mnuLabels.Name = "mnuLabels"
        Me.mnuLabels.Tag = "0546"
        Me.mnuLabels.Text = "Etichette..."
        '
        'mnuSeparator
        '
        Me.mnuSeparator.Name = "mnuSeparator"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Tag = "0547"
        Me.mnuExit.Text = "Esci"
        '
        'mnuWindows
        '
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuScaleList})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Tag = "0548"
        Me.mnuWindows.Text = "Finestre"
        '
        'mnuScaleList
        '
        Me.mnuScaleList.Checked = True
        Me.mnuScaleList.CheckOnClick = True
        Me.mnuScaleList.Name = "mnuScaleList"
        Me.mnuScaleList.Tag = "0549"
        Me.mnuScaleList.Text = "Elenco bilance"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Text = "?"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Tag = "0550"
        Me.mnuAbout.Text = "Informazioni..."
        '
        'pnlScales
        '
        Me.pnlScales.Controls.Add(Me.UcScales)
        Me.pnlScales.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlScales.Name = "pnlScales"
        Me.pnlScales.Size = New System.Drawing.Size(900, 170)
        '
        'UcScales
        '
        Me.UcScales.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UcScales.Name = "UcScales"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Visible = False
        '
        'MDIParentMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 650)
        Me.Controls.Add(Me.pnlScales)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MDIParentMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlScales.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewScale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLabels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScaleList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlScales As System.Windows.Forms.Panel
    Friend WithEvents UcScales As CommunicationInterface.UCScales
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
End Class
