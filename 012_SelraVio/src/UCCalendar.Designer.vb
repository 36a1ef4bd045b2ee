Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCCalendar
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
        Me.pnlDays = New System.Windows.Forms.TableLayoutPanel()
        Me.lblD7 = New System.Windows.Forms.Label()
        Me.lblD6 = New System.Windows.Forms.Label()
        Me.lblD5 = New System.Windows.Forms.Label()
        Me.lblD4 = New System.Windows.Forms.Label()
        Me.lblD3 = New System.Windows.Forms.Label()
        Me.lblD2 = New System.Windows.Forms.Label()
        Me.btnS6D7 = New SYButton()
        Me.btnS6D6 = New SYButton()
        Me.btnS6D5 = New SYButton()
        Me.btnS6D4 = New SYButton()
        Me.btnS6D3 = New SYButton()
        Me.btnS6D2 = New SYButton()
        Me.btnS6D1 = New SYButton()
        Me.btnS5D1 = New SYButton()
        Me.btnS5D2 = New SYButton()
        Me.btnS5D3 = New SYButton()
        Me.btnS5D4 = New SYButton()
        Me.btnS5D5 = New SYButton()
        Me.btnS5D6 = New SYButton()
        Me.btnS5D7 = New SYButton()
        Me.btnS4D7 = New SYButton()
        Me.btnS4D6 = New SYButton()
        Me.btnS4D5 = New SYButton()
        Me.btnS4D4 = New SYButton()
        Me.btnS4D3 = New SYButton()
        Me.btnS4D2 = New SYButton()
        Me.btnS4D1 = New SYButton()
        Me.btnS3D1 = New SYButton()
        Me.btnS3D2 = New SYButton()
        Me.btnS3D3 = New SYButton()
        Me.btnS3D4 = New SYButton()
        Me.btnS3D5 = New SYButton()
        Me.btnS3D6 = New SYButton()
        Me.btnS3D7 = New SYButton()
        Me.btnS2D7 = New SYButton()
        Me.btnS2D6 = New SYButton()
        Me.btnS2D5 = New SYButton()
        Me.btnS2D4 = New SYButton()
        Me.btnS2D3 = New SYButton()
        Me.btnS2D2 = New SYButton()
        Me.btnS2D1 = New SYButton()
        Me.btnS1D1 = New SYButton()
        Me.btnS1D2 = New SYButton()
        Me.btnS1D3 = New SYButton()
        Me.btnS1D4 = New SYButton()
        Me.btnS1D5 = New SYButton()
        Me.btnS1D6 = New SYButton()
        Me.btnS1D7 = New SYButton()
        Me.lblD1 = New System.Windows.Forms.Label()
        Me.pnlMonth = New System.Windows.Forms.Panel()
        Me.imgPrev = New System.Windows.Forms.PictureBox()
        Me.imgNext = New System.Windows.Forms.PictureBox()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.pnlDays.SuspendLayout()
        Me.pnlMonth.SuspendLayout()
        CType(Me.imgPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDays
        '
        Me.pnlDays.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.pnlDays.ColumnCount = 7
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.pnlDays.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28572!))
        Me.pnlDays.Controls.Add(Me.lblD7, 6, 0)
        Me.pnlDays.Controls.Add(Me.lblD6, 5, 0)
        Me.pnlDays.Controls.Add(Me.lblD5, 4, 0)
        Me.pnlDays.Controls.Add(Me.lblD4, 3, 0)
        Me.pnlDays.Controls.Add(Me.lblD3, 2, 0)
        Me.pnlDays.Controls.Add(Me.lblD2, 1, 0)
        Me.pnlDays.Controls.Add(Me.btnS6D7, 6, 6)
        Me.pnlDays.Controls.Add(Me.btnS6D6, 5, 6)
        Me.pnlDays.Controls.Add(Me.btnS6D5, 4, 6)
        Me.pnlDays.Controls.Add(Me.btnS6D4, 3, 6)
        Me.pnlDays.Controls.Add(Me.btnS6D3, 2, 6)
        Me.pnlDays.Controls.Add(Me.btnS6D2, 1, 6)
        Me.pnlDays.Controls.Add(Me.btnS6D1, 0, 6)
        Me.pnlDays.Controls.Add(Me.btnS5D1, 0, 5)
        Me.pnlDays.Controls.Add(Me.btnS5D2, 1, 5)
        Me.pnlDays.Controls.Add(Me.btnS5D3, 2, 5)
        Me.pnlDays.Controls.Add(Me.btnS5D4, 3, 5)
        Me.pnlDays.Controls.Add(Me.btnS5D5, 4, 5)
        Me.pnlDays.Controls.Add(Me.btnS5D6, 5, 5)
        Me.pnlDays.Controls.Add(Me.btnS5D7, 6, 5)
        Me.pnlDays.Controls.Add(Me.btnS4D7, 6, 4)
        Me.pnlDays.Controls.Add(Me.btnS4D6, 5, 4)
        Me.pnlDays.Controls.Add(Me.btnS4D5, 4, 4)
        Me.pnlDays.Controls.Add(Me.btnS4D4, 3, 4)
        Me.pnlDays.Controls.Add(Me.btnS4D3, 2, 4)
        Me.pnlDays.Controls.Add(Me.btnS4D2, 1, 4)
        Me.pnlDays.Controls.Add(Me.btnS4D1, 0, 4)
        Me.pnlDays.Controls.Add(Me.btnS3D1, 0, 3)
        Me.pnlDays.Controls.Add(Me.btnS3D2, 1, 3)
        Me.pnlDays.Controls.Add(Me.btnS3D3, 2, 3)
        Me.pnlDays.Controls.Add(Me.btnS3D4, 3, 3)
        Me.pnlDays.Controls.Add(Me.btnS3D5, 4, 3)
        Me.pnlDays.Controls.Add(Me.btnS3D6, 5, 3)
        Me.pnlDays.Controls.Add(Me.btnS3D7, 6, 3)
        Me.pnlDays.Controls.Add(Me.btnS2D7, 6, 2)
        Me.pnlDays.Controls.Add(Me.btnS2D6, 5, 2)
        Me.pnlDays.Controls.Add(Me.btnS2D5, 4, 2)
        Me.pnlDays.Controls.Add(Me.btnS2D4, 3, 2)
        Me.pnlDays.Controls.Add(Me.btnS2D3, 2, 2)
        Me.pnlDays.Controls.Add(Me.btnS2D2, 1, 2)
        Me.pnlDays.Controls.Add(Me.btnS2D1, 0, 2)
        Me.pnlDays.Controls.Add(Me.btnS1D1, 0, 1)
        Me.pnlDays.Controls.Add(Me.btnS1D2, 1, 1)
        Me.pnlDays.Controls.Add(Me.btnS1D3, 2, 1)
        Me.pnlDays.Controls.Add(Me.btnS1D4, 3, 1)
        Me.pnlDays.Controls.Add(Me.btnS1D5, 4, 1)
        Me.pnlDays.Controls.Add(Me.btnS1D6, 5, 1)
        Me.pnlDays.Controls.Add(Me.btnS1D7, 6, 1)
        Me.pnlDays.Controls.Add(Me.lblD1, 0, 0)
        Me.pnlDays.Location = New System.Drawing.Point(2, 54)
        Me.pnlDays.Name = "pnlDays"
        Me.pnlDays.RowCount = 7
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnlDays.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.pnlDays.Size = New System.Drawing.Size(559, 264)
        Me.pnlDays.TabIndex = 1
        '
        'lblD7
        '
        Me.lblD7.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD7.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD7.Location = New System.Drawing.Point(477, 0)
        Me.lblD7.Name = "lblD7"
        Me.lblD7.Size = New System.Drawing.Size(79, 20)
        Me.lblD7.TabIndex = 49
        Me.lblD7.Text = "Domenica"
        Me.lblD7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblD6
        '
        Me.lblD6.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD6.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD6.Location = New System.Drawing.Point(398, 0)
        Me.lblD6.Name = "lblD6"
        Me.lblD6.Size = New System.Drawing.Size(73, 20)
        Me.lblD6.TabIndex = 48
        Me.lblD6.Text = "Sabato"
        Me.lblD6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblD5
        '
        Me.lblD5.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD5.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD5.Location = New System.Drawing.Point(319, 0)
        Me.lblD5.Name = "lblD5"
        Me.lblD5.Size = New System.Drawing.Size(73, 20)
        Me.lblD5.TabIndex = 47
        Me.lblD5.Text = "Venerdì"
        Me.lblD5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblD4
        '
        Me.lblD4.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD4.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD4.Location = New System.Drawing.Point(240, 0)
        Me.lblD4.Name = "lblD4"
        Me.lblD4.Size = New System.Drawing.Size(73, 20)
        Me.lblD4.TabIndex = 46
        Me.lblD4.Text = "Giovedì"
        Me.lblD4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblD3
        '
        Me.lblD3.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD3.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD3.Location = New System.Drawing.Point(161, 0)
        Me.lblD3.Name = "lblD3"
        Me.lblD3.Size = New System.Drawing.Size(73, 20)
        Me.lblD3.TabIndex = 45
        Me.lblD3.Text = "Mercoledì"
        Me.lblD3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblD2
        '
        Me.lblD2.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD2.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD2.Location = New System.Drawing.Point(82, 0)
        Me.lblD2.Name = "lblD2"
        Me.lblD2.Size = New System.Drawing.Size(73, 20)
        Me.lblD2.TabIndex = 44
        Me.lblD2.Text = "Martedì"
        Me.lblD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnS6D7
        '
        Me.btnS6D7.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D7.ButtonBorderWidth = 1
        Me.btnS6D7.ButtonColor = System.Drawing.Color.Azure
        Me.btnS6D7.ButtonColorGradient = System.Drawing.Color.LightBlue
        Me.btnS6D7.ButtonRoundSize = 10
        Me.btnS6D7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D7.Image = Nothing
        Me.btnS6D7.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D7.isGradient = True
        Me.btnS6D7.isRoundButton = True
        Me.btnS6D7.Location = New System.Drawing.Point(477, 223)
        Me.btnS6D7.Name = "btnS6D7"
        Me.btnS6D7.Size = New System.Drawing.Size(79, 38)
        Me.btnS6D7.TabIndex = 42
        Me.btnS6D7.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS6D6
        '
        Me.btnS6D6.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D6.ButtonBorderWidth = 1
        Me.btnS6D6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS6D6.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS6D6.ButtonRoundSize = 10
        Me.btnS6D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D6.Image = Nothing
        Me.btnS6D6.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D6.isGradient = True
        Me.btnS6D6.isRoundButton = True
        Me.btnS6D6.Location = New System.Drawing.Point(398, 223)
        Me.btnS6D6.Name = "btnS6D6"
        Me.btnS6D6.Size = New System.Drawing.Size(73, 38)
        Me.btnS6D6.TabIndex = 36
        Me.btnS6D6.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS6D5
        '
        Me.btnS6D5.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D5.ButtonBorderWidth = 1
        Me.btnS6D5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS6D5.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS6D5.ButtonRoundSize = 10
        Me.btnS6D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D5.Image = Nothing
        Me.btnS6D5.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D5.isGradient = True
        Me.btnS6D5.isRoundButton = True
        Me.btnS6D5.Location = New System.Drawing.Point(319, 223)
        Me.btnS6D5.Name = "btnS6D5"
        Me.btnS6D5.Size = New System.Drawing.Size(73, 38)
        Me.btnS6D5.TabIndex = 35
        Me.btnS6D5.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS6D4
        '
        Me.btnS6D4.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D4.ButtonBorderWidth = 1
        Me.btnS6D4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS6D4.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS6D4.ButtonRoundSize = 10
        Me.btnS6D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D4.Image = Nothing
        Me.btnS6D4.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D4.isGradient = True
        Me.btnS6D4.isRoundButton = True
        Me.btnS6D4.Location = New System.Drawing.Point(240, 223)
        Me.btnS6D4.Name = "btnS6D4"
        Me.btnS6D4.Size = New System.Drawing.Size(73, 38)
        Me.btnS6D4.TabIndex = 37
        Me.btnS6D4.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS6D3
        '
        Me.btnS6D3.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D3.ButtonBorderWidth = 1
        Me.btnS6D3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS6D3.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS6D3.ButtonRoundSize = 10
        Me.btnS6D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D3.Image = Nothing
        Me.btnS6D3.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D3.isGradient = True
        Me.btnS6D3.isRoundButton = True
        Me.btnS6D3.Location = New System.Drawing.Point(161, 223)
        Me.btnS6D3.Name = "btnS6D3"
        Me.btnS6D3.Size = New System.Drawing.Size(73, 38)
        Me.btnS6D3.TabIndex = 40
        Me.btnS6D3.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS6D2
        '
        Me.btnS6D2.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D2.ButtonBorderWidth = 1
        Me.btnS6D2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS6D2.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS6D2.ButtonRoundSize = 10
        Me.btnS6D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D2.Image = Nothing
        Me.btnS6D2.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D2.isGradient = True
        Me.btnS6D2.isRoundButton = True
        Me.btnS6D2.Location = New System.Drawing.Point(82, 223)
        Me.btnS6D2.Name = "btnS6D2"
        Me.btnS6D2.Size = New System.Drawing.Size(73, 38)
        Me.btnS6D2.TabIndex = 39
        Me.btnS6D2.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS6D1
        '
        Me.btnS6D1.BackColor = System.Drawing.Color.Transparent
        Me.btnS6D1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS6D1.ButtonBorderWidth = 1
        Me.btnS6D1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS6D1.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS6D1.ButtonRoundSize = 10
        Me.btnS6D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS6D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS6D1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS6D1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS6D1.Image = Nothing
        Me.btnS6D1.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS6D1.isGradient = True
        Me.btnS6D1.isRoundButton = True
        Me.btnS6D1.Location = New System.Drawing.Point(3, 223)
        Me.btnS6D1.Name = "btnS6D1"
        Me.btnS6D1.Size = New System.Drawing.Size(73, 38)
        Me.btnS6D1.TabIndex = 38
        Me.btnS6D1.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D1
        '
        Me.btnS5D1.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D1.ButtonBorderWidth = 1
        Me.btnS5D1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS5D1.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS5D1.ButtonRoundSize = 10
        Me.btnS5D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D1.Image = Nothing
        Me.btnS5D1.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D1.isGradient = True
        Me.btnS5D1.isRoundButton = True
        Me.btnS5D1.Location = New System.Drawing.Point(3, 183)
        Me.btnS5D1.Name = "btnS5D1"
        Me.btnS5D1.Size = New System.Drawing.Size(73, 34)
        Me.btnS5D1.TabIndex = 28
        Me.btnS5D1.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D2
        '
        Me.btnS5D2.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D2.ButtonBorderWidth = 1
        Me.btnS5D2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS5D2.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS5D2.ButtonRoundSize = 10
        Me.btnS5D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D2.Image = Nothing
        Me.btnS5D2.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D2.isGradient = True
        Me.btnS5D2.isRoundButton = True
        Me.btnS5D2.Location = New System.Drawing.Point(82, 183)
        Me.btnS5D2.Name = "btnS5D2"
        Me.btnS5D2.Size = New System.Drawing.Size(73, 34)
        Me.btnS5D2.TabIndex = 29
        Me.btnS5D2.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D3
        '
        Me.btnS5D3.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D3.ButtonBorderWidth = 1
        Me.btnS5D3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS5D3.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS5D3.ButtonRoundSize = 10
        Me.btnS5D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D3.Image = Nothing
        Me.btnS5D3.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D3.isGradient = True
        Me.btnS5D3.isRoundButton = True
        Me.btnS5D3.Location = New System.Drawing.Point(161, 183)
        Me.btnS5D3.Name = "btnS5D3"
        Me.btnS5D3.Size = New System.Drawing.Size(73, 34)
        Me.btnS5D3.TabIndex = 30
        Me.btnS5D3.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D4
        '
        Me.btnS5D4.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D4.ButtonBorderWidth = 1
        Me.btnS5D4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS5D4.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS5D4.ButtonRoundSize = 10
        Me.btnS5D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D4.Image = Nothing
        Me.btnS5D4.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D4.isGradient = True
        Me.btnS5D4.isRoundButton = True
        Me.btnS5D4.Location = New System.Drawing.Point(240, 183)
        Me.btnS5D4.Name = "btnS5D4"
        Me.btnS5D4.Size = New System.Drawing.Size(73, 34)
        Me.btnS5D4.TabIndex = 31
        Me.btnS5D4.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D5
        '
        Me.btnS5D5.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D5.ButtonBorderWidth = 1
        Me.btnS5D5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS5D5.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS5D5.ButtonRoundSize = 10
        Me.btnS5D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D5.Image = Nothing
        Me.btnS5D5.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D5.isGradient = True
        Me.btnS5D5.isRoundButton = True
        Me.btnS5D5.Location = New System.Drawing.Point(319, 183)
        Me.btnS5D5.Name = "btnS5D5"
        Me.btnS5D5.Size = New System.Drawing.Size(73, 34)
        Me.btnS5D5.TabIndex = 32
        Me.btnS5D5.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D6
        '
        Me.btnS5D6.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D6.ButtonBorderWidth = 1
        Me.btnS5D6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS5D6.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS5D6.ButtonRoundSize = 10
        Me.btnS5D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D6.Image = Nothing
        Me.btnS5D6.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D6.isGradient = True
        Me.btnS5D6.isRoundButton = True
        Me.btnS5D6.Location = New System.Drawing.Point(398, 183)
        Me.btnS5D6.Name = "btnS5D6"
        Me.btnS5D6.Size = New System.Drawing.Size(73, 34)
        Me.btnS5D6.TabIndex = 33
        Me.btnS5D6.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS5D7
        '
        Me.btnS5D7.BackColor = System.Drawing.Color.Transparent
        Me.btnS5D7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS5D7.ButtonBorderWidth = 1
        Me.btnS5D7.ButtonColor = System.Drawing.Color.Azure
        Me.btnS5D7.ButtonColorGradient = System.Drawing.Color.LightBlue
        Me.btnS5D7.ButtonRoundSize = 10
        Me.btnS5D7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS5D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS5D7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS5D7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS5D7.Image = Nothing
        Me.btnS5D7.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS5D7.isGradient = True
        Me.btnS5D7.isRoundButton = True
        Me.btnS5D7.Location = New System.Drawing.Point(477, 183)
        Me.btnS5D7.Name = "btnS5D7"
        Me.btnS5D7.Size = New System.Drawing.Size(79, 34)
        Me.btnS5D7.TabIndex = 34
        Me.btnS5D7.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D7
        '
        Me.btnS4D7.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D7.ButtonBorderWidth = 1
        Me.btnS4D7.ButtonColor = System.Drawing.Color.Azure
        Me.btnS4D7.ButtonColorGradient = System.Drawing.Color.LightBlue
        Me.btnS4D7.ButtonRoundSize = 10
        Me.btnS4D7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D7.Image = Nothing
        Me.btnS4D7.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D7.isGradient = True
        Me.btnS4D7.isRoundButton = True
        Me.btnS4D7.Location = New System.Drawing.Point(477, 143)
        Me.btnS4D7.Name = "btnS4D7"
        Me.btnS4D7.Size = New System.Drawing.Size(79, 34)
        Me.btnS4D7.TabIndex = 27
        Me.btnS4D7.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D6
        '
        Me.btnS4D6.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D6.ButtonBorderWidth = 1
        Me.btnS4D6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS4D6.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS4D6.ButtonRoundSize = 10
        Me.btnS4D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D6.Image = Nothing
        Me.btnS4D6.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D6.isGradient = True
        Me.btnS4D6.isRoundButton = True
        Me.btnS4D6.Location = New System.Drawing.Point(398, 143)
        Me.btnS4D6.Name = "btnS4D6"
        Me.btnS4D6.Size = New System.Drawing.Size(73, 34)
        Me.btnS4D6.TabIndex = 26
        Me.btnS4D6.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D5
        '
        Me.btnS4D5.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D5.ButtonBorderWidth = 1
        Me.btnS4D5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS4D5.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS4D5.ButtonRoundSize = 10
        Me.btnS4D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D5.Image = Nothing
        Me.btnS4D5.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D5.isGradient = True
        Me.btnS4D5.isRoundButton = True
        Me.btnS4D5.Location = New System.Drawing.Point(319, 143)
        Me.btnS4D5.Name = "btnS4D5"
        Me.btnS4D5.Size = New System.Drawing.Size(73, 34)
        Me.btnS4D5.TabIndex = 25
        Me.btnS4D5.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D4
        '
        Me.btnS4D4.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D4.ButtonBorderWidth = 1
        Me.btnS4D4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS4D4.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS4D4.ButtonRoundSize = 10
        Me.btnS4D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D4.Image = Nothing
        Me.btnS4D4.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D4.isGradient = True
        Me.btnS4D4.isRoundButton = True
        Me.btnS4D4.Location = New System.Drawing.Point(240, 143)
        Me.btnS4D4.Name = "btnS4D4"
        Me.btnS4D4.Size = New System.Drawing.Size(73, 34)
        Me.btnS4D4.TabIndex = 24
        Me.btnS4D4.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D3
        '
        Me.btnS4D3.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D3.ButtonBorderWidth = 1
        Me.btnS4D3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS4D3.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS4D3.ButtonRoundSize = 10
        Me.btnS4D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D3.Image = Nothing
        Me.btnS4D3.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D3.isGradient = True
        Me.btnS4D3.isRoundButton = True
        Me.btnS4D3.Location = New System.Drawing.Point(161, 143)
        Me.btnS4D3.Name = "btnS4D3"
        Me.btnS4D3.Size = New System.Drawing.Size(73, 34)
        Me.btnS4D3.TabIndex = 23
        Me.btnS4D3.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D2
        '
        Me.btnS4D2.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D2.ButtonBorderWidth = 1
        Me.btnS4D2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS4D2.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS4D2.ButtonRoundSize = 10
        Me.btnS4D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D2.Image = Nothing
        Me.btnS4D2.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D2.isGradient = True
        Me.btnS4D2.isRoundButton = True
        Me.btnS4D2.Location = New System.Drawing.Point(82, 143)
        Me.btnS4D2.Name = "btnS4D2"
        Me.btnS4D2.Size = New System.Drawing.Size(73, 34)
        Me.btnS4D2.TabIndex = 22
        Me.btnS4D2.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS4D1
        '
        Me.btnS4D1.BackColor = System.Drawing.Color.Transparent
        Me.btnS4D1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS4D1.ButtonBorderWidth = 1
        Me.btnS4D1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS4D1.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS4D1.ButtonRoundSize = 10
        Me.btnS4D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS4D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS4D1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS4D1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS4D1.Image = Nothing
        Me.btnS4D1.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS4D1.isGradient = True
        Me.btnS4D1.isRoundButton = True
        Me.btnS4D1.Location = New System.Drawing.Point(3, 143)
        Me.btnS4D1.Name = "btnS4D1"
        Me.btnS4D1.Size = New System.Drawing.Size(73, 34)
        Me.btnS4D1.TabIndex = 21
        Me.btnS4D1.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D1
        '
        Me.btnS3D1.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D1.ButtonBorderWidth = 1
        Me.btnS3D1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS3D1.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS3D1.ButtonRoundSize = 10
        Me.btnS3D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D1.Image = Nothing
        Me.btnS3D1.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D1.isGradient = True
        Me.btnS3D1.isRoundButton = True
        Me.btnS3D1.Location = New System.Drawing.Point(3, 103)
        Me.btnS3D1.Name = "btnS3D1"
        Me.btnS3D1.Size = New System.Drawing.Size(73, 34)
        Me.btnS3D1.TabIndex = 14
        Me.btnS3D1.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D2
        '
        Me.btnS3D2.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D2.ButtonBorderWidth = 1
        Me.btnS3D2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS3D2.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS3D2.ButtonRoundSize = 10
        Me.btnS3D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D2.Image = Nothing
        Me.btnS3D2.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D2.isGradient = True
        Me.btnS3D2.isRoundButton = True
        Me.btnS3D2.Location = New System.Drawing.Point(82, 103)
        Me.btnS3D2.Name = "btnS3D2"
        Me.btnS3D2.Size = New System.Drawing.Size(73, 34)
        Me.btnS3D2.TabIndex = 15
        Me.btnS3D2.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D3
        '
        Me.btnS3D3.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D3.ButtonBorderWidth = 1
        Me.btnS3D3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS3D3.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS3D3.ButtonRoundSize = 10
        Me.btnS3D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D3.Image = Nothing
        Me.btnS3D3.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D3.isGradient = True
        Me.btnS3D3.isRoundButton = True
        Me.btnS3D3.Location = New System.Drawing.Point(161, 103)
        Me.btnS3D3.Name = "btnS3D3"
        Me.btnS3D3.Size = New System.Drawing.Size(73, 34)
        Me.btnS3D3.TabIndex = 16
        Me.btnS3D3.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D4
        '
        Me.btnS3D4.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D4.ButtonBorderWidth = 1
        Me.btnS3D4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS3D4.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS3D4.ButtonRoundSize = 10
        Me.btnS3D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D4.Image = Nothing
        Me.btnS3D4.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D4.isGradient = True
        Me.btnS3D4.isRoundButton = True
        Me.btnS3D4.Location = New System.Drawing.Point(240, 103)
        Me.btnS3D4.Name = "btnS3D4"
        Me.btnS3D4.Size = New System.Drawing.Size(73, 34)
        Me.btnS3D4.TabIndex = 17
        Me.btnS3D4.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D5
        '
        Me.btnS3D5.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D5.ButtonBorderWidth = 1
        Me.btnS3D5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS3D5.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS3D5.ButtonRoundSize = 10
        Me.btnS3D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D5.Image = Nothing
        Me.btnS3D5.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D5.isGradient = True
        Me.btnS3D5.isRoundButton = True
        Me.btnS3D5.Location = New System.Drawing.Point(319, 103)
        Me.btnS3D5.Name = "btnS3D5"
        Me.btnS3D5.Size = New System.Drawing.Size(73, 34)
        Me.btnS3D5.TabIndex = 18
        Me.btnS3D5.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D6
        '
        Me.btnS3D6.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D6.ButtonBorderWidth = 1
        Me.btnS3D6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS3D6.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS3D6.ButtonRoundSize = 10
        Me.btnS3D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D6.Image = Nothing
        Me.btnS3D6.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D6.isGradient = True
        Me.btnS3D6.isRoundButton = True
        Me.btnS3D6.Location = New System.Drawing.Point(398, 103)
        Me.btnS3D6.Name = "btnS3D6"
        Me.btnS3D6.Size = New System.Drawing.Size(73, 34)
        Me.btnS3D6.TabIndex = 19
        Me.btnS3D6.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS3D7
        '
        Me.btnS3D7.BackColor = System.Drawing.Color.Transparent
        Me.btnS3D7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS3D7.ButtonBorderWidth = 1
        Me.btnS3D7.ButtonColor = System.Drawing.Color.Azure
        Me.btnS3D7.ButtonColorGradient = System.Drawing.Color.LightBlue
        Me.btnS3D7.ButtonRoundSize = 10
        Me.btnS3D7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS3D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS3D7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS3D7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS3D7.Image = Nothing
        Me.btnS3D7.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS3D7.isGradient = True
        Me.btnS3D7.isRoundButton = True
        Me.btnS3D7.Location = New System.Drawing.Point(477, 103)
        Me.btnS3D7.Name = "btnS3D7"
        Me.btnS3D7.Size = New System.Drawing.Size(79, 34)
        Me.btnS3D7.TabIndex = 20
        Me.btnS3D7.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D7
        '
        Me.btnS2D7.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D7.ButtonBorderWidth = 1
        Me.btnS2D7.ButtonColor = System.Drawing.Color.Azure
        Me.btnS2D7.ButtonColorGradient = System.Drawing.Color.LightBlue
        Me.btnS2D7.ButtonRoundSize = 10
        Me.btnS2D7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D7.Image = Nothing
        Me.btnS2D7.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D7.isGradient = True
        Me.btnS2D7.isRoundButton = True
        Me.btnS2D7.Location = New System.Drawing.Point(477, 63)
        Me.btnS2D7.Name = "btnS2D7"
        Me.btnS2D7.Size = New System.Drawing.Size(79, 34)
        Me.btnS2D7.TabIndex = 13
        Me.btnS2D7.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D6
        '
        Me.btnS2D6.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D6.ButtonBorderWidth = 1
        Me.btnS2D6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS2D6.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS2D6.ButtonRoundSize = 10
        Me.btnS2D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D6.Image = Nothing
        Me.btnS2D6.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D6.isGradient = True
        Me.btnS2D6.isRoundButton = True
        Me.btnS2D6.Location = New System.Drawing.Point(398, 63)
        Me.btnS2D6.Name = "btnS2D6"
        Me.btnS2D6.Size = New System.Drawing.Size(73, 34)
        Me.btnS2D6.TabIndex = 12
        Me.btnS2D6.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D5
        '
        Me.btnS2D5.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D5.ButtonBorderWidth = 1
        Me.btnS2D5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS2D5.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS2D5.ButtonRoundSize = 10
        Me.btnS2D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D5.Image = Nothing
        Me.btnS2D5.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D5.isGradient = True
        Me.btnS2D5.isRoundButton = True
        Me.btnS2D5.Location = New System.Drawing.Point(319, 63)
        Me.btnS2D5.Name = "btnS2D5"
        Me.btnS2D5.Size = New System.Drawing.Size(73, 34)
        Me.btnS2D5.TabIndex = 11
        Me.btnS2D5.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D4
        '
        Me.btnS2D4.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D4.ButtonBorderWidth = 1
        Me.btnS2D4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS2D4.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS2D4.ButtonRoundSize = 10
        Me.btnS2D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D4.Image = Nothing
        Me.btnS2D4.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D4.isGradient = True
        Me.btnS2D4.isRoundButton = True
        Me.btnS2D4.Location = New System.Drawing.Point(240, 63)
        Me.btnS2D4.Name = "btnS2D4"
        Me.btnS2D4.Size = New System.Drawing.Size(73, 34)
        Me.btnS2D4.TabIndex = 10
        Me.btnS2D4.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D3
        '
        Me.btnS2D3.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D3.ButtonBorderWidth = 1
        Me.btnS2D3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS2D3.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS2D3.ButtonRoundSize = 10
        Me.btnS2D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D3.Image = Nothing
        Me.btnS2D3.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D3.isGradient = True
        Me.btnS2D3.isRoundButton = True
        Me.btnS2D3.Location = New System.Drawing.Point(161, 63)
        Me.btnS2D3.Name = "btnS2D3"
        Me.btnS2D3.Size = New System.Drawing.Size(73, 34)
        Me.btnS2D3.TabIndex = 9
        Me.btnS2D3.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D2
        '
        Me.btnS2D2.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D2.ButtonBorderWidth = 1
        Me.btnS2D2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS2D2.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS2D2.ButtonRoundSize = 10
        Me.btnS2D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D2.Image = Nothing
        Me.btnS2D2.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D2.isGradient = True
        Me.btnS2D2.isRoundButton = True
        Me.btnS2D2.Location = New System.Drawing.Point(82, 63)
        Me.btnS2D2.Name = "btnS2D2"
        Me.btnS2D2.Size = New System.Drawing.Size(73, 34)
        Me.btnS2D2.TabIndex = 8
        Me.btnS2D2.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS2D1
        '
        Me.btnS2D1.BackColor = System.Drawing.Color.Transparent
        Me.btnS2D1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS2D1.ButtonBorderWidth = 1
        Me.btnS2D1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS2D1.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS2D1.ButtonRoundSize = 10
        Me.btnS2D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS2D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS2D1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS2D1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS2D1.Image = Nothing
        Me.btnS2D1.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS2D1.isGradient = True
        Me.btnS2D1.isRoundButton = True
        Me.btnS2D1.Location = New System.Drawing.Point(3, 63)
        Me.btnS2D1.Name = "btnS2D1"
        Me.btnS2D1.Size = New System.Drawing.Size(73, 34)
        Me.btnS2D1.TabIndex = 7
        Me.btnS2D1.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D1
        '
        Me.btnS1D1.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D1.ButtonBorderWidth = 1
        Me.btnS1D1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS1D1.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS1D1.ButtonRoundSize = 10
        Me.btnS1D1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D1.Image = Nothing
        Me.btnS1D1.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D1.isGradient = True
        Me.btnS1D1.isRoundButton = True
        Me.btnS1D1.Location = New System.Drawing.Point(3, 23)
        Me.btnS1D1.Name = "btnS1D1"
        Me.btnS1D1.Size = New System.Drawing.Size(73, 34)
        Me.btnS1D1.TabIndex = 0
        Me.btnS1D1.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D2
        '
        Me.btnS1D2.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D2.ButtonBorderWidth = 1
        Me.btnS1D2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS1D2.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS1D2.ButtonRoundSize = 10
        Me.btnS1D2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D2.Image = Nothing
        Me.btnS1D2.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D2.isGradient = True
        Me.btnS1D2.isRoundButton = True
        Me.btnS1D2.Location = New System.Drawing.Point(82, 23)
        Me.btnS1D2.Name = "btnS1D2"
        Me.btnS1D2.Size = New System.Drawing.Size(73, 34)
        Me.btnS1D2.TabIndex = 1
        Me.btnS1D2.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D3
        '
        Me.btnS1D3.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D3.ButtonBorderWidth = 1
        Me.btnS1D3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS1D3.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS1D3.ButtonRoundSize = 10
        Me.btnS1D3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D3.Image = Nothing
        Me.btnS1D3.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D3.isGradient = True
        Me.btnS1D3.isRoundButton = True
        Me.btnS1D3.Location = New System.Drawing.Point(161, 23)
        Me.btnS1D3.Name = "btnS1D3"
        Me.btnS1D3.Size = New System.Drawing.Size(73, 34)
        Me.btnS1D3.TabIndex = 2
        Me.btnS1D3.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D4
        '
        Me.btnS1D4.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D4.ButtonBorderWidth = 1
        Me.btnS1D4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS1D4.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS1D4.ButtonRoundSize = 10
        Me.btnS1D4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D4.Image = Nothing
        Me.btnS1D4.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D4.isGradient = True
        Me.btnS1D4.isRoundButton = True
        Me.btnS1D4.Location = New System.Drawing.Point(240, 23)
        Me.btnS1D4.Name = "btnS1D4"
        Me.btnS1D4.Size = New System.Drawing.Size(73, 34)
        Me.btnS1D4.TabIndex = 3
        Me.btnS1D4.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D5
        '
        Me.btnS1D5.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D5.ButtonBorderWidth = 1
        Me.btnS1D5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS1D5.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS1D5.ButtonRoundSize = 10
        Me.btnS1D5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D5.Image = Nothing
        Me.btnS1D5.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D5.isGradient = True
        Me.btnS1D5.isRoundButton = True
        Me.btnS1D5.Location = New System.Drawing.Point(319, 23)
        Me.btnS1D5.Name = "btnS1D5"
        Me.btnS1D5.Size = New System.Drawing.Size(73, 34)
        Me.btnS1D5.TabIndex = 4
        Me.btnS1D5.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D6
        '
        Me.btnS1D6.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D6.ButtonBorderWidth = 1
        Me.btnS1D6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnS1D6.ButtonColorGradient = System.Drawing.Color.Gainsboro
        Me.btnS1D6.ButtonRoundSize = 10
        Me.btnS1D6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D6.Image = Nothing
        Me.btnS1D6.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D6.isGradient = True
        Me.btnS1D6.isRoundButton = True
        Me.btnS1D6.Location = New System.Drawing.Point(398, 23)
        Me.btnS1D6.Name = "btnS1D6"
        Me.btnS1D6.Size = New System.Drawing.Size(73, 34)
        Me.btnS1D6.TabIndex = 5
        Me.btnS1D6.TextAlign = SYButton.eTextAlign.Center
        '
        'btnS1D7
        '
        Me.btnS1D7.BackColor = System.Drawing.Color.Transparent
        Me.btnS1D7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnS1D7.ButtonBorderWidth = 1
        Me.btnS1D7.ButtonColor = System.Drawing.Color.Azure
        Me.btnS1D7.ButtonColorGradient = System.Drawing.Color.LightBlue
        Me.btnS1D7.ButtonRoundSize = 10
        Me.btnS1D7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnS1D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnS1D7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.btnS1D7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnS1D7.Image = Nothing
        Me.btnS1D7.ImagePosition = SYButton.eImagePosition.BeforeText
        Me.btnS1D7.isGradient = True
        Me.btnS1D7.isRoundButton = True
        Me.btnS1D7.Location = New System.Drawing.Point(477, 23)
        Me.btnS1D7.Name = "btnS1D7"
        Me.btnS1D7.Size = New System.Drawing.Size(79, 34)
        Me.btnS1D7.TabIndex = 6
        Me.btnS1D7.TextAlign = SYButton.eTextAlign.Center
        '
        'lblD1
        '
        Me.lblD1.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.lblD1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblD1.Location = New System.Drawing.Point(3, 0)
        Me.lblD1.Name = "lblD1"
        Me.lblD1.Size = New System.Drawing.Size(73, 20)
        Me.lblD1.TabIndex = 43
        Me.lblD1.Text = "Lunedì"
        Me.lblD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlMonth
        '
        Me.pnlMonth.Controls.Add(Me.imgPrev)
        Me.pnlMonth.Controls.Add(Me.imgNext)
        Me.pnlMonth.Controls.Add(Me.lblMonth)
        Me.pnlMonth.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMonth.Location = New System.Drawing.Point(0, 0)
        Me.pnlMonth.Name = "pnlMonth"
        Me.pnlMonth.Size = New System.Drawing.Size(563, 51)
        Me.pnlMonth.TabIndex = 2
        '
        'imgPrev
        '
        Me.imgPrev.BackColor = System.Drawing.Color.Gainsboro
        Me.imgPrev.Image = My.Resources.Resources.left
        Me.imgPrev.Location = New System.Drawing.Point(5, 4)
        Me.imgPrev.Name = "imgPrev"
        Me.imgPrev.Size = New System.Drawing.Size(42, 42)
        Me.imgPrev.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgPrev.TabIndex = 2
        Me.imgPrev.TabStop = False
        '
        'imgNext
        '
        Me.imgNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.imgNext.BackColor = System.Drawing.Color.Gainsboro
        Me.imgNext.Image = My.Resources.Resources.right
        Me.imgNext.Location = New System.Drawing.Point(516, 4)
        Me.imgNext.Name = "imgNext"
        Me.imgNext.Size = New System.Drawing.Size(42, 42)
        Me.imgNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.imgNext.TabIndex = 1
        Me.imgNext.TabStop = False
        '
        'lblMonth
        '
        Me.lblMonth.BackColor = System.Drawing.Color.Gainsboro
        Me.lblMonth.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMonth.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMonth.Location = New System.Drawing.Point(0, 0)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(563, 51)
        Me.lblMonth.TabIndex = 0
        Me.lblMonth.Text = "Mese"
        Me.lblMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UCCalendar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMonth)
        Me.Controls.Add(Me.pnlDays)
        Me.Name = "UCCalendar"
        Me.Size = New System.Drawing.Size(563, 321)
        Me.pnlDays.ResumeLayout(False)
        Me.pnlMonth.ResumeLayout(False)
        CType(Me.imgPrev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnS1D1 As SYButton
    Friend WithEvents pnlDays As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnS5D7 As SYButton
    Friend WithEvents btnS5D6 As SYButton
    Friend WithEvents btnS5D5 As SYButton
    Friend WithEvents btnS5D4 As SYButton
    Friend WithEvents btnS5D3 As SYButton
    Friend WithEvents btnS5D2 As SYButton
    Friend WithEvents btnS5D1 As SYButton
    Friend WithEvents btnS4D7 As SYButton
    Friend WithEvents btnS4D6 As SYButton
    Friend WithEvents btnS4D5 As SYButton
    Friend WithEvents btnS4D4 As SYButton
    Friend WithEvents btnS4D3 As SYButton
    Friend WithEvents btnS4D2 As SYButton
    Friend WithEvents btnS4D1 As SYButton
    Friend WithEvents btnS3D7 As SYButton
    Friend WithEvents btnS3D6 As SYButton
    Friend WithEvents btnS3D5 As SYButton
    Friend WithEvents btnS3D4 As SYButton
    Friend WithEvents btnS3D3 As SYButton
    Friend WithEvents btnS3D2 As SYButton
    Friend WithEvents btnS3D1 As SYButton
    Friend WithEvents btnS2D7 As SYButton
    Friend WithEvents btnS2D6 As SYButton
    Friend WithEvents btnS2D5 As SYButton
    Friend WithEvents btnS2D4 As SYButton
    Friend WithEvents btnS2D3 As SYButton
    Friend WithEvents btnS2D2 As SYButton
    Friend WithEvents btnS2D1 As SYButton
    Friend WithEvents btnS1D7 As SYButton
    Friend WithEvents btnS1D6 As SYButton
    Friend WithEvents btnS1D5 As SYButton
    Friend WithEvents btnS1D4 As SYButton
    Friend WithEvents btnS1D3 As SYButton
    Friend WithEvents btnS1D2 As SYButton
    Friend WithEvents pnlMonth As System.Windows.Forms.Panel
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents imgPrev As System.Windows.Forms.PictureBox
    Friend WithEvents imgNext As System.Windows.Forms.PictureBox
    Friend WithEvents btnS6D3 As SYButton
    Friend WithEvents btnS6D2 As SYButton
    Friend WithEvents btnS6D1 As SYButton
    Friend WithEvents btnS6D4 As SYButton
    Friend WithEvents btnS6D6 As SYButton
    Friend WithEvents btnS6D5 As SYButton
    Friend WithEvents btnS6D7 As SYButton
    Friend WithEvents lblD1 As System.Windows.Forms.Label
    Friend WithEvents lblD7 As System.Windows.Forms.Label
    Friend WithEvents lblD6 As System.Windows.Forms.Label
    Friend WithEvents lblD5 As System.Windows.Forms.Label
    Friend WithEvents lblD4 As System.Windows.Forms.Label
    Friend WithEvents lblD3 As System.Windows.Forms.Label
    Friend WithEvents lblD2 As System.Windows.Forms.Label

End Class
