' A user control that edits a LabelQrcode's X/Y position, cell size, text and macro name, writing
' each change straight back to the object passed to the constructor. The constructor copies the
' object's values into the controls while the loading flag keeps the numeric handlers from writing
' them back. It then fills the macro list from Common.Macros and selects the stored macro.
Option Explicit On
Imports System.Windows.Forms

Public Class ULabelQr

    Private MyQrCode As LabelQrcode = Nothing
    ''' <summary>
    ''' Stays True from the start of the constructor until the controls are filled, so the X, Y and
    ''' size handlers ignore those initial assignments.
    ''' </summary>
    Dim loading As Boolean = False

    Private Sub nudX_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudX.ValueChanged
        If Not loading Then MyQrCode.X = CInt(nudX.Value)
    End Sub

    Private Sub nudY_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudY.ValueChanged
        If Not loading Then MyQrCode.Y = CInt(nudY.Value)
    End Sub

    Public Sub New(ByVal _Qrcode As LabelQrcode)
        loading = True
        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

        If Me.DesignMode Then Return

        MyQrCode = _Qrcode
        nudX.Value = MyQrCode.X
        nudY.Value = MyQrCode.Y
        nudSize.Value = MyQrCode.CellSize
        txtQrCode.Text = MyQrCode.Testo

        CaricaMacro()
        ' Setting SelectedItem raises cbMacro_SelectedIndexChanged, which stores the same name
        ' again; with no stored macro the combo keeps no selection.
        If Not String.IsNullOrEmpty(MyQrCode.Macro) Then cbMacro.SelectedItem = MyQrCode.Macro
        loading = False
    End Sub
    Public Sub New()
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub CaricaMacro()
        Dim lst As List(Of Common.stMacro) = Common.Macros

        cbMacro.Items.Clear()
        ' The blank first entry lets the user clear the macro, which is saved as String.Empty.
        cbMacro.Items.Add("")
        For Each it As Common.stMacro In lst
            cbMacro.Items.Add(it.Name)
        Next

    End Sub

    Private Sub cbMacro_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMacro.SelectedIndexChanged
        If cbMacro.SelectedItem Is Nothing Then Return

        If Not String.IsNullOrEmpty(CStr(cbMacro.SelectedItem)) Then
            MyQrCode.Macro = CStr(cbMacro.SelectedItem)
        Else
            MyQrCode.Macro = String.Empty
        End If

    End Sub

    Private Sub cbMacro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbMacro.KeyPress
        For iCont As Integer = 0 To cbMacro.Items.Count - 1
            ' The match ignores case and removes "@[", so pressing "x" selects the first item such
            ' as "@[X1".
            If cbMacro.Items(iCont).ToString.Replace("@[", "").ToLower.StartsWith(e.KeyChar.ToString.ToLower) Then
                cbMacro.SelectedItem = cbMacro.Items(iCont)
                Exit For
            End If
        Next
    End Sub

    Private Sub ULabelQr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Traduzione dei testi dei controlli
        If LanguageInterface.ModuleLanguage.Languages Is Nothing Then Exit Sub
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
    End Sub

    Private Sub txtQrCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQrCode.TextChanged
        MyQrCode.Testo = txtQrCode.Text
    End Sub

    Private Sub nudSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudSize.ValueChanged
        If Not loading Then MyQrCode.CellSize = CInt(nudSize.Value)
    End Sub
End Class
