<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayoutGenerator
    Inherits System.Windows.Forms.Form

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
        Me.pnlTools = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnAddText = New System.Windows.Forms.Button()
        Me.btnAddLine = New System.Windows.Forms.Button()
        Me.btnAddBox = New System.Windows.Forms.Button()
        Me.btnAddImage = New System.Windows.Forms.Button()
        Me.btnAddQrCode = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.tvElements = New System.Windows.Forms.TreeView()
        Me.pnlEditor = New System.Windows.Forms.Panel()
        Me.UText1 = New PrinterInterface.UText()
        Me.ULine1 = New PrinterInterface.ULine()
        Me.UBox1 = New PrinterInterface.UBox()
        Me.UImage1 = New PrinterInterface.UImage()
        Me.UQrCode1 = New PrinterInterface.UQrCode()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.pnlLabel = New System.Windows.Forms.Panel()
        Me.pnlTools.SuspendLayout()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlEditor.SuspendLayout()
        Me.pnlPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTools
        '
        Me.pnlTools.Controls.Add(Me.btnAddText)
        Me.pnlTools.Controls.Add(Me.btnAddLine)
        Me.pnlTools.Controls.Add(Me.btnAddBox)
        Me.pnlTools.Controls.Add(Me.btnAddImage)
        Me.pnlTools.Controls.Add(Me.btnAddQrCode)
        Me.pnlTools.Controls.Add(Me.btnRemove)
        Me.pnlTools.Controls.Add(Me.lblSize)
        Me.pnlTools.Controls.Add(Me.nudWidth)
        Me.pnlTools.Controls.Add(Me.nudHeight)
        Me.pnlTools.Controls.Add(Me.btnOk)
        Me.pnlTools.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTools.Name = "pnlTools"
        Me.pnlTools.Size = New System.Drawing.Size(900, 32)
        '
        'btnAddText
        '
        Me.btnAddText.Name = "btnAddText"
        Me.btnAddText.Text = "Testo"
        '
        'btnAddLine
        '
        Me.btnAddLine.Name = "btnAddLine"
        Me.btnAddLine.Text = "Linea"
        '
        'btnAddBox
        '
        Me.btnAddBox.Name = "btnAddBox"
        Me.btnAddBox.Text = "Riquadro"
        '
        'btnAddImage
        '
        Me.btnAddImage.Name = "btnAddImage"
        Me.btnAddImage.Text = "Immagine"
        '
        'btnAddQrCode
        '
        Me.btnAddQrCode.Name = "btnAddQrCode"
        Me.btnAddQrCode.Text = "QR code"
        '
        'btnRemove
        '
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Text = "Elimina"
        '
        'lblSize
        '
        Me.lblSize.AutoSize = True
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Text = "Dimensioni:"
        '
        'nudWidth
        '
        Me.nudWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(60, 20)
        '
        'nudHeight
        '
        Me.nudHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(60, 20)
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Text = "OK"
        '
        'tvElements
        '
        Me.tvElements.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvElements.HideSelection = False
        Me.tvElements.Name = "tvElements"
        Me.tvElements.Size = New System.Drawing.Size(180, 568)
        '
        'pnlEditor
        '
        Me.pnlEditor.Controls.Add(Me.UText1)
        Me.pnlEditor.Controls.Add(Me.ULine1)
        Me.pnlEditor.Controls.Add(Me.UBox1)
        Me.pnlEditor.Controls.Add(Me.UImage1)
        Me.pnlEditor.Controls.Add(Me.UQrCode1)
        Me.pnlEditor.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlEditor.Name = "pnlEditor"
        Me.pnlEditor.Size = New System.Drawing.Size(220, 568)
        '
        'UText1 ... UQrCode1: shown one at a time, for the selected element
        '
        Me.UText1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UText1.Name = "UText1"
        Me.UText1.Visible = False
        Me.ULine1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ULine1.Name = "ULine1"
        Me.ULine1.Visible = False
        Me.UBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UBox1.Name = "UBox1"
        Me.UBox1.Visible = False
        Me.UImage1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UImage1.Name = "UImage1"
        Me.UImage1.Visible = False
        Me.UQrCode1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UQrCode1.Name = "UQrCode1"
        Me.UQrCode1.Visible = False
        '
        'pnlPreview
        '
        Me.pnlPreview.AutoScroll = True
        Me.pnlPreview.BackColor = System.Drawing.Color.Gray
        Me.pnlPreview.Controls.Add(Me.pnlLabel)
        Me.pnlPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPreview.Name = "pnlPreview"
        '
        'pnlLabel
        '
        Me.pnlLabel.BackColor = System.Drawing.Color.White
        Me.pnlLabel.Location = New System.Drawing.Point(10, 10)
        Me.pnlLabel.Name = "pnlLabel"
        '
        'LayoutGenerator
        '
        Me.AcceptButton = Me.btnOk
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.pnlPreview)
        Me.Controls.Add(Me.pnlEditor)
        Me.Controls.Add(Me.tvElements)
        Me.Controls.Add(Me.pnlTools)
        Me.Name = "LayoutGenerator"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor etichetta"
        Me.pnlTools.ResumeLayout(False)
        Me.pnlTools.PerformLayout()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlEditor.ResumeLayout(False)
        Me.pnlPreview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTools As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnAddText As System.Windows.Forms.Button
    Friend WithEvents btnAddLine As System.Windows.Forms.Button
    Friend WithEvents btnAddBox As System.Windows.Forms.Button
    Friend WithEvents btnAddImage As System.Windows.Forms.Button
    Friend WithEvents btnAddQrCode As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents nudWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents tvElements As System.Windows.Forms.TreeView
    Friend WithEvents pnlEditor As System.Windows.Forms.Panel
    Friend WithEvents UText1 As PrinterInterface.UText
    Friend WithEvents ULine1 As PrinterInterface.ULine
    Friend WithEvents UBox1 As PrinterInterface.UBox
    Friend WithEvents UImage1 As PrinterInterface.UImage
    Friend WithEvents UQrCode1 As PrinterInterface.UQrCode
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents pnlLabel As System.Windows.Forms.Panel
End Class
