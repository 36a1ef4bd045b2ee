<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class UcTastiera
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UcTastiera))
        Me.SyButton1 = New SelraVio.SYButton()
        Me.SyButton2 = New SelraVio.SYButton()
        Me.SyButton3 = New SelraVio.SYButton()
        Me.SyButton4 = New SelraVio.SYButton()
        Me.SyButton5 = New SelraVio.SYButton()
        Me.SyButton6 = New SelraVio.SYButton()
        Me.SyButton7 = New SelraVio.SYButton()
        Me.SyButton8 = New SelraVio.SYButton()
        Me.SyButton9 = New SelraVio.SYButton()
        Me.SyButton11 = New SelraVio.SYButton()
        Me.SyButton16 = New SelraVio.SYButton()
        Me.SyButton17 = New SelraVio.SYButton()
        Me.SyButton18 = New SelraVio.SYButton()
        Me.SyButton19 = New SelraVio.SYButton()
        Me.SyButton20 = New SelraVio.SYButton()
        Me.SyButton21 = New SelraVio.SYButton()
        Me.SyButton22 = New SelraVio.SYButton()
        Me.SyButton23 = New SelraVio.SYButton()
        Me.SyButton24 = New SelraVio.SYButton()
        Me.SyButton25 = New SelraVio.SYButton()
        Me.SyButton26 = New SelraVio.SYButton()
        Me.SyButton27 = New SelraVio.SYButton()
        Me.SyButton28 = New SelraVio.SYButton()
        Me.SyButton29 = New SelraVio.SYButton()
        Me.SyButton30 = New SelraVio.SYButton()
        Me.SyButton31 = New SelraVio.SYButton()
        Me.SyButton32 = New SelraVio.SYButton()
        Me.btnNum7 = New SelraVio.SYButton()
        Me.btnNum8 = New SelraVio.SYButton()
        Me.btnNum9 = New SelraVio.SYButton()
        Me.btnNum6 = New SelraVio.SYButton()
        Me.btnNum5 = New SelraVio.SYButton()
        Me.btnNum4 = New SelraVio.SYButton()
        Me.btnNum0 = New SelraVio.SYButton()
        Me.btnNum1 = New SelraVio.SYButton()
        Me.btnNum2 = New SelraVio.SYButton()
        Me.btnNum3 = New SelraVio.SYButton()
        Me.btnDelete = New SelraVio.SYButton()
        Me.TButtonPress = New System.Windows.Forms.Timer(Me.components)
        Me.pnlKeyboard = New System.Windows.Forms.Panel()
        Me.btnPunto = New SelraVio.SYButton()
        Me.btnMeno = New SelraVio.SYButton()
        Me.btnVirgola = New SelraVio.SYButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.SyButton10 = New SelraVio.SYButton()
        Me.SyButton12 = New SelraVio.SYButton()
        Me.SyButton13 = New SelraVio.SYButton()
        Me.pnlKeyboard.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SyButton1
        '
        Me.SyButton1.BackColor = System.Drawing.Color.Transparent
        Me.SyButton1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton1.ButtonBorderWidth = 1
        Me.SyButton1.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton1.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton1.ButtonRoundSize = 12
        Me.SyButton1.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton1.Image = Nothing
        Me.SyButton1.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton1.isGradient = True
        Me.SyButton1.isRoundButton = True
        Me.SyButton1.Location = New System.Drawing.Point(5, 6)
        Me.SyButton1.Name = "SyButton1"
        Me.SyButton1.Size = New System.Drawing.Size(60, 60)
        Me.SyButton1.TabIndex = 0
        Me.SyButton1.Text = "Q"
        Me.SyButton1.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton2
        '
        Me.SyButton2.BackColor = System.Drawing.Color.Transparent
        Me.SyButton2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton2.ButtonBorderWidth = 1
        Me.SyButton2.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton2.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton2.ButtonRoundSize = 12
        Me.SyButton2.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton2.Image = Nothing
        Me.SyButton2.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton2.isGradient = True
        Me.SyButton2.isRoundButton = True
        Me.SyButton2.Location = New System.Drawing.Point(71, 6)
        Me.SyButton2.Name = "SyButton2"
        Me.SyButton2.Size = New System.Drawing.Size(60, 60)
        Me.SyButton2.TabIndex = 1
        Me.SyButton2.Text = "W"
        Me.SyButton2.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton3
        '
        Me.SyButton3.BackColor = System.Drawing.Color.Transparent
        Me.SyButton3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton3.ButtonBorderWidth = 1
        Me.SyButton3.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton3.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton3.ButtonRoundSize = 12
        Me.SyButton3.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton3.Image = Nothing
        Me.SyButton3.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton3.isGradient = True
        Me.SyButton3.isRoundButton = True
        Me.SyButton3.Location = New System.Drawing.Point(137, 6)
        Me.SyButton3.Name = "SyButton3"
        Me.SyButton3.Size = New System.Drawing.Size(60, 60)
        Me.SyButton3.TabIndex = 2
        Me.SyButton3.Text = "E"
        Me.SyButton3.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton4
        '
        Me.SyButton4.BackColor = System.Drawing.Color.Transparent
        Me.SyButton4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton4.ButtonBorderWidth = 1
        Me.SyButton4.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton4.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton4.ButtonRoundSize = 12
        Me.SyButton4.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton4.Image = Nothing
        Me.SyButton4.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton4.isGradient = True
        Me.SyButton4.isRoundButton = True
        Me.SyButton4.Location = New System.Drawing.Point(203, 6)
        Me.SyButton4.Name = "SyButton4"
        Me.SyButton4.Size = New System.Drawing.Size(60, 60)
        Me.SyButton4.TabIndex = 3
        Me.SyButton4.Text = "R"
        Me.SyButton4.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton5
        '
        Me.SyButton5.BackColor = System.Drawing.Color.Transparent
        Me.SyButton5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton5.ButtonBorderWidth = 1
        Me.SyButton5.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton5.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton5.ButtonRoundSize = 12
        Me.SyButton5.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton5.Image = Nothing
        Me.SyButton5.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton5.isGradient = True
        Me.SyButton5.isRoundButton = True
        Me.SyButton5.Location = New System.Drawing.Point(269, 6)
        Me.SyButton5.Name = "SyButton5"
        Me.SyButton5.Size = New System.Drawing.Size(60, 60)
        Me.SyButton5.TabIndex = 4
        Me.SyButton5.Text = "T"
        Me.SyButton5.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton6
        '
        Me.SyButton6.BackColor = System.Drawing.Color.Transparent
        Me.SyButton6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton6.ButtonBorderWidth = 1
        Me.SyButton6.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton6.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton6.ButtonRoundSize = 12
        Me.SyButton6.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton6.Image = Nothing
        Me.SyButton6.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton6.isGradient = True
        Me.SyButton6.isRoundButton = True
        Me.SyButton6.Location = New System.Drawing.Point(335, 6)
        Me.SyButton6.Name = "SyButton6"
        Me.SyButton6.Size = New System.Drawing.Size(60, 60)
        Me.SyButton6.TabIndex = 5
        Me.SyButton6.Text = "Y"
        Me.SyButton6.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton7
        '
        Me.SyButton7.BackColor = System.Drawing.Color.Transparent
        Me.SyButton7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton7.ButtonBorderWidth = 1
        Me.SyButton7.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton7.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton7.ButtonRoundSize = 12
        Me.SyButton7.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton7.Image = Nothing
        Me.SyButton7.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton7.isGradient = True
        Me.SyButton7.isRoundButton = True
        Me.SyButton7.Location = New System.Drawing.Point(401, 6)
        Me.SyButton7.Name = "SyButton7"
        Me.SyButton7.Size = New System.Drawing.Size(60, 60)
        Me.SyButton7.TabIndex = 6
        Me.SyButton7.Text = "U"
        Me.SyButton7.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton8
        '
        Me.SyButton8.BackColor = System.Drawing.Color.Transparent
        Me.SyButton8.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton8.ButtonBorderWidth = 1
        Me.SyButton8.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton8.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton8.ButtonRoundSize = 12
        Me.SyButton8.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton8.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton8.Image = Nothing
        Me.SyButton8.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton8.isGradient = True
        Me.SyButton8.isRoundButton = True
        Me.SyButton8.Location = New System.Drawing.Point(467, 6)
        Me.SyButton8.Name = "SyButton8"
        Me.SyButton8.Size = New System.Drawing.Size(60, 60)
        Me.SyButton8.TabIndex = 7
        Me.SyButton8.Text = "I"
        Me.SyButton8.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton9
        '
        Me.SyButton9.BackColor = System.Drawing.Color.Transparent
        Me.SyButton9.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton9.ButtonBorderWidth = 1
        Me.SyButton9.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton9.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton9.ButtonRoundSize = 12
        Me.SyButton9.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton9.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton9.Image = Nothing
        Me.SyButton9.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton9.isGradient = True
        Me.SyButton9.isRoundButton = True
        Me.SyButton9.Location = New System.Drawing.Point(533, 6)
        Me.SyButton9.Name = "SyButton9"
        Me.SyButton9.Size = New System.Drawing.Size(60, 60)
        Me.SyButton9.TabIndex = 8
        Me.SyButton9.Text = "O"
        Me.SyButton9.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton11
        '
        Me.SyButton11.BackColor = System.Drawing.Color.Transparent
        Me.SyButton11.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton11.ButtonBorderWidth = 1
        Me.SyButton11.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton11.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton11.ButtonRoundSize = 12
        Me.SyButton11.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton11.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton11.Image = Nothing
        Me.SyButton11.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton11.isGradient = True
        Me.SyButton11.isRoundButton = True
        Me.SyButton11.Location = New System.Drawing.Point(599, 6)
        Me.SyButton11.Name = "SyButton11"
        Me.SyButton11.Size = New System.Drawing.Size(60, 60)
        Me.SyButton11.TabIndex = 10
        Me.SyButton11.Text = "P"
        Me.SyButton11.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton16
        '
        Me.SyButton16.BackColor = System.Drawing.Color.Transparent
        Me.SyButton16.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton16.ButtonBorderWidth = 1
        Me.SyButton16.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton16.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton16.ButtonRoundSize = 12
        Me.SyButton16.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton16.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton16.Image = Nothing
        Me.SyButton16.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton16.isGradient = True
        Me.SyButton16.isRoundButton = True
        Me.SyButton16.Location = New System.Drawing.Point(533, 72)
        Me.SyButton16.Name = "SyButton16"
        Me.SyButton16.Size = New System.Drawing.Size(60, 60)
        Me.SyButton16.TabIndex = 21
        Me.SyButton16.Text = "L"
        Me.SyButton16.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton17
        '
        Me.SyButton17.BackColor = System.Drawing.Color.Transparent
        Me.SyButton17.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton17.ButtonBorderWidth = 1
        Me.SyButton17.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton17.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton17.ButtonRoundSize = 12
        Me.SyButton17.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton17.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton17.Image = Nothing
        Me.SyButton17.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton17.isGradient = True
        Me.SyButton17.isRoundButton = True
        Me.SyButton17.Location = New System.Drawing.Point(467, 72)
        Me.SyButton17.Name = "SyButton17"
        Me.SyButton17.Size = New System.Drawing.Size(60, 60)
        Me.SyButton17.TabIndex = 20
        Me.SyButton17.Text = "K"
        Me.SyButton17.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton18
        '
        Me.SyButton18.BackColor = System.Drawing.Color.Transparent
        Me.SyButton18.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton18.ButtonBorderWidth = 1
        Me.SyButton18.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton18.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton18.ButtonRoundSize = 12
        Me.SyButton18.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton18.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton18.Image = Nothing
        Me.SyButton18.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton18.isGradient = True
        Me.SyButton18.isRoundButton = True
        Me.SyButton18.Location = New System.Drawing.Point(401, 72)
        Me.SyButton18.Name = "SyButton18"
        Me.SyButton18.Size = New System.Drawing.Size(60, 60)
        Me.SyButton18.TabIndex = 19
        Me.SyButton18.Text = "J"
        Me.SyButton18.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton19
        '
        Me.SyButton19.BackColor = System.Drawing.Color.Transparent
        Me.SyButton19.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton19.ButtonBorderWidth = 1
        Me.SyButton19.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton19.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton19.ButtonRoundSize = 12
        Me.SyButton19.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton19.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton19.Image = Nothing
        Me.SyButton19.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton19.isGradient = True
        Me.SyButton19.isRoundButton = True
        Me.SyButton19.Location = New System.Drawing.Point(335, 72)
        Me.SyButton19.Name = "SyButton19"
        Me.SyButton19.Size = New System.Drawing.Size(60, 60)
        Me.SyButton19.TabIndex = 18
        Me.SyButton19.Text = "H"
        Me.SyButton19.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton20
        '
        Me.SyButton20.BackColor = System.Drawing.Color.Transparent
        Me.SyButton20.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton20.ButtonBorderWidth = 1
        Me.SyButton20.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton20.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton20.ButtonRoundSize = 12
        Me.SyButton20.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton20.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton20.Image = Nothing
        Me.SyButton20.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton20.isGradient = True
        Me.SyButton20.isRoundButton = True
        Me.SyButton20.Location = New System.Drawing.Point(269, 72)
        Me.SyButton20.Name = "SyButton20"
        Me.SyButton20.Size = New System.Drawing.Size(60, 60)
        Me.SyButton20.TabIndex = 17
        Me.SyButton20.Text = "G"
        Me.SyButton20.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton21
        '
        Me.SyButton21.BackColor = System.Drawing.Color.Transparent
        Me.SyButton21.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton21.ButtonBorderWidth = 1
        Me.SyButton21.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton21.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton21.ButtonRoundSize = 12
        Me.SyButton21.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton21.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton21.Image = Nothing
        Me.SyButton21.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton21.isGradient = True
        Me.SyButton21.isRoundButton = True
        Me.SyButton21.Location = New System.Drawing.Point(203, 72)
        Me.SyButton21.Name = "SyButton21"
        Me.SyButton21.Size = New System.Drawing.Size(60, 60)
        Me.SyButton21.TabIndex = 16
        Me.SyButton21.Text = "F"
        Me.SyButton21.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton22
        '
        Me.SyButton22.BackColor = System.Drawing.Color.Transparent
        Me.SyButton22.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton22.ButtonBorderWidth = 1
        Me.SyButton22.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton22.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton22.ButtonRoundSize = 12
        Me.SyButton22.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton22.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton22.Image = Nothing
        Me.SyButton22.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton22.isGradient = True
        Me.SyButton22.isRoundButton = True
        Me.SyButton22.Location = New System.Drawing.Point(137, 72)
        Me.SyButton22.Name = "SyButton22"
        Me.SyButton22.Size = New System.Drawing.Size(60, 60)
        Me.SyButton22.TabIndex = 15
        Me.SyButton22.Text = "D"
        Me.SyButton22.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton23
        '
        Me.SyButton23.BackColor = System.Drawing.Color.Transparent
        Me.SyButton23.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton23.ButtonBorderWidth = 1
        Me.SyButton23.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton23.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton23.ButtonRoundSize = 12
        Me.SyButton23.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton23.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton23.Image = Nothing
        Me.SyButton23.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton23.isGradient = True
        Me.SyButton23.isRoundButton = True
        Me.SyButton23.Location = New System.Drawing.Point(71, 72)
        Me.SyButton23.Name = "SyButton23"
        Me.SyButton23.Size = New System.Drawing.Size(60, 60)
        Me.SyButton23.TabIndex = 14
        Me.SyButton23.Text = "S"
        Me.SyButton23.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton24
        '
        Me.SyButton24.BackColor = System.Drawing.Color.Transparent
        Me.SyButton24.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton24.ButtonBorderWidth = 1
        Me.SyButton24.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton24.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton24.ButtonRoundSize = 12
        Me.SyButton24.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton24.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton24.Image = Nothing
        Me.SyButton24.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton24.isGradient = True
        Me.SyButton24.isRoundButton = True
        Me.SyButton24.Location = New System.Drawing.Point(5, 72)
        Me.SyButton24.Name = "SyButton24"
        Me.SyButton24.Size = New System.Drawing.Size(60, 60)
        Me.SyButton24.TabIndex = 13
        Me.SyButton24.Text = "A"
        Me.SyButton24.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton25
        '
        Me.SyButton25.BackColor = System.Drawing.Color.Transparent
        Me.SyButton25.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton25.ButtonBorderWidth = 1
        Me.SyButton25.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton25.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton25.ButtonRoundSize = 12
        Me.SyButton25.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton25.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton25.Image = Nothing
        Me.SyButton25.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton25.isGradient = True
        Me.SyButton25.isRoundButton = True
        Me.SyButton25.Location = New System.Drawing.Point(467, 138)
        Me.SyButton25.Name = "SyButton25"
        Me.SyButton25.Size = New System.Drawing.Size(126, 60)
        Me.SyButton25.TabIndex = 30
        Me.SyButton25.Text = " "
        Me.SyButton25.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton26
        '
        Me.SyButton26.BackColor = System.Drawing.Color.Transparent
        Me.SyButton26.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton26.ButtonBorderWidth = 1
        Me.SyButton26.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton26.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton26.ButtonRoundSize = 12
        Me.SyButton26.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton26.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton26.Image = Nothing
        Me.SyButton26.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton26.isGradient = True
        Me.SyButton26.isRoundButton = True
        Me.SyButton26.Location = New System.Drawing.Point(401, 138)
        Me.SyButton26.Name = "SyButton26"
        Me.SyButton26.Size = New System.Drawing.Size(60, 60)
        Me.SyButton26.TabIndex = 29
        Me.SyButton26.Text = "M"
        Me.SyButton26.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton27
        '
        Me.SyButton27.BackColor = System.Drawing.Color.Transparent
        Me.SyButton27.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton27.ButtonBorderWidth = 1
        Me.SyButton27.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton27.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton27.ButtonRoundSize = 12
        Me.SyButton27.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton27.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton27.Image = Nothing
        Me.SyButton27.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton27.isGradient = True
        Me.SyButton27.isRoundButton = True
        Me.SyButton27.Location = New System.Drawing.Point(335, 138)
        Me.SyButton27.Name = "SyButton27"
        Me.SyButton27.Size = New System.Drawing.Size(60, 60)
        Me.SyButton27.TabIndex = 28
        Me.SyButton27.Text = "N"
        Me.SyButton27.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton28
        '
        Me.SyButton28.BackColor = System.Drawing.Color.Transparent
        Me.SyButton28.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton28.ButtonBorderWidth = 1
        Me.SyButton28.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton28.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton28.ButtonRoundSize = 12
        Me.SyButton28.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton28.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton28.Image = Nothing
        Me.SyButton28.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton28.isGradient = True
        Me.SyButton28.isRoundButton = True
        Me.SyButton28.Location = New System.Drawing.Point(269, 138)
        Me.SyButton28.Name = "SyButton28"
        Me.SyButton28.Size = New System.Drawing.Size(60, 60)
        Me.SyButton28.TabIndex = 27
        Me.SyButton28.Text = "B"
        Me.SyButton28.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton29
        '
        Me.SyButton29.BackColor = System.Drawing.Color.Transparent
        Me.SyButton29.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton29.ButtonBorderWidth = 1
        Me.SyButton29.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton29.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton29.ButtonRoundSize = 12
        Me.SyButton29.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton29.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton29.Image = Nothing
        Me.SyButton29.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton29.isGradient = True
        Me.SyButton29.isRoundButton = True
        Me.SyButton29.Location = New System.Drawing.Point(203, 138)
        Me.SyButton29.Name = "SyButton29"
        Me.SyButton29.Size = New System.Drawing.Size(60, 60)
        Me.SyButton29.TabIndex = 26
        Me.SyButton29.Text = "V"
        Me.SyButton29.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton30
        '
        Me.SyButton30.BackColor = System.Drawing.Color.Transparent
        Me.SyButton30.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton30.ButtonBorderWidth = 1
        Me.SyButton30.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton30.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton30.ButtonRoundSize = 12
        Me.SyButton30.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton30.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton30.Image = Nothing
        Me.SyButton30.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton30.isGradient = True
        Me.SyButton30.isRoundButton = True
        Me.SyButton30.Location = New System.Drawing.Point(137, 138)
        Me.SyButton30.Name = "SyButton30"
        Me.SyButton30.Size = New System.Drawing.Size(60, 60)
        Me.SyButton30.TabIndex = 25
        Me.SyButton30.Text = "C"
        Me.SyButton30.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton31
        '
        Me.SyButton31.BackColor = System.Drawing.Color.Transparent
        Me.SyButton31.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton31.ButtonBorderWidth = 1
        Me.SyButton31.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton31.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton31.ButtonRoundSize = 12
        Me.SyButton31.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton31.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton31.Image = Nothing
        Me.SyButton31.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton31.isGradient = True
        Me.SyButton31.isRoundButton = True
        Me.SyButton31.Location = New System.Drawing.Point(71, 138)
        Me.SyButton31.Name = "SyButton31"
        Me.SyButton31.Size = New System.Drawing.Size(60, 60)
        Me.SyButton31.TabIndex = 24
        Me.SyButton31.Text = "X"
        Me.SyButton31.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton32
        '
        Me.SyButton32.BackColor = System.Drawing.Color.Transparent
        Me.SyButton32.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton32.ButtonBorderWidth = 1
        Me.SyButton32.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton32.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton32.ButtonRoundSize = 12
        Me.SyButton32.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton32.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton32.Image = Nothing
        Me.SyButton32.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton32.isGradient = True
        Me.SyButton32.isRoundButton = True
        Me.SyButton32.Location = New System.Drawing.Point(5, 138)
        Me.SyButton32.Name = "SyButton32"
        Me.SyButton32.Size = New System.Drawing.Size(60, 60)
        Me.SyButton32.TabIndex = 23
        Me.SyButton32.Text = "Z"
        Me.SyButton32.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum7
        '
        Me.btnNum7.BackColor = System.Drawing.Color.Transparent
        Me.btnNum7.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum7.ButtonBorderWidth = 1
        Me.btnNum7.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum7.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum7.ButtonRoundSize = 12
        Me.btnNum7.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum7.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum7.Image = Nothing
        Me.btnNum7.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum7.isGradient = True
        Me.btnNum7.isRoundButton = True
        Me.btnNum7.Location = New System.Drawing.Point(731, 6)
        Me.btnNum7.Name = "btnNum7"
        Me.btnNum7.Size = New System.Drawing.Size(60, 60)
        Me.btnNum7.TabIndex = 34
        Me.btnNum7.Text = "7"
        Me.btnNum7.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum8
        '
        Me.btnNum8.BackColor = System.Drawing.Color.Transparent
        Me.btnNum8.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum8.ButtonBorderWidth = 1
        Me.btnNum8.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum8.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum8.ButtonRoundSize = 12
        Me.btnNum8.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum8.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum8.Image = Nothing
        Me.btnNum8.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum8.isGradient = True
        Me.btnNum8.isRoundButton = True
        Me.btnNum8.Location = New System.Drawing.Point(797, 6)
        Me.btnNum8.Name = "btnNum8"
        Me.btnNum8.Size = New System.Drawing.Size(60, 60)
        Me.btnNum8.TabIndex = 35
        Me.btnNum8.Text = "8"
        Me.btnNum8.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum9
        '
        Me.btnNum9.BackColor = System.Drawing.Color.Transparent
        Me.btnNum9.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum9.ButtonBorderWidth = 1
        Me.btnNum9.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum9.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum9.ButtonRoundSize = 12
        Me.btnNum9.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum9.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum9.Image = Nothing
        Me.btnNum9.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum9.isGradient = True
        Me.btnNum9.isRoundButton = True
        Me.btnNum9.Location = New System.Drawing.Point(863, 6)
        Me.btnNum9.Name = "btnNum9"
        Me.btnNum9.Size = New System.Drawing.Size(60, 60)
        Me.btnNum9.TabIndex = 36
        Me.btnNum9.Text = "9"
        Me.btnNum9.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum6
        '
        Me.btnNum6.BackColor = System.Drawing.Color.Transparent
        Me.btnNum6.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum6.ButtonBorderWidth = 1
        Me.btnNum6.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum6.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum6.ButtonRoundSize = 12
        Me.btnNum6.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum6.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum6.Image = Nothing
        Me.btnNum6.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum6.isGradient = True
        Me.btnNum6.isRoundButton = True
        Me.btnNum6.Location = New System.Drawing.Point(863, 72)
        Me.btnNum6.Name = "btnNum6"
        Me.btnNum6.Size = New System.Drawing.Size(60, 60)
        Me.btnNum6.TabIndex = 37
        Me.btnNum6.Text = "6"
        Me.btnNum6.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum5
        '
        Me.btnNum5.BackColor = System.Drawing.Color.Transparent
        Me.btnNum5.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum5.ButtonBorderWidth = 1
        Me.btnNum5.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum5.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum5.ButtonRoundSize = 12
        Me.btnNum5.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum5.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum5.Image = Nothing
        Me.btnNum5.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum5.isGradient = True
        Me.btnNum5.isRoundButton = True
        Me.btnNum5.Location = New System.Drawing.Point(797, 72)
        Me.btnNum5.Name = "btnNum5"
        Me.btnNum5.Size = New System.Drawing.Size(60, 60)
        Me.btnNum5.TabIndex = 38
        Me.btnNum5.Text = "5"
        Me.btnNum5.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum4
        '
        Me.btnNum4.BackColor = System.Drawing.Color.Transparent
        Me.btnNum4.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum4.ButtonBorderWidth = 1
        Me.btnNum4.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum4.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum4.ButtonRoundSize = 12
        Me.btnNum4.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum4.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum4.Image = Nothing
        Me.btnNum4.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum4.isGradient = True
        Me.btnNum4.isRoundButton = True
        Me.btnNum4.Location = New System.Drawing.Point(731, 72)
        Me.btnNum4.Name = "btnNum4"
        Me.btnNum4.Size = New System.Drawing.Size(60, 60)
        Me.btnNum4.TabIndex = 39
        Me.btnNum4.Text = "4"
        Me.btnNum4.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum0
        '
        Me.btnNum0.BackColor = System.Drawing.Color.Transparent
        Me.btnNum0.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum0.ButtonBorderWidth = 1
        Me.btnNum0.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum0.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum0.ButtonRoundSize = 12
        Me.btnNum0.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum0.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum0.Image = Nothing
        Me.btnNum0.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum0.isGradient = True
        Me.btnNum0.isRoundButton = True
        Me.btnNum0.Location = New System.Drawing.Point(665, 72)
        Me.btnNum0.Name = "btnNum0"
        Me.btnNum0.Size = New System.Drawing.Size(60, 60)
        Me.btnNum0.TabIndex = 40
        Me.btnNum0.Text = "0"
        Me.btnNum0.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum1
        '
        Me.btnNum1.BackColor = System.Drawing.Color.Transparent
        Me.btnNum1.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum1.ButtonBorderWidth = 1
        Me.btnNum1.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum1.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum1.ButtonRoundSize = 12
        Me.btnNum1.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum1.Image = Nothing
        Me.btnNum1.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum1.isGradient = True
        Me.btnNum1.isRoundButton = True
        Me.btnNum1.Location = New System.Drawing.Point(731, 138)
        Me.btnNum1.Name = "btnNum1"
        Me.btnNum1.Size = New System.Drawing.Size(60, 60)
        Me.btnNum1.TabIndex = 41
        Me.btnNum1.Text = "1"
        Me.btnNum1.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum2
        '
        Me.btnNum2.BackColor = System.Drawing.Color.Transparent
        Me.btnNum2.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum2.ButtonBorderWidth = 1
        Me.btnNum2.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum2.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum2.ButtonRoundSize = 12
        Me.btnNum2.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum2.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum2.Image = Nothing
        Me.btnNum2.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum2.isGradient = True
        Me.btnNum2.isRoundButton = True
        Me.btnNum2.Location = New System.Drawing.Point(797, 138)
        Me.btnNum2.Name = "btnNum2"
        Me.btnNum2.Size = New System.Drawing.Size(60, 60)
        Me.btnNum2.TabIndex = 42
        Me.btnNum2.Text = "2"
        Me.btnNum2.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnNum3
        '
        Me.btnNum3.BackColor = System.Drawing.Color.Transparent
        Me.btnNum3.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnNum3.ButtonBorderWidth = 1
        Me.btnNum3.ButtonColor = System.Drawing.Color.Azure
        Me.btnNum3.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnNum3.ButtonRoundSize = 12
        Me.btnNum3.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNum3.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnNum3.Image = Nothing
        Me.btnNum3.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnNum3.isGradient = True
        Me.btnNum3.isRoundButton = True
        Me.btnNum3.Location = New System.Drawing.Point(863, 138)
        Me.btnNum3.Name = "btnNum3"
        Me.btnNum3.Size = New System.Drawing.Size(60, 60)
        Me.btnNum3.TabIndex = 43
        Me.btnNum3.Text = "3"
        Me.btnNum3.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.Transparent
        Me.btnDelete.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnDelete.ButtonBorderWidth = 1
        Me.btnDelete.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.btnDelete.ButtonColorGradient = System.Drawing.Color.Silver
        Me.btnDelete.ButtonRoundSize = 12
        Me.btnDelete.Font = New System.Drawing.Font("Segoe UI", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnDelete.isGradient = True
        Me.btnDelete.isRoundButton = True
        Me.btnDelete.Location = New System.Drawing.Point(665, 6)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(60, 60)
        Me.btnDelete.TabIndex = 44
        Me.btnDelete.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'TButtonPress
        '
        Me.TButtonPress.Interval = 200
        '
        'pnlKeyboard
        '
        Me.pnlKeyboard.BackColor = System.Drawing.Color.Transparent
        Me.pnlKeyboard.Controls.Add(Me.SyButton13)
        Me.pnlKeyboard.Controls.Add(Me.SyButton12)
        Me.pnlKeyboard.Controls.Add(Me.SyButton10)
        Me.pnlKeyboard.Controls.Add(Me.btnPunto)
        Me.pnlKeyboard.Controls.Add(Me.btnMeno)
        Me.pnlKeyboard.Controls.Add(Me.btnVirgola)
        Me.pnlKeyboard.Controls.Add(Me.SyButton32)
        Me.pnlKeyboard.Controls.Add(Me.SyButton1)
        Me.pnlKeyboard.Controls.Add(Me.btnDelete)
        Me.pnlKeyboard.Controls.Add(Me.SyButton2)
        Me.pnlKeyboard.Controls.Add(Me.btnNum3)
        Me.pnlKeyboard.Controls.Add(Me.SyButton3)
        Me.pnlKeyboard.Controls.Add(Me.btnNum2)
        Me.pnlKeyboard.Controls.Add(Me.SyButton4)
        Me.pnlKeyboard.Controls.Add(Me.btnNum1)
        Me.pnlKeyboard.Controls.Add(Me.SyButton5)
        Me.pnlKeyboard.Controls.Add(Me.btnNum0)
        Me.pnlKeyboard.Controls.Add(Me.SyButton6)
        Me.pnlKeyboard.Controls.Add(Me.btnNum4)
        Me.pnlKeyboard.Controls.Add(Me.SyButton7)
        Me.pnlKeyboard.Controls.Add(Me.btnNum5)
        Me.pnlKeyboard.Controls.Add(Me.SyButton8)
        Me.pnlKeyboard.Controls.Add(Me.btnNum6)
        Me.pnlKeyboard.Controls.Add(Me.SyButton9)
        Me.pnlKeyboard.Controls.Add(Me.btnNum9)
        Me.pnlKeyboard.Controls.Add(Me.SyButton11)
        Me.pnlKeyboard.Controls.Add(Me.btnNum8)
        Me.pnlKeyboard.Controls.Add(Me.SyButton24)
        Me.pnlKeyboard.Controls.Add(Me.btnNum7)
        Me.pnlKeyboard.Controls.Add(Me.SyButton23)
        Me.pnlKeyboard.Controls.Add(Me.SyButton25)
        Me.pnlKeyboard.Controls.Add(Me.SyButton22)
        Me.pnlKeyboard.Controls.Add(Me.SyButton26)
        Me.pnlKeyboard.Controls.Add(Me.SyButton21)
        Me.pnlKeyboard.Controls.Add(Me.SyButton27)
        Me.pnlKeyboard.Controls.Add(Me.SyButton20)
        Me.pnlKeyboard.Controls.Add(Me.SyButton28)
        Me.pnlKeyboard.Controls.Add(Me.SyButton19)
        Me.pnlKeyboard.Controls.Add(Me.SyButton29)
        Me.pnlKeyboard.Controls.Add(Me.SyButton18)
        Me.pnlKeyboard.Controls.Add(Me.SyButton30)
        Me.pnlKeyboard.Controls.Add(Me.SyButton17)
        Me.pnlKeyboard.Controls.Add(Me.SyButton31)
        Me.pnlKeyboard.Controls.Add(Me.SyButton16)
        Me.pnlKeyboard.Location = New System.Drawing.Point(15, 8)
        Me.pnlKeyboard.Name = "pnlKeyboard"
        Me.pnlKeyboard.Size = New System.Drawing.Size(994, 204)
        Me.pnlKeyboard.TabIndex = 46
        '
        'btnPunto
        '
        Me.btnPunto.BackColor = System.Drawing.Color.Transparent
        Me.btnPunto.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnPunto.ButtonBorderWidth = 1
        Me.btnPunto.ButtonColor = System.Drawing.Color.Azure
        Me.btnPunto.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnPunto.ButtonRoundSize = 12
        Me.btnPunto.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPunto.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnPunto.Image = Nothing
        Me.btnPunto.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnPunto.isGradient = True
        Me.btnPunto.isRoundButton = True
        Me.btnPunto.Location = New System.Drawing.Point(665, 138)
        Me.btnPunto.Name = "btnPunto"
        Me.btnPunto.Size = New System.Drawing.Size(60, 60)
        Me.btnPunto.TabIndex = 47
        Me.btnPunto.Text = "."
        Me.btnPunto.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnMeno
        '
        Me.btnMeno.BackColor = System.Drawing.Color.Transparent
        Me.btnMeno.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnMeno.ButtonBorderWidth = 1
        Me.btnMeno.ButtonColor = System.Drawing.Color.Azure
        Me.btnMeno.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnMeno.ButtonRoundSize = 12
        Me.btnMeno.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMeno.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnMeno.Image = Nothing
        Me.btnMeno.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnMeno.isGradient = True
        Me.btnMeno.isRoundButton = True
        Me.btnMeno.Location = New System.Drawing.Point(929, 138)
        Me.btnMeno.Name = "btnMeno"
        Me.btnMeno.Size = New System.Drawing.Size(60, 60)
        Me.btnMeno.TabIndex = 46
        Me.btnMeno.Text = "-"
        Me.btnMeno.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'btnVirgola
        '
        Me.btnVirgola.BackColor = System.Drawing.Color.Transparent
        Me.btnVirgola.ButtonBorderColor = System.Drawing.Color.Gray
        Me.btnVirgola.ButtonBorderWidth = 1
        Me.btnVirgola.ButtonColor = System.Drawing.Color.Azure
        Me.btnVirgola.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.btnVirgola.ButtonRoundSize = 12
        Me.btnVirgola.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVirgola.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.btnVirgola.Image = Nothing
        Me.btnVirgola.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.btnVirgola.isGradient = True
        Me.btnVirgola.isRoundButton = True
        Me.btnVirgola.Location = New System.Drawing.Point(599, 72)
        Me.btnVirgola.Name = "btnVirgola"
        Me.btnVirgola.Size = New System.Drawing.Size(60, 60)
        Me.btnVirgola.TabIndex = 45
        Me.btnVirgola.Text = ","
        Me.btnVirgola.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlKeyboard, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1024, 221)
        Me.TableLayoutPanel1.TabIndex = 47
        '
        'SyButton10
        '
        Me.SyButton10.BackColor = System.Drawing.Color.Transparent
        Me.SyButton10.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton10.ButtonBorderWidth = 1
        Me.SyButton10.ButtonColor = System.Drawing.Color.WhiteSmoke
        Me.SyButton10.ButtonColorGradient = System.Drawing.Color.Silver
        Me.SyButton10.ButtonRoundSize = 12
        Me.SyButton10.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton10.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton10.Image = Nothing
        Me.SyButton10.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton10.isGradient = True
        Me.SyButton10.isRoundButton = True
        Me.SyButton10.Location = New System.Drawing.Point(599, 138)
        Me.SyButton10.Name = "SyButton10"
        Me.SyButton10.Size = New System.Drawing.Size(60, 60)
        Me.SyButton10.TabIndex = 48
        Me.SyButton10.Text = ";"
        Me.SyButton10.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton12
        '
        Me.SyButton12.BackColor = System.Drawing.Color.Transparent
        Me.SyButton12.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton12.ButtonBorderWidth = 1
        Me.SyButton12.ButtonColor = System.Drawing.Color.Azure
        Me.SyButton12.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.SyButton12.ButtonRoundSize = 12
        Me.SyButton12.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton12.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton12.Image = Nothing
        Me.SyButton12.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton12.isGradient = True
        Me.SyButton12.isRoundButton = True
        Me.SyButton12.Location = New System.Drawing.Point(929, 72)
        Me.SyButton12.Name = "SyButton12"
        Me.SyButton12.Size = New System.Drawing.Size(60, 60)
        Me.SyButton12.TabIndex = 49
        Me.SyButton12.Text = "+"
        Me.SyButton12.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'SyButton13
        '
        Me.SyButton13.BackColor = System.Drawing.Color.Transparent
        Me.SyButton13.ButtonBorderColor = System.Drawing.Color.Gray
        Me.SyButton13.ButtonBorderWidth = 1
        Me.SyButton13.ButtonColor = System.Drawing.Color.Azure
        Me.SyButton13.ButtonColorGradient = System.Drawing.Color.LightSkyBlue
        Me.SyButton13.ButtonRoundSize = 12
        Me.SyButton13.Font = New System.Drawing.Font("Segoe UI", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SyButton13.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.SyButton13.Image = Nothing
        Me.SyButton13.ImagePosition = SelraVio.SYButton.eImagePosition.BeforeText
        Me.SyButton13.isGradient = True
        Me.SyButton13.isRoundButton = True
        Me.SyButton13.Location = New System.Drawing.Point(929, 6)
        Me.SyButton13.Name = "SyButton13"
        Me.SyButton13.Size = New System.Drawing.Size(60, 60)
        Me.SyButton13.TabIndex = 50
        Me.SyButton13.Text = "*"
        Me.SyButton13.TextAlign = SelraVio.SYButton.eTextAlign.Center
        '
        'UcTastiera
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(13.0!, 32.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(7)
        Me.Name = "UcTastiera"
        Me.Size = New System.Drawing.Size(1024, 221)
        Me.pnlKeyboard.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SyButton1 As SelraVio.SYButton
    Friend WithEvents SyButton2 As SelraVio.SYButton
    Friend WithEvents SyButton3 As SelraVio.SYButton
    Friend WithEvents SyButton4 As SelraVio.SYButton
    Friend WithEvents SyButton5 As SelraVio.SYButton
    Friend WithEvents SyButton6 As SelraVio.SYButton
    Friend WithEvents SyButton7 As SelraVio.SYButton
    Friend WithEvents SyButton8 As SelraVio.SYButton
    Friend WithEvents SyButton9 As SelraVio.SYButton
    Friend WithEvents SyButton11 As SelraVio.SYButton
    Friend WithEvents SyButton16 As SelraVio.SYButton
    Friend WithEvents SyButton17 As SelraVio.SYButton
    Friend WithEvents SyButton18 As SelraVio.SYButton
    Friend WithEvents SyButton19 As SelraVio.SYButton
    Friend WithEvents SyButton20 As SelraVio.SYButton
    Friend WithEvents SyButton21 As SelraVio.SYButton
    Friend WithEvents SyButton22 As SelraVio.SYButton
    Friend WithEvents SyButton23 As SelraVio.SYButton
    Friend WithEvents SyButton24 As SelraVio.SYButton
    Friend WithEvents SyButton25 As SelraVio.SYButton
    Friend WithEvents SyButton26 As SelraVio.SYButton
    Friend WithEvents SyButton27 As SelraVio.SYButton
    Friend WithEvents SyButton28 As SelraVio.SYButton
    Friend WithEvents SyButton29 As SelraVio.SYButton
    Friend WithEvents SyButton30 As SelraVio.SYButton
    Friend WithEvents SyButton31 As SelraVio.SYButton
    Friend WithEvents SyButton32 As SelraVio.SYButton
    Friend WithEvents btnNum7 As SelraVio.SYButton
    Friend WithEvents btnNum8 As SelraVio.SYButton
    Friend WithEvents btnNum9 As SelraVio.SYButton
    Friend WithEvents btnNum6 As SelraVio.SYButton
    Friend WithEvents btnNum5 As SelraVio.SYButton
    Friend WithEvents btnNum4 As SelraVio.SYButton
    Friend WithEvents btnNum0 As SelraVio.SYButton
    Friend WithEvents btnNum1 As SelraVio.SYButton
    Friend WithEvents btnNum2 As SelraVio.SYButton
    Friend WithEvents btnNum3 As SelraVio.SYButton
    Friend WithEvents btnDelete As SelraVio.SYButton
    Friend WithEvents TButtonPress As System.Windows.Forms.Timer
    Friend WithEvents pnlKeyboard As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnPunto As SelraVio.SYButton
    Friend WithEvents btnMeno As SelraVio.SYButton
    Friend WithEvents btnVirgola As SelraVio.SYButton
    Friend WithEvents SyButton13 As SelraVio.SYButton
    Friend WithEvents SyButton12 As SelraVio.SYButton
    Friend WithEvents SyButton10 As SelraVio.SYButton
End Class
