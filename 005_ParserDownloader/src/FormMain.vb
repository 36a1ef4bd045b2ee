''' <summary>
''' Lists the parser files on the server, one UcParserItem each: its image downloads that file
''' (and shows whether the file is new or already in the local parser folder), "Download all"
''' downloads every one.
''' </summary>
Public Class FormMain

    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each oParserFile As sParserFile In GetParserFileOnServer(True)
            pnlParsers.Controls.Add(New UcParserItem(oParserFile))
        Next
    End Sub

    Private Sub btnDownloadAll_Click(sender As Object, e As EventArgs) Handles btnDownloadAll.Click
        For Each oItem As UcParserItem In pnlParsers.Controls
            oItem.StartDownload()
        Next
    End Sub

End Class
