' Reads, writes and deletes rows of the Access table tblMandant through OleDb and maps each row
' onto a ClientModel, plus a few one-off statements that add columns or copy data between columns.
' Every method builds its own SQL text, opens a fresh OleDbConnection from the connection string
' stored by the constructor, runs one command and closes the connection again, so no connection or
' transaction spans two calls. The read methods share SetMandant to copy columns onto the model.
' The insert and update methods bind the model's fields as parameters. ConvertCommercialRegisterV3
' depends on AddColumnsV3 having run first, because it writes to the MndRegisternummer column that
' AddColumnsV3 creates.
Imports System.Data.OleDb

Public Class ClientRepository
    ''' <summary>
    ''' Set once in the constructor and then only read; each data method opens its own connection
    ''' from it.
    ''' </summary>
    Dim _ConnectionString As String
    ''' <summary>
    ''' Backing field for ErrorMessage; no method in this class assigns it, so the property returns
    ''' whatever default the field holds.
    ''' </summary>
    Dim _ErrorMessage As String

    ''' <summary>
    ''' Failures are not reported through this property; every method rethrows its exception to the
    ''' caller instead.
    ''' </summary>
    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' The connection string is fetched once here, so a change to it only takes effect for
    ''' repositories created afterwards.
    ''' </summary>
    Public Sub New()
        _ConnectionString = GetConnectionStringAccess()
    End Sub

    ''' <summary>
    ''' Returns one ClientModel per row of tblMandant, in whatever order the database delivers them,
    ''' because the query has no ORDER BY. An empty table yields an empty list, never Nothing.
    ''' </summary>
    Public Function GetAllClients() As List(Of ClientModel)
        Dim Clients = New List(Of ClientModel)
        Dim Client As ClientModel

        ' SELECT * is needed because SetMandant reads columns by name, and every column it reads
        ' must exist in the result or the reader throws.
        Dim sqlSelectString As String = "SELECT * FROM tblMandant"

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)
            Try
                conn.Open()
                Using sqlSelectCommand As New OleDbCommand()
                    sqlSelectCommand.CommandText = sqlSelectString
                    sqlSelectCommand.CommandType = CommandType.Text
                    sqlSelectCommand.Connection = conn
                    Using myreader As OleDbDataReader = sqlSelectCommand.ExecuteReader()
                        ' A new model is created on each pass of the loop, so each list entry is a
                        ' separate object and no field values carry over from the previous row.
                        If myreader.HasRows Then
                            While myreader.Read()
                                Client = New ClientModel()
                                ' The key is set here rather than in SetMandant, so SetMandant can
                                ' be reused by both read methods without touching Id.
                                Client.Id = Convert.ToInt32(myreader("MndID"))
                                SetMandant(myreader, Client)
                                Clients.Add(Client)
                            End While
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' Throw without an argument rethrows the original exception with its stack trace;
                ' the surrounding Using still closes the connection on the way out.
                Throw
            End Try
        End Using
        Return Clients
    End Function

    ''' <summary>
    ''' Looks up a single client by key. When no row matches, the freshly constructed ClientModel is
    ''' returned with none of its fields set from the database, so callers cannot tell "not found"
    ''' from the return value being Nothing.
    ''' </summary>
    Public Function GetClientById(Id As Integer) As ClientModel
        ' Id is an Integer, so its decimal text is appended directly to the SQL; for example Id 7
        ' gives "SELECT * FROM tblMandant WHERE MndID = 7".
        Dim sqlselectstring As String = "SELECT * FROM tblMandant WHERE MndID = " & Id
        Dim Client = New ClientModel()
        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)
            Try
                conn.Open()
                Using sqlSelectCommand As New OleDbCommand()
                    sqlSelectCommand.CommandText = sqlselectstring
                    sqlSelectCommand.CommandType = CommandType.Text
                    sqlSelectCommand.Connection = conn
                    Using myreader As OleDbDataReader = sqlSelectCommand.ExecuteReader()
                        If myreader.HasRows Then
                            ' Only the first returned row is read and mapped; any further rows are
                            ' ignored.
                            myreader.Read()
                            Client.Id = Convert.ToInt32(myreader("MndID"))
                            SetMandant(myreader, Client)

                        End If
                    End Using
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Using
        ' The same model instance is returned whether or not a row was found; it is filled only
        ' when HasRows was True.
        Return Client
    End Function

    ''' <summary>
    ''' Copies the current reader row onto Client column by column. The reader must already be
    ''' positioned on a row by Read. A column holding DBNull is skipped, which leaves the matching
    ''' model property at whatever value it had before. Every column named here must exist in the
    ''' query result, otherwise the reader indexer throws.
    ''' </summary>
    Public Sub SetMandant(ByRef reader As OleDbDataReader, Client As ClientModel)

        ' Each text column is copied through ToString only when it is not DBNull; an empty string
        ' in the database is still copied as an empty string.
        If Not reader("MndName") Is DBNull.Value Then
            Client.ClientName = reader("MndName").ToString()
        End If

        If Not reader("MndAdresszeile1") Is DBNull.Value Then
            Client.AddressLine1 = reader("MndAdresszeile1").ToString()
        End If

        If Not reader("MndAdresszeile2") Is DBNull.Value Then
            Client.AddressLine2 = reader("MndAdresszeile2").ToString()
        End If

        If Not reader("MndAdresszeile3") Is DBNull.Value Then
            Client.AddressLine3 = reader("MndAdresszeile3").ToString()
        End If

        If Not reader("MndPLZ") Is DBNull.Value Then
            Client.PostalCode = reader("MndPLZ").ToString()
        End If

        If Not reader("MndOrt") Is DBNull.Value Then
            Client.City = reader("MndOrt").ToString()
        End If
        If Not reader("MndBundesland") Is DBNull.Value Then
            Client.State = reader("MndBundesland").ToString()
        End If

        If Not reader("MndLaenderCode") Is DBNull.Value Then
            Client.CountryCode = reader("MndLaenderCode").ToString()
        End If

        If Not reader("MndNameKontaktperson") Is DBNull.Value Then
            Client.NameContactPerson = reader("MndNameKontaktperson").ToString()
        End If

        If Not reader("MndTelefon") Is DBNull.Value Then
            Client.Telephone = reader("MndTelefon").ToString()
        End If

        If Not reader("MndEmailAdresse") Is DBNull.Value Then
            Client.EmailAddress = reader("MndEmailAdresse").ToString()
        End If

        If Not reader("MndUstID") Is DBNull.Value Then
            Client.VatID = reader("MndUstID").ToString()
        End If

        If Not reader("MndSteuerNr") Is DBNull.Value Then
            Client.VatNumber = reader("MndSteuerNr").ToString()
        End If

        If Not reader("MndGeschaeftsleitung") Is DBNull.Value Then
            Client.Management = reader("MndGeschaeftsleitung").ToString()
        End If

        If Not reader("MndRegisternummer") Is DBNull.Value Then
            Client.RegistryNumber = reader("MndRegisternummer").ToString()
        End If

        If Not reader("MndRegistergericht") Is DBNull.Value Then
            Client.RegistryCourt = reader("MndRegistergericht").ToString()
        End If

        If Not reader("MndGlaeubigerID") Is DBNull.Value Then
            Client.CreditorId = reader("MndGlaeubigerID").ToString()
        End If

        ' The three VAT exemption reasons are kept separately for domestic, EC and non-EC cases
        ' and are mapped one-to-one.
        If Not reader("MndGrundUStBefreiungInland") Is DBNull.Value Then
            Client.VatExemptionReasonDomestic = reader("MndGrundUStBefreiungInland").ToString()
        End If
        If Not reader("MndGrundUStBefreiungEG") Is DBNull.Value Then
            Client.VatExemptionReasonEC = reader("MndGrundUStBefreiungEG").ToString()
        End If

        If Not reader("MndGrundUStBefreiungNichtEG") Is DBNull.Value Then
            Client.VatExemptionReasonOutsideEC = reader("MndGrundUStBefreiungNichtEG").ToString()
        End If
        ' Unlike the other columns, this one has no DBNull check, so a row where
        ' MndUmkehrSteuerschuldnerschaft is NULL makes CBool throw an InvalidCastException and
        ' aborts the whole read.
        Client.WithReverseCharge = CBool(reader("MndUmkehrSteuerschuldnerschaft"))

        If Not reader("MndGLN") Is DBNull.Value Then
            Client.Gln = reader("MndGLN").ToString()
        End If
        If Not reader("MndDUNS") Is DBNull.Value Then
            Client.Duns = reader("MndDUNS").ToString()
        End If
        ' Created is the only date column; Convert.ToDateTime turns the stored value into a
        ' DateTime.
        If Not reader("MndCreated") Is DBNull.Value Then
            Client.Created = Convert.ToDateTime(reader("MndCreated"))
        End If
    End Sub

    ''' <summary>
    ''' Checks whether ClientName is already used by another row. With ClientId 0 or less, any row
    ''' with that name counts, which suits a new client. With ClientId greater than 0, the row with
    ''' that key is excluded so a client being edited does not clash with itself. For example, if
    ''' row 7 is named "A", then ExistsClient(7, "A") is False while ExistsClient(0, "A") is True.
    ''' </summary>
    Public Function ExistsClient(ClientId As Integer, ClientName As String) As Boolean
        Dim exists As Boolean
        Dim sqlSelectString As String = GetSqlSelectStringClientId(ClientId)
        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)
            Try
                conn.Open()
                Using sqlSelectCommand As New OleDbCommand()
                    sqlSelectCommand.CommandText = sqlSelectString
                    sqlSelectCommand.CommandType = CommandType.Text
                    sqlSelectCommand.Connection = conn
                    ' OleDb binds parameters by position, not by name, so @Name must be added
                    ' first to match its position in the SQL text built by
                    ' GetSqlSelectStringClientId.
                    sqlSelectCommand.Parameters.Add("@Name", OleDbType.VarChar, 255).Value = ClientName
                    ' The @ID parameter is added under exactly the same condition that appends
                    ' "AND MndID <> @ID", so the parameter count always matches the placeholders.
                    If ClientId > 0 Then
                        sqlSelectCommand.Parameters.Add("@ID", OleDbType.Integer, 0).Value = ClientId
                    End If
                    Using myreader As OleDbDataReader = sqlSelectCommand.ExecuteReader()
                        If myreader.HasRows Then
                            myreader.Read()
                            ' COUNT(*) always returns one row, so HasRows is True and Anzahl is 0
                            ' when the name is not in use.
                            Dim anzahl As Integer = CInt(myreader("Anzahl"))
                            If anzahl > 0 Then
                                exists = True
                            End If
                        End If
                    End Using
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Using
        Return exists
    End Function

    Private Function GetSqlSelectStringClientId(ClientID As Integer) As String
        Dim sqlSelectString As String = "SELECT COUNT(*) AS Anzahl FROM tblMandant WHERE MndName= @Name  "
        If ClientID > 0 Then
            ' Excludes the client's own row, so that saving an unchanged name during an edit is
            ' not reported as a duplicate.
            sqlSelectString += " AND MndID <> @ID "
        End If
        Return sqlSelectString
    End Function

    ''' <summary>
    ''' Inserts Client as a new row and returns True only when exactly one row was written.
    ''' Client.Id is neither sent nor assigned here, so the key the database gives the new row is
    ''' not returned to the caller.
    ''' </summary>
    Public Function InsertClient(ByRef Client As ClientModel) As Boolean
        Dim inserted As Boolean
        ' The order of columns and VALUES placeholders here must match the order of the
        ' Parameters.Add calls below, because OleDb binds by position and ignores the placeholder
        ' names.
        Dim sqlInsertString As String = "INSERT INTO tblMandant (
            MndName,
            MndAdresszeile1,
            MndAdresszeile2,
            MndAdresszeile3,
            MndPLZ,
            MndOrt,
            MndBundesland,
            MndLaenderCode,
            MndNameKontaktperson,
            MndTelefon,
            MndEmailAdresse,
            MndUstID,
            MndSteuerNr,
            MndGlaeubigerID,
            MndGeschaeftsleitung,
            MndRegisternummer,
            MndRegistergericht,
            MndGrundUStBefreiungInland,
            MndGrundUStBefreiungEG,
            MndGrundUStBefreiungNichtEG,
            MndUmkehrSteuerschuldnerschaft,
            MndGln,
            MndDuns,
            MndCreated
        ) VALUES (
            @Name,
            @AdressLine1,
            @AddressLine2,
            @AddressLine3,
            @PostalCode,
            @City,
            @State,
            @CountryCode,
            @NameContactPerson,
            @Telephone,
            @EmailAddress,
            @VatID,
            @VatNumber,
            @CreditorID,
            @Management,
            @RegistryNumber,
            @RegistryCourt,
            @VatExemptionReasonDomestic,
            @VatExemptionReasonEC,
            @VatExemptionReasonOutsideEC,
            @WithReverseCharge,
            @Gln,
            @Duns,   
            @Created
        )"

        ' Each insert runs on its own connection without a transaction, so nothing is rolled back
        ' beyond the single statement.
        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using sqlInsertCommand As New OleDbCommand()
                    sqlInsertCommand.CommandText = sqlInsertString
                    sqlInsertCommand.CommandType = CommandType.Text

                    ' Name, AddressLine1, PostalCode, City and CountryCode are passed as they are,
                    ' while the optional fields below are turned into DBNull when they are Nothing
                    ' or empty.
                    sqlInsertCommand.Parameters.Add("@Name", OleDbType.VarChar, 255).Value = Client.ClientName
                    sqlInsertCommand.Parameters.Add("@AddressLine1", OleDbType.VarChar, 150).Value = Client.AddressLine1
                    ' An empty optional value is stored as NULL rather than as an empty string,
                    ' which SetMandant then skips when reading the row back.
                    If String.IsNullOrEmpty(Client.AddressLine2) Then
                        sqlInsertCommand.Parameters.Add("@AddressLine2", OleDbType.VarChar, 150).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@AddressLine2", OleDbType.VarChar, 150).Value = Client.AddressLine2
                    End If
                    If String.IsNullOrEmpty(Client.AddressLine3) Then
                        sqlInsertCommand.Parameters.Add("@AddressLine3", OleDbType.VarChar, 150).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@AddressLine3", OleDbType.VarChar, 150).Value = Client.AddressLine3
                    End If
                    ' The sizes given to Parameters.Add (5 for the postal code, 2 for the country
                    ' code, and so on) follow the text widths of the table columns.
                    sqlInsertCommand.Parameters.Add("@PostalCode", OleDbType.VarChar, 5).Value = Client.PostalCode
                    sqlInsertCommand.Parameters.Add("@City", OleDbType.VarChar, 60).Value = Client.City
                    If String.IsNullOrEmpty(Client.State) Then
                        sqlInsertCommand.Parameters.Add("@State", OleDbType.VarChar, 40).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@State", OleDbType.VarChar, 40).Value = Client.State
                    End If
                    sqlInsertCommand.Parameters.Add("@CountryCode", OleDbType.VarChar, 2).Value = Client.CountryCode
                    If String.IsNullOrEmpty(Client.NameContactPerson) Then
                        sqlInsertCommand.Parameters.Add("@NameContactPerson", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@NameContactPerson", OleDbType.VarChar, 255).Value = Client.NameContactPerson
                    End If
                    If String.IsNullOrEmpty(Client.Telephone) Then
                        sqlInsertCommand.Parameters.Add("@Telephone", OleDbType.VarChar, 40).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@Telephone", OleDbType.VarChar, 40).Value = Client.Telephone
                    End If
                    If String.IsNullOrEmpty(Client.EmailAddress) Then
                        sqlInsertCommand.Parameters.Add("@EmailAddress", OleDbType.VarChar, 150).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@EmailAddress", OleDbType.VarChar, 150).Value = Client.EmailAddress
                    End If
                    If String.IsNullOrEmpty(Client.VatID) Then
                        sqlInsertCommand.Parameters.Add("@VatID", OleDbType.VarChar, 20).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@VatID", OleDbType.VarChar, 20).Value = Client.VatID
                    End If
                    If String.IsNullOrEmpty(Client.VatNumber) Then
                        sqlInsertCommand.Parameters.Add("@VatNumber", OleDbType.VarChar, 20).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@VatNumber", OleDbType.VarChar, 20).Value = Client.VatNumber
                    End If
                    If String.IsNullOrEmpty(Client.CreditorId) Then
                        sqlInsertCommand.Parameters.Add("@CreditorID", OleDbType.VarChar, 18).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@CreditorID", OleDbType.VarChar, 18).Value = Client.CreditorId
                    End If
                    If String.IsNullOrEmpty(Client.Management) Then
                        sqlInsertCommand.Parameters.Add("@Management", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@Management", OleDbType.VarChar, 255).Value = Client.Management
                    End If
                    If String.IsNullOrEmpty(Client.RegistryNumber) Then
                        sqlInsertCommand.Parameters.Add("@RegistryNumber", OleDbType.VarChar, 50).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@RegistryNumber", OleDbType.VarChar, 50).Value = Client.RegistryNumber
                    End If
                    If String.IsNullOrEmpty(Client.RegistryCourt) Then
                        sqlInsertCommand.Parameters.Add("@RegistryCourt", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@RegistryCourt", OleDbType.VarChar, 255).Value = Client.RegistryCourt
                    End If
                    If String.IsNullOrEmpty(Client.VatExemptionReasonDomestic) Then
                        sqlInsertCommand.Parameters.Add("@VatExemptionReasonDomestic", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@VatExemptionReasonDomestic", OleDbType.VarChar, 255).Value = Client.VatExemptionReasonDomestic
                    End If
                    If String.IsNullOrEmpty(Client.VatExemptionReasonEC) Then
                        sqlInsertCommand.Parameters.Add("@VatExemptionReasonEC", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@VatExemptionReasonEC", OleDbType.VarChar, 255).Value = Client.VatExemptionReasonEC
                    End If
                    If String.IsNullOrEmpty(Client.VatExemptionReasonOutsideEC) Then
                        sqlInsertCommand.Parameters.Add("@VatExemptionReasonOutsideEC", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@VatExemptionReasonOutsideEC", OleDbType.VarChar, 255).Value = Client.VatExemptionReasonOutsideEC
                    End If
                    ' The Boolean is bound with no size and no null handling, so the column always
                    ' receives True or False.
                    sqlInsertCommand.Parameters.Add("@WithReverseCharge", OleDbType.Boolean).Value = Client.WithReverseCharge
                    If String.IsNullOrEmpty(Client.Gln) Then
                        sqlInsertCommand.Parameters.Add("@Gln", OleDbType.VarChar, 13).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@Gln", OleDbType.VarChar, 13).Value = Client.Gln
                    End If
                    If String.IsNullOrEmpty(Client.Duns) Then
                        sqlInsertCommand.Parameters.Add("@Duns", OleDbType.VarChar, 11).Value = DBNull.Value
                    Else
                        sqlInsertCommand.Parameters.Add("@Duns", OleDbType.VarChar, 11).Value = Client.Duns
                    End If
                    ' Created is taken from the model, not from the clock, so the caller decides
                    ' the timestamp.
                    sqlInsertCommand.Parameters.Add("@Created", OleDbType.Date, 0).Value = Client.Created
                    sqlInsertCommand.Connection = conn

                    ' ExecuteNonQuery returns the number of rows affected; only a count of exactly
                    ' 1 is treated as success.
                    Dim InsertCount As Integer = sqlInsertCommand.ExecuteNonQuery()
                    If InsertCount = 1 Then
                        inserted = True
                    End If

                End Using
            Catch ex As Exception
                Throw
            End Try

        End Using

        Return inserted
    End Function

    ''' <summary>
    ''' Overwrites every column of the row whose MndID equals Client.Id with the model's values,
    ''' including MndCreated. Returns False when no row has that key, because the affected count is
    ''' then 0.
    ''' </summary>
    Public Function UpdateClient(ByRef Client As ClientModel) As Boolean
        Dim updated As Boolean
        Dim sqlUpdateString As String = "UPDATE tblMandant SET 
            MndName = @Name ,
            MndAdresszeile1= @AddressLine1,
            MndAdresszeile2= @AddressLine2,
            MndAdresszeile3= @AddressLine3,
            MndPLZ= @PostalCode,
            MndOrt= @City,
            MndBundesland= @State,
            MndLaenderCode= @CountryCode,
            MndNameKontaktperson= @NameContactPerson,
            MndTelefon= @Telephone,
            MndEmailAdresse= @EmailAddress,
            MndUstID= @VatID,
            MndSteuerNr= @VatNumber,
            MndGlaeubigerID= @CreditorID,
            MndGeschaeftsleitung= @Management,
            MndRegisternummer= @RegistryNumber,
            MndRegistergericht= @RegistryCourt,
            MndGrundUStBefreiungInland= @VatExemptionReasonDomestic,
            MndGrundUStBefreiungEG= @VatExemptionReasonEC,
            MndGrundUStBefreiungNichtEG= @VatExemptionReasonOutsideEC,
            MndUmkehrSteuerschuldnerschaft= @WithReverseCharge,
            MndGLN=@Gln,
            MndDuns=@Duns,
            MndCreated= @Created 
        WHERE MndID=@ID"

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using sqlUpdateCommand As New OleDbCommand()
                    sqlUpdateCommand.CommandText = sqlUpdateString
                    sqlUpdateCommand.CommandType = CommandType.Text

                    ' Parameters follow the same empty-to-DBNull rule as InsertClient and are
                    ' added in the SET order of the SQL text, because OleDb binds by position.
                    sqlUpdateCommand.Parameters.Add("@Name", OleDbType.VarChar, 255).Value = Client.ClientName
                    sqlUpdateCommand.Parameters.Add("@AddressLine1", OleDbType.VarChar, 150).Value = Client.AddressLine1

                    If String.IsNullOrEmpty(Client.AddressLine2) Then
                        sqlUpdateCommand.Parameters.Add("@AddressLine2", OleDbType.VarChar, 150).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@AddressLine2", OleDbType.VarChar, 150).Value = Client.AddressLine2
                    End If
                    If String.IsNullOrEmpty(Client.AddressLine3) Then
                        sqlUpdateCommand.Parameters.Add("@AddressLine3", OleDbType.VarChar, 150).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@AddressLine3", OleDbType.VarChar, 150).Value = Client.AddressLine3
                    End If

                    sqlUpdateCommand.Parameters.Add("@PostalCode", OleDbType.VarChar, 5).Value = Client.PostalCode
                    sqlUpdateCommand.Parameters.Add("@City", OleDbType.VarChar, 60).Value = Client.City
                    If String.IsNullOrEmpty(Client.State) Then
                        sqlUpdateCommand.Parameters.Add("@State", OleDbType.VarChar, 40).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@State", OleDbType.VarChar, 40).Value = Client.State
                    End If

                    sqlUpdateCommand.Parameters.Add("@CountryCode", OleDbType.VarChar, 2).Value = Client.CountryCode
                    If String.IsNullOrEmpty(Client.NameContactPerson) Then
                        sqlUpdateCommand.Parameters.Add("@NameContactPerson", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@NameContactPerson", OleDbType.VarChar, 255).Value = Client.NameContactPerson
                    End If

                    If String.IsNullOrEmpty(Client.Telephone) Then
                        sqlUpdateCommand.Parameters.Add("@Telephone", OleDbType.VarChar, 40).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@Telephone", OleDbType.VarChar, 40).Value = Client.Telephone
                    End If

                    If String.IsNullOrEmpty(Client.EmailAddress) Then
                        sqlUpdateCommand.Parameters.Add("@EmailAddress", OleDbType.VarChar, 150).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@EmailAddress", OleDbType.VarChar, 150).Value = Client.EmailAddress
                    End If

                    If String.IsNullOrEmpty(Client.VatID) Then
                        sqlUpdateCommand.Parameters.Add("@VatID", OleDbType.VarChar, 20).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@VatID", OleDbType.VarChar, 20).Value = Client.VatID
                    End If

                    If String.IsNullOrEmpty(Client.VatNumber) Then
                        sqlUpdateCommand.Parameters.Add("@VatNumber", OleDbType.VarChar, 20).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@VatNumber", OleDbType.VarChar, 20).Value = Client.VatNumber
                    End If

                    If String.IsNullOrEmpty(Client.CreditorId) Then
                        sqlUpdateCommand.Parameters.Add("@CreditorID", OleDbType.VarChar, 18).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@CreditorID", OleDbType.VarChar, 18).Value = Client.CreditorId
                    End If

                    If String.IsNullOrEmpty(Client.Management) Then
                        sqlUpdateCommand.Parameters.Add("@Management", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@Management", OleDbType.VarChar, 255).Value = Client.Management
                    End If

                    If String.IsNullOrEmpty(Client.RegistryNumber) Then
                        sqlUpdateCommand.Parameters.Add("@RegistryNumber", OleDbType.VarChar, 50).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@RegistryNumber", OleDbType.VarChar, 50).Value = Client.RegistryNumber
                    End If
                    If String.IsNullOrEmpty(Client.RegistryCourt) Then
                        sqlUpdateCommand.Parameters.Add("@RegistryCourt", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@RegistryCourt", OleDbType.VarChar, 255).Value = Client.RegistryCourt
                    End If


                    If String.IsNullOrEmpty(Client.VatExemptionReasonDomestic) Then
                        sqlUpdateCommand.Parameters.Add("@VatExemptionReasonDomestic", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@VatExemptionReasonDomestic", OleDbType.VarChar, 255).Value = Client.VatExemptionReasonDomestic
                    End If

                    If String.IsNullOrEmpty(Client.VatExemptionReasonEC) Then
                        sqlUpdateCommand.Parameters.Add("@VatExemptionReasonEC", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@VatExemptionReasonEC", OleDbType.VarChar, 255).Value = Client.VatExemptionReasonEC
                    End If

                    If String.IsNullOrEmpty(Client.VatExemptionReasonOutsideEC) Then
                        sqlUpdateCommand.Parameters.Add("@VatExemptionReasonOutsideEC", OleDbType.VarChar, 255).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@VatExemptionReasonOutsideEC", OleDbType.VarChar, 255).Value = Client.VatExemptionReasonOutsideEC
                    End If

                    sqlUpdateCommand.Parameters.Add("@WithReverseCharge", OleDbType.Boolean).Value = Client.WithReverseCharge

                    If String.IsNullOrEmpty(Client.Gln) Then
                        sqlUpdateCommand.Parameters.Add("@Gln", OleDbType.VarChar, 13).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@Gln", OleDbType.VarChar, 13).Value = Client.Gln
                    End If

                    If String.IsNullOrEmpty(Client.Duns) Then
                        sqlUpdateCommand.Parameters.Add("@Duns", OleDbType.VarChar, 11).Value = DBNull.Value
                    Else
                        sqlUpdateCommand.Parameters.Add("@Duns", OleDbType.VarChar, 11).Value = Client.Duns
                    End If


                    ' Created is written back too, so a model that did not load it from the
                    ' database would overwrite the stored creation date.
                    sqlUpdateCommand.Parameters.Add("@Created", OleDbType.Date, 0).Value = Client.Created

                    ' @ID is added last because its placeholder is the last one in the text,
                    ' inside the WHERE clause.
                    sqlUpdateCommand.Parameters.Add("@ID", OleDbType.Integer, 0).Value = Client.Id
                    sqlUpdateCommand.Connection = conn
                    ' Only an affected count of exactly 1 counts as updated; 0 means the key was
                    ' not found.
                    Dim UpdateCount As Integer = sqlUpdateCommand.ExecuteNonQuery()
                    If UpdateCount = 1 Then
                        updated = True
                    End If

                End Using
            Catch ex As Exception
                Throw
            End Try

        End Using
        Return updated

    End Function



    ''' <summary>
    ''' Deletes the row with the given key and returns True only when exactly one row was removed.
    ''' An unknown Id gives False rather than an exception.
    ''' </summary>
    Public Function DeleteClientById(Id As Integer) As Boolean
        Dim deleted As Boolean
        Dim DeleteString As String = "DELETE FROM tblMandant WHERE MndID=@ID"

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using sqlDeleteCommand As New OleDbCommand()
                    sqlDeleteCommand.CommandText = DeleteString
                    sqlDeleteCommand.CommandType = CommandType.Text

                    sqlDeleteCommand.Parameters.Add("@ID", OleDbType.Integer, 0).Value = Id

                    sqlDeleteCommand.Connection = conn

                    Dim DeletedCount As Integer = sqlDeleteCommand.ExecuteNonQuery()
                    ' A count of 0 means no row had this key, so deleted stays False.
                    If DeletedCount = 1 Then
                        deleted = True
                    End If

                End Using
            Catch ex As Exception
                Throw
            End Try

        End Using
        Return deleted
    End Function

    ''' <summary>
    ''' Adds the columns MndGrundUStBefreiungNichtEG and MndUmkehrSteuerschuldnerschaft to
    ''' tblMandant. If either column already exists, the database rejects the statement and the
    ''' exception is rethrown, so this is meant to run once per database.
    ''' </summary>
    Public Function AddColumnsV2() As Boolean
        Dim updated As Boolean
        ' BIT creates a Yes/No column, which SetMandant reads with CBool and the write methods
        ' bind as OleDbType.Boolean.
        Dim sqlUpdateString As String = "ALTER TABLE tblMandant ADD COLUMN MndGrundUStBefreiungNichtEG TEXT(255), MndUmkehrSteuerschuldnerschaft BIT "

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()
                Using sqlUpdateCommand As New OleDbCommand()
                    sqlUpdateCommand.CommandText = sqlUpdateString
                    sqlUpdateCommand.CommandType = CommandType.Text
                    sqlUpdateCommand.Connection = conn
                    Dim UpdateCount As Integer = sqlUpdateCommand.ExecuteNonQuery()
                    ' Success is reported only when ExecuteNonQuery returns exactly 0; any other
                    ' returned count gives False even though no exception was thrown.
                    If UpdateCount = 0 Then
                        updated = True
                    End If

                End Using
            Catch ex As Exception

                Throw
            End Try

        End Using
        Return updated

    End Function

    ''' <summary>
    ''' Adds the register number, register court, GLN and DUNS columns that SetMandant, InsertClient
    ''' and UpdateClient read and write; the widths 50, 255, 13 and 11 match the parameter sizes
    ''' used there. As with AddColumnsV2, success means ExecuteNonQuery returned exactly 0.
    ''' </summary>
    Public Function AddColumnsV3() As Boolean
        Dim updated As Boolean
        Dim sqlUpdateString As String = "ALTER TABLE tblMandant ADD COLUMN MndRegisternummer TEXT(50), MndRegistergericht TEXT(255), MndGLN TEXT(13), MndDUNS Text(11)"

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using sqlUpdateCommand As New OleDbCommand()
                    sqlUpdateCommand.CommandText = sqlUpdateString
                    sqlUpdateCommand.CommandType = CommandType.Text

                    sqlUpdateCommand.Connection = conn

                    Dim UpdateCount As Integer = sqlUpdateCommand.ExecuteNonQuery()
                    If UpdateCount = 0 Then
                        updated = True
                    End If

                End Using
            Catch ex As Exception

                Throw
            End Try

        End Using
        Return updated

    End Function

    ''' <summary>
    ''' Fills the new MndRegisternummer column from MndHandelsregister for rows where it is still
    ''' NULL. It must run after AddColumnsV3 has created that column, and the table must still
    ''' contain MndHandelsregister.
    ''' </summary>
    Public Function ConvertCommercialRegisterV3() As Boolean
        Dim converted As Boolean
        ' The IS NULL condition leaves rows that already have a register number untouched, so
        ' running the statement again copies nothing more. For example, a second run affects 0
        ' rows.
        Dim sqlUpdateString As String = "UPDATE tblMandant SET MndRegisterNummer = MndHandelsregister WHERE MndRegisternummer IS NULL "

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using sqlUpdateCommand As New OleDbCommand()
                    sqlUpdateCommand.CommandText = sqlUpdateString
                    sqlUpdateCommand.CommandType = CommandType.Text

                    sqlUpdateCommand.Connection = conn

                    Dim UpdateCount As Integer = sqlUpdateCommand.ExecuteNonQuery()
                    ' Any affected count, including 0 when every row was already filled, is
                    ' treated as success; only an exception signals failure.
                    If UpdateCount >= 0 Then
                        converted = True
                    End If

                End Using
            Catch ex As Exception

                Throw
            End Try

        End Using
        Return converted

    End Function


    ''' <summary>
    ''' Unlike the other column methods, this one changes the related table tblMandantBankverbindung
    ''' rather than tblMandant.
    ''' </summary>
    Public Function AddColumnsV4() As Boolean
        Dim updated As Boolean
        ' TEXT(250) creates a text column 250 characters wide; as with the other ADD COLUMN
        ' statements, running it against a table that already has MbvKontoinhaber ends in a
        ' rethrown exception.
        Dim sqlUpdateString As String = "ALTER TABLE tblMandantBankverbindung ADD COLUMN MbvKontoinhaber TEXT(250)"

        Using conn As OleDbConnection = New OleDbConnection(_ConnectionString)

            Try
                conn.Open()

                Using sqlUpdateCommand As New OleDbCommand()
                    sqlUpdateCommand.CommandText = sqlUpdateString
                    sqlUpdateCommand.CommandType = CommandType.Text

                    sqlUpdateCommand.Connection = conn

                    Dim UpdateCount As Integer = sqlUpdateCommand.ExecuteNonQuery()
                    If UpdateCount = 0 Then
                        updated = True
                    End If

                End Using
            Catch ex As Exception

                Throw
            End Try

        End Using
        Return updated

    End Function

End Class
