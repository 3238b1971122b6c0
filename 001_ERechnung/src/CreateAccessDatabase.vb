''' <summary>
''' Creates a new, empty client database: the file through ADOX, then tblMandant and
''' tblMandantBankverbindung in their version 1 layout. The columns of versions 2 to 4 are added by
''' frmClients' update steps when the database is first loaded.
''' </summary>
Public Class CreateAccessDatabase
    Private _AccessDatabaseFilename As String
    Private _ErrorMessage As String

    ' Version 1 of tblMandant. MndHandelsregister is the old register column that
    ' ClientRepository.ConvertCommercialRegisterV3 copies into MndRegisternummer.
    Private Const _cSqlCreateTableClient As String = "CREATE TABLE tblMandant (
            MndID COUNTER CONSTRAINT PK_tblMandant PRIMARY KEY,
            MndName TEXT(255),
            MndAdresszeile1 TEXT(150),
            MndAdresszeile2 TEXT(150),
            MndAdresszeile3 TEXT(150),
            MndPLZ TEXT(5),
            MndOrt TEXT(60),
            MndBundesland TEXT(40),
            MndLaenderCode TEXT(2),
            MndNameKontaktperson TEXT(255),
            MndTelefon TEXT(40),
            MndEmailAdresse TEXT(150),
            MndUstID TEXT(20),
            MndSteuerNr TEXT(20),
            MndGlaeubigerID TEXT(18),
            MndGeschaeftsleitung TEXT(255),
            MndHandelsregister TEXT(50),
            MndGrundUStBefreiungInland TEXT(255),
            MndGrundUStBefreiungEG TEXT(255),
            MndCreated DATETIME
        )"

    ' Version 1 of tblMandantBankverbindung; MbvKontoinhaber comes with version 4.
    Private Const _cSqlCreateTableBankAccount As String = "CREATE TABLE tblMandantBankverbindung (
            MbvID COUNTER CONSTRAINT PK_tblMandantBankverbindung PRIMARY KEY,
            MbvMndID INTEGER,
            MbvBezeichnung TEXT(100),
            MbvIBAN TEXT(22),
            MbvBIC TEXT(15)
        )"

    Public Property AccessDatabaseFilename As String
        Get
            Return _AccessDatabaseFilename
        End Get
        Set(Value As String)
            _AccessDatabaseFilename = Value
        End Set
    End Property

    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Returns False and sets ErrorMessage when the file or a table cannot be created. The stored
    ''' database version is removed, because it belonged to an earlier database; the new one is at
    ''' version 1, so frmClients runs all update steps on it.
    ''' </summary>
    Public Function CreateDatabase() As Boolean
        Dim Created As Boolean
        Dim ConnectionStringBuilder As New OleDb.OleDbConnectionStringBuilder
        ConnectionStringBuilder.Provider = "Microsoft.ACE.OLEDB.12.0"
        ConnectionStringBuilder.DataSource = _AccessDatabaseFilename
        Dim ConnectionString As String = ConnectionStringBuilder.ToString()

        Try
            Dim Catalog As Object = CreateObject("ADOX.Catalog")
            Catalog.Create(ConnectionString)
            Catalog = Nothing

            Using conn As New OleDb.OleDbConnection(ConnectionString)
                conn.Open()
                CreateTable(conn, _cSqlCreateTableClient)
                CreateTable(conn, _cSqlCreateTableBankAccount)
            End Using

            DeleteVBSetting(GetRegKeyDatabaseVersion())
            Created = True
        Catch ex As Exception
            _ErrorMessage = ex.Message
        End Try

        Return Created
    End Function

    Private Sub CreateTable(conn As OleDb.OleDbConnection, sqlCreateString As String)
        Using sqlCreateCommand As New OleDb.OleDbCommand()
            sqlCreateCommand.CommandText = sqlCreateString
            sqlCreateCommand.CommandType = CommandType.Text
            sqlCreateCommand.Connection = conn
            sqlCreateCommand.ExecuteNonQuery()
        End Using
    End Sub
End Class
