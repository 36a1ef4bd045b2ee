' Startup entry point: loads saved settings and the interface language, optionally loads a logo,
' and copies the product name and contact details into the shared licensing and core state. It
' then requires administrator rights unless "/NOADMIN" appears on the command line. Only when the
' license check passes does it set the core's mode and hand control to the core's Main.
Imports LanguageInterface.ModuleLanguage
Imports ClassLicense.ModuleCheck

Module ModuleMain

  Private _Settings As ScaleMonitorCore.ClassSettings = New ScaleMonitorCore.ClassSettings

  Sub Main()
    Application.EnableVisualStyles()
    ' Must run before reading _Settings below, because it replaces the default instance with the
    ' loaded configuration.
    InitLanguage()
    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\image.png") Then
      ClassLicense.Common.Logo = Image.FromFile(My.Application.Info.DirectoryPath & "\image.png")
    End If
    ScaleMonitorCore.Common.NomeProgramma = _Settings.Prodotto
    ClassLicense.Common.PhoneNumber = _Settings.Phone
    ClassLicense.Common.EMailAddress = _Settings.Email
    ClassLicense.Common.ApplicationTitle = ScaleMonitorCore.Common.NomeProgramma
    ' This is a case-sensitive substring test on the whole command line.
    If Not Command().Contains("/NOADMIN") Then
      If Not (ScaleMonitorCore.Common.IsUserAdministrator()) Then
        MsgBox(Languages.GetValue("0525", "ATTENZIONE:{0}Avviare il programma come amministratore.").Replace("{0}", ControlChars.NewLine), _
                MsgBoxStyle.Critical, _
                ScaleMonitorCore.Common.NomeProgramma)
        Exit Sub
      End If
    End If
    If CheckLicense(Windows.Forms.Application.ProductName, Windows.Forms.Application.ProductVersion, 822) Then
      ScaleMonitorCore.Common.AppMode = ScaleMonitorCore.Common.eAppMode.WeiMonitor
      ScaleMonitorCore.ModuleMain.Main()
    End If
  End Sub

  Private Sub InitLanguage()
    _Settings = ScaleMonitorCore.ClassSettings.DeserializeConfig(ScaleMonitorCore.Common.SettingsFileName)
    If Not _Settings Is Nothing Then
      InitializeLanguages(ScaleMonitorCore.Common.LanguageFileName, _Settings.SelectedLanguage)
    Else
      InitializeLanguages(ScaleMonitorCore.Common.LanguageFileName, 0)
      _Settings = New ScaleMonitorCore.ClassSettings
    End If
  End Sub

End Module
