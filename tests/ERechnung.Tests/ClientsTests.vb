''' <summary>
''' Clients and their bank accounts as Ribbon.ManageClients runs them: frmClients shown modally,
''' with frmClient, frmBankAccounts and frmBankAccount, over a client database of each test's own
''' in a temp folder. The settings AccessDatabase and DatabaseVersion are put back afterwards.
''' </summary>
Public Class ClientsTests
    Implements IDisposable

    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _SavedAccessDatabase As String = Functions.GetVBSetting(Functions.GetRegKeyAccessDatabase())
    Private ReadOnly _SavedDatabaseVersion As String = Functions.GetVBSetting(Functions.GetRegKeyDatabaseVersion())

    Public Sub New()
        Directory.CreateDirectory(_Folder)
        Functions.DeleteVBSetting(Functions.GetRegKeyAccessDatabase())
        Functions.DeleteVBSetting(Functions.GetRegKeyDatabaseVersion())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RestoreSetting(Functions.GetRegKeyAccessDatabase(), _SavedAccessDatabase)
        RestoreSetting(Functions.GetRegKeyDatabaseVersion(), _SavedDatabaseVersion)
        Directory.Delete(_Folder, True)
    End Sub

    Private Shared Sub RestoreSetting(Key As String, Value As String)
        If String.IsNullOrEmpty(Value) Then
            Functions.DeleteVBSetting(Key)
        Else
            Functions.WriteVBSettings(Key, Value)
        End If
    End Sub

    ''' <summary>
    ''' A new database (version 1) in the test's folder, set as the client database.
    ''' </summary>
    Private Function CreateDatabase() As String
        Dim FileName = Path.Combine(_Folder, Functions.GetAccessDatabaseFilename())
        Dim Creator As New CreateAccessDatabase With {.AccessDatabaseFilename = FileName}
        Assert.True(Creator.CreateDatabase(), Creator.ErrorMessage)
        Functions.WriteVBSettings(Functions.GetRegKeyAccessDatabase(), FileName)
        Return FileName
    End Function

    ''' <summary>
    ''' Shows frmClients as Ribbon.ManageClients does, its folder dialog starting in the test's
    ''' folder, with the driver taking the steps.
    ''' </summary>
    Private Sub ShowClients(Steps As Action(Of DialogDriver))
        Using Form As New frmClients, Driver As New DialogDriver
            Form.fbdAccessDatabase.SelectedPath = _Folder
            Steps(Driver)
            Form.ShowDialog()
            Assert.True(Driver.Done, "Nicht jeder Dialog kam wie erwartet.")
        End Using
    End Sub

    Private Shared Sub AddClient(Driver As DialogDriver, Name As String)
        Driver.Click("btnAddClient").Fill("tboClientName", Name).Fill("tboAddressLine1", "Hauptstraße 1").
            Fill("tboPostalCode", "50667").Fill("tboCity", "Bonn").Fill("tboCountryCode", "de").Click("btnSave")
    End Sub

    <Fact>
    Public Sub ManageClientsWithoutDatabaseCreatesOneThenAddsEditsAndDeletesClients()
        ShowClients(Sub(Driver)
                        ' "No": the database doesn't exist yet, so a folder is chosen and it is made there.
                        Driver.Click("No").Click("OK")
                        AddClient(Driver, "Muster GmbH")
                        AddClient(Driver, "Beispiel AG")
                        Driver.Choose("lboClients", "Muster GmbH").Click("btnEditClient").Fill("tboCity", "Köln").Click("btnSave")
                        Driver.Choose("lboClients", "Beispiel AG").Click("btnDeleteClient").Click("Yes").Click("btnClose")
                    End Sub)

        Assert.Equal(Path.Combine(_Folder, "E_Rechnung.accdb"), Functions.GetVBSetting(Functions.GetRegKeyAccessDatabase()))
        Assert.Equal("4", Functions.GetVBSetting(Functions.GetRegKeyDatabaseVersion()))
        Dim Client = Assert.Single(New ClientRepository().GetAllClients())
        Assert.Equal({"Muster GmbH", "Köln", "DE"}, {Client.ClientName, Client.City, Client.CountryCode})
        Assert.Equal(DateTime.Today, Client.Created.Date)
    End Sub

    <Fact>
    Public Sub AClientNameThatExistsIsNotSavedAgain()
        CreateDatabase()

        ShowClients(Sub(Driver)
                        AddClient(Driver, "Muster GmbH")
                        AddClient(Driver, "muster gmbh")
                        Driver.Click("OK").Click("btnCancel").Click("btnClose")
                    End Sub)

        Assert.Equal("Muster GmbH", Assert.Single(New ClientRepository().GetAllClients()).ClientName)
    End Sub

    <Fact>
    Public Sub ManageBankAccountsAddsEditsAndDeletesAccountsOfTheClient()
        CreateDatabase()

        ShowClients(Sub(Driver)
                        AddClient(Driver, "Muster GmbH")
                        Driver.Click("btnBankAccounts")
                        Driver.Click("btnAdd").Fill("tboBankAccountName", "Girokonto").Fill("tboIBAN", "de89 3704 0044 0532 0130 00").Click("btnSave")
                        Driver.Click("btnAdd").Fill("tboBankAccountName", "Sparkonto").Fill("tboIBAN", "DE02120300000000202051").Click("btnSave")
                        Driver.Choose("lboBankAccounts", "Girokonto").Click("btnEdit").Fill("tboBIC", "COBADEFFXXX").Click("btnSave")
                        Driver.Choose("lboBankAccounts", "Sparkonto").Click("btnDelete").Click("Yes")
                        Driver.Click("btnCancel").Click("btnClose")
                    End Sub)

        Dim ClientId = Assert.Single(New ClientRepository().GetAllClients()).Id
        Dim Account = Assert.Single(New BankAccountRepository().GetBankAccountsByClientId(ClientId))
        Assert.Equal({"Girokonto", "DE89370400440532013000", "COBADEFFXXX"}, {Account.BankAccountName, Account.IBAN, Account.BIC})
    End Sub

    <Fact>
    Public Sub AnIbanThatTheClientHasIsNotSavedAgain()
        CreateDatabase()

        ShowClients(Sub(Driver)
                        AddClient(Driver, "Muster GmbH")
                        Driver.Click("btnBankAccounts")
                        Driver.Click("btnAdd").Fill("tboBankAccountName", "Girokonto").Fill("tboIBAN", "DE89370400440532013000").Click("btnSave")
                        Driver.Click("btnAdd").Fill("tboBankAccountName", "Noch einmal").Fill("tboIBAN", "DE89 3704 0044 0532 0130 00").Click("btnSave")
                        Driver.Click("OK").Click("btnCancel").Click("btnCancel").Click("btnClose")
                    End Sub)

        Dim ClientId = Assert.Single(New ClientRepository().GetAllClients()).Id
        Assert.Equal("Girokonto", Assert.Single(New BankAccountRepository().GetBankAccountsByClientId(ClientId)).BankAccountName)
    End Sub

    ''' <summary>
    ''' A client written in version 1 keeps its commercial register entry, now in
    ''' MndRegisternummer, and reads as without reverse charge; version 4's column is there, so
    ''' adding it again fails as a column that exists.
    ''' </summary>
    <Fact>
    Public Sub LoadingClientsUpdatesAVersion1DatabaseToVersion4()
        Dim FileName = CreateDatabase()
        Using Connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & FileName)
            Connection.Open()
            Using Command = Connection.CreateCommand()
                Command.CommandText = "INSERT INTO tblMandant (MndName, MndHandelsregister) VALUES ('Alt GmbH', 'HRB 4711')"
                Command.ExecuteNonQuery()
            End Using
        End Using

        ShowClients(Sub(Driver) Driver.Click("btnClose"))

        Assert.Equal("4", Functions.GetVBSetting(Functions.GetRegKeyDatabaseVersion()))
        Dim Client = Assert.Single(New ClientRepository().GetAllClients())
        Assert.Equal("HRB 4711", Client.RegistryNumber)
        Assert.False(Client.WithReverseCharge)
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Call New ClientRepository().AddColumnsV4())
        Assert.Equal(&H80040E21, ex.HResult)
    End Sub

    ''' <summary>
    ''' With the columns there but an older version stored (as after Ctrl+U), each update step
    ''' reports its columns as present, counts as done, and version 4 is stored.
    ''' </summary>
    <Fact>
    Public Sub UpdateStepsOnAnUpdatedDatabaseCountAsDone()
        CreateDatabase()
        ShowClients(Sub(Driver) Driver.Click("btnClose"))
        Functions.WriteVBSettings(Functions.GetRegKeyDatabaseVersion(), "3")

        ShowClients(Sub(Driver) Driver.Click("OK").Click("OK").Click("OK").Click("btnClose"))

        Assert.Equal("4", Functions.GetVBSetting(Functions.GetRegKeyDatabaseVersion()))
    End Sub

End Class
