' Stands in for System.Data.OleDb.OleDbCommand with the Microsoft Access engine: hands the
' command's Access SQL to SQLite, translated by AccessSql where SQLite reads it otherwise, and binds
' the parameters by position as OLE DB does.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Private ReadOnly _Parameters As New OleDbParameterCollection

        Public Property CommandText As String
        ''' <summary>Only CommandType.Text is used; the value is not looked at.</summary>
        Public Property CommandType As CommandType
        Public Property Connection As OleDbConnection

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _Parameters
            End Get
        End Property

        ''' <summary>
        ''' Returns the number of rows changed, and 0 for CREATE and ALTER. A text that SQLite runs
        ''' as several statements (ALTER TABLE with several columns) runs as one transaction, so
        ''' it changes all or nothing, as in Access.
        ''' </summary>
        Public Function ExecuteNonQuery() As Integer
            Dim Count As Integer
            Dim Statements As List(Of String) = Translate()
            Try
                Using Transaction = Connection.SqliteConnection.BeginTransaction()
                    For Each Statement In Statements
                        Using SqliteCommand = CreateSqliteCommand(Statement)
                            Count = SqliteCommand.ExecuteNonQuery()
                        End Using
                    Next
                    Transaction.Commit()
                End Using
            Catch ex As Mono.Data.Sqlite.SqliteException
                Throw OleDbException.FromSqlite(ex)
            End Try
            Return Count
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Dim Statements As List(Of String) = Translate()
            Dim SqliteCommand = CreateSqliteCommand(Statements(0))
            Try
                Return New OleDbDataReader(SqliteCommand, SqliteCommand.ExecuteReader())
            Catch ex As Mono.Data.Sqlite.SqliteException
                SqliteCommand.Dispose()
                Throw OleDbException.FromSqlite(ex)
            End Try
        End Function

        ''' <summary>
        ''' Like OLE DB, a placeholder without a parameter is an error; the names of the
        ''' placeholders and of the parameters are not compared.
        ''' </summary>
        Private Function Translate() As List(Of String)
            Dim PlaceholderCount As Integer
            Dim Statements As List(Of String) = AccessSql.Translate(CommandText, PlaceholderCount)
            If PlaceholderCount > _Parameters.Parameters.Count Then
                Throw New OleDbException("Für mindestens einen erforderlichen Parameter wurde kein Wert angegeben.", OleDbException.ErrorParameterMissing, Nothing)
            End If
            Return Statements
        End Function

        Private Function CreateSqliteCommand(Statement As String) As Mono.Data.Sqlite.SqliteCommand
            Dim SqliteCommand = Connection.SqliteConnection.CreateCommand()
            SqliteCommand.CommandText = Statement
            For Each Parameter In _Parameters.Parameters
                Dim SqliteParameter = SqliteCommand.CreateParameter()
                SqliteParameter.DbType = Parameter.DbType
                SqliteParameter.Value = If(Parameter.Value, DBNull.Value)
                SqliteCommand.Parameters.Add(SqliteParameter)
            Next
            Return SqliteCommand
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
