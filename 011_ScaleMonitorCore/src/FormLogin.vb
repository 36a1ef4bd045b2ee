' Shows a password prompt whose outcome the caller reads from DialogResult. The caller sets
' Password to the expected value, already encoded. On login, the typed text is encoded with
' Common.EncodePassword and compared to it. A match sets LoginAccettato and closes the form, and
' FormClosed turns that flag into OK or Cancel.
Imports System.Windows.Forms
Imports LanguageInterface

Public Class FormLogin

    Private LoginAccettato As Boolean = False
    Private _Password As String = String.Empty

    Public Property Password() As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property

    Private Sub btnLogin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        ' Both sides are compared in encoded form, so Password must be set to an encoded value
        ' before the form is shown.
        If _Password = Common.EncodePassword(txtPassword.Text) Then
            LoginAccettato = True
            Me.Close()
        Else
            'cerca nelle risorse il msgBox
            MsgBox(Languages.GetValue("0377", "Password Error!"), MsgBoxStyle.Critical)
            LoginAccettato = False
            ' On a mismatch the form stays open, and the box is cleared and refocused for another
            ' attempt.
            txtPassword.Text = ""
            Me.ActiveControl = txtPassword
        End If

    End Sub

    Private Sub FormLogin_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Any close without a matching password, including Escape or the window's close box,
        ' yields Cancel.
        If LoginAccettato Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Private Sub FormLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'lingue
        Languages.SelectedLanguage.CercaControlli(Me)

        Me.ActiveControl = txtPassword

    End Sub

    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
        ' Key value 13 is Enter and 27 is Escape.
        Select Case e.KeyValue
            Case 13
                ' invio
                btnLogin_Click(Me, Nothing)

            Case 27
                ' escape: the form has no exit button, so the key stands for it
                btnEsci_Click(Me, Nothing)
                Return

        End Select
    End Sub

    Private Sub btnEsci_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub chkMostraCaratteri_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkMostraCaratteri.CheckedChanged
        If chkMostraCaratteri.Checked = True Then
            txtPassword.PasswordChar = ""
        Else
            txtPassword.PasswordChar = "•"
        End If
    End Sub
End Class
