Imports System.IO
Imports System.Threading.Tasks
Imports DataManager
Imports Xunit

Public Class DatabaseTests

    ' An empty database file, named by the program's own kind of
    ' connection string (backslash path); alerts off so that a failure cannot stop the run with a message box.
    Private Shared Function NewDatabase() As DataManager.DataManager
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, "data.mdb"), New Byte() {})
        InitializeConnectionString("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & "\data.mdb;Persist Security Info=False")
        Return New DataManager.DataManager With {.ShowAlerts = DataManager.Common.enAlertType.None}
    End Function

    ' The SQL that 011's ClassActivity.UpdateDatabase, Common.UpdateDatabase, WriteToDb and the duplicate check send.
    <Fact>
    Public Sub WeighingTableIsCreatedUpgradedFilledAndSearched()
        Using db As DataManager.DataManager = NewDatabase()
            ' No CREATE has run yet, so this query is expected to give Nothing rather than an
            ' empty table; the program's upgrade code reads that as a missing table.
            Assert.Null(db.ExecuteQuery("SELECT NULL FROM [DATA]"))
            ' The column list is built with a comma after every column; for example, i = 7 gives "
            ' [DATA07] varchar(50),".
            Dim Query As String = "CREATE TABLE DATA ([Scale] varchar(50), [Date] INT, [Time] INT,"
            For i As Integer = 1 To 20
                Query &= String.Format(" [DATA{0}] varchar(50),", i.ToString.PadLeft(2, "0"c))
            Next
            ' Substring drops the one trailing comma before the closing parenthesis is added, so
            ' the statement ends with "varchar(50))".
            db.ExecuteCommand(Query.Substring(0, Query.Length - 1) & ")")
            ' A query on a column that is not there also gives Nothing, and that result is what
            ' leads to adding the ID column.
            Assert.Null(db.ExecuteQuery("SELECT TOP 1 [ID] FROM [DATA]"))
            db.ExecuteCommand("ALTER TABLE [DATA] ADD COLUMN [ID] COUNTER")

            Assert.Null(db.ExecuteQuery("SELECT TOP 1 [DATA21] FROM [DATA]"))
            ' Plain {0} gives two digits here because i starts at 21, so these names match the
            ' "00" format used for DATA01 to DATA20 and in the INSERT.
            For i As Integer = 21 To 50
                db.ExecuteCommand(String.Format("ALTER TABLE [DATA] ADD [DATA{0}] varchar(50)", i))
            Next

            ' Two rows with different weights let the search on DATA03 tell a match from a
            ' non-match.
            For Each weight As String In {"12.5", "13.0"}
                Dim sbQuery As New Text.StringBuilder("INSERT INTO [DATA] (Scale, [Date], [Time], ")
                For i As Integer = 1 To 50
                    sbQuery.AppendFormat(" [DATA{0}]", i.ToString("00"))
                    If i < 50 Then sbQuery.Append(",")
                Next
                ' Date and Time are sent as unquoted integers because the table declares them INT.
                sbQuery.Append(") VALUES (" & "'Bilancia 1', 20240131, 101500, ")
                ' DATA01, DATA02 and DATA03 get 'L1', 'kg' and the weight, so the weight lands in
                ' DATA03.
                sbQuery.Append(" 'L1',  'kg',  '" & weight & "', ")
                ' The 47 empty strings fill DATA04 to DATA50, making 3 + 47 = 50 values for the 50
                ' named columns.
                For i As Integer = 3 To 49
                    sbQuery.Append(" '', ")
                Next
                ' Trim removes the space after the last comma, so the comma is the final character
                ' and the next Substring drops it.
                Query = sbQuery.ToString.Trim
                db.ExecuteCommand(Query.Substring(0, Query.Length - 1) & ")")
            Next

            Dim found As DataTable = db.ExecuteQuery("SELECT [Scale]  FROM [Data]  WHERE [DATA03] = '12.5'")
            Assert.Equal("Bilancia 1", found.Rows(0)("Scale"))
            ' An absent value gives an empty table rather than Nothing, which is how a search with
            ' no match differs from a failed one.
            Assert.Equal(0, db.ExecuteQuery("SELECT [Scale]  FROM [Data]  WHERE [DATA03] = '14.0'").Rows.Count)
            Assert.Equal(1, db.ExecuteQuery("SELECT TOP 1 [DATA21] FROM [DATA]").Rows.Count)
            Dim ids As DataTable = db.ExecuteQuery("SELECT [ID], [Date] FROM [DATA] ORDER BY [ID]")
            ' CLng makes the comparison independent of the integer type the provider returns for
            ' the autonumber.
            Assert.Equal({1L, 2L}, ids.Rows.Cast(Of DataRow).Select(Function(r) CLng(r("ID"))))
            Assert.Equal(20240131, CInt(ids.Rows(0)("Date")))
        End Using
    End Sub

    ' The SQL that 010's frmEditEtichette (CheckDB, OnSave, Clone, OnDelete) and Common.GetLabelFromName send.
    <Fact>
    Public Sub LabelIsStoredListedReadRenamedAndDeleted()
        Using db As DataManager.DataManager = NewDatabase()
            Assert.Null(db.ExecuteQuery("SELECT NULL FROM ETICHETTE"))
            ' ETI_CONTENUTO is an OLEOBJECT column, so it holds the label as raw bytes.
            db.ExecuteCommand("CREATE TABLE [ETICHETTE] ( [ETI_NOME] VARCHAR(50), [ETI_CONTENUTO] OLEOBJECT)")
            ' Once the table exists, the same probe gives zero rows instead of Nothing.
            Assert.Equal(0, db.ExecuteQuery("SELECT NULL FROM ETICHETTE").Rows.Count)

            Dim label As Byte() = Text.Encoding.UTF8.GetBytes("<ClassEtichetta><Name>Box</Name></ClassEtichetta>")
            db.ExecuteCommand("INSERT INTO ETICHETTE(ETI_NOME) VALUES('Box')")
            ' The bytes go in through the @Contenuto parameter rather than inside the SQL text,
            ' after the INSERT has created the row by name.
            db.ExecuteCommand("UPDATE ETICHETTE SET ETI_CONTENUTO=@Contenuto WHERE ETI_NOME='Box'", "@Contenuto", label)
            db.ExecuteCommand("INSERT INTO ETICHETTE(ETI_NOME) VALUES('Alpha')")
            ' ORDER BY puts Alpha first; Alpha never gets content, which shows that a row with
            ' only a name still lists.
            Dim list As DataTable = db.ExecuteQuery("SELECT ETI_NOME, ETI_CONTENUTO FROM ETICHETTE ORDER BY ETI_NOME")
            Assert.Equal({"Alpha", "Box"}, list.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ETI_NOME"))))
            Dim stored As Byte() = db.ExecuteQuery("SELECT ETI_CONTENUTO FROM ETICHETTE WHERE ETI_NOME='Box'").Rows(0)("ETI_CONTENUTO")
            ' The stored bytes must read back unchanged.
            Assert.Equal(label, stored)

            Dim renamed As Byte() = Text.Encoding.UTF8.GetBytes("<ClassEtichetta><Name>O'Brien</Name></ClassEtichetta>")
            ' The doubled quote in 'O''Brien' stores the name O'Brien, and the rename and the new
            ' content are written in one statement.
            db.ExecuteCommand("UPDATE ETICHETTE SET ETI_NOME='O''Brien', ETI_CONTENUTO=@Contenuto WHERE ETI_NOME='Box'", "@Contenuto", renamed)
            Assert.Equal(0, db.ExecuteQuery("SELECT NULL FROM ETICHETTE WHERE ETI_NOME='Box'").Rows.Count)
            Assert.Equal(renamed, db.ExecuteQuery("SELECT ETI_CONTENUTO FROM ETICHETTE WHERE ETI_NOME='O''Brien'").Rows(0)("ETI_CONTENUTO"))

            db.ExecuteCommand("DELETE FROM ETICHETTE WHERE ETI_NOME='O''Brien'")
            Assert.Equal(0, db.ExecuteQuery("SELECT NULL FROM ETICHETTE WHERE ETI_NOME='O''Brien'").Rows.Count)
        End Using
    End Sub

    ' CheckDB reads Nothing as "no table"; with ShowAlerts None a failing command returns without a message box.
    <Fact>
    Public Sub FailuresGiveNothingAndStaySilent()
        Using db As DataManager.DataManager = NewDatabase()
            Assert.Null(db.ExecuteQuery("SELECT NULL FROM ETICHETTE"))
            ' Task.Run with a 10-second Wait turns a blocking message box into a failed assertion
            ' instead of a hung test run.
            Assert.True(Task.Run(Sub() db.ExecuteCommand("DELETE FROM ETICHETTE WHERE ETI_NOME='Box'")).Wait(10000))
        End Using
    End Sub

End Class
