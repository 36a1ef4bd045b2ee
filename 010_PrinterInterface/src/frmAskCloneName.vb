''' <summary>
''' Modal dialog that collects a name: SelectedName reads and writes the text box directly, and the
''' caller reads DialogResult to tell OK from Cancel.
''' </summary>
Public Class frmAskCloneName
    Property SelectedName As String
        Get
            Return txtName.Text
        End Get
        Set(value As String)
            txtName.Text = value
        End Set
    End Property

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enter in the text box goes through the OK button's click handler, so both ways of confirming
    ''' return DialogResult.OK.
    ''' </summary>
    Private Sub txtName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button1.PerformClick()
        End If
    End Sub

    Private Sub frmAskCloneName_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Control captions are handed to the selected language only when a language set is loaded.
        If LanguageInterface.ModuleLanguage.Languages IsNot Nothing Then
            LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
        End If
    End Sub
End Class
