Partial Public Class FormWizard
    Inherits System.Windows.Forms.Form

#Region "Public Enums - Eventi Threads - Objects"

    Public Enum eInstallazione As Integer

        Lingua
        Bilancia
        Funzionamento
        Salvataggio

    End Enum

    Public Enum eFunzionamento As Integer

        Richiesta
        Ascolto
        Totalizzazione

    End Enum

#End Region

    ' ritorna il percorso fisico deve essere salvato il file ed il nome del file

    ''' <summary>
    ''' Swaps the last three characters of the stored path for the first three of the chosen type,
    ''' lowercased: "C:\Data\pesate.txt" with "CSV..." becomes "C:\Data\pesate.csv". Item texts need
    ''' at least three characters.
    ''' </summary>
    Private Sub ddlTipoFileSalvataggio_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlTipoFileSalvataggio.SelectedIndexChanged

        ' devo cambiare il percorso del file
        If m_PathSalvataggioFile <> "" Then

            ' carico il path del file
            m_PathSalvataggioFile = m_PathSalvataggioFile.Substring(0, m_PathSalvataggioFile.Length - 3) & _
                ddlTipoFileSalvataggio.Text.Substring(0, 3).ToLower

            ' lo scrivo nella label
            lblPathFile.Text = m_PathSalvataggioFile

        Else
            ' With no path chosen yet there is nothing to rename, so the label is just cleared.
            lblPathFile.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Manual mode asks for a file, automatic mode for a folder; cancelling either dialog keeps the
    ''' previous path.
    ''' </summary>
    Private Sub btnSelezionaPathSalvataggio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelezionaPathSalvataggio.Click

        ' se è selezionato il tipo di salvataggio manuale
        If rdbSalvataggioFileSelezionato.Checked Then

            ' chiede il path del file
            Dim Dialog As New SaveFileDialog
            Dim tipoFile As String = ""

            ' carico il tipo di file txt o csv
            If ddlTipoFileSalvataggio.Text.StartsWith("TXT") Then
                tipoFile = "Text File |*.txt"
            Else
                tipoFile = "Csv File |*.csv"
            End If

            Dialog.Filter = tipoFile

            ' se ha scelto un file valido
            If Dialog.ShowDialog = DialogResult.OK Then
                ' setta il file nella label ed in memoria
                SetFileSalvataggio(Dialog.FileName)
            End If
            Dialog.Dispose()

        End If

        If rdbSalvataggioFileAutomatico.Checked Then

            ' chiede il path del file
            Dim folderDialog As New FolderBrowserDialog

            ' se ha scelto un file valido
            If folderDialog.ShowDialog = DialogResult.OK Then
                ' setta il file nella label ed in memoria
                SetFileSalvataggio(folderDialog.SelectedPath)
            End If
            folderDialog.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Creates the Data folder before storing it, so the stored path exists; this runs on both
    ''' checking and unchecking.
    ''' </summary>
    Private Sub chkSalvataggioFileSeparati_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSalvataggioFileSeparati.CheckedChanged

        ' se non è mai stata creata la directory data la crea
        If Not IO.Directory.Exists(Common.AppPath & "\Data") Then
            IO.Directory.CreateDirectory(Common.AppPath & "\Data")
        End If

        ' carica il percorso del file da salvare
        SetFileSalvataggio(Common.AppPath & "\Data")

    End Sub

    Private Sub chkStampa_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStampa.CheckedChanged

        ' Print options are editable only while printing is enabled.
        gbStampa.Enabled = chkStampa.Checked

    End Sub

    Private Sub chkStampaFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStampaFile.CheckedChanged

        gbStampaFile.Enabled = chkStampaFile.Checked

    End Sub


End Class
