<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcParserItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcParserItem))
        Me.imgDownload = New System.Windows.Forms.PictureBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.lblPubblicationDate = New System.Windows.Forms.Label()
        Me.bwDownload = New System.ComponentModel.BackgroundWorker()
        Me.prgDownload = New ParserDownloader.FlatProgressBar()
        CType(Me.imgDownload, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgDownload
        '
        Me.imgDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.imgDownload.BackColor = System.Drawing.Color.Transparent
        Me.imgDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgDownload.Image = CType(resources.GetObject("imgDownload.Image"), System.Drawing.Image)
        Me.imgDownload.Location = New System.Drawing.Point(0, 1)
        Me.imgDownload.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.imgDownload.Name = "imgDownload"
        Me.imgDownload.Size = New System.Drawing.Size(48, 48)
        Me.imgDownload.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgDownload.TabIndex = 0
        Me.imgDownload.TabStop = False
        '
        'lblFilename
        '
        Me.lblFilename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFilename.BackColor = System.Drawing.Color.Transparent
        Me.lblFilename.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.Location = New System.Drawing.Point(49, 0)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(302, 31)
        Me.lblFilename.TabIndex = 1
        Me.lblFilename.Text = "Nome file"
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblSize
        '
        Me.lblSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSize.BackColor = System.Drawing.Color.Transparent
        Me.lblSize.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSize.ForeColor = System.Drawing.Color.Gray
        Me.lblSize.Location = New System.Drawing.Point(357, 19)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(76, 12)
        Me.lblSize.TabIndex = 2
        Me.lblSize.Text = "500kb"
        Me.lblSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPubblicationDate
        '
        Me.lblPubblicationDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPubblicationDate.BackColor = System.Drawing.Color.Transparent
        Me.lblPubblicationDate.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPubblicationDate.ForeColor = System.Drawing.Color.Gray
        Me.lblPubblicationDate.Location = New System.Drawing.Point(354, 0)
        Me.lblPubblicationDate.Name = "lblPubblicationDate"
        Me.lblPubblicationDate.Size = New System.Drawing.Size(79, 19)
        Me.lblPubblicationDate.TabIndex = 3
        Me.lblPubblicationDate.Text = "00/00/0000"
        Me.lblPubblicationDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bwDownload
        '
        Me.bwDownload.WorkerReportsProgress = True
        Me.bwDownload.WorkerSupportsCancellation = True
        '
        'prgDownload
        '
        Me.prgDownload.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgDownload.BorderColor = System.Drawing.Color.DarkGray
        Me.prgDownload.BorderWidth = 1
        Me.prgDownload.ColorProgress = System.Drawing.Color.DodgerBlue
        Me.prgDownload.DecimalValueNumber = 0
        Me.prgDownload.Location = New System.Drawing.Point(53, 34)
        Me.prgDownload.MaximumValue = 100
        Me.prgDownload.MinimumValue = 0
        Me.prgDownload.Name = "prgDownload"
        Me.prgDownload.ShowValue = False
        Me.prgDownload.Size = New System.Drawing.Size(376, 10)
        Me.prgDownload.Style = ParserDownloader.FlatProgressBar.eStyle.Dark
        Me.prgDownload.StyleAlign = ParserDownloader.FlatProgressBar.eStyleAlign.Horizontal
        Me.prgDownload.TabIndex = 4
        Me.prgDownload.Text = "FlatProgressBar1"
        Me.prgDownload.TextAlign = ParserDownloader.FlatProgressBar.eTextAlign.Center
        Me.prgDownload.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.prgDownload.Visible = False
        '
        'UcParserItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.prgDownload)
        Me.Controls.Add(Me.lblPubblicationDate)
        Me.Controls.Add(Me.lblSize)
        Me.Controls.Add(Me.lblFilename)
        Me.Controls.Add(Me.imgDownload)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UcParserItem"
        Me.Size = New System.Drawing.Size(436, 50)
        CType(Me.imgDownload, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgDownload As System.Windows.Forms.PictureBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblPubblicationDate As System.Windows.Forms.Label
    Friend WithEvents prgDownload As ParserDownloader.FlatProgressBar
    Friend WithEvents bwDownload As System.ComponentModel.BackgroundWorker
End Class
