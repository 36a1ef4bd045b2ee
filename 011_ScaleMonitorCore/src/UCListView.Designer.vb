<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCListView
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCListView))
        Me.flpHeader = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkEditColums = New System.Windows.Forms.CheckBox()
        Me.pnlError = New System.Windows.Forms.Panel()
        Me.lblError = New System.Windows.Forms.Label()
        Me.TimerError = New System.Windows.Forms.Timer(Me.components)
        Me.pnlDisconnesso = New System.Windows.Forms.Panel()
        Me.lblRiconnetti = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ListViewData = New ScaleMonitorCore.xListView()
        Me.pnlError.SuspendLayout()
        Me.pnlDisconnesso.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flpHeader
        '
        Me.flpHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpHeader.AutoScroll = True
        Me.flpHeader.BackColor = System.Drawing.SystemColors.Control
        Me.flpHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.flpHeader.Location = New System.Drawing.Point(0, 24)
        Me.flpHeader.Name = "flpHeader"
        Me.flpHeader.Size = New System.Drawing.Size(505, 54)
        Me.flpHeader.TabIndex = 4
        Me.flpHeader.WrapContents = False
        '
        'chkEditColums
        '
        Me.chkEditColums.AutoSize = True
        Me.chkEditColums.BackColor = System.Drawing.Color.Transparent
        Me.chkEditColums.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkEditColums.Location = New System.Drawing.Point(4, 4)
        Me.chkEditColums.Name = "chkEditColums"
        Me.chkEditColums.Size = New System.Drawing.Size(149, 17)
        Me.chkEditColums.TabIndex = 6
        Me.chkEditColums.Tag = "0370"
        Me.chkEditColums.Text = "Seleziona i dati da salvare"
        Me.chkEditColums.UseVisualStyleBackColor = False
        '
        'pnlError
        '
        Me.pnlError.BackColor = System.Drawing.Color.Orange
        Me.pnlError.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlError.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlError.Controls.Add(Me.lblError)
        Me.pnlError.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlError.Location = New System.Drawing.Point(0, 410)
        Me.pnlError.Name = "pnlError"
        Me.pnlError.Size = New System.Drawing.Size(505, 38)
        Me.pnlError.TabIndex = 7
        Me.pnlError.Visible = False
        '
        'lblError
        '
        Me.lblError.BackColor = System.Drawing.Color.Transparent
        Me.lblError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.Image = CType(resources.GetObject("lblError.Image"), System.Drawing.Image)
        Me.lblError.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblError.Location = New System.Drawing.Point(0, 0)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(503, 36)
        Me.lblError.TabIndex = 0
        Me.lblError.Text = "Error"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TimerError
        '
        Me.TimerError.Interval = 5000
        '
        'pnlDisconnesso
        '
        Me.pnlDisconnesso.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDisconnesso.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlDisconnesso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDisconnesso.Controls.Add(Me.lblRiconnetti)
        Me.pnlDisconnesso.Controls.Add(Me.PictureBox1)
        Me.pnlDisconnesso.Location = New System.Drawing.Point(64, 84)
        Me.pnlDisconnesso.Name = "pnlDisconnesso"
        Me.pnlDisconnesso.Size = New System.Drawing.Size(374, 62)
        Me.pnlDisconnesso.TabIndex = 8
        Me.pnlDisconnesso.Visible = False
        '
        'lblRiconnetti
        '
        Me.lblRiconnetti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRiconnetti.Font = New System.Drawing.Font("Microsoft Sans Serif", 19.0!)
        Me.lblRiconnetti.Location = New System.Drawing.Point(60, 0)
        Me.lblRiconnetti.Name = "lblRiconnetti"
        Me.lblRiconnetti.Size = New System.Drawing.Size(312, 60)
        Me.lblRiconnetti.TabIndex = 1
        Me.lblRiconnetti.Tag = "0485"
        Me.lblRiconnetti.Text = "Riconnessione in corso ..."
        Me.lblRiconnetti.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ListViewData
        '
        Me.ListViewData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewData.AutoArrange = False
        Me.ListViewData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewData.FullRowSelect = True
        Me.ListViewData.GridLines = True
        Me.ListViewData.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewData.Location = New System.Drawing.Point(0, 48)
        Me.ListViewData.Name = "ListViewData"
        Me.ListViewData.Size = New System.Drawing.Size(505, 400)
        Me.ListViewData.TabIndex = 5
        Me.ListViewData.UseCompatibleStateImageBehavior = False
        Me.ListViewData.View = System.Windows.Forms.View.Details
        '
        'UCListView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlDisconnesso)
        Me.Controls.Add(Me.pnlError)
        Me.Controls.Add(Me.chkEditColums)
        Me.Controls.Add(Me.ListViewData)
        Me.Controls.Add(Me.flpHeader)
        Me.DoubleBuffered = True
        Me.Name = "UCListView"
        Me.Size = New System.Drawing.Size(505, 448)
        Me.pnlError.ResumeLayout(False)
        Me.pnlDisconnesso.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents flpHeader As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ListViewData As ScaleMonitorCore.xListView
    Friend WithEvents chkEditColums As System.Windows.Forms.CheckBox
    Friend WithEvents pnlError As System.Windows.Forms.Panel
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents TimerError As System.Windows.Forms.Timer
    Friend WithEvents pnlDisconnesso As System.Windows.Forms.Panel
    Friend WithEvents lblRiconnetti As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
