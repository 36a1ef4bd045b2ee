Public Module Common

    Public Enum enAlertType
        None
        MessageBox
    End Enum

    Friend DefaultConnectionString As String = String.Empty

    ''' <summary>
    ''' Sets the connection string that every DataManager created afterwards with New() uses.
    ''' </summary>
    Public Sub InitializeConnectionString(ByVal ConnectionString As String)
        DefaultConnectionString = ConnectionString
    End Sub

End Module
