' Shows an About dialog with the product title, version and current year, plus two localized
' buttons. The info button builds a multi-line summary from the fields of
' ModuleLicense.LicenseInfo, or a single demo notice in demo mode. The revoke button appears only
' outside demo mode. It hides this dialog, shows FormRevoke modally and restarts the application
' when that dialog returns OK. Clicking the picture or the product label closes the dialog.
Imports System.IO
Imports System.Reflection

Public NotInheritable Class FormAboutBox

    Private Sub FormAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.DoubleBuffered = True

        'Set the title of the form.
        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = "Info"

        ' The label holds three lines: the product title, then "v. " followed by the version, then
        ' the year read from the system clock, so the year follows the date of each run.
        LabelProductName.Text = Common.GetProductTitle & ControlChars.NewLine & String.Format("v. {0}", Application_ProductVersion) & ControlChars.NewLine & Now.Year & " All Right Reserved"


        ' Each caption is looked up by a key, and the text passed alongside it is the default.
        btnInfoLic.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("LIC054", "License Info")

        btnRevoca.Text = LanguageInterface.ModuleLanguage.Languages.GetValue("LIC055", "Revoke License")

        ' In demo mode this code leaves the revoke button's visibility unchanged.
        If Not ModuleCheck.IsDemoMode Then
            btnRevoca.Visible = True
        End If
    End Sub


    Private Sub btnInfoLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfoLic.Click


        Dim sMessage As String = String.Empty

        If ModuleCheck.IsDemoMode Then
            sMessage = LanguageInterface.ModuleLanguage.Languages.GetValue("LIC044", "DEMO Version")
        Else
            ' Each license field gets its own line, formatted as a localized label, a space and
            ' the value.
            sMessage &= String.Format("{0} {1}{2}", LanguageInterface.ModuleLanguage.Languages.GetValue("LIC046", "ID Licenza:"), ModuleLicense.LicenseInfo.ID, ControlChars.NewLine)
            ' Activation and expiry are stored as integers and are turned into dates by
            ' GetDateFromInt before being printed as short dates in the current culture.
            sMessage &= String.Format("{0} {1}{2}", LanguageInterface.ModuleLanguage.Languages.GetValue("LIC047", "Attivazione:"), ModuleLicense.GetDateFromInt(ModuleLicense.LicenseInfo.ActivationDate).ToShortDateString, ControlChars.NewLine)
            sMessage &= String.Format("{0} {1}{2}", LanguageInterface.ModuleLanguage.Languages.GetValue("LIC048", "Scadenza:"), ModuleLicense.GetDateFromInt(ModuleLicense.LicenseInfo.ExpireDate).ToShortDateString, ControlChars.NewLine)
            sMessage &= String.Format("{0} {1}{2}", LanguageInterface.ModuleLanguage.Languages.GetValue("LIC049", "Bilance:"), ModuleLicense.LicenseInfo.Scales, ControlChars.NewLine)
            ' The mode is shown through the description from the eModes enum rather than as its
            ' raw number.
            sMessage &= String.Format("{0} {1}{2}", LanguageInterface.ModuleLanguage.Languages.GetValue("LIC050", "Modalità:"), ModuleLicense.GetEnumDescription(ModuleLicense.LicenseInfo.Mode, GetType(ModuleLicense.eModes)), ControlChars.NewLine)
            sMessage &= String.Format("{0} {1}", LanguageInterface.ModuleLanguage.Languages.GetValue("LIC051", "Moduli:"), ModuleLicense.LicenseInfo.Modules, ControlChars.NewLine)
        End If

        MsgBox(sMessage, MsgBoxStyle.Information)

    End Sub

    Private Sub btnRevoca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevoca.Click

        ' The About box is hidden first so that it does not stay on screen behind the modal revoke
        ' dialog.
        Me.Visible = False

        Dim frmRevoke As New FormRevoke
        ' When the revoke dialog returns OK, it is disposed before Application.Restart closes and
        ' relaunches the program. Exit Sub then skips the second disposal below.
        If frmRevoke.ShowDialog = Windows.Forms.DialogResult.OK Then
            frmRevoke.Dispose()
            frmRevoke = Nothing
            Application.Restart()
            Exit Sub
        End If
        frmRevoke.Dispose()
        frmRevoke = Nothing
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        e.Graphics.CompositingQuality = Drawing2D.CompositingQuality.HighSpeed
        ' SourceCopy writes the image pixels without blending them with what lies beneath.
        e.Graphics.CompositingMode = Drawing2D.CompositingMode.SourceCopy
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
    End Sub
    Private Sub PictureBox1_Click(sender As Object, e As System.EventArgs) Handles PictureBox1.Click
        Me.Close()
    End Sub


    Private Sub LabelProductName_Click(sender As Object, e As System.EventArgs) Handles LabelProductName.Click
        Me.Close()
    End Sub
End Class
