' Provides a dialog for composing a barcode structure string by appending entries to a text box.
' On load, macro names and AI names from Common fill two lists. Double-clicking a macro appends
' its name as it is; double-clicking an AI appends it in parentheses, first replacing a "y"
' placeholder with a value the user types in. The stop button appends "^". Callers read the
' composed text through BarcodeStructure after the dialog closes with OK.
Imports Common
Public Class FormbBarcodeStructure

    ''' <summary>
    ''' Loaded lazily and only once per form instance, then shared by CaricaAI and
    ''' IsAIVariabileLength so both use the same entries.
    ''' </summary>
    Private AI_List As List(Of AI)

    Public Property BarcodeStructure() As String
        Get
            Return txtStruttura.Text
        End Get
        Set(ByVal value As String)
            txtStruttura.Text = value
        End Set
    End Property

    Private Sub FormEANStructure_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CaricaMacro()
        CaricaAI()

        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If
    End Sub

    Private Sub lstMacros_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMacros.MouseDoubleClick
        ' With no selection the text is left unchanged.
        If lstMacros.SelectedIndices.Count = 0 Then Exit Sub
        txtStruttura.Text &= lstMacros.SelectedItem.ToString
        txtStruttura.Focus()
        ' Moves the caret to the end so that further typing continues after the appended text.
        txtStruttura.SelectionStart = txtStruttura.Text.Length
    End Sub

    Private Sub lstAI_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAI.MouseDoubleClick
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If

        If lstAI.SelectedIndices.Count = 0 Then Exit Sub
        Dim AI As String = lstAI.SelectedItem.ToString
        ' Every "y" in the name is replaced. For example, an item "39y" with input "2" appends
        ' "(392)"; an empty or cancelled input appends nothing.
        If AI.Contains("y") Then
            Dim m As String = InputBox("Inserire il valore di y:")
            If String.IsNullOrEmpty(m) Then Exit Sub
            AI = AI.Replace("y", m)
        End If

        txtStruttura.Text &= "(" & AI & ")"
        txtStruttura.Focus()
        txtStruttura.SelectionStart = txtStruttura.Text.Length

        ' Looks up the original list text rather than the substituted value, because only that
        ' matches a name in AI_List.
        Dim VariableLength As Boolean = IsAIVariabileLength(lstAI.SelectedItem.ToString)
        If VariableLength AndAlso LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            MsgBox(LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI023", "L' AI scelto ha lunghezza variabile, sopo aver impostato il valore, premere il pulsante '|' per aggiungere un terminatore."), MsgBoxStyle.Information, LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("PRI099", "Attenzione"))
        ElseIf VariableLength Then
            MsgBox("L' AI scelto ha lunghezza variabile, sopo aver impostato il valore, premere il pulsante '|' per aggiungere un terminatore.", MsgBoxStyle.Information, "Attenzione")
        End If
    End Sub

    Private Sub cmdSalva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSalva.Click
        ' OK tells the caller to read BarcodeStructure; Cancel leaves the caller to ignore it.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub cmdStopChar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStopChar.Click
        txtStruttura.Text &= "^"
        txtStruttura.Focus()
        txtStruttura.SelectionStart = txtStruttura.Text.Length
    End Sub

    Private Sub CaricaMacro()
        lstMacros.Items.Clear()
        For Each m As stMacro In Common.Macros
            lstMacros.Items.Add(m.Name)
        Next
    End Sub

    Private Sub CaricaAI()
        lstAI.Items.Clear()
        If AI_List Is Nothing Then AI_List = Common.GetAIs()
        For Each m As AI In AI_List
            lstAI.Items.Add(m.Name)
        Next
    End Sub

    Private Function IsAIVariabileLength(ByVal AIName As String) As Boolean
        Dim bRet As Boolean = False
        If AI_List Is Nothing Then AI_List = Common.GetAIs()
        For Each m As AI In AI_List
            ' The match is case-insensitive; a name not found leaves the result False.
            If m.Name.ToLower = AIName.ToLower Then
                bRet = m.VariableLength
                Exit For
            End If
        Next
        Return bRet
    End Function
End Class
