''' <summary>
''' Editor control that binds one LabelText's position, font, stretch, text, macro and multiline
''' settings to form controls. The constructor copies the model into the controls while Loading is
''' True, and then each change handler writes its control's value back to the same LabelText.
''' Loading is also raised briefly while the text box is rewritten in uppercase, so that handlers do
''' not fire in a loop. Changing the font resets both stretch values, and choosing a macro clears
''' the literal text.
''' </summary>
Public Class ULabelText

#Region "Dichiarazione Variabili"

	Dim MyText As LabelText = Nothing
    ''' <summary>
    ''' While True, change handlers leave MyText untouched, so values set by code are not written
    ''' back to the model.
    ''' </summary>
    Dim Loading As Boolean = False

#End Region

#Region "Funzioni"

    Public Sub New(ByVal _MyText As LabelText)

        ' This call is required by the Windows Form Designer.
        Loading = True
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Me.DesignMode Then Exit Sub

        MyText = _MyText
		' The font table has to be bound before SelectedIndex is restored below.
		LoadDDLFont()
		nudX.Value = MyText.X
		nudY.Value = MyText.Y
		nudStretchX.Value = MyText.Stretch_X
		nudStretchY.Value = MyText.Stretch_Y

		Try
			' An index that falls outside the bound table throws, so the model falls back to font
			' 0 with no visible selection.
			ddlFont.SelectedIndex = MyText.Font
		Catch ex As Exception
			MyText.Font = 0
			ddlFont.SelectedItem = Nothing
		End Try

		txtTesto.Text = MyText.Text

        ' The list must be filled before a saved macro name can be selected; the leading empty
        ' entry means no macro.
        CaricaMacro()
        If String.IsNullOrEmpty(MyText.Macro) = False Then
            cbMacro.SelectedItem = MyText.Macro
        End If

		'Multiline
        chkMultiline.Checked = MyText.Multiline
        nudMultilineWidth.Value = MyText.MultilineWidth
        nudInterlinea.Value = MyText.MultilineInterline

        ' From here on, every user edit is written back to MyText.
        Loading = False
    End Sub

    Private Sub CaricaMacro()
        Dim objMacro As List(Of Common.stMacro) = Common.Macros
        Dim tmp As Common.stMacro
        cbMacro.Items.Clear()

        'Aggiunge l'elemento vuoto
        cbMacro.Items.Add("")

        For Each tmp In objMacro
            cbMacro.Items.Add(tmp.Name)
        Next

    End Sub

    Private Sub LoadDDLFont()
        ddlFont.DisplayMember = "Desc"
        ddlFont.DataSource = MyText.FontsTable
    End Sub
#End Region

#Region "EventCode"

    Private Sub nudX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudX.ValueChanged
        If Not Loading Then MyText.X = nudX.Value
    End Sub

    Private Sub nudY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudY.ValueChanged
        If Not Loading Then MyText.Y = nudY.Value
    End Sub

    Private Sub ddlFont_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlFont.SelectedIndexChanged
		If Not Loading Then
			MyText.Font = ddlFont.SelectedIndex
			' Runs the text handler again, so the text is checked against GetUppercase once more
			' after the font change.
			txtTesto_TextChanged(txtTesto, New EventArgs)

            ' The stretch values set here reach MyText through their own ValueChanged handlers,
            ' because Loading is False at this point.
            If MyText.Font = 0 Then
                ' Font 0: stretch 9 x 9
                nudStretchX.Value = 9
                nudStretchY.Value = 9
            Else
                ' Other fonts: stretch 1 x 1
                nudStretchX.Value = 1
                nudStretchY.Value = 1
            End If
        End If

	End Sub

    Private Sub txtTesto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTesto.TextChanged
        If Not Loading Then
            If MyText.GetUppercase Then
                ' Assigning Text moves the caret, so its position is saved and restored, and
                ' Loading stops the nested TextChanged from running this block again.
                Dim i As Integer = txtTesto.SelectionStart
                Loading = True
                txtTesto.Text = txtTesto.Text.ToUpper
                txtTesto.SelectionStart = i
                Loading = False
            End If
            MyText.Text = txtTesto.Text
        End If
    End Sub

    Private Sub nudStretchX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudStretchX.ValueChanged
        If Not Loading Then MyText.Stretch_X = nudStretchX.Value
    End Sub

    Private Sub nudStretchY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudStretchY.ValueChanged
        If Not Loading Then MyText.Stretch_Y = nudStretchY.Value
    End Sub

    Private Sub cbMacro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMacro.SelectedIndexChanged
        ' This handler has no Loading guard, so restoring the macro in the constructor also
        ' empties the text box, though not MyText.Text.
        If cbMacro.SelectedItem Is Nothing Then Exit Sub

        If String.IsNullOrEmpty(cbMacro.SelectedItem) = False Then
            txtTesto.Text = ""
            MyText.Macro = cbMacro.SelectedItem
        Else
            ' Choosing the empty entry removes the macro but leaves the text as it is.
            MyText.Macro = String.Empty
        End If
    End Sub

    Private Sub cbMacro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbMacro.KeyPress
        Dim i As Integer
        For i = 0 To cbMacro.Items.Count - 1
            ' Selects the first item whose name, once any "@[" is removed, starts with the typed
            ' character, ignoring case; for example, typing "c" finds "@[Code".
            If cbMacro.Items(i).ToString.Replace("@[", "").ToLower.StartsWith(e.KeyChar.ToString.ToLower) Then
                cbMacro.SelectedItem = cbMacro.Items(i)
                Exit For
            End If
        Next
    End Sub

    Private Sub btnStrutturaEAN_Click(sender As Object, e As EventArgs) Handles btnStrutturaEAN.Click
        Using f As New FormbBarcodeStructure
            f.BarcodeStructure = MyText.MacroStructure

            ' The edited structure is saved only when the dialog returns OK; Using disposes the
            ' dialog in every case.
            If f.ShowDialog = DialogResult.OK Then
                MyText.MacroStructure = f.BarcodeStructure
            End If
        End Using
    End Sub


    Private Sub chkMultiline_CheckedChanged(sender As Object, e As EventArgs) Handles chkMultiline.CheckedChanged
        ' Visibility is updated even while loading, so the initial Checked value shows or hides
        ' the width and interline fields.
        lblMultilineWidth.Visible = chkMultiline.Checked
        nudMultilineWidth.Visible = chkMultiline.Checked
        lblInterlinea.Visible = chkMultiline.Checked
        nudInterlinea.Visible = chkMultiline.Checked

        If Not (Loading) Then
            MyText.Multiline = chkMultiline.Checked
        End If
    End Sub

    Private Sub nudMultilineWidth_ValueChanged(sender As Object, e As EventArgs) Handles nudMultilineWidth.ValueChanged
        If Not (Loading) Then
            MyText.MultilineWidth = nudMultilineWidth.Value
        End If
    End Sub

    Private Sub nudInterlinea_ValueChanged(sender As Object, e As EventArgs) Handles nudInterlinea.ValueChanged
        If Not (Loading) Then
            MyText.MultilineInterline = nudInterlinea.Value
        End If
    End Sub

    Private Sub ULabelText_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Captions are translated only when a language list exists and a language is selected.
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing AndAlso LanguageInterface.ModuleLanguage.Languages.SelectedLanguage IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If
    End Sub

#End Region

End Class
