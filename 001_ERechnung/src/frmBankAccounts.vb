''' <summary>
''' Windows form that lists one client's bank accounts and lets the user add, edit or delete them.
''' The caller sets ClientID before the form loads. On load, a positive ID fills the client name and
''' the list box; otherwise only the Add button is disabled. Add, Edit and a double-click open a
''' modal child form with the client ID and an account ID, and the list is reloaded only when that
''' dialog returns OK. Delete asks for confirmation first and reloads the list only when the
''' repository reports success.
''' </summary>
Public Class frmBankAccounts

    Private _ApplicationName As String
    Private _ClientID As Integer
    ''' <summary>
    ''' Shown by both edit and delete when GetSelectedBankAccountId yields no ID above zero.
    ''' </summary>
    Private ReadOnly _MessageNoBankAccountID As String = "Wählen Sie zunächst eine Bankverbindung aus."

    Public Property ClientID() As Integer
        Get
            ClientID = _ClientID
        End Get
        Set(ByVal Value As Integer)
            _ClientID = Value
        End Set
    End Property

    Private Sub frmBankAccounts_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _ApplicationName = GetApplicationName()

        ' A ClientID of zero or below loads nothing and leaves the list box unbound.
        If _ClientID > 0 Then
            GetClientData()
            FillListboxBankAccounts()
        Else
            btnAdd.Enabled = False
        End If

    End Sub

    ' --------------------------------------------------------------------------------
    ' Methode:      btnAdd_Click
    ' Aufgabe:      Neue Bankverbindung hinzufügen
    ' --------------------------------------------------------------------------------
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' An account ID of 0 asks the child form for a new account rather than an existing one.
        OpenFormBankAccount(0)
    End Sub

    ' --------------------------------------------------------------------------------
    ' Methode:      btnEdit_Click
    ' Aufgabe:      Die Bankdaten bearbeiten.
    ' --------------------------------------------------------------------------------
    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click
        EditBankAccount()
    End Sub

    ' --------------------------------------------------------------------------------
    ' Methode:      btnDelete_Click
    ' Aufgabe:      Die angewählte Bankverbindung löschen.
    ' --------------------------------------------------------------------------------
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim BankAccountID As Integer

        BankAccountID = GetSelectedBankAccountId()
        ' Zero means nothing usable is selected, so the repository is never called with it.
        If BankAccountID > 0 Then
            If DeletingBankAccount(BankAccountID) Then
                FillListboxBankAccounts()
            End If
        Else
            MessageBox.Show(_MessageNoBankAccountID, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub lboBankAccounts_DoubleClick(sender As Object, e As EventArgs) Handles lboBankAccounts.DoubleClick
        EditBankAccount()
    End Sub

#Region "Mandantendaten laden"
    Public Sub GetClientData()
        Dim oClientRepository As New ClientRepository()
        Dim oClient As ClientModel

        Try
            ' Any exception from the lookup is shown as a message and the client name stays empty.
            ' This includes the one raised in SetControlValues when the result is Nothing.
            oClient = oClientRepository.GetClientById(_ClientID)
            Call SetControlValues(oClient)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Sub SetControlValues(ByRef client As ClientModel)
        tboClientName.Text = client.ClientName
    End Sub
#End Region

#Region "Bankdaten ermitteln"
    ' --------------------------------------------------------------------------------
    ' Methode:      FillListboxBankAccounts
    ' Aufgabe:      Listbox mit Bankdaten des Mandanten füllen
    ' --------------------------------------------------------------------------------
    Private Sub FillListboxBankAccounts()
        Dim bankAccounts As List(Of BankAccountModel)

        bankAccounts = GetBankAccountsByClientID()
        With lboBankAccounts
            ' These names must match properties of BankAccountModel. They are set before
            ' DataSource so the binding uses them when the items are created.
            .DisplayMember = "BankAccountName_IBAN"
            .ValueMember = "Id"
            ' Rebinding replaces the whole list. If the repository call failed, the source is
            ' Nothing and the list box is cleared.
            .DataSource = bankAccounts
        End With

    End Sub

    Private Function GetBankAccountsByClientID() As List(Of BankAccountModel)
        Dim BankAccountRepository As New BankAccountRepository()
        Dim list As List(Of BankAccountModel) = Nothing

        Try
            list = BankAccountRepository.GetBankAccountsByClientId(_ClientID)
            ' Edit and Delete are enabled only when at least one account exists. After an
            ' exception neither branch runs, so the buttons keep their earlier state and Nothing
            ' is returned.
            If Not list Is Nothing AndAlso list.Count > 0 Then
                EnablingButtons(True)
            Else
                EnablingButtons(False)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

        Return list
    End Function

    Private Sub EnablingButtons(Enabling As Boolean)
        btnEdit.Enabled = Enabling
        btnDelete.Enabled = Enabling
    End Sub

    Private Function GetSelectedBankAccountId() As Integer
        Dim bankAccountID As Integer

        With lboBankAccounts
            If .Items.Count > 0 Then
                If .SelectedIndex >= 0 Then
                    ' The cast holds because the list box is bound to a list of BankAccountModel.
                    ' When the list is empty or nothing is selected, the Integer keeps its default
                    ' of 0.
                    bankAccountID = CType(.SelectedItem, BankAccountModel).Id
                End If
            End If
        End With

        GetSelectedBankAccountID = bankAccountID
    End Function
#End Region

#Region "Bankdaten bearbeiten"
    ' --------------------------------------------------------------------------------
    ' Methode:      EditBankAccount
    ' Aufgabe:      Die angewählte Bankverbindung bearbeiten.
    ' --------------------------------------------------------------------------------
    Private Sub EditBankAccount()
        Dim BankAccountID As Integer

        BankAccountID = GetSelectedBankAccountId()
        ' Only IDs above 0 open the editor, since 0 would make OpenFormBankAccount create a new
        ' account instead.
        If BankAccountID > 0 Then
            OpenFormBankAccount(BankAccountID)
        Else
            MessageBox.Show(_MessageNoBankAccountID, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ' --------------------------------------------------------------------------------
    ' Methode:      DeletingBankAccount
    ' Aufgabe:      Selektierte Bankverbindung löschen.
    ' --------------------------------------------------------------------------------
    Private Function DeletingBankAccount(BankAccountId As Integer) As Boolean
        Dim Deleting As Boolean
        Dim answer As DialogResult

        answer = AskUser("Möchten Sie die ausgewählte Bankverbindung tatsächlich löschen?")

        ' Any answer other than Yes leaves Deleting False, so the caller does not reload the list.
        If answer = DialogResult.Yes Then
            Deleting = DeleteBankAccountByID(BankAccountId)
        End If
        DeletingBankAccount = Deleting
    End Function

    Private Function DeleteBankAccountByID(BankAccountID As Integer) As Boolean
        Dim Deleting As Boolean
        Dim BankAccountRepository As New BankAccountRepository()

        Try
            ' If the repository throws, the message is shown and Deleting stays False.
            Deleting = BankAccountRepository.DeleteBankAccountById(BankAccountID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try

        DeleteBankAccountByID = Deleting
    End Function

    Private Sub OpenFormBankAccount(BankAccountId As Integer)
        Dim frmBankAccount As New frmBankAccount With {
            .ClientId = _ClientID,
            .BankAccountId = BankAccountId
        }
        ' Any result other than OK leaves the list as it was.
        If frmBankAccount.ShowDialog = DialogResult.OK Then
            FillListboxBankAccounts()
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its result has been read.
        frmBankAccount.Dispose()
    End Sub


#End Region


End Class
