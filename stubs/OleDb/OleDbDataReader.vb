' Stands in for System.Data.OleDb.OleDbDataReader: reads the rows of a SELECT run by OleDbCommand
' from SQLite, column by name.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly _SqliteCommand As Mono.Data.Sqlite.SqliteCommand
        Private ReadOnly _SqliteReader As Mono.Data.Sqlite.SqliteDataReader

        Friend Sub New(SqliteCommand As Mono.Data.Sqlite.SqliteCommand, SqliteReader As Mono.Data.Sqlite.SqliteDataReader)
            _SqliteCommand = SqliteCommand
            _SqliteReader = SqliteReader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return _SqliteReader.HasRows
            End Get
        End Property

        ''' <summary>
        ''' The column's value in the current row, DBNull.Value for NULL. Column names are matched
        ''' without regard to case, as in Access.
        ''' </summary>
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return _SqliteReader.GetValue(_SqliteReader.GetOrdinal(name))
            End Get
        End Property

        Public Function Read() As Boolean
            Return _SqliteReader.Read()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _SqliteReader.Dispose()
            _SqliteCommand.Dispose()
        End Sub
    End Class

End Namespace
