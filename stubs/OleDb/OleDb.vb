' Stand-in for the Jet/OLE DB engine, which Mono lacks (its System.Data.OleDb throws NotImplementedException).
' It declares only the OleDb members that this project calls and runs the SQL on SQLite (Mono.Data.Sqlite)
' in the file that the connection string's Data Source names. Of the SQL it changes only what SQLite would
' otherwise refuse or do differently: SELECT TOP n becomes LIMIT n, and an ID column added as COUNTER or
' INT IDENTITY PRIMARY KEY is numbered from the rowid.
' Linked as a Compile item into the projects that use OleDb; a type in the project's own source wins over the
' framework's type of the same name.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnectionStringBuilder
        Inherits Global.System.Data.Common.DbConnectionStringBuilder

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Property Provider() As String
            Get
                Return GetValue("Provider")
            End Get
            Set(ByVal value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource() As String
            Get
                Return GetValue("Data Source")
            End Get
            Set(ByVal value As String)
                Me("Data Source") = value
            End Set
        End Property

        Private Function GetValue(ByVal keyword As String) As String
            Dim value As Object = Nothing
            If TryGetValue(keyword, value) Then Return CStr(value)
            Return String.Empty
        End Function
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _DataSource As String
        Private _Engine As SqliteConnection = Nothing

        Public Sub New(ByVal connectionString As String)
            _DataSource = New OleDbConnectionStringBuilder(connectionString).DataSource
        End Sub

        Public ReadOnly Property DataSource() As String
            Get
                Return _DataSource
            End Get
        End Property

        Public ReadOnly Property State() As ConnectionState
            Get
                If _Engine Is Nothing Then Return ConnectionState.Closed
                Return _Engine.State
            End Get
        End Property

        Friend ReadOnly Property Engine() As SqliteConnection
            Get
                Return _Engine
            End Get
        End Property

        ' The program's paths use backslashes; the SQLite library opens the file by its name on this system.
        Public Sub Open()
            Dim b As New SqliteConnectionStringBuilder()
            b.DataSource = _DataSource.Replace("\"c, IO.Path.DirectorySeparatorChar)
            _Engine = New SqliteConnection(b.ConnectionString)
            _Engine.Open()
        End Sub

        Public Sub Close()
            If _Engine IsNot Nothing Then _Engine.Dispose()
            _Engine = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly _Command As SqliteCommand
        Private ReadOnly _Connection As OleDbConnection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _Command = New SqliteCommand(ToSqlite(cmdText))
            _Connection = connection
        End Sub

        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return _Command.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            _Command.Connection = _Connection.Engine
            Return _Command.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            _Command.Connection = _Connection.Engine
            Return _Command.ExecuteScalar()
        End Function

        Friend Function Fill(ByVal dataTable As DataTable) As Integer
            _Command.Connection = _Connection.Engine
            Using adapter As New SqliteDataAdapter(_Command)
                Return adapter.Fill(dataTable)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _Command.Dispose()
        End Sub

        Private Shared Function ToSqlite(ByVal sql As String) As String
            Dim m As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then Return String.Format("SELECT {0} LIMIT {1}", m.Groups(2).Value, m.Groups(1).Value)
            m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+(?:COLUMN\s+)?(\S+)\s+(?:COUNTER|INT\s+IDENTITY\s+PRIMARY\s+KEY)\s*$", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim table As String = m.Groups(1).Value, column As String = m.Groups(2).Value
                Dim trigger As String = "[" & (table & "_" & column).Replace("[", "").Replace("]", "") & "_COUNTER]"
                Return String.Format("ALTER TABLE {0} ADD COLUMN {1} INTEGER; UPDATE {0} SET {1} = rowid; " &
                                     "CREATE TRIGGER {2} AFTER INSERT ON {0} BEGIN UPDATE {0} SET {1} = NEW.rowid WHERE rowid = NEW.rowid; END",
                                     table, column, trigger)
            End If
            Return sql
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly _SelectCommand As OleDbCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            _SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return _SelectCommand.Fill(dataTable)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _SelectCommand.Dispose()
        End Sub
    End Class

End Namespace
