''' <summary>
''' Manages the list of clients stored in an Access database whose path is kept in a registry
''' setting. On load it first makes sure that file exists, offering to pick an existing file or
''' create a new one, then brings the schema up to version 4 by running the V2, V3 and V4 column
''' updates in order, and only then fills the list box. Client add, edit and bank-account actions
''' open modal dialogs and refresh the list when needed. The three update steps and the registry
''' version value must stay in step, because the version check decides whether the updates run
''' again.
''' </summary>
Public Class frmClients
    Private _ApplicationName As String
    Private _MessageAccessDatabase As String
    Private Const _cDatabaseVersion2 As String = "2"
    Private Const _cDatabaseVersion3 As String = "3"
    Private Const _cDatabaseVersion4 As String = "4"
    Private ReadOnly _MessageNoClientID As String = "Wählen Sie zunächst einen Mandanten aus."
    Private ReadOnly _MessageWrongDatabaseVersion As String = "Die Version der Access-Datenbank konnte nicht geprüft werden bzw. " _
        & "eine oder mehrere Tabellen konnten aktualisiert werden."

#Region "Methods and ..."

    Private Sub frmClients_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The steps run in order: database file first, then schema version, then list. If no
        ' database is found, Add is disabled and the form closes during Load. If the version
        ' update fails, the list is left empty and Edit is disabled.
        _ApplicationName = GetApplicationName()
        ' Zuerst kontrollieren, ob die Access-Datei zur Speicherung der Mandanten existiert
        If ExistsAccessDatabase() Then
            ' Überprüfen, ob die Access-Datenbank die aktuellste Version hat, sofern nicht,
            ' werden die entsprechende Erweiterungen vorgenommen
            If IsCurrentDatabaseVersion() Then
                ' Füllen der Liste mit sämtlichen Mandanten
                FillListboxClients()
            Else
                btnEditClient.Enabled = False
                MessageBox.Show(_MessageWrongDatabaseVersion, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            btnAddClient.Enabled = False
            Close()
        End If
    End Sub

    Private Sub frmClients_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Zurücksetzen der Datenbank auf Version 3
        If e.KeyChar = ChrW(21) Then
            If UpdateDatabaseV2() AndAlso UpdateDatabaseV3() Then
                WriteRegistryKeyDatabaseVersion(_cDatabaseVersion3)
            End If
            ' Marking the key handled stops the character from reaching any other handler.
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Buttons"
    Private Sub btnAddClient_Click(sender As Object, e As EventArgs) Handles btnAddClient.Click
        ' Neuen Mandanten hinzufügen
        OpenFormClient(0)
    End Sub

    Private Sub btnEditClient_Click(sender As Object, e As EventArgs) Handles btnEditClient.Click
        EditClient()
    End Sub

    Private Sub btnDeleteClient_Click(sender As Object, e As EventArgs) Handles btnDeleteClient.Click
        ' Mandanten löschen
        Dim intClientID As Integer = GetSelectedClientId()
        ' GetSelectedClientId returns 0 when nothing is selected, so any value of 0 or less means
        ' there is no client to delete.
        If intClientID > 0 Then
            Dim boolIsDeleting As Boolean = DeletingClient(intClientID)
            If boolIsDeleting Then
                ' The list is refreshed only when the user confirmed and the repository reported
                ' success.
                FillListboxClients()
            End If
        Else
            MessageBox.Show(_MessageNoClientID, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnBankAccounts_Click(sender As Object, e As EventArgs) Handles btnBankAccounts.Click
        Dim intClientID As Integer = GetSelectedClientId()
        If intClientID > 0 Then
            OpenFormBankAccount(intClientID)
        Else
            MessageBox.Show(_MessageNoClientID, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
#End Region

#Region "Controls"

    Private Sub lboClients_DoubleClick(sender As Object, e As EventArgs) Handles lboClients.DoubleClick
        EditClient()
    End Sub
#End Region

#Region "Ausgelagerte, angepasste Methoden des Moduls modMandant"

    Private Function ExistsAccessDatabase() As Boolean
        Dim AccessDatabaseFilename As String = String.Empty
        Dim boolExistsAccessDatabase As Boolean
        Dim strMessageAccessDatabase As String = String.Empty
        Dim accessDatabaseFilenameWithoutDirectory As String

        Dim strMessageExistingDatabase As String = "Legen Sie zunächst den Ordner für die Datenbank zur Speicherung " _
            & "der Mandanten fest. Existiert die Datenbank {0} bereits?"
        Dim strMessageExistingAccessDatabaseWithNonExistingDirectory As String = "Die Access-Datenbank {0} existiert nicht. " _
            & "Existiert die Datenbank {1} bereits in einem anderen Ordner?"

        ' The full path comes from the registry, while the file name alone comes from
        ' GetAccessDatabaseFilename. The bare name is used in prompts and when assigning or
        ' creating a file.
        AccessDatabaseFilename = GetVBSetting(GetRegKeyAccessDatabase())
        accessDatabaseFilenameWithoutDirectory = GetAccessDatabaseFilename()
        ' Wurde das Verzeichnis der Access-Datenbank in der Registry hinterlegt?
        If Not String.IsNullOrEmpty(AccessDatabaseFilename) Then
            ' Wenn das Verzeichnis der Access-Datenbank bereits in der Registry hinterlegt wurde, 
            ' die Datei im Ordner kontrollieren
            If ExistsFile(AccessDatabaseFilename) Then
                boolExistsAccessDatabase = True
            Else
                ' ... etwa, weil dieser Ordner anders als gespeichert liegt ...
                strMessageAccessDatabase = String.Format(strMessageExistingAccessDatabaseWithNonExistingDirectory, AccessDatabaseFilename, accessDatabaseFilenameWithoutDirectory)
            End If
        Else
            strMessageAccessDatabase = String.Format(strMessageExistingDatabase, accessDatabaseFilenameWithoutDirectory)
        End If
        ' Wenn die Access-Datenbank nicht gefunden wurde, dann Auswahl anbieten:
        ' - eigene Datenbank zuweisen
        ' - neue Datenbank anlegen
        If Not boolExistsAccessDatabase Then
            ' Yes lets the user pick an existing file, No creates one in a chosen folder, and
            ' Cancel leaves the result False, so the form closes.
            Dim selResDialog As DialogResult = AskUserYesNoCancel(strMessageAccessDatabase)
            Select Case selResDialog
                Case DialogResult.Yes
                    boolExistsAccessDatabase = IsAccessDatabaseAssigned(accessDatabaseFilenameWithoutDirectory)
                Case DialogResult.No
                    boolExistsAccessDatabase = IsAccessDatabaseCreated(accessDatabaseFilenameWithoutDirectory)
                Case Else
            End Select
        End If
        Return boolExistsAccessDatabase
    End Function

    Private Function IsAccessDatabaseAssigned(accessDatabaseFilenameWithoutDirectory As String) As Boolean
        Dim ExistsAccessDatabase As Boolean
        Dim strNewFilename As String
        Dim strTitle As String = "Wählen Sie bitte die Access-Datenbankdatei aus."
        Dim strDatabase As String = "Access-Datenbank"
        With ofdAccessDatabase
            .CheckFileExists = True
            ' The filter pattern is the exact file name, so only a file with that name can be
            ' chosen.
            .Filter = $"{strDatabase} ({accessDatabaseFilenameWithoutDirectory})|{accessDatabaseFilenameWithoutDirectory}"
            .Title = strTitle
            If .ShowDialog() = DialogResult.OK Then
                strNewFilename = .FileName
                ' The path is written to the registry only after a file is confirmed. The next
                ' load then finds it without asking.
                WriteVBSettings(GetRegKeyAccessDatabase(), strNewFilename)
                ExistsAccessDatabase = True
            End If
        End With
        Return ExistsAccessDatabase
    End Function

    Private Function IsAccessDatabaseCreated(accessDatabaseFilenameWithoutDirectory As String) As Boolean
        Dim ExistsAccessDatabase As Boolean
        Dim boolIsCreatingDatabaseOk As Boolean
        Dim strFilename As String
        Dim strMessage As String = "Wählen Sie bitte den Ordner für die Access-Datenbankdatei aus."
        With fbdAccessDatabase
            .Description = strMessage
            .ShowNewFolderButton = True
            If .ShowDialog() = DialogResult.OK Then
                ' The file name is fixed, and only the folder is chosen.
                strFilename = System.IO.Path.Combine(.SelectedPath, accessDatabaseFilenameWithoutDirectory)
                If Not ExistsFile(strFilename) Then
                    boolIsCreatingDatabaseOk = IsCreatingDatabaseOk(strFilename)
                Else
                    ' An existing file with that name is reused as is rather than created again.
                    boolIsCreatingDatabaseOk = True
                End If
                If boolIsCreatingDatabaseOk Then
                    ' The path is stored only if creation succeeded or the file already existed.
                    WriteVBSettings(GetRegKeyAccessDatabase(), strFilename)
                    ExistsAccessDatabase = True
                End If
            End If
        End With
        Return ExistsAccessDatabase
    End Function

    Private Function IsCreatingDatabaseOk(AccessDatabaseFilename As String) As Boolean
        Dim boolIsCreatingDatabaseOk As Boolean
        Dim strMessage As String = String.Empty
        With New CreateAccessDatabase
            .AccessDatabaseFilename = AccessDatabaseFilename
            If .CreateDatabase Then
                boolIsCreatingDatabaseOk = True
            Else
                strMessage = .ErrorMessage
            End If
        End With
        ' If CreateDatabase fails with an empty ErrorMessage, the result is still False, but no
        ' message is shown.
        If Not String.IsNullOrEmpty(strMessage) Then
            boolIsCreatingDatabaseOk = False
            MessageBox.Show(strMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return boolIsCreatingDatabaseOk
    End Function

    Public Sub FillListboxClients()
        Dim colClients As List(Of ClientModel) = GetAllClients()
        ' DisplayMember and ValueMember are set before DataSource, so binding uses ClientName for
        ' the text and Id for the value right away.
        lboClients.DisplayMember = "ClientName"
        lboClients.ValueMember = "Id"
        ' If loading failed, colClients is Nothing and the list box is left without a data source.
        lboClients.DataSource = colClients
    End Sub

    Private Function GetAllClients() As List(Of ClientModel)
        Dim ClientRepository As New ClientRepository
        Dim colClients As List(Of ClientModel) = Nothing
        Try
            colClients = ClientRepository.GetAllClients()
            ' Edit, Delete and Bank accounts are enabled only when at least one client exists. If
            ' an exception occurs, their state is not changed.
            If Not colClients Is Nothing AndAlso colClients.Count > 0 Then
                EnablingButtons(True)
            Else
                EnablingButtons(False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return colClients
    End Function

    Private Sub EnablingButtons(Enabling As Boolean)
        btnEditClient.Enabled = Enabling
        btnDeleteClient.Enabled = Enabling
        btnBankAccounts.Enabled = Enabling
    End Sub

    Private Function GetSelectedClientId() As Integer
        Dim ClientID As Integer
        With lboClients
            ' With no items or no selection, ClientID keeps its default of 0, which every caller
            ' treats as "no client".
            If .Items.Count > 0 AndAlso .SelectedIndex >= 0 Then
                ' The cast relies on the list box being bound to a List(Of ClientModel) by
                ' FillListboxClients.
                ClientID = CType(.SelectedItem, ClientModel).Id
            End If
        End With
        Return ClientID
    End Function

    Private Sub EditClient()
        Dim intClientID As Integer = GetSelectedClientId()
        If intClientID > 0 Then
            OpenFormClient(intClientID)
        Else
            MessageBox.Show(_MessageNoClientID, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Function DeletingClient(ClientID As Integer) As Boolean
        Dim boolIsDeleting As Boolean
        Dim strMessage As String = "Möchten Sie den ausgewählten Mandanten tatsächlich löschen?"
        ' Only a Yes answer leads to a delete, and any other answer returns False.
        Dim selRes As DialogResult = AskUser(strMessage)
        If selRes = DialogResult.Yes Then
            boolIsDeleting = DeleteClientID(ClientID)
        End If
        Return boolIsDeleting
    End Function

    Private Sub OpenFormClient(ClientID As Integer)
        Dim dlgDialogResult As DialogResult
        With New frmClient
            .ClientId = ClientID
            dlgDialogResult = .ShowDialog()
            If dlgDialogResult = DialogResult.OK Then
                ' The list is reloaded only when the dialog returns OK, so cancelling keeps the
                ' current list.
                FillListboxClients()
            End If
            ' Forms shown with ShowDialog are not disposed when they close, so each one is
            ' disposed here.
            .Dispose()
        End With
    End Sub

    Private Sub OpenFormBankAccount(ClientID As Integer)
        With New frmBankAccounts
            .ClientID = ClientID
            .ShowDialog()
            ' The dialog result is ignored, because bank accounts do not change the client list.
            .Dispose()
        End With
    End Sub

    Private Function DeleteClientID(ClientID As Integer) As Boolean
        Dim boolDeleteClientID As Boolean
        Dim ClientRepository As New ClientRepository
        Try
            ' A repository exception is shown to the user and results in False, so the caller does
            ' not refresh the list.
            boolDeleteClientID = ClientRepository.DeleteClientById(ClientID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return boolDeleteClientID
    End Function

    Private Function IsCurrentDatabaseVersion() As Boolean
        Dim boolIsCurrentDatabaseVersion As Boolean
        Dim strDatabaseVersion As String = GetVBSetting(GetRegKeyDatabaseVersion())
        ' The stored version is compared case-insensitively with "4". An empty or missing value,
        ' or any other value, falls through to the update chain.
        If Not String.IsNullOrEmpty(strDatabaseVersion) AndAlso String.Compare(strDatabaseVersion, _cDatabaseVersion4, True) = 0 Then
            boolIsCurrentDatabaseVersion = True
        ElseIf UpdateDatabaseV2() AndAlso UpdateDatabaseV3() AndAlso UpdateDatabaseV4() Then
            WriteRegistryKeyDatabaseVersion(_cDatabaseVersion4)
            boolIsCurrentDatabaseVersion = True
        End If
        Return boolIsCurrentDatabaseVersion
    End Function

    Private Function UpdateDatabaseV2() As Boolean
        ' The result starts as True, so an exception with HResult &H80040E21 leaves it True. That
        ' case is reported as this version's fields being present, and the chain continues.
        Dim UpdateDatabase As Boolean = True
        Dim ClientRepository As New ClientRepository
        Try
            UpdateDatabase = ClientRepository.AddColumnsV2()
        Catch ex As Exception
            Dim ExcpMessage As String
            If ex.HResult = &H80040E21 Then
                ExcpMessage = $"Die Felder der Datenbankversion {_cDatabaseVersion2} sind vorhanden."
            Else
                ' Any other exception marks the update as failed and shows its message.
                UpdateDatabase = False
                ExcpMessage = ex.Message
            End If
            MessageBox.Show(ExcpMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return UpdateDatabase
    End Function

    Private Function UpdateDatabaseV3() As Boolean
        Dim UpdateDatabase As Boolean = True
        Dim ClientRepository As New ClientRepository
        Try
            UpdateDatabase = ClientRepository.AddColumnsV3()
            If UpdateDatabase Then
                ' The conversion runs only after the columns were added without error. If
                ' AddColumnsV3 throws, the conversion is not reached, whatever the HResult.
                UpdateDatabase = ClientRepository.ConvertCommercialRegisterV3()
            End If
        Catch ex As Exception
            Dim ExcpMessage As String
            If ex.HResult = &H80040E21 Then
                ExcpMessage = $"Die Felder der Datenbankversion {_cDatabaseVersion3} sind vorhanden."
            Else
                UpdateDatabase = False
                ExcpMessage = ex.Message
            End If
            MessageBox.Show(ExcpMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return UpdateDatabase
    End Function

    Private Function UpdateDatabaseV4() As Boolean
        Dim UpdateDatabase As Boolean = True
        Dim ClientRepository As New ClientRepository
        Try
            ' As in the V2 and V3 steps, the &H80040E21 HResult counts as success, and any other
            ' exception counts as failure.
            UpdateDatabase = ClientRepository.AddColumnsV4()
        Catch ex As Exception
            Dim ExcpMessage As String
            If ex.HResult = &H80040E21 Then
                ExcpMessage = $"Die Felder der Datenbankversion {_cDatabaseVersion4} sind vorhanden."
            Else
                UpdateDatabase = False
                ExcpMessage = ex.Message
            End If
            MessageBox.Show(ExcpMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return UpdateDatabase
    End Function

    Private Sub WriteRegistryKeyDatabaseVersion(DatabaseVersion As String)
        ' The version is stored in the same registry setting that IsCurrentDatabaseVersion reads.
        WriteVBSettings(GetRegKeyDatabaseVersion(), DatabaseVersion)
    End Sub

#End Region

End Class
