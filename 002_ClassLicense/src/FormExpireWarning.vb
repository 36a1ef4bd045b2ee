''' <summary>
''' Warns that the license expires in DaysLeft days, so callers must set DaysLeft before showing the
''' form. The message is filled on Shown rather than Load, so a value set after construction is
''' still used. Load localizes the controls through CercaControlli. Renew opens FormRegistra
''' modally, disposes it through Using and then closes this form, while Next simply closes it.
''' </summary>
Public Class FormExpireWarning

    Private m_DaysLeft As Integer = 0

    Property DaysLeft() As Integer
        Get
            Return m_DaysLeft
        End Get
        Set(ByVal value As Integer)
            m_DaysLeft = value
        End Set
    End Property

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Me.Close()
    End Sub


    Private Sub btnRenew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenew.Click
        Using FormLicenza As New FormRegistra
            FormLicenza.ShowDialog()
        End Using
        Me.Close()
    End Sub

    Private Sub FormExpireWarning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.CercaControlli(Me)
    End Sub


    Private Sub FormExpireWarning_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        lblText.Text = String.Format(LanguageInterface.ModuleLanguage.Languages.GetValue("LIC059", "La licenza scadrà tra {0} giorni."), DaysLeft.ToString())
    End Sub
End Class
