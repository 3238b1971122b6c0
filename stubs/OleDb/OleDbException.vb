' Stands in for System.Data.OleDb.OleDbException: an error of the Access engine, with the OLE DB
' HResult that callers test.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbException
        Inherits Exception

        ''' <summary>E_FAIL, for every error without a code of its own.</summary>
        Friend Const ErrorFail As Integer = &H80004005
        ''' <summary>ALTER TABLE ... ADD COLUMN named a column that the table already has.</summary>
        Friend Const ErrorColumnExists As Integer = &H80040E21
        ''' <summary>The command has more placeholders than parameters.</summary>
        Friend Const ErrorParameterMissing As Integer = &H80040E10

        Friend Sub New(message As String, errorCode As Integer, innerException As Exception)
            MyBase.New(message, innerException)
            HResult = errorCode
        End Sub

        ''' <summary>
        ''' Turns an error of SQLite into the one the Access engine gives for the same fault.
        ''' </summary>
        Friend Shared Function FromSqlite(ex As Mono.Data.Sqlite.SqliteException) As OleDbException
            Dim ErrorCode As Integer = ErrorFail
            If ex.Message.IndexOf("duplicate column name", StringComparison.OrdinalIgnoreCase) >= 0 Then
                ErrorCode = ErrorColumnExists
            End If
            Return New OleDbException(ex.Message, ErrorCode, ex)
        End Function
    End Class

End Namespace
