' Reads and writes the bank accounts of clients in the tblMandantBankverbindung table through OLE
' DB, with one short-lived connection per call. The constructor fetches the connection string
' once, and every method then opens its own connection, runs one parameterized command and closes
' it through Using blocks. Rows are mapped into BankAccountModel objects whose Client holds only
' the client Id, and NULL name, IBAN or BIC columns leave those properties unset. Writes report
' success only when exactly one row changed, and any database exception is rethrown unchanged to
' the caller.
Imports System.Data.OleDb
Public Class BankAccountRepository
    Private _ConnectionString As String
    Private _ErrorMessage As String
    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property
    Public Sub New()

        Functions.GetApplicationName()

        ' The connection string is read once here and reused by every method, so each call opens a
        ' fresh connection against the same database.
        _ConnectionString = Functions.GetConnectionStringAccess()

    End Sub
    ''' <summary>
    ''' Returns an empty list, never Nothing, when the client has no rows; each matching row becomes
    ''' its own model in reader order.
    ''' </summary>
    Public Function GetBankAccountsByClientId(ByVal MandantId As Integer) As List(Of BankAccountModel)
        Dim sqlSelect As String

        sqlSelect = "SELECT * FROM tblMandantBankverbindung WHERE MbvMndID = @Id"

        Dim BankAccounts As New List(Of BankAccountModel)
        Dim BankAccount As New BankAccountModel
        Dim Client As ClientModel

        Using conn As New OleDbConnection(_ConnectionString)

            Try

                conn.Open()

                Using cmd As New OleDbCommand()

                    cmd.CommandText = sqlSelect
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = conn
                    cmd.Parameters.Add("@Id", OleDbType.Integer).Value = MandantId

                    Using reader As OleDbDataReader = cmd.ExecuteReader()

                        If reader.HasRows Then
                            Do While reader.Read()
                                ' A new model per row is required, because reusing one instance
                                ' would make every list entry point to the last row read.
                                BankAccount = New BankAccountModel
                                With BankAccount
                                    .Id = CInt(reader("MbvID"))

                                    ' Only the client Id is filled in, so callers needing other
                                    ' client data must load it elsewhere.
                                    Client = New ClientModel
                                    Client.Id = CInt(reader("MbvMndID"))
                                    .Client = Client

                                    ' NULL columns are skipped rather than converted, so those
                                    ' properties keep the model's default values.
                                    If reader("MbvBezeichnung") IsNot System.DBNull.Value Then
                                        .BankAccountName = reader("MbvBezeichnung").ToString()
                                    End If
                                    If reader("MbvIBAN") IsNot System.DBNull.Value Then
                                        .IBAN = reader("MbvIBAN").ToString()
                                    End If
                                    If reader("MbvBIC") IsNot System.DBNull.Value Then
                                        .BIC = reader("MbvBIC").ToString()
                                    End If
                                End With
                                BankAccounts.Add(BankAccount)
                            Loop
                        End If

                    End Using

                End Using

            Catch ex As Exception

                ' The catch adds nothing: the exception goes up with its original stack trace, and
                ' the Using blocks still close the connection.
                Throw
            End Try

        End Using

        Return BankAccounts

    End Function

    ''' <summary>
    ''' If no row matches, the fresh model created above is returned instead of Nothing, so callers
    ''' must check its Id; if several rows matched, the last one read wins.
    ''' </summary>
    Public Function GetBankAccountById(ByVal Id As Integer) As BankAccountModel
        Dim sqlSelect As String
        Dim BankAccount As New BankAccountModel
        Dim Client As ClientModel

        sqlSelect = "SELECT * FROM tblMandantBankverbindung WHERE MbvID = @Id"

        Using conn As New OleDbConnection(_ConnectionString)

            Try

                conn.Open()

                Using cmd As New OleDbCommand()

                    cmd.CommandText = sqlSelect
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = conn
                    cmd.Parameters.Add("@Id", OleDbType.Integer).Value = Id

                    Using reader As OleDbDataReader = cmd.ExecuteReader()

                        If reader.HasRows Then
                            Do While reader.Read()
                                BankAccount = New BankAccountModel
                                With BankAccount
                                    .Id = CInt(reader("MbvID"))
                                    Client = New ClientModel
                                    Client.Id = CInt(reader("MbvMndID"))
                                    .Client = Client
                                    If reader("MbvBezeichnung") IsNot System.DBNull.Value Then
                                        .BankAccountName = reader("MbvBezeichnung").ToString()
                                    End If
                                    If reader("MbvIBAN") IsNot System.DBNull.Value Then
                                        .IBAN = reader("MbvIBAN").ToString()
                                    End If
                                    If reader("MbvBIC") IsNot System.DBNull.Value Then
                                        .BIC = reader("MbvBIC").ToString()
                                    End If
                                End With

                            Loop
                        End If
                    End Using

                End Using

            Catch ex As Exception
                Throw
            End Try

        End Using

        Return BankAccount

    End Function

    ''' <summary>
    ''' Returns True when another account of the same client already uses this IBAN. With
    ''' BankAccountId 0 or below every row counts, as for a new account; with BankAccountId 5, row 5
    ''' is left out, so saving account 5 with its own IBAN returns False.
    ''' </summary>
    Public Function ExistsIBAN(ByVal BankAccountId As Integer, ByVal ClientId As Integer, ByVal IBAN As String) As Boolean

        Dim result As Boolean
        Dim sqlSelect As String

        sqlSelect = GetSqlSelectStringBankAccountId(BankAccountId)

        Using connPrep As New OleDbConnection(_ConnectionString)

            Try
                connPrep.Open()

                Using cmdPrep As New OleDbCommand()
                    cmdPrep.CommandText = sqlSelect
                    cmdPrep.CommandType = CommandType.Text
                    cmdPrep.Connection = connPrep
                    ' OLE DB binds parameters by position, not by name, so they are added in the
                    ' same order as the placeholders in the built SQL: @IBAN, @MndID, then @ID.
                    cmdPrep.Parameters.Add("@IBAN", OleDbType.VarChar, 22).Value = IBAN
                    cmdPrep.Parameters.Add("@MndID", OleDbType.Integer).Value = ClientId
                    ' The @ID parameter is only added when the SQL contains the extra clause;
                    ' adding it otherwise would give the command more parameters than
                    ' placeholders.
                    If BankAccountId > 0 Then
                        cmdPrep.Parameters.Add("@ID", OleDbType.Integer, 0).Value = BankAccountId
                    End If

                    Using reader As OleDbDataReader = cmdPrep.ExecuteReader()
                        If reader.HasRows Then
                            reader.Read()
                            ' COUNT(*) always yields one row, so the HasRows check only guards;
                            ' result stays False when the count is 0.
                            If CInt(reader("Anzahl")) > 0 Then
                                result = True
                            End If
                        End If
                    End Using

                End Using

            Catch ex As Exception
                Throw
            End Try

        End Using

        Return result

    End Function
    ''' <summary>
    ''' Builds the duplicate-IBAN count query and appends the exclusion clause only for a positive
    ''' Id, in step with the parameter list in ExistsIBAN.
    ''' </summary>
    Private Function GetSqlSelectStringBankAccountId(ByVal BankAccountId As Integer) As String
        Dim sqlSelect As String
        sqlSelect = "SELECT COUNT(*) AS Anzahl FROM tblMandantBankverbindung WHERE MbvIBAN= @IBAN AND MbvMndID=@MndID"
        If BankAccountId > 0 Then
            sqlSelect += " AND MbvID <> @ID "
        End If
        Return sqlSelect
    End Function
    ''' <summary>
    ''' Returns True only when exactly one row was removed; an Id with no matching row gives False
    ''' rather than an error.
    ''' </summary>
    Public Function DeleteBankAccountById(ByVal Id As Integer) As Boolean
        Dim result As Boolean
        Dim sqlDelete As String

        sqlDelete = "DELETE FROM tblMandantBankverbindung WHERE MbvID=@ID"

        Using conn As New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using cmd As New OleDbCommand()

                    cmd.CommandText = sqlDelete
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@ID", OleDbType.Integer, 0).Value = Id
                    cmd.Connection = conn

                    Dim recordsAffected As Integer = cmd.ExecuteNonQuery()

                    If recordsAffected = 1 Then
                        result = True

                    End If
                End Using
            Catch ex As Exception
                Throw
            End Try

        End Using

        Return result

    End Function

    ''' <summary>
    ''' Every field comes from the model, and BankAccount.Client must be set, or reading Client.Id
    ''' throws. The model's Id is not changed, because the generated key is not read back after the
    ''' insert.
    ''' </summary>
    Public Function InsertBankAccount(ByRef BankAccount As BankAccountModel) As Boolean
        Dim result As Boolean
        Dim sqlInsert As String

        sqlInsert = "INSERT INTO tblMandantBankverbindung (
           MbvMndID, MbvBezeichnung, MbvIBAN, MbvBIC
        ) VALUES (
            @MndID,
            @Bezeichnung,
            @IBAN,
            @BIC
        )"
        Using conn As New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using cmd As New OleDbCommand()

                    cmd.CommandText = sqlInsert
                    cmd.CommandType = CommandType.Text
                    ' Parameter order must follow the column list in the INSERT, since OLE DB
                    ' ignores the parameter names.
                    cmd.Parameters.Add("@MndID", OleDbType.Integer, 0).Value = BankAccount.Client.Id
                    cmd.Parameters.Add("@Bezeichnung", OleDbType.VarChar, 100).Value = BankAccount.BankAccountName
                    cmd.Parameters.Add("@IBAN", OleDbType.VarChar, 22).Value = BankAccount.IBAN
                    ' An empty or missing BIC is stored as NULL, so reading it back leaves BIC
                    ' unset instead of holding an empty string.
                    If String.IsNullOrEmpty(BankAccount.BIC) Then
                        cmd.Parameters.Add("@BIC", OleDbType.VarChar, 15).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@BIC", OleDbType.VarChar, 15).Value = BankAccount.BIC
                    End If
                    cmd.Connection = conn

                    Dim recordsAffected As Integer = cmd.ExecuteNonQuery()

                    ' Any count other than 1 yields False, so False means no row was written and
                    ' not a database error, which would have been thrown instead.
                    If recordsAffected = 1 Then
                        result = True

                    End If
                End Using
            Catch ex As Exception
                Throw
            End Try

        End Using

        Return result

    End Function
    ''' <summary>
    ''' Overwrites all four columns of the row whose MbvID equals BankAccount.Id, including the
    ''' client, so an incomplete model wipes stored values; returns False when no row has that Id.
    ''' </summary>
    Public Function UpdateBankAccount(ByRef BankAccount As BankAccountModel) As Boolean
        Dim result As Boolean
        Dim sqlUpdate As String

        sqlUpdate = "UPDATE tblMandantBankverbindung SET 
            MbvMndID= @MndID,
            MbvBezeichnung= @Bezeichnung,
            MbvIBAN= @IBAN,
            MbvBIC= @BIC
        WHERE MbvID=@ID"
        Using conn As New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using cmd As New OleDbCommand()

                    cmd.CommandText = sqlUpdate
                    cmd.CommandType = CommandType.Text
                    cmd.Parameters.Add("@MndID", OleDbType.Integer, 0).Value = BankAccount.Client.Id
                    cmd.Parameters.Add("@Bezeichnung", OleDbType.VarChar, 100).Value = BankAccount.BankAccountName
                    cmd.Parameters.Add("@IBAN", OleDbType.VarChar, 22).Value = BankAccount.IBAN
                    ' Same NULL rule as in the insert: an empty BIC clears the column.
                    If String.IsNullOrEmpty(BankAccount.BIC) Then
                        cmd.Parameters.Add("@BIC", OleDbType.VarChar, 15).Value = System.DBNull.Value
                    Else
                        cmd.Parameters.Add("@BIC", OleDbType.VarChar, 15).Value = BankAccount.BIC
                    End If
                    ' @ID is added last because its placeholder comes last in the SQL, after the
                    ' SET values; positional binding would otherwise swap values.
                    cmd.Parameters.Add("@ID", OleDbType.Integer, 0).Value = BankAccount.Id
                    cmd.Connection = conn

                    Dim recordsAffected As Integer = cmd.ExecuteNonQuery()

                    If recordsAffected = 1 Then
                        result = True

                    End If
                End Using
            Catch ex As Exception
                Throw
            End Try

        End Using

        Return result

    End Function
End Class
