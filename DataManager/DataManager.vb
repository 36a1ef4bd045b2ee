Imports System.Data.OleDb

''' <summary>
''' Runs the program's SQL on the database named by InitializeConnectionString. Errors are shown in a
''' message box unless ShowAlerts is None.
''' </summary>
Public Class DataManager
    Implements IDisposable

    ''' <summary>
    ''' The connection string is copied once, when the object is built. A later
    ''' InitializeConnectionString call does not change instances that already exist.
    ''' </summary>
    Private ReadOnly _ConnectionString As String
    Private _ShowAlerts As Common.enAlertType = Common.enAlertType.MessageBox

    Public Sub New()
        _ConnectionString = DefaultConnectionString
    End Sub

    Public ReadOnly Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
    End Property

    Public Property ShowAlerts() As Common.enAlertType
        Get
            Return _ShowAlerts
        End Get
        Set(ByVal value As Common.enAlertType)
            _ShowAlerts = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when the query fails, for example on a missing table.
    ''' </summary>
    Public Function ExecuteQuery(ByVal Query As String) As DataTable
        ' The table starts empty, so a query that matches no rows returns an empty table. A query
        ' that fails returns Nothing, and that is how a caller tells the two apart.
        Dim result As New DataTable
        Try
            ' Each call opens and closes its own connection. The Using blocks close it even when
            ' Open or Fill throws.
            Using connection As New OleDbConnection(_ConnectionString)
                Using adapter As New OleDbDataAdapter(Query, connection)
                    connection.Open()
                    adapter.Fill(result)
                End Using
            End Using
        Catch ex As Exception
            result = Nothing
            Alert(ex)
        End Try
        Return result
    End Function

    Public Sub ExecuteCommand(ByVal Query As String)
        ' Passing Nothing as the parameter name means no parameter is added to the command.
        ExecuteCommand(Query, Nothing, Nothing)
    End Sub

    Public Sub ExecuteCommand(ByVal Query As String, ByVal ParameterName As String, ByVal Value As Byte())
        Try
            Using connection As New OleDbConnection(_ConnectionString)
                Using command As New OleDbCommand(Query, connection)
                    ' OLE DB binds parameters by position, not by name, so the value fills the
                    ' first ? placeholder in the query.
                    If ParameterName IsNot Nothing Then command.Parameters.AddWithValue(ParameterName, Value)
                    connection.Open()
                    ' When the command fails, the exception goes only to Alert. The caller gets no
                    ' other sign that it failed.
                    command.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            Alert(ex)
        End Try
    End Sub

    Private Sub Alert(ByVal ex As Exception)
        If _ShowAlerts <> Common.enAlertType.None Then
            ' Only the exception message is shown, under a fixed heading.
            MsgBox("QUERY ERROR:" & vbNewLine & ex.Message, MsgBoxStyle.Critical)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
