Imports System.Globalization

Partial Public Module Common

    ''' <summary>
    ''' Reads the server's /Parsers page: one line per parser file, holding its address (absolute,
    ''' or relative to ServerPath), its size in bytes and its publication date (yyyy-MM-dd),
    ''' separated by tabs. A line that does not read so throws, and the caller shows why.
    ''' </summary>
    Public Function ManageHttpResponsePage(ByVal Page As String) As List(Of sParserFile)
        Dim oResult As New List(Of sParserFile)
        For Each sLine As String In Page.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim sFields() As String = sLine.Split(ControlChars.Tab)
            Dim oParserFile As New sParserFile
            oParserFile.Filepath = New Uri(New Uri(ServerPath & "/"), sFields(0).Trim()).ToString()
            oParserFile.Size_byte = Integer.Parse(sFields(1).Trim(), CultureInfo.InvariantCulture)
            oParserFile.PubblicationDate = Date.ParseExact(sFields(2).Trim(), "yyyy-MM-dd", CultureInfo.InvariantCulture)
            oResult.Add(oParserFile)
        Next
        Return oResult
    End Function

End Module
