' Creates the shared language collection from a file and selects a language, falling back to the
' first when out of range.
Imports System.Windows.Forms, System.IO

Public Module ModuleLanguage
    Public Languages As CLanguages = Nothing

    Public Sub InitializeLanguages(ByVal _FilePath As String, ByVal _SelectedLanguageIndex As Integer)
        Languages = New CLanguages(_FilePath)
        Languages.SetSelectedLanguage(_SelectedLanguageIndex)
    End Sub

End Module
