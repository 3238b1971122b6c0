' Stands in for ADOX.Catalog (Microsoft ADO Ext. for DDL and Security), as made by
' CreateObject("ADOX.Catalog"): Create makes a new, empty database file, here an SQLite file, at
' the connection string's Data Source, for the OleDb stand-in to open.
Namespace Global.ADOX

    <Runtime.InteropServices.ProgId("ADOX.Catalog")>
    Public Class Catalog

        ''' <summary>
        ''' Like ADOX, an existing file is an error and stays as it is.
        ''' </summary>
        Public Sub Create(ConnectString As String)
            Dim FileName As String = System.Data.OleDb.OleDbConnection.GetDataSource(ConnectString)
            If IO.File.Exists(FileName) Then
                Throw New Runtime.InteropServices.COMException($"Die Datenbank '{FileName}' ist bereits vorhanden.", &H80040E17)
            End If

            Dim SqliteConnectionString As New Data.Common.DbConnectionStringBuilder
            SqliteConnectionString("Data Source") = FileName
            Using Connection As New Mono.Data.Sqlite.SqliteConnection(SqliteConnectionString.ConnectionString)
                Connection.Open()
                ' SQLite writes a file only when something is written; VACUUM writes the empty
                ' database's header.
                Using Command = Connection.CreateCommand()
                    Command.CommandText = "VACUUM"
                    Command.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class

End Namespace
