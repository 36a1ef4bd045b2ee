' This form lets the user create, edit, clone, delete and save label definitions, stored either as
' XML files under Configuration\Labels or as rows of the ETICHETTE table, depending on
' Common.Source. Selecting a row runs ClearFields and then LoadFields, which hand the stored bytes
' to SetLabel; SetLabel deserializes them into _Label, wires each element's Changed event to
' redraw the preview, and sets the preview up for the label's type. Adding, pasting, selecting or
' deleting an element goes through CaricaDatiElemento, which swaps in the editor panel for that
' element and keeps the preview's selection in step. Saving and cloning serialize _Label through
' GetLabel and write the bytes to a file or to the table. All of these methods share _Label, the
' selected and copied elements, and the printer interface built from the label's model.
Option Explicit On

Imports DataManager

Partial Public Class frmEditEtichette


    'Variabili globali
    Dim dm As New DataManager.DataManager
    ''' <summary>
    ''' The label being edited. The element lists, the preview, LabelSizeChanged and GetLabel all
    ''' read this one instance, and SetLabel, ClearFields and CreateNewLabel replace it as a whole.
    ''' </summary>
    Private _Label As New ClassEtichetta
    ''' <summary>
    ''' Late-bound reference to the element whose editor panel is shown. Only CaricaDatiElemento
    ''' sets it, and only when it recognizes one of the five element types; EliminaElemento clears
    ''' it.
    ''' </summary>
    Dim _ElementoSelezionato = Nothing
    ''' <summary>
    ''' Set by Copy. Paste clones it and then resets it to Nothing, so each copy can be pasted once.
    ''' </summary>
    Dim _ElementoCopiato = Nothing
    ''' <summary>
    ''' Built from the label's model by SetLabel for serial labels and by OnNew. It is never reset,
    ''' so it keeps the last model used.
    ''' </summary>
    Dim _MyPrinterInterface As ClassPrinterInterface = Nothing

    ''' <summary>
    ''' Only swaps in a blank label of the given model. It does not touch event handlers, the
    ''' preview or the printer interface.
    ''' </summary>
    Public Sub CreateNewLabel(ByVal _Model As ClassPrinterInterface.ePrinterModel)
        _Label = New ClassEtichetta
        _Label.Model = _Model
    End Sub

    ''' <summary>
    ''' The old label's elements are unhooked from ElementChanged first, so they can no longer cause
    ''' redraws of the new label. If DeSerialize throws, the message box shows the error and _Label
    ''' stays the old instance, which now has no handlers attached.
    ''' </summary>
    Public Sub SetLabel(ByVal bContent() As Byte)
        Dim tmpLine As LabelLine
        Dim tmpText As LabelText
        Dim tmpBarcode As LabelBarcode
        Dim tmpImage As LabelImage
        Dim tmpQrCode As LabelQrcode

        Try
            If Not _Label Is Nothing Then
                For Each tmpLine In _Label.LabelLineList
                    RemoveHandler tmpLine.Changed, AddressOf ElementChanged
                Next
                For Each tmpText In _Label.LabelTextList
                    RemoveHandler tmpText.Changed, AddressOf ElementChanged
                Next
                For Each tmpBarcode In _Label.LabelBarcodeList
                    RemoveHandler tmpBarcode.Changed, AddressOf ElementChanged
                Next
                For Each tmpImage In _Label.LabelImageList
                    RemoveHandler tmpImage.Changed, AddressOf ElementChanged
                Next
                For Each tmpQrCode In _Label.LabelQrList
                    RemoveHandler tmpQrCode.Changed, AddressOf ElementChanged
                Next
            End If

            ' The deserialized elements are new objects, so the handlers have to be attached again
            ' below.
            _Label = ClassEtichetta.DeSerialize(bContent)

            ' Only serial labels get element handlers and a sized preview. Windows labels just
            ' size the preview to their layout. Any other type shows its stored SerialText bytes
            ' in the text box.
            If _Label.LabelType = ClassEtichetta.enLabelType.Serial Then
                If Not _Label Is Nothing Then
                    For Each tmpLine In _Label.LabelLineList
                        AddHandler tmpLine.Changed, AddressOf ElementChanged
                    Next
                    For Each tmpText In _Label.LabelTextList
                        AddHandler tmpText.Changed, AddressOf ElementChanged
                    Next
                    For Each tmpBarcode In _Label.LabelBarcodeList
                        AddHandler tmpBarcode.Changed, AddressOf ElementChanged
                    Next
                    For Each tmpImage In _Label.LabelImageList
                        AddHandler tmpImage.Changed, AddressOf ElementChanged
                    Next
                    For Each tmpQrCode In _Label.LabelQrList
                        AddHandler tmpQrCode.Changed, AddressOf ElementChanged
                    Next
                End If

                ' The interface is rebuilt for this label's model, so LabelSizeChanged converts
                ' the width and height with that model's point size.
                _MyPrinterInterface = New ClassPrinterInterface(_Label.Model)
                ' Clears the highlight before the redraw, because the previous selection belongs
                ' to the label that was just replaced.
                ULabelPreview1.SelectedElement = Nothing
                ULabelPreview1.Redraw(_Label)
                LabelSizeChanged()
            ElseIf _Label.LabelType = ClassEtichetta.enLabelType.Windows Then
                ULabelPreview1.Width = _Label.WindowsLabel.Width
                ULabelPreview1.Height = _Label.WindowsLabel.Height
            Else
                ' Decodes as UTF-8, the same encoding OnSave uses when it stores the text box into
                ' SerialText.
                txtTestoSeriale.Text = System.Text.Encoding.UTF8.GetChars(_Label.SerialText)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Both OnSave and OnClone use these bytes, for files and for the database. The result is
    ''' Nothing only when no label is loaded.
    ''' </summary>
    Public Function GetLabel() As Byte()
        If _Label Is Nothing Then
            Return Nothing
        End If

        Return _Label.Serialize
    End Function

    ''' <summary>
    ''' Every element's Changed event is attached here, so any property edit made in an element
    ''' panel redraws the whole label. The Add handlers also call it directly so a new element
    ''' appears at once.
    ''' </summary>
    Private Sub ElementChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ULabelPreview1.Redraw(_Label)
    End Sub

    ''' <summary>
    ''' Replaces the contents of the element-data group box with the editor for the given element,
    ''' placed at (5, 12). Nothing or an object of an unknown type leaves the box empty, but the
    ''' preview selection is still set to the argument.
    ''' </summary>
    Private Sub CaricaDatiElemento(ByVal elemento As Object)
        Dim tmpCtrl As Object
        ' Disposing a child control removes it from Controls, so the loop counts down to keep the
        ' remaining indexes valid. For example, with two panels, index 1 is disposed and then
        ' index 0.
        For i As Integer = gbElementData.Controls.Count - 1 To 0 Step -1
            tmpCtrl = gbElementData.Controls(i)
            CType(tmpCtrl, Control).Dispose()
            tmpCtrl = Nothing
        Next
        gbElementData.Controls.Clear()

        Dim IsElement As Boolean = False

        If TypeOf elemento Is LabelText Then
            IsElement = True
            Dim _ULText = New ULabelText(CType(elemento, LabelText))
            _ULText.Left = 5
            _ULText.Top = 12
            gbElementData.Controls.Add(_ULText)
            ' The selection field changes only inside a matching branch, so a call with Nothing
            ' keeps the previous value. EliminaElemento clears it itself before calling here.
            _ElementoSelezionato = elemento
            _ULText = Nothing
        End If

        If TypeOf elemento Is LabelLine Then
            IsElement = True
            Dim _ULine = New ULabelLine(CType(elemento, LabelLine))
            _ULine.Left = 5
            _ULine.Top = 12
            gbElementData.Controls.Add(_ULine)
            _ElementoSelezionato = elemento
            _ULine = Nothing
        End If

        If TypeOf elemento Is LabelBarcode Then
            IsElement = True
            ' The barcode editor also receives the label's model; the other editors get only the
            ' element.
            Dim _ULBarcode = New ULabelBarcode(_Label.Model, CType(elemento, LabelBarcode))
            _ULBarcode.Left = 5
            _ULBarcode.Top = 12
            gbElementData.Controls.Add(_ULBarcode)
            _ElementoSelezionato = elemento
            _ULBarcode = Nothing
        End If

        If TypeOf elemento Is LabelImage Then
            IsElement = True
            Dim _ULImage = New ULabelImage(CType(elemento, LabelImage))
            _ULImage.Left = 5
            _ULImage.Top = 12
            gbElementData.Controls.Add(_ULImage)
            _ElementoSelezionato = elemento
            _ULImage = Nothing
        End If

        If TypeOf elemento Is LabelQrcode Then
            IsElement = True
            Dim _ULQRCode = New ULabelQr(CType(elemento, LabelQrcode))
            _ULQRCode.Left = 5
            _ULQRCode.Top = 12
            gbElementData.Controls.Add(_ULQRCode)
            _ElementoSelezionato = elemento
            _ULQRCode = Nothing
        End If

        ' Runs for every argument, including Nothing, so the preview highlight always matches the
        ' panel.
        ULabelPreview1.SelectedElement = elemento
    End Sub

    ''' <summary>
    ''' Stores a reference, not a copy. The clone is made at paste time, so edits made to the
    ''' original after copying carry into the pasted element.
    ''' </summary>
    Private Sub CopiaElemento()
        If Not _ElementoSelezionato Is Nothing Then
            _ElementoCopiato = _ElementoSelezionato
        End If
    End Sub

    ''' <summary>
    ''' Each branch clones the copied element, hooks it to ElementChanged, adds it to the list for
    ''' its type, and opens its editor, which also makes it the selection. Then the label is redrawn
    ''' and the copy buffer is cleared, which disables Paste in the menu until the next copy.
    ''' </summary>
    Private Sub IncollaElemento()
        If Not _ElementoCopiato Is Nothing Then
            If TypeOf _ElementoCopiato Is LabelText Then
                Dim NewTXT As LabelText = CType(CType(_ElementoCopiato, LabelText).Clone, LabelText)
                ' Every pasted element starts at X=10, Y=10, wherever its source was placed.
                NewTXT.X = 10
                NewTXT.Y = 10
                AddHandler NewTXT.Changed, AddressOf ElementChanged
                _Label.LabelTextList.Add(NewTXT)
                CaricaDatiElemento(NewTXT)
                NewTXT = Nothing
            ElseIf TypeOf _ElementoCopiato Is LabelBarcode Then
                Dim NewBar As LabelBarcode = CType(CType(_ElementoCopiato, LabelBarcode).Clone, LabelBarcode)
                NewBar.X = 10
                NewBar.Y = 10
                AddHandler NewBar.Changed, AddressOf ElementChanged
                _Label.LabelBarcodeList.Add(NewBar)
                CaricaDatiElemento(NewBar)
                NewBar = Nothing
            ElseIf TypeOf _ElementoCopiato Is LabelLine Then
                Dim NewLine As LabelLine = CType(CType(_ElementoCopiato, LabelLine).Clone, LabelLine)
                NewLine.X = 10
                NewLine.Y = 10
                AddHandler NewLine.Changed, AddressOf ElementChanged
                _Label.LabelLineList.Add(NewLine)
                CaricaDatiElemento(NewLine)
                NewLine = Nothing
            ElseIf TypeOf _ElementoCopiato Is LabelImage Then
                Dim NewImage As LabelImage = CType(CType(_ElementoCopiato, LabelImage).Clone, LabelImage)
                NewImage.X = 10
                NewImage.Y = 10
                AddHandler NewImage.Changed, AddressOf ElementChanged
                _Label.LabelImageList.Add(NewImage)
                CaricaDatiElemento(NewImage)
                NewImage = Nothing
            ElseIf TypeOf _ElementoCopiato Is LabelQrcode Then
                Dim NewQRCode As LabelQrcode = CType(CType(_ElementoCopiato, LabelQrcode).Clone, LabelQrcode)
                NewQRCode.X = 10
                NewQRCode.Y = 10
                AddHandler NewQRCode.Changed, AddressOf ElementChanged
                _Label.LabelQrList.Add(NewQRCode)
                CaricaDatiElemento(NewQRCode)
                NewQRCode = Nothing
            End If
            ULabelPreview1.Redraw(_Label)
            _ElementoCopiato = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected element from the list for its type, then clears the selection, empties
    ''' the panel and redraws. With nothing selected, the method does nothing.
    ''' </summary>
    Private Sub EliminaElemento()
        If Not _ElementoSelezionato Is Nothing Then
            If TypeOf _ElementoSelezionato Is LabelText Then
                _Label.LabelTextList.Remove(_ElementoSelezionato)
            ElseIf TypeOf _ElementoSelezionato Is LabelLine Then
                _Label.LabelLineList.Remove(_ElementoSelezionato)
            ElseIf TypeOf _ElementoSelezionato Is LabelBarcode Then
                _Label.LabelBarcodeList.Remove(_ElementoSelezionato)
            ElseIf TypeOf _ElementoSelezionato Is LabelImage Then
                _Label.LabelImageList.Remove(_ElementoSelezionato)
            ElseIf TypeOf _ElementoSelezionato Is LabelQrcode Then
                _Label.LabelQrList.Remove(_ElementoSelezionato)
            End If

            _ElementoSelezionato = Nothing

            ' Passing Nothing empties the panel and clears the preview highlight. The field was
            ' reset just above because CaricaDatiElemento keeps the old value when given Nothing.
            CaricaDatiElemento(Nothing)
            ULabelPreview1.Redraw(_Label)
        End If
    End Sub

    ''' <summary>
    ''' Converts the label's Width and Height into preview dimensions through GetPointsSize. It does
    ''' nothing until a serial label has created the printer interface.
    ''' </summary>
    Private Sub LabelSizeChanged()
        If Not _MyPrinterInterface Is Nothing Then
            ULabelPreview1.LabelWidth = _MyPrinterInterface.GetPointsSize(New Size(_Label.Width, _Label.Height)).Width
            ULabelPreview1.LabelHeight = _MyPrinterInterface.GetPointsSize(New Size(_Label.Width, _Label.Height)).Height
        End If
    End Sub

    ''' <summary>
    ''' The context-menu items only delegate. Deleting is also reached through the toolbar button
    ''' and the Delete key.
    ''' </summary>
    Private Sub CopiaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopiaToolStripMenuItem.Click
        CopiaElemento()
    End Sub

    Private Sub IncollaCTRLVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncollaCTRLVToolStripMenuItem.Click
        IncollaElemento()
    End Sub

    Private Sub EliminaCANCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaCANCToolStripMenuItem.Click
        EliminaElemento()
    End Sub

    Private Sub MenuEtichetta_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MenuEtichetta.Opening
        ' The state is checked each time the menu opens: Paste needs a copied element, while Copy
        ' and Delete need a selection.
        IncollaCTRLVToolStripMenuItem.Enabled = Not (_ElementoCopiato Is Nothing)
        CopiaToolStripMenuItem.Enabled = Not (_ElementoSelezionato Is Nothing)
        EliminaCANCToolStripMenuItem.Enabled = Not (_ElementoSelezionato Is Nothing)
    End Sub

    Private Sub ULabelPreview1_EndMoving(ByVal sender As Object, ByVal e As System.EventArgs) Handles ULabelPreview1.EndMoving
        ' The element panel shows the position the preview has just written.
        CaricaDatiElemento(_ElementoSelezionato)
    End Sub

    ''' <summary>
    ''' The preview's second argument goes straight to CaricaDatiElemento as the element. Anything
    ''' other than the five element types leaves the panel empty.
    ''' </summary>
    Private Sub SelezionaElementoConMouse(ByVal sender As ULabelPreview, ByVal e As Object) Handles ULabelPreview1.SelezionatoElemento
        CaricaDatiElemento(e)
    End Sub

    ''' <summary>
    ''' All five Add handlers follow the same order: hook Changed, add the element to the label,
    ''' redraw, then open its editor. Because the redraw comes first, the preview already contains
    ''' the element it is then told to select.
    ''' </summary>
    Private Sub AddImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim NewImage As New LabelImage
        AddHandler NewImage.Changed, AddressOf ElementChanged
        _Label.LabelImageList.Add(NewImage)
        ElementChanged(NewImage, New EventArgs)
        CaricaDatiElemento(NewImage)
    End Sub

    Private Sub AddQrCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonQrCode.Click
        Dim NewQrCode As New LabelQrcode
        NewQrCode.Testo = String.Empty
        AddHandler NewQrCode.Changed, AddressOf ElementChanged
        _Label.LabelQrList.Add(NewQrCode)
        ElementChanged(NewQrCode, New EventArgs)
        CaricaDatiElemento(NewQrCode)
    End Sub

    Private Sub AddText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Text elements take the label's model in their constructor, unlike the other element
        ' types.
        Dim NewTxt As New LabelText(_Label.Model)
        AddHandler NewTxt.Changed, AddressOf ElementChanged
        _Label.LabelTextList.Add(NewTxt)
        ElementChanged(NewTxt, New EventArgs)
        CaricaDatiElemento(NewTxt)
    End Sub

    Private Sub AddLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim NewLine As New LabelLine
        AddHandler NewLine.Changed, AddressOf ElementChanged
        _Label.LabelLineList.Add(NewLine)
        ElementChanged(NewLine, New EventArgs)
        CaricaDatiElemento(NewLine)
    End Sub

    Private Sub AddBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim NewBarcode As New LabelBarcode
        AddHandler NewBarcode.Changed, AddressOf ElementChanged
        _Label.LabelBarcodeList.Add(NewBarcode)
        ElementChanged(NewBarcode, New EventArgs)
        CaricaDatiElemento(NewBarcode)
    End Sub


    Private Sub frmEditEtichette_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' Translates the controls when a language is selected and enables double buffering. It then
    ''' makes sure the storage for the current source exists, fills the list, and applies the
    ''' trackbar's zoom.
    ''' </summary>
    Private Sub frmEditEtichette_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not LanguageInterface.ModuleLanguage.Languages Is Nothing Then
            If Not LanguageInterface.ModuleLanguage.Languages.SelectedLanguage Is Nothing Then
                LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
            End If
        End If

        Me.DoubleBuffered = True
        ShowClone = True

        Select Case Common.Source
            Case Common.enSource.File
                'Verifico di avere la cartella con i file delle etichette
                CheckFolder()
            Case Common.enSource.DB
                CheckDB()
        End Select

        CaricaLista()
        ' Calls the scroll handler directly so the preview scale matches the trackbar's starting
        ' value. The handler acts only when the label is serial.
        tbZoom_Scroll(tbZoom, New EventArgs)
    End Sub

    ''' <summary>
    ''' The probe runs on a separate instance with alerts turned off, so a missing table comes back
    ''' as Nothing instead of an error message. The CREATE then runs on the form-level instance.
    ''' </summary>
    Private Sub CheckDB()
        Dim MyDM As New DataManager.DataManager
        MyDM.ShowAlerts = DataManager.Common.enAlertType.None

        ' Selects no columns; the query only tests whether the table can be read.
        Dim strSQL As String = "SELECT NULL FROM ETICHETTE"
        If MyDM.ExecuteQuery(strSQL) Is Nothing Then
            strSQL = "CREATE TABLE [ETICHETTE] ( [ETI_NOME] VARCHAR(50), [ETI_CONTENUTO] OLEOBJECT)"
            dm.ExecuteCommand(strSQL)
        End If

        MyDM.Dispose()
    End Sub

    ''' <summary>
    ''' Creates Configuration, then Configuration\Labels, under AppPath(). The path is joined by
    ''' plain concatenation, so AppPath() must end with a separator.
    ''' </summary>
    Private Sub CheckFolder()
        Dim nFolder As String
        nFolder = AppPath() & "Configuration"
        If Not System.IO.Directory.Exists(nFolder) Then
            System.IO.Directory.CreateDirectory(nFolder)
        End If

        nFolder = AppPath() & "Configuration\Labels"
        If Not System.IO.Directory.Exists(nFolder) Then
            System.IO.Directory.CreateDirectory(AppPath() & "Configuration\Labels")
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a label other than the selected one already has this name. When the name
    ''' matches the selected row's name (trimmed, ignoring case), the function returns False, so a
    ''' label can be saved again under its own name.
    ''' </summary>
    Private Function CheckExistingName(ByVal NameToCheck As String) As Boolean
        If Not SelectedItem Is Nothing Then
            If NameToCheck.ToUpper.Trim = SelectedItem.DataBoundItem("ETI_NOME").ToString.ToUpper.Trim Then
                ' Exit Function returns the Boolean default, False.
                Exit Function
            End If
        End If

        Select Case Common.Source
            Case Common.enSource.File
                Dim di As New System.IO.DirectoryInfo(AppPath() & "Configuration\Labels")
                Dim fiArr As System.IO.FileInfo() = di.GetFiles()
                Dim fri As System.IO.FileInfo
                For Each fri In fiArr
                    ' The comparison is case-insensitive on the whole file name. For example,
                    ' "Box" becomes "BOX.XML", which matches a file named box.xml.
                    If fri.Name.ToUpper.Trim = NameToCheck.ToUpper.Trim & ".XML" Then
                        Return True
                    End If
                Next fri
            Case Common.enSource.DB
                Dim strSQL As String
                ' Single quotes are doubled so that a name containing an apostrophe still forms a
                ' valid string literal.
                strSQL = "SELECT NULL FROM ETICHETTE WHERE ETI_NOME='" & NameToCheck.Trim.Replace("'", "''") & "'"

                If dm.ExecuteQuery(strSQL).Rows.Count > 0 Then
                    Return True
                End If
        End Select

        Return False
    End Function

    ''' <summary>
    ''' Rebinds the list to GetLabelsList, hides the raw content column, and translates the name
    ''' column's header when a language is selected.
    ''' </summary>
    Private Sub CaricaLista()
        ListSource = GetLabelsList()
        ' The content column holds the raw label bytes and is not shown in the list.
        ' Mono's DataGridView makes no column for a Byte() field, so there may be none to hide.
        If ListColumns("ETI_CONTENUTO") IsNot Nothing Then ListColumns("ETI_CONTENUTO").Visible = False
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            If LanguageInterface.ModuleLanguage.Languages.SelectedLanguage IsNot Nothing Then
                ' Uses key PRI095, falling back to "Nome".
                ListColumns("ETI_NOME").HeaderText = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI095", "Nome")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets the inputs and installs a blank 100x100 label. The label goes through Serialize and
    ''' SetLabel so it gets the same type-based preview setup as a loaded label.
    ''' </summary>
    Private Sub ClearFields()
        txtNome.Text = ""
        lblModello.Text = ""
        nudWidth.Value = 100
        nudHeight.Value = 100

        _Label = New ClassEtichetta
        _Label.Width = 100
        _Label.Height = 100
        SetLabel(_Label.Serialize)
        txtTestoSeriale.Text = ""
    End Sub

    ''' <summary>
    ''' Shows exactly one of the three panels, chosen by label type; the serial-text panel is also
    ''' raised to the front.
    ''' </summary>
    Private Sub LoadFormControls()
        If _Label.LabelType = ClassEtichetta.enLabelType.Serial Then
            pnlSeriale.Visible = True
            pnlWindows.Visible = False
            pnlSerialeTesto.Visible = False
        ElseIf _Label.LabelType = ClassEtichetta.enLabelType.Windows Then
            pnlSeriale.Visible = False
            pnlWindows.Visible = True
            pnlSerialeTesto.Visible = False
        Else
            pnlSeriale.Visible = False
            pnlWindows.Visible = False
            pnlSerialeTesto.Visible = True
            pnlSerialeTesto.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' With no selected row, only the panels are adjusted for the current label. Otherwise the
    ''' row's stored bytes go through SetLabel, and the name and size are copied into the controls.
    ''' </summary>
    Private Sub LoadFields()
        If SelectedItem Is Nothing Then
            If Not _Label Is Nothing Then
                LoadFormControls()
            End If
            Exit Sub
        End If

        SetLabel(SelectedItem.DataBoundItem("ETI_CONTENUTO"))

        If Not _Label Is Nothing Then
            LoadFormControls()
        End If

        txtNome.Text = _Label.Name
        ' Setting these values raises ValueChanged, which writes the same numbers back into _Label
        ' and resizes the preview. A stored size outside the control's Minimum and Maximum throws
        ' ArgumentOutOfRangeException here.
        nudWidth.Value = _Label.Width
        nudHeight.Value = _Label.Height

    End Sub

    'Gestione Evento cancellazione
    Private Sub frmEditEtichette_OnDelete(ByRef Cancel As Boolean) Handles Me.OnDelete
        ' Asks for confirmation with the label name put in place of %LBLNAME%. On Yes it deletes
        ' the file or the table row. The list is reloaded whatever the answer.
        If SelectedItem Is Nothing Then Exit Sub

        Dim MessageToShow As String
        Dim strName As String = SelectedItem.DataBoundItem("ETI_NOME").ToString

        MessageToShow = LanguageInterface.ModuleLanguage.Languages.GetValue("PRI091", "Eliminare l'etichetta") & " %LBLNAME%?"
        MessageToShow = MessageToShow.Replace("%LBLNAME%", strName)

        If MsgBox(MessageToShow, MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            Select Case Common.Source
                Case Common.enSource.File
                    If System.IO.File.Exists(AppPath() & "Configuration\Labels\" & strName & ".XML") Then
                        System.IO.File.Delete(AppPath() & "Configuration\Labels\" & strName & ".XML")
                    End If
                Case Common.enSource.DB
                    Dim strSQL As String
                    strSQL = "DELETE FROM ETICHETTE WHERE ETI_NOME='" & strName.Replace("'", "''") & "'"
                    dm.ExecuteCommand(strSQL)
            End Select
        End If

        CaricaLista()
    End Sub

    'Gestione Evento modifica
    Private Sub frmEditEtichette_OnEdit(ByRef Cancel As Boolean) Handles Me.OnEdit
        Me.txtNome.Focus()
    End Sub

    'Gestione Evento nuovo Record
    Private Sub frmEditEtichette_OnNew(ByRef Cancel As Boolean) Handles Me.OnNew
        ' Starts from a blank label and asks for its type; only an Abort result cancels. A serial
        ' label also needs a model, and any result other than OK from the model dialog cancels the
        ' new record.
        ClearFields()

        Dim frmAskLabelType As New frmAskType
        If frmAskLabelType.ShowDialog = Windows.Forms.DialogResult.Abort Then
            Cancel = True
            frmAskLabelType.Dispose()
            Exit Sub
        End If
        _Label.LabelType = frmAskLabelType.TipoEtichetta
        frmAskLabelType.Dispose()
        frmAskLabelType = Nothing

        If _Label.LabelType = ClassEtichetta.enLabelType.Serial Then
            _Label.LabelType = ClassEtichetta.enLabelType.Serial

            Dim frmAskModel As New frmAskModel
            If frmAskModel.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _Label.Model = frmAskModel.SelectedModel
                ' Passing the label through SetLabel again gives the serial label its preview
                ' setup for the chosen model.
                SetLabel(_Label.Serialize)
                If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
                    If LanguageInterface.ModuleLanguage.Languages.SelectedLanguage IsNot Nothing Then
                        ' The "Modello: " prefix is translated when a language is selected;
                        ' otherwise the Italian default is used.
                        lblModello.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI014", "Modello: ") & _Label.Model.ToString
                    Else
                        lblModello.Text = "Modello: " & _Label.Model.ToString
                    End If
                Else
                    lblModello.Text = "Modello: " & _Label.Model.ToString
                End If
                _MyPrinterInterface = New ClassPrinterInterface(_Label.Model)
            Else
                Cancel = True
            End If
            frmAskModel.Dispose()
        End If

        LoadFields()

        Me.ActiveControl = Me.txtNome
    End Sub

    'Gestione Evento copia
    Private Sub frmEditEtichette_OnClone(ByRef Cancel As Boolean) Handles Me.OnClone
        ' Keeps asking for a name until a non-empty, unused one is saved, or the dialog returns
        ' anything other than OK. The bytes written are those of _Label as the editor holds it,
        ' renamed in memory to the new name.
        If SelectedItem Is Nothing Then Exit Sub

        Dim strNome As String = SelectedItem.DataBoundItem("ETI_NOME").ToString
        Dim newNome As String = String.Empty
        Dim AskForNewName As Boolean = True

        While AskForNewName
            Dim frmNewName As New frmAskCloneName
            ' For example, "BOX " is offered as "BOX_CLONE".
            frmNewName.SelectedName = strNome.Trim & "_CLONE"

            If frmNewName.ShowDialog <> Windows.Forms.DialogResult.OK Then
                frmNewName.Dispose()
                Exit While
            End If

            newNome = frmNewName.SelectedName.Trim
            If newNome.Length > 0 Then
                Dim DoubleName As Boolean = False
                For Each tmp As String In Common.GetLabelNames()
                    ' Stored names are trimmed and both sides upper-cased, so "box_clone" collides
                    ' with a stored "BOX_CLONE ".
                    If tmp.Trim.ToUpper = newNome.ToUpper Then
                        DoubleName = True
                        Exit For
                    End If
                Next
                If Not DoubleName Then
                    _Label.Name = newNome
                    Select Case Common.Source
                        Case Common.enSource.File
                            System.IO.File.WriteAllBytes(AppPath() & "Configuration\Labels\" & newNome & ".XML", GetLabel)
                        Case Common.enSource.DB
                            If Not SelectedItem Is Nothing Then
                                Dim strQuery As String
                                ' This takes two statements: first a row holding only the name,
                                ' then an UPDATE that passes the content as the @Contenuto
                                ' parameter, so the bytes never appear in the SQL text.
                                strQuery = "INSERT INTO ETICHETTE(ETI_NOME) VALUES('" & newNome.Replace("'", "''") & "')"
                                dm.ExecuteCommand(strQuery)
                                strQuery = "UPDATE ETICHETTE SET ETI_CONTENUTO=@Contenuto WHERE ETI_NOME='" & newNome.Replace("'", "''") & "'"
                                dm.ExecuteCommand(strQuery, "@Contenuto", GetLabel)
                            End If
                    End Select
                    CaricaLista()
                    SearchItem(newNome, "ETI_NOME")
                    ' Records the new name as the last inserted key, just as OnSave does.
                    _LastInsertedKey = newNome
                    AskForNewName = False
                Else
                    MsgBox("Nome etichetta già presente.")
                End If
            Else
                MsgBox("Nome non valido.")
            End If

            frmNewName.Dispose()
            frmNewName = Nothing
        End While
    End Sub

    'Gestione Evento cambiamento Bottoni
    Private Sub frmEditEtichette_OnPanelEnableChanged(ByVal NowEnabled As Boolean) Handles Me.OnPanelEnableChanged

    End Sub

    'Gestione Evento salvataggio 
    Private Sub frmEditEtichette_OnSave(ByRef Cancel As Boolean) Handles Me.OnSave
        'Verifica campi obbligatori
        If txtNome.Text.Trim = "" Then
            MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("PRI093", "Inserire un nome per l'etichetta."), MsgBoxStyle.Critical)
            Cancel = True : Exit Sub
        End If

        ' Rejects names already used by another label; the selected label's own name passes, as
        ' handled in CheckExistingName.
        If CheckExistingName(txtNome.Text) Then
            MsgBox(LanguageInterface.ModuleLanguage.Languages.GetValue("PRI094", "Nome etichetta già utilizzato."), MsgBoxStyle.Critical)
            Cancel = True : Exit Sub
        End If

        ' Name and size are copied into the label before it is serialized. Convert.ToInt32 rounds
        ' a Decimal half to even, so 100.5 becomes 100 and 101.5 becomes 102.
        _Label.Name = txtNome.Text
        _Label.Width = System.Convert.ToInt32(nudWidth.Value)
        _Label.Height = System.Convert.ToInt32(nudHeight.Value)

        Dim strSQL As String
        ' Defaults to the new name, so a new record has equal old and new names. With a row
        ' selected, it holds the stored name, which is used to delete the old file or to target
        ' the UPDATE after a rename.
        Dim strOldName As String = txtNome.Text

        ' The text box is stored as UTF-8 for every label type, not only for serial-text labels.
        _Label.SerialText = System.Text.Encoding.UTF8.GetBytes(txtTestoSeriale.Text)

        If Not SelectedItem Is Nothing Then
            strOldName = SelectedItem.Cells("ETI_NOME").Value.ToString
        End If

        Select Case Common.Source
            Case Common.enSource.File
                ' The new file is written first. The old file is deleted only when the names
                ' differ ignoring case; on a case-insensitive file system, renaming "box" to "BOX"
                ' writes to the same file, which must not then be deleted.
                System.IO.File.WriteAllBytes(AppPath() & "Configuration\Labels\" & txtNome.Text & ".XML", GetLabel)
                If Not String.Equals(strOldName, txtNome.Text, StringComparison.OrdinalIgnoreCase) AndAlso System.IO.File.Exists(AppPath() & "Configuration\Labels\" & strOldName & ".XML") Then
                    System.IO.File.Delete(AppPath() & "Configuration\Labels\" & strOldName & ".XML")
                End If
            Case Common.enSource.DB
                'Procedo con la registrazione 
                If SelectedItem Is Nothing Then
                    'insert row
                    strSQL = "INSERT INTO ETICHETTE(ETI_NOME) VALUES(" & txtNome.QueryValue & ")"
                    ' A new record first gets a row holding only its name, so the UPDATE below
                    ' finds a row keyed by strOldName, which here equals the new name.
                    dm.ExecuteCommand(strSQL)
                End If
                'Update info
                strSQL = "UPDATE ETICHETTE SET ETI_NOME=" & txtNome.QueryValue & ", " &
                            "ETI_CONTENUTO=@Contenuto " &
                            "WHERE ETI_NOME='" & strOldName.Replace("'", "''") & "'"
                ' One statement both renames the row and replaces its content, with the bytes
                ' passed as a parameter.
                dm.ExecuteCommand(strSQL, "@Contenuto", GetLabel())
        End Select

        ' The trimmed name is used to find and select the saved row again after the list is
        ' reloaded.
        Dim stKey As String = txtNome.Text.Trim

        CaricaLista()
        SearchItem(stKey, "ETI_NOME")
        _LastInsertedKey = stKey

    End Sub

    'Gestione Evento Eventuale Cambio Selezione
    Private Sub frmEditEtichette_OnSelection() Handles Me.OnSelection
        ' Resets to a blank label first, so when no row is selected the editor shows an empty
        ' 100x100 label instead of the previous one.
        ClearFields()
        LoadFields()
    End Sub

    'Gestione Evento Undo Modifiche
    Private Sub frmEditEtichette_OnUndo(ByRef Cancel As Boolean) Handles Me.OnUndo
        ' Reloads the selected row's stored content, which drops any unsaved changes held in
        ' _Label.
        LoadFields()
    End Sub

    ''' <summary>
    ''' Only serial labels are scaled. Each dimension is assigned to itself so its setter runs again
    ''' after the scale changes, and then the label is redrawn.
    ''' </summary>
    Private Sub tbZoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbZoom.Scroll
        If _Label.LabelType = ClassEtichetta.enLabelType.Serial Then
            ' The "/" operator divides as floating point, so a trackbar value of 15 gives a scale
            ' of 1.5, not 1.
            ULabelPreview1.Scala = tbZoom.Value / 10
            ULabelPreview1.LabelHeight = ULabelPreview1.LabelHeight
            ULabelPreview1.LabelWidth = ULabelPreview1.LabelWidth
            ULabelPreview1.Redraw(_Label)
        End If
    End Sub

    ''' <summary>
    ''' Width and height edits are written into the label immediately, and the preview is resized
    ''' through the printer interface.
    ''' </summary>
    Private Sub nudWidth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudWidth.ValueChanged
        _Label.Width = System.Convert.ToInt32(nudWidth.Value)
        LabelSizeChanged()
    End Sub

    Private Sub nudHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudHeight.ValueChanged
        _Label.Height = System.Convert.ToInt32(nudHeight.Value)
        LabelSizeChanged()
    End Sub

    ''' <summary>
    ''' Each repaint of the preview draws the Windows layout's elements at scale 1.0 through
    ''' GeneraEtichettaWindows.
    ''' </summary>
    Private Sub ULabelPreview1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ULabelPreview1.Paint
        GeneraEtichettaWindows(sender, e, _Label.WindowsLabel.Elements, Nothing, False, 1.0F)
    End Sub

    ''' <summary>
    ''' Opens the layout editor on the label's Windows document. When it closes, the preview takes
    ''' the layout's size and is invalidated, so Paint draws the result.
    ''' </summary>
    Private Sub btnEditorWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditorWindows.Click
        Dim tmpLayoutGenerator As New LayoutGenerator
        tmpLayoutGenerator.LabelDocument = _Label.WindowsLabel
        tmpLayoutGenerator.ShowDialog()
        tmpLayoutGenerator.Dispose()
        tmpLayoutGenerator = Nothing
        ULabelPreview1.Width = _Label.WindowsLabel.Width
        ULabelPreview1.Height = _Label.WindowsLabel.Height
        ULabelPreview1.Invalidate()
        txtNome.Focus()
    End Sub

    Private Sub RimuoviElemento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        EliminaElemento()
    End Sub

    ''' <summary>
    ''' The Delete key takes the same path as the Delete menu item and the toolbar button.
    ''' </summary>
    Private Sub frmEditEtichette_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyValue
            Case Keys.Delete
                EliminaElemento()
        End Select
    End Sub
End Class
