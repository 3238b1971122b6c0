' Stands in for System.Data.OleDb.OleDbConnection with the Microsoft Access engine (provider
' Microsoft.ACE.OLEDB.12.0): opens the SQLite file named by the connection string's Data Source
' through Mono.Data.Sqlite. The Provider is not looked at.
Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' One open database file; commands run on it through their Connection property.
    ''' </summary>
    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private ReadOnly _ConnectionString As String
        Private _SqliteConnection As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(connectionString As String)
            _ConnectionString = connectionString
        End Sub

        Friend ReadOnly Property SqliteConnection As Mono.Data.Sqlite.SqliteConnection
            Get
                Return _SqliteConnection
            End Get
        End Property

        ''' <summary>
        ''' Like the Access engine, and unlike SQLite, a missing file is an error and is not created.
        ''' </summary>
        Public Sub Open()
            Dim FileName As String = GetDataSource(_ConnectionString)
            If String.IsNullOrEmpty(FileName) OrElse Not IO.File.Exists(FileName) Then
                Throw New OleDbException($"Die Datei '{FileName}' wurde nicht gefunden.", OleDbException.ErrorFail, Nothing)
            End If

            Dim SqliteConnectionString As New Common.DbConnectionStringBuilder
            SqliteConnectionString("Data Source") = FileName
            _SqliteConnection = New Mono.Data.Sqlite.SqliteConnection(SqliteConnectionString.ConnectionString)
            _SqliteConnection.Open()
        End Sub

        ''' <summary>
        ''' Reads the Data Source key of an OLE DB connection string; ADOX.Catalog uses it too.
        ''' </summary>
        Friend Shared Function GetDataSource(connectionString As String) As String
            Dim Builder As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim DataSource As Object = Nothing
            Builder.TryGetValue("Data Source", DataSource)
            Return CStr(DataSource)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _SqliteConnection IsNot Nothing Then
                _SqliteConnection.Dispose()
                _SqliteConnection = Nothing
            End If
        End Sub
    End Class

End Namespace
