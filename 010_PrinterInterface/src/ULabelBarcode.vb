' A Windows Forms user control that edits, in place, one LabelBarcode handed to it, along with the
' printer model used when it builds the barcode's text label. The constructor fills the combo
' boxes and numeric fields from the barcode while Loading is True, so the change handlers ignore
' the events this raises. Afterwards each handler writes its control's value into the barcode and
' then calls GestisciLabelText. That method decides whether a separate human-readable text label
' exists and keeps its position and macro structure in step with the barcode.
Imports System.Drawing.Printing
Imports System.Security.Permissions

Public Class ULabelBarcode
    Private MyBarcode As LabelBarcode = Nothing
    ''' <summary>
    ''' Stays True until the end of the constructor; handlers that check it skip writing back while
    ''' the controls are being filled.
    ''' </summary>
    Private Loading As Boolean = True
    ''' <summary>
    ''' Passed to LabelText when GestisciLabelText has to create the text label.
    ''' </summary>
    Private _Model As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.None

    Sub New(Model As ClassPrinterInterface.ePrinterModel, _MyBarcode As LabelBarcode)
        ' Fra le chiamate a Windows Form è richiesta la chiamata InitializeComponent.
        ' In questo punto aggiungere il codice di inizializzazione.
        _Model = Model
        InitializeComponent()
        ' In the designer no barcode is supplied, so setup stops before MyBarcode is used.
        If Me.DesignMode Then Exit Sub

        MyBarcode = _MyBarcode
        Loading = True
        cbCodifica.Items.Clear()
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.B_3OF9)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.CODE128)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.EAN8)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.EAN13)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.EAN14)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.EAN128)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.CODABAR)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.ITF14)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.MSI)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.PLESSEY)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.POSTNET)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.UPCA)
        cbCodifica.Items.Add(ClassPrinterInterface.eBarcodeTypes.UPCE)
        cbCodifica.SelectedItem = MyBarcode.BarcodeType

        cbLabelPos.Items.Add(LabelBarcode.eTextLabelPosition.UP)
        cbLabelPos.Items.Add(LabelBarcode.eTextLabelPosition.DOWN)
        cbLabelPos.SelectedItem = MyBarcode.TextLabelPosition
        ' A first guess based only on EAN128; the call to GestisciLabelText further down replaces
        ' it with the full rule.
        cbLabelPos.Enabled = (MyBarcode.BarcodeType = ClassPrinterInterface.eBarcodeTypes.EAN128)

        cmdPFont.Enabled = cbLabelPos.Enabled
        cmdMFont.Enabled = cbLabelPos.Enabled
        chkUseSpaces.Enabled = cbLabelPos.Enabled

        ' NumericUpDown.Value throws if the barcode's value lies outside the control's Minimum and
        ' Maximum.
        nudX.Value = MyBarcode.X
        nudY.Value = MyBarcode.Y
        nudHeight.Value = MyBarcode.Height
        nudDensity.Value = MyBarcode.ExpandFactor

        chkReadable.Checked = MyBarcode.HumanReadable
        txtTesto.Text = MyBarcode.Content
        CaricaMacro()
        If Not String.IsNullOrEmpty(MyBarcode.Macro) Then cbMacro.SelectedItem = MyBarcode.Macro

        GestisciLabelText()

        ' Set after GestisciLabelText, so the saved UseSpaces shows as checked only when the label
        ' controls end up enabled.
        chkUseSpaces.Checked = chkUseSpaces.Enabled And MyBarcode.UseSpaces

        Loading = False

    End Sub

    ''' <summary>
    ''' The label controls are enabled only when the type is EAN128 or CODE128, a structure is set
    ''' and HumanReadable is on. Otherwise the label is dropped and the position is reset to DOWN.
    ''' Setting cbLabelPos here can re-enter this method through its handler, but the nested call
    ''' finds DOWN already selected and raises no further change.
    ''' </summary>
    Private Sub GestisciLabelText()
        Dim EnableCtrls As Boolean = ((MyBarcode.BarcodeType = ClassPrinterInterface.eBarcodeTypes.EAN128) Or (MyBarcode.BarcodeType = ClassPrinterInterface.eBarcodeTypes.CODE128)) And (Not String.IsNullOrEmpty(MyBarcode.BarcodeStructure)) And Me.MyBarcode.HumanReadable
        cbLabelPos.Enabled = EnableCtrls
        cmdPFont.Enabled = EnableCtrls
        cmdMFont.Enabled = EnableCtrls
        chkUseSpaces.Enabled = EnableCtrls

        If Not EnableCtrls Then
            Me.MyBarcode.TextLabelPosition = LabelBarcode.eTextLabelPosition.DOWN
            Me.MyBarcode.TextLabel = Nothing
            cbLabelPos.SelectedItem = LabelBarcode.eTextLabelPosition.DOWN
        Else
            If Me.MyBarcode.TextLabel Is Nothing Then
                ' A new label starts with empty text at the position computed from the barcode.
                MyBarcode.TextLabel = New LabelText(Me._Model, String.Empty, 1, GetLabelX(), GetLabelY())
            Else
                MyBarcode.TextLabel.X = GetLabelX()
                MyBarcode.TextLabel.Y = GetLabelY()
            End If
            MyBarcode.TextLabel.MacroStructure = GetLabelMacroStructure()


            ' Must run after the label's MacroStructure is set, since reassigning the structure
            ' recomputes the label's structures.
            MyBarcode.BarcodeStructure = MyBarcode.BarcodeStructure 'scatena ricalcolo delle structure della label
        End If
    End Sub
    ''' <summary>
    ''' The label sits 5 units right of the barcode, for example X 100 gives 105.
    ''' </summary>
    Private Function GetLabelX() As Integer
        Return Me.MyBarcode.X + 5
    End Function
    ''' <summary>
    ''' DOWN puts the label below the bars, for example Y 50 and Height 80 give 132. UP puts it 25
    ''' above, so Y 50 gives 25. Any other position leaves 0.
    ''' </summary>
    Private Function GetLabelY() As Integer
        Dim _y As Integer = 0

        Select Case Me.MyBarcode.TextLabelPosition
            Case LabelBarcode.eTextLabelPosition.DOWN
                _y = Me.MyBarcode.Y + MyBarcode.Height + 2
            Case LabelBarcode.eTextLabelPosition.UP
                _y = Me.MyBarcode.Y - 25
        End Select

        Return _y
    End Function
    ''' <summary>
    ''' Only called when BarcodeStructure is non-empty. For example "^AB(01)CD" loses the carets to
    ''' become "AB(01)CD", and with UseSpaces it becomes "AB (01) CD". A structure starting with "("
    ''' would gain a leading space, which the last step removes.
    ''' </summary>
    Private Function GetLabelMacroStructure() As String
        Dim _s As String = String.Empty

        _s = MyBarcode.BarcodeStructure.Replace("^", "")
        If MyBarcode.UseSpaces Then
            _s = _s.Replace(")", ") ")
            _s = _s.Replace("(", " (")
            If _s.StartsWith(" ") Then _s = _s.Substring(1)
        End If

        Return _s
    End Function

    ''' <summary>
    ''' The empty first entry stands for no macro; the list is re-read from Common.Macros on each
    ''' call.
    ''' </summary>
    Private Sub CaricaMacro()
        Dim ListaMacro As System.Collections.Generic.List(Of Common.stMacro) = Common.Macros
        cbMacro.Items.Clear()
        cbMacro.Items.Add("")
        For Each _macro As Common.stMacro In ListaMacro
            cbMacro.Items.Add(_macro.Name)
        Next
    End Sub

    Private Sub nudX_ValueChanged(sender As Object, e As System.EventArgs) Handles nudX.ValueChanged
        If Not Loading Then
            MyBarcode.X = nudX.Value
            GestisciLabelText()
        End If
    End Sub
    Private Sub nudY_ValueChanged(sender As Object, e As System.EventArgs) Handles nudY.ValueChanged
        If Not Loading Then
            MyBarcode.Y = nudY.Value
            GestisciLabelText()
        End If
    End Sub
    Private Sub nudHeight_ValueChanged(sender As Object, e As System.EventArgs) Handles nudHeight.ValueChanged
        If Not Loading Then
            MyBarcode.Height = nudHeight.Value
            GestisciLabelText()
        End If
    End Sub
    Private Sub txtTesto_TextChanged(sender As Object, e As System.EventArgs) Handles txtTesto.TextChanged
        If Not Loading Then
            MyBarcode.Content = txtTesto.Text
            GestisciLabelText()
        End If
    End Sub
    Private Sub cbMacro_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbMacro.SelectedIndexChanged
        If Not Loading Then
            If cbMacro.SelectedItem IsNot Nothing Then
                If Not String.IsNullOrEmpty(cbMacro.SelectedItem) Then
                    ' Clearing the text raises txtTesto_TextChanged, which empties Content before
                    ' the macro is stored.
                    txtTesto.Text = ""
                    MyBarcode.Macro = cbMacro.SelectedItem
                Else
                    ' Picking the empty entry clears the macro but keeps any typed text.
                    MyBarcode.Macro = String.Empty
                End If
            End If
            GestisciLabelText()
        End If
    End Sub
    ''' <summary>
    ''' Selects the first macro whose name, with "@[" removed, starts with the typed key, ignoring
    ''' case; the new selection then runs cbMacro_SelectedIndexChanged.
    ''' </summary>
    Private Sub cbMacro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cbMacro.KeyPress
        For _i As Integer = 0 To cbMacro.Items.Count - 1
            If (cbMacro.Items(_i).ToString.Replace("@[", "").ToLower.StartsWith(e.KeyChar.ToString.ToLower)) Then
                cbMacro.SelectedItem = cbMacro.Items(_i)
                Exit For
            End If
            GestisciLabelText()
        Next
    End Sub
    Private Sub cbCodifica_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbCodifica.SelectedIndexChanged
        If Not Loading Then
            If cbCodifica.SelectedItem IsNot Nothing Then
                MyBarcode.BarcodeType = cbCodifica.SelectedItem
                Dim _l As Integer = Common.GetBarcodeMaxLength(MyBarcode.BarcodeType)
                ' Text longer than the new type allows is cut, for example a limit of 8 keeps the
                ' first 8 of 10 characters.
                If Me.txtTesto.Text.Length > _l Then Me.txtTesto.Text = Me.txtTesto.Text.Substring(0, _l)
                Me.txtTesto.MaxLength = _l
            End If
            GestisciLabelText()
        End If
    End Sub

    Private Sub cbLabelPos_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbLabelPos.SelectedIndexChanged
        If Not Loading Then
            ' The position is stored only while a text label exists; GestisciLabelText then moves
            ' the label to match.
            If MyBarcode.TextLabel IsNot Nothing Then MyBarcode.TextLabelPosition = cbLabelPos.SelectedItem
            GestisciLabelText()
        End If
    End Sub
    Private Sub btnStrutturaEAN_Click(sender As Object, e As System.EventArgs) Handles btnStrutturaEAN.Click
        Dim frmStructure As New FormbBarcodeStructure
        frmStructure.BarcodeStructure = Me.MyBarcode.BarcodeStructure
        ' Only OK copies the edited structure back. The dialog is disposed explicitly because a
        ' form shown with ShowDialog is not disposed on close.
        If frmStructure.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.MyBarcode.BarcodeStructure = frmStructure.BarcodeStructure
            GestisciLabelText()
        End If
        frmStructure.Dispose()
    End Sub

    Private Sub nudDensity_ValueChanged(sender As Object, e As System.EventArgs) Handles nudDensity.ValueChanged
        If Not Loading Then
            MyBarcode.ExpandFactor = nudDensity.Value
            GestisciLabelText()
        End If
    End Sub
    Private Sub chkReadable_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkReadable.CheckedChanged
        If Not Loading Then
            MyBarcode.HumanReadable = chkReadable.Checked
            GestisciLabelText()
        End If
    End Sub
    Private Sub cmdPFont_Click(sender As Object, e As System.EventArgs) Handles cmdPFont.Click
        ' Together with cmdMFont_Click this keeps the label font within 0 to 4.
        If MyBarcode.TextLabel Is Nothing OrElse MyBarcode.TextLabel.Font = 4 Then Exit Sub
        MyBarcode.TextLabel.Font += 1
        GestisciLabelText()
    End Sub
    Private Sub cmdMFont_Click(sender As Object, e As System.EventArgs) Handles cmdMFont.Click
        If MyBarcode.TextLabel Is Nothing OrElse MyBarcode.TextLabel.Font = 0 Then Exit Sub
        MyBarcode.TextLabel.Font -= 1
        GestisciLabelText()
    End Sub
    Private Sub chkUseSpaces_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkUseSpaces.CheckedChanged
        If Not Loading Then
            ' UseSpaces is forced off without a label or structure. Unchecking raises this handler
            ' again, which stores False.
            If MyBarcode.TextLabel Is Nothing Then chkUseSpaces.Checked = False
            If String.IsNullOrEmpty(MyBarcode.BarcodeStructure) Then chkUseSpaces.Checked = False
            MyBarcode.UseSpaces = chkUseSpaces.Checked
            GestisciLabelText()
        End If
    End Sub

    Private Sub ULabelBarcode_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Language handling runs only when the language list has been set up.
        If Not LanguageInterface.ModuleLanguage.Languages Is Nothing Then LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
    End Sub
End Class
