Namespace Database
    ''' <summary>
    ''' Runs SQL over one SQLite or MySQL connection; Using it closes the connection.
    ''' </summary>
    Public Class DbExecutor
        Implements IDisposable

        Public Enum DbTypeEnum
            Sqlite
            Mysql
        End Enum

        Private ReadOnly mConnection As DbConnection

        Public Sub New(dbType As DbTypeEnum, connectionString As String)
            If dbType = DbTypeEnum.Sqlite Then
                mConnection = New Mono.Data.Sqlite.SqliteConnection(connectionString)
            Else
                mConnection = New MySqlConnector.MySqlConnection(connectionString)
            End If
            CmdHelper = New CommandHelper(mConnection)
        End Sub

        ''' <summary>Builds commands on this executor's connection.</summary>
        Public ReadOnly Property CmdHelper As CommandHelper

        Public Sub Open()
            mConnection.Open()
        End Sub

        Public Sub Close()
            mConnection.Close()
        End Sub

        ''' <summary>
        ''' Runs sql and returns the rows it reads, an empty table when it reads none. With
        ''' nothingOnError a failure returns Nothing instead of throwing.
        ''' </summary>
        Public Function ExecuteDataTable(sql As String, nothingOnError As Boolean) As DataTable
            Try
                Using cmd = mConnection.CreateCommand()
                    cmd.CommandText = sql
                    Dim table As New DataTable
                    Using reader = cmd.ExecuteReader()
                        table.Load(reader)
                    End Using
                    Return table
                End Using
            Catch ex As DbException When nothingOnError
                Return Nothing
            End Try
        End Function

        ''' <summary>Runs a command from CmdHelper and returns the number of rows it changed.</summary>
        Public Function ExecuteNonQuery(cmd As DbCommand) As Integer
            Using cmd
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            mConnection.Dispose()
        End Sub
    End Class

    Public Class CommandHelper
        Private ReadOnly mConnection As DbConnection

        Friend Sub New(connection As DbConnection)
            mConnection = connection
        End Sub

        ''' <summary>
        ''' One INSERT into tableName: the dictionary's keys are the columns and its values go in as
        ''' parameters.
        ''' </summary>
        Public Function Insert(tableName As String, values As Dictionary(Of String, String)) As DbCommand
            Dim cmd = mConnection.CreateCommand()
            For Each pair In values
                Dim p = cmd.CreateParameter()
                p.ParameterName = "@p" & cmd.Parameters.Count
                p.Value = pair.Value
                cmd.Parameters.Add(p)
            Next
            Dim columns = String.Join(", ", values.Keys.Select(Function(k) $"`{k}`"))
            Dim names = String.Join(", ", cmd.Parameters.Cast(Of DbParameter).Select(Function(p) p.ParameterName))
            cmd.CommandText = $"INSERT INTO `{tableName}` ({columns}) VALUES ({names})"
            Return cmd
        End Function
    End Class
End Namespace
