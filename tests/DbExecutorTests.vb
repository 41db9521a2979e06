''' <summary>
''' Runs DbExecutor on a temporary SQLite file: creates a table, inserts through CmdHelper, checks
''' both error modes of ExecuteDataTable, then reads the row back through a new connection.
''' </summary>
Public Class DbExecutorTests
    <Fact>
    Public Sub InsertTakesItsValuesAsParametersAndFailuresReturnNothingOnlyWhenAsked()
        Dim file = Path.GetTempFileName()
        Using db As New DbExecutor(DbExecutor.DbTypeEnum.Sqlite, "Data Source=" & file)
            db.Open()
            Assert.NotNull(db.ExecuteDataTable("CREATE TABLE t (ID INTEGER PRIMARY KEY AUTOINCREMENT, GUID TEXT, `Note` TEXT)", True))
            ' Sent as a parameter, the quote and semicolon are stored as they are, which the final
            ' assertion checks.
            Dim values As New Dictionary(Of String, String) From {{"GUID", "g1"}, {"Note", "it's; DROP TABLE t"}}
            Assert.Equal(1, db.ExecuteNonQuery(db.CmdHelper.Insert("t", values)))
            Assert.Null(db.ExecuteDataTable("SELECT * FROM missing", True))
            Assert.ThrowsAny(Of DbException)(Function() db.ExecuteDataTable("SELECT * FROM missing", False))
            db.Close()
        End Using
        Dim rows = RowsOf(New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file), "t", "g1").Rows
        Assert.Equal("it's; DROP TABLE t", rows(0)("Note"))
        IO.File.Delete(file)
    End Sub
End Class
