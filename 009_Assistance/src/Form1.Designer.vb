<global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CloseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTV = New System.Windows.Forms.Panel()
        Me.lblTVDownloadStatus = New System.Windows.Forms.Label()
        Me.lblTVProgress = New System.Windows.Forms.Label()
        Me.bwTVDownload = New System.ComponentModel.BackgroundWorker()
        Me.lblRem1 = New System.Windows.Forms.Label()
        Me.lblRem2 = New System.Windows.Forms.Label()
        Me.lblRem3 = New System.Windows.Forms.Label()
        Me.lblRem4 = New System.Windows.Forms.Label()
        Me.lblRem5 = New System.Windows.Forms.Label()
        Me.cmdRemote5 = New Assistance.SYButton()
        Me.cmdRemote4 = New Assistance.SYButton()
        Me.cmdRemote3 = New Assistance.SYButton()
        Me.cmdRemote2 = New Assistance.SYButton()
        Me.cmdRemote1 = New Assistance.SYButton()
        Me.btnLine5 = New Assistance.SYButton()
        Me.btnLine4 = New Assistance.SYButton()
        Me.btnTVRetry = New Assistance.SYButton()
        Me.btnTVStop = New Assistance.SYButton()
        Me.pbTV = New Assistance.FlatProgressBar()
        Me.btnTeamViewer = New Assistance.SYButton()
        Me.btnLine3 = New Assistance.SYButton()
        Me.btnClose = New Assistance.SYButton()
        Me.btnLine2 = New Assistance.SYButton()
        Me.btnLine1 = New Assistance.SYButton()
        Me.pnlTV.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Jalnotro Assistance"
        '
        'CloseToolStripMenuItem
        '
        Me.CloseToolStripMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CloseToolStripMenuItem.Text = "Close"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'pnlTV
        '
        Me.pnlTV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTV.BackColor = System.Drawing.Color.Transparent
        Me.pnlTV.Controls.Add(Me.btnTVRetry)
        Me.pnlTV.Controls.Add(Me.lblTVDownloadStatus)
        Me.pnlTV.Controls.Add(Me.lblTVProgress)
        Me.pnlTV.Controls.Add(Me.btnTVStop)
        Me.pnlTV.Controls.Add(Me.pbTV)
        Me.pnlTV.Location = New System.Drawing.Point(284, 169)
        Me.pnlTV.Name = "pnlTV"
        Me.pnlTV.Size = New System.Drawing.Size(216, 66)
        Me.pnlTV.TabIndex = 8
        Me.pnlTV.Visible = False
        '
        'lblTVDownloadStatus
        '
        Me.lblTVDownloadStatus.AutoSize = True
        Me.lblTVDownloadStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTVDownloadStatus.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblTVDownloadStatus.Location = New System.Drawing.Point(3, 6)
        Me.lblTVDownloadStatus.Name = "lblTVDownloadStatus"
        Me.lblTVDownloadStatus.Size = New System.Drawing.Size(78, 16)
        Me.lblTVDownloadStatus.TabIndex = 1
        Me.lblTVDownloadStatus.Text = "Download..."
        '
        'lblTVProgress
        '
        Me.lblTVProgress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTVProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTVProgress.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblTVProgress.Location = New System.Drawing.Point(76, 6)
        Me.lblTVProgress.Name = "lblTVProgress"
        Me.lblTVProgress.Size = New System.Drawing.Size(136, 16)
        Me.lblTVProgress.TabIndex = 8
        Me.lblTVProgress.Text = "( 0 MB / 0 MB )"
        Me.lblTVProgress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bwTVDownload
        '
        Me.bwTVDownload.WorkerReportsProgress = True
        Me.bwTVDownload.WorkerSupportsCancellation = True
        '
        'lblRem1
        '
        Me.lblRem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(118, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblRem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRem1.ForeColor = System.Drawing.Color.Black
        Me.lblRem1.Location = New System.Drawing.Point(167, 69)
        Me.lblRem1.Name = "lblRem1"
        Me.lblRem1.Size = New System.Drawing.Size(54, 13)
        Me.lblRem1.TabIndex = 35
        Me.lblRem1.Text = "Jalnotro 1"
        Me.lblRem1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRem2
        '
        Me.lblRem2.BackColor = System.Drawing.Color.FromArgb(CType(CType(118, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(253, Byte), Integer))
        Me.lblRem2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRem2.ForeColor = System.Drawing.Color.Black
        Me.lblRem2.Location = New System.Drawing.Point(167, 144)
        Me.lblRem2.Name = "lblRem2"
        Me.lblRem2.Size = New System.Drawing.Size(54, 13)
        Me.lblRem2.TabIndex = 36
        Me.lblRem2.Text = "Jalnotro 2"
        Me.lblRem2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRem3
        '
        Me.lblRem3.BackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.lblRem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRem3.ForeColor = System.Drawing.Color.Black
        Me.lblRem3.Location = New System.Drawing.Point(167, 219)
        Me.lblRem3.Name = "lblRem3"
        Me.lblRem3.Size = New System.Drawing.Size(54, 13)
        Me.lblRem3.TabIndex = 37
        Me.lblRem3.Text = "Dallaza 1"
        Me.lblRem3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRem4
        '
        Me.lblRem4.BackColor = System.Drawing.Color.FromArgb(CType(CType(174, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.lblRem4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRem4.ForeColor = System.Drawing.Color.Black
        Me.lblRem4.Location = New System.Drawing.Point(439, 69)
        Me.lblRem4.Name = "lblRem4"
        Me.lblRem4.Size = New System.Drawing.Size(54, 13)
        Me.lblRem4.TabIndex = 38
        Me.lblRem4.Text = "Dallaza 2"
        Me.lblRem4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRem5
        '
        Me.lblRem5.BackColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblRem5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRem5.ForeColor = System.Drawing.Color.Black
        Me.lblRem5.Location = New System.Drawing.Point(439, 144)
        Me.lblRem5.Name = "lblRem5"
        Me.lblRem5.Size = New System.Drawing.Size(54, 13)
        Me.lblRem5.TabIndex = 39
        Me.lblRem5.Text = "Oblavan 1"
        Me.lblRem5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdRemote5
        '
        Me.cmdRemote5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemote5.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemote5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdRemote5.ButtonBorderColor = System.Drawing.Color.White
        Me.cmdRemote5.ButtonBorderWidth = 1
        Me.cmdRemote5.ButtonColor = System.Drawing.Color.SeaGreen
        Me.cmdRemote5.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.cmdRemote5.ButtonRoundSize = 15
        Me.cmdRemote5.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemote5.ForeColor = System.Drawing.Color.White
        Me.cmdRemote5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.cmdRemote5.Image = CType(resources.GetObject("cmdRemote5.Image"), System.Drawing.Image)
        Me.cmdRemote5.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.cmdRemote5.isGradient = True
        Me.cmdRemote5.isRoundButton = True
        Me.cmdRemote5.Location = New System.Drawing.Point(435, 94)
        Me.cmdRemote5.Name = "cmdRemote5"
        Me.cmdRemote5.Size = New System.Drawing.Size(66, 66)
        Me.cmdRemote5.TabIndex = 34
        Me.cmdRemote5.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'cmdRemote4
        '
        Me.cmdRemote4.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemote4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdRemote4.ButtonBorderColor = System.Drawing.Color.White
        Me.cmdRemote4.ButtonBorderWidth = 1
        Me.cmdRemote4.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRemote4.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.cmdRemote4.ButtonRoundSize = 15
        Me.cmdRemote4.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemote4.ForeColor = System.Drawing.Color.White
        Me.cmdRemote4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.cmdRemote4.Image = CType(resources.GetObject("cmdRemote4.Image"), System.Drawing.Image)
        Me.cmdRemote4.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.cmdRemote4.isGradient = True
        Me.cmdRemote4.isRoundButton = True
        Me.cmdRemote4.Location = New System.Drawing.Point(435, 19)
        Me.cmdRemote4.Name = "cmdRemote4"
        Me.cmdRemote4.Size = New System.Drawing.Size(66, 66)
        Me.cmdRemote4.TabIndex = 32
        Me.cmdRemote4.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'cmdRemote3
        '
        Me.cmdRemote3.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemote3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdRemote3.ButtonBorderColor = System.Drawing.Color.White
        Me.cmdRemote3.ButtonBorderWidth = 1
        Me.cmdRemote3.ButtonColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdRemote3.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.cmdRemote3.ButtonRoundSize = 15
        Me.cmdRemote3.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemote3.ForeColor = System.Drawing.Color.White
        Me.cmdRemote3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.cmdRemote3.Image = CType(resources.GetObject("cmdRemote3.Image"), System.Drawing.Image)
        Me.cmdRemote3.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.cmdRemote3.isGradient = True
        Me.cmdRemote3.isRoundButton = True
        Me.cmdRemote3.Location = New System.Drawing.Point(163, 169)
        Me.cmdRemote3.Name = "cmdRemote3"
        Me.cmdRemote3.Size = New System.Drawing.Size(66, 66)
        Me.cmdRemote3.TabIndex = 31
        Me.cmdRemote3.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'cmdRemote2
        '
        Me.cmdRemote2.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemote2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdRemote2.ButtonBorderColor = System.Drawing.Color.White
        Me.cmdRemote2.ButtonBorderWidth = 1
        Me.cmdRemote2.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.cmdRemote2.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.cmdRemote2.ButtonRoundSize = 15
        Me.cmdRemote2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemote2.ForeColor = System.Drawing.Color.White
        Me.cmdRemote2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.cmdRemote2.Image = CType(resources.GetObject("cmdRemote2.Image"), System.Drawing.Image)
        Me.cmdRemote2.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.cmdRemote2.isGradient = True
        Me.cmdRemote2.isRoundButton = True
        Me.cmdRemote2.Location = New System.Drawing.Point(163, 94)
        Me.cmdRemote2.Name = "cmdRemote2"
        Me.cmdRemote2.Size = New System.Drawing.Size(66, 66)
        Me.cmdRemote2.TabIndex = 30
        Me.cmdRemote2.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'cmdRemote1
        '
        Me.cmdRemote1.BackColor = System.Drawing.Color.Transparent
        Me.cmdRemote1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdRemote1.ButtonBorderColor = System.Drawing.Color.White
        Me.cmdRemote1.ButtonBorderWidth = 1
        Me.cmdRemote1.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.cmdRemote1.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.cmdRemote1.ButtonRoundSize = 15
        Me.cmdRemote1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemote1.ForeColor = System.Drawing.Color.White
        Me.cmdRemote1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.cmdRemote1.Image = CType(resources.GetObject("cmdRemote1.Image"), System.Drawing.Image)
        Me.cmdRemote1.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.cmdRemote1.isGradient = True
        Me.cmdRemote1.isRoundButton = True
        Me.cmdRemote1.Location = New System.Drawing.Point(163, 19)
        Me.cmdRemote1.Name = "cmdRemote1"
        Me.cmdRemote1.Size = New System.Drawing.Size(66, 66)
        Me.cmdRemote1.TabIndex = 28
        Me.cmdRemote1.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnLine5
        '
        Me.btnLine5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLine5.BackColor = System.Drawing.Color.Transparent
        Me.btnLine5.ButtonBorderColor = System.Drawing.Color.White
        Me.btnLine5.ButtonBorderWidth = 1
        Me.btnLine5.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.btnLine5.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnLine5.ButtonRoundSize = 15
        Me.btnLine5.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine5.ForeColor = System.Drawing.Color.White
        Me.btnLine5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnLine5.Image = CType(resources.GetObject("btnLine5.Image"), System.Drawing.Image)
        Me.btnLine5.ImagePosition = Assistance.SYButton.eImagePosition.AfterText
        Me.btnLine5.isGradient = True
        Me.btnLine5.isRoundButton = True
        Me.btnLine5.Location = New System.Drawing.Point(284, 94)
        Me.btnLine5.Name = "btnLine5"
        Me.btnLine5.Size = New System.Drawing.Size(151, 66)
        Me.btnLine5.TabIndex = 10
        Me.btnLine5.Text = "Linea 5"
        Me.btnLine5.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnLine4
        '
        Me.btnLine4.BackColor = System.Drawing.Color.Transparent
        Me.btnLine4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnLine4.ButtonBorderColor = System.Drawing.Color.White
        Me.btnLine4.ButtonBorderWidth = 1
        Me.btnLine4.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.btnLine4.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnLine4.ButtonRoundSize = 15
        Me.btnLine4.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine4.ForeColor = System.Drawing.Color.White
        Me.btnLine4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnLine4.Image = CType(resources.GetObject("btnLine4.Image"), System.Drawing.Image)
        Me.btnLine4.ImagePosition = Assistance.SYButton.eImagePosition.AfterText
        Me.btnLine4.isGradient = True
        Me.btnLine4.isRoundButton = True
        Me.btnLine4.Location = New System.Drawing.Point(284, 19)
        Me.btnLine4.Name = "btnLine4"
        Me.btnLine4.Size = New System.Drawing.Size(151, 66)
        Me.btnLine4.TabIndex = 9
        Me.btnLine4.Text = "Linea 4"
        Me.btnLine4.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnTVRetry
        '
        Me.btnTVRetry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTVRetry.BackColor = System.Drawing.Color.Transparent
        Me.btnTVRetry.ButtonBorderColor = System.Drawing.Color.White
        Me.btnTVRetry.ButtonBorderWidth = 1
        Me.btnTVRetry.ButtonColor = System.Drawing.Color.PaleGreen
        Me.btnTVRetry.ButtonColorGradient = System.Drawing.Color.ForestGreen
        Me.btnTVRetry.ButtonRoundSize = 11
        Me.btnTVRetry.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTVRetry.ForeColor = System.Drawing.Color.White
        Me.btnTVRetry.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnTVRetry.Image = CType(resources.GetObject("btnTVRetry.Image"), System.Drawing.Image)
        Me.btnTVRetry.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.btnTVRetry.isGradient = True
        Me.btnTVRetry.isRoundButton = True
        Me.btnTVRetry.Location = New System.Drawing.Point(176, 28)
        Me.btnTVRetry.Name = "btnTVRetry"
        Me.btnTVRetry.Size = New System.Drawing.Size(36, 34)
        Me.btnTVRetry.TabIndex = 9
        Me.btnTVRetry.TextAlign = Assistance.SYButton.eTextAlign.Left
        Me.btnTVRetry.Visible = False
        '
        'btnTVStop
        '
        Me.btnTVStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTVStop.BackColor = System.Drawing.Color.Transparent
        Me.btnTVStop.ButtonBorderColor = System.Drawing.Color.White
        Me.btnTVStop.ButtonBorderWidth = 1
        Me.btnTVStop.ButtonColor = System.Drawing.Color.Red
        Me.btnTVStop.ButtonColorGradient = System.Drawing.Color.Brown
        Me.btnTVStop.ButtonRoundSize = 11
        Me.btnTVStop.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTVStop.ForeColor = System.Drawing.Color.White
        Me.btnTVStop.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnTVStop.Image = Nothing
        Me.btnTVStop.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.btnTVStop.isGradient = True
        Me.btnTVStop.isRoundButton = True
        Me.btnTVStop.Location = New System.Drawing.Point(176, 28)
        Me.btnTVStop.Name = "btnTVStop"
        Me.btnTVStop.Size = New System.Drawing.Size(36, 34)
        Me.btnTVStop.TabIndex = 7
        Me.btnTVStop.Text = "X"
        Me.btnTVStop.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'pbTV
        '
        Me.pbTV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbTV.BorderColor = System.Drawing.Color.White
        Me.pbTV.BorderWidth = 1
        Me.pbTV.ColorProgress = System.Drawing.Color.Lime
        Me.pbTV.DecimalValueNumber = 1
        Me.pbTV.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pbTV.Location = New System.Drawing.Point(3, 28)
        Me.pbTV.MaximumValue = 100
        Me.pbTV.MinimumValue = 0
        Me.pbTV.Name = "pbTV"
        Me.pbTV.ShowValue = True
        Me.pbTV.Size = New System.Drawing.Size(167, 34)
        Me.pbTV.Style = Assistance.FlatProgressBar.eStyle.Flat
        Me.pbTV.StyleAlign = Assistance.FlatProgressBar.eStyleAlign.Horizontal
        Me.pbTV.TabIndex = 2
        Me.pbTV.Text = "FlatProgressBar1"
        Me.pbTV.TextAlign = Assistance.FlatProgressBar.eTextAlign.Center
        Me.pbTV.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnTeamViewer
        '
        Me.btnTeamViewer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTeamViewer.BackColor = System.Drawing.Color.Transparent
        Me.btnTeamViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnTeamViewer.ButtonBorderColor = System.Drawing.Color.White
        Me.btnTeamViewer.ButtonBorderWidth = 1
        Me.btnTeamViewer.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.btnTeamViewer.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnTeamViewer.ButtonRoundSize = 15
        Me.btnTeamViewer.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTeamViewer.ForeColor = System.Drawing.Color.White
        Me.btnTeamViewer.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnTeamViewer.Image = Nothing
        Me.btnTeamViewer.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.btnTeamViewer.isGradient = True
        Me.btnTeamViewer.isRoundButton = True
        Me.btnTeamViewer.Location = New System.Drawing.Point(284, 169)
        Me.btnTeamViewer.Name = "btnTeamViewer"
        Me.btnTeamViewer.Size = New System.Drawing.Size(216, 66)
        Me.btnTeamViewer.TabIndex = 7
        Me.btnTeamViewer.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnLine3
        '
        Me.btnLine3.BackColor = System.Drawing.Color.Transparent
        Me.btnLine3.ButtonBorderColor = System.Drawing.Color.White
        Me.btnLine3.ButtonBorderWidth = 1
        Me.btnLine3.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.btnLine3.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnLine3.ButtonRoundSize = 15
        Me.btnLine3.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine3.ForeColor = System.Drawing.Color.White
        Me.btnLine3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnLine3.Image = CType(resources.GetObject("btnLine3.Image"), System.Drawing.Image)
        Me.btnLine3.ImagePosition = Assistance.SYButton.eImagePosition.AfterText
        Me.btnLine3.isGradient = True
        Me.btnLine3.isRoundButton = True
        Me.btnLine3.Location = New System.Drawing.Point(12, 169)
        Me.btnLine3.Name = "btnLine3"
        Me.btnLine3.Size = New System.Drawing.Size(151, 66)
        Me.btnLine3.TabIndex = 6
        Me.btnLine3.Text = "Linea 3"
        Me.btnLine3.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.ButtonBorderColor = System.Drawing.Color.DimGray
        Me.btnClose.ButtonBorderWidth = 1
        Me.btnClose.ButtonColor = System.Drawing.SystemColors.Control
        Me.btnClose.ButtonColorGradient = System.Drawing.Color.Silver
        Me.btnClose.ButtonRoundSize = 15
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnClose.Image = Nothing
        Me.btnClose.ImagePosition = Assistance.SYButton.eImagePosition.BeforeText
        Me.btnClose.isGradient = True
        Me.btnClose.isRoundButton = True
        Me.btnClose.Location = New System.Drawing.Point(193, 247)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(137, 50)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "Chiudi"
        Me.btnClose.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnLine2
        '
        Me.btnLine2.BackColor = System.Drawing.Color.Transparent
        Me.btnLine2.ButtonBorderColor = System.Drawing.Color.White
        Me.btnLine2.ButtonBorderWidth = 1
        Me.btnLine2.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.btnLine2.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnLine2.ButtonRoundSize = 15
        Me.btnLine2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine2.ForeColor = System.Drawing.Color.White
        Me.btnLine2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnLine2.Image = My.Resources.Resources.black
        Me.btnLine2.ImagePosition = Assistance.SYButton.eImagePosition.AfterText
        Me.btnLine2.isGradient = True
        Me.btnLine2.isRoundButton = True
        Me.btnLine2.Location = New System.Drawing.Point(12, 94)
        Me.btnLine2.Name = "btnLine2"
        Me.btnLine2.Size = New System.Drawing.Size(151, 66)
        Me.btnLine2.TabIndex = 3
        Me.btnLine2.Text = "Linea 2"
        Me.btnLine2.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'btnLine1
        '
        Me.btnLine1.BackColor = System.Drawing.Color.Transparent
        Me.btnLine1.ButtonBorderColor = System.Drawing.Color.White
        Me.btnLine1.ButtonBorderWidth = 1
        Me.btnLine1.ButtonColor = System.Drawing.Color.DodgerBlue
        Me.btnLine1.ButtonColorGradient = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.btnLine1.ButtonRoundSize = 15
        Me.btnLine1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLine1.ForeColor = System.Drawing.Color.White
        Me.btnLine1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnLine1.Image = My.Resources.Resources.black
        Me.btnLine1.ImagePosition = Assistance.SYButton.eImagePosition.AfterText
        Me.btnLine1.isGradient = True
        Me.btnLine1.isRoundButton = True
        Me.btnLine1.Location = New System.Drawing.Point(12, 19)
        Me.btnLine1.Name = "btnLine1"
        Me.btnLine1.Size = New System.Drawing.Size(151, 66)
        Me.btnLine1.TabIndex = 2
        Me.btnLine1.Text = "Linea 1 "
        Me.btnLine1.TextAlign = Assistance.SYButton.eTextAlign.Center
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DodgerBlue
        Me.ClientSize = New System.Drawing.Size(513, 309)
        Me.Controls.Add(Me.lblRem5)
        Me.Controls.Add(Me.lblRem4)
        Me.Controls.Add(Me.lblRem3)
        Me.Controls.Add(Me.lblRem2)
        Me.Controls.Add(Me.lblRem1)
        Me.Controls.Add(Me.cmdRemote5)
        Me.Controls.Add(Me.cmdRemote4)
        Me.Controls.Add(Me.cmdRemote3)
        Me.Controls.Add(Me.cmdRemote2)
        Me.Controls.Add(Me.cmdRemote1)
        Me.Controls.Add(Me.btnLine5)
        Me.Controls.Add(Me.btnLine4)
        Me.Controls.Add(Me.pnlTV)
        Me.Controls.Add(Me.btnTeamViewer)
        Me.Controls.Add(Me.btnLine3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnLine2)
        Me.Controls.Add(Me.btnLine1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Assistance"
        Me.pnlTV.ResumeLayout(False)
        Me.pnlTV.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents CloseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnLine1 As Assistance.SYButton
    Friend WithEvents btnLine2 As Assistance.SYButton
    Friend WithEvents btnClose As Assistance.SYButton
    Friend WithEvents btnTeamViewer As Assistance.SYButton
    Friend WithEvents btnLine3 As Assistance.SYButton
    Friend WithEvents pnlTV As System.Windows.Forms.Panel
    Friend WithEvents lblTVDownloadStatus As System.Windows.Forms.Label
    Friend WithEvents pbTV As Assistance.FlatProgressBar
    Friend WithEvents btnTVStop As Assistance.SYButton
    Friend WithEvents lblTVProgress As System.Windows.Forms.Label
    Friend WithEvents bwTVDownload As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnTVRetry As Assistance.SYButton
    Friend WithEvents btnLine4 As Assistance.SYButton
    Friend WithEvents btnLine5 As Assistance.SYButton
    Friend WithEvents cmdRemote1 As Assistance.SYButton
    Friend WithEvents cmdRemote2 As Assistance.SYButton
    Friend WithEvents cmdRemote3 As Assistance.SYButton
    Friend WithEvents cmdRemote4 As Assistance.SYButton
    Friend WithEvents cmdRemote5 As Assistance.SYButton
    Friend WithEvents lblRem1 As System.Windows.Forms.Label
    Friend WithEvents lblRem2 As System.Windows.Forms.Label
    Friend WithEvents lblRem3 As System.Windows.Forms.Label
    Friend WithEvents lblRem4 As System.Windows.Forms.Label
    Friend WithEvents lblRem5 As System.Windows.Forms.Label
End Class
