''' <summary>
''' Adds a bank account (BankAccountId 0) to the client with ClientId, or edits the account with
''' BankAccountId, through BankAccountRepository. Answers DialogResult.OK after a save, so
''' frmBankAccounts reloads its list.
''' </summary>
Public Class frmBankAccount

    Private _ApplicationName As String
    Private _ClientId As Integer
    Private _BankAccountId As Integer
    Private ReadOnly _MessageMandatoryFields As String = "Füllen Sie bitte die Pflichtfelder Bezeichnung und IBAN aus."
    Private ReadOnly _MessageExistingIBAN As String = "Die IBAN {0} ist für diesen Mandanten bereits vorhanden."

    Public Property ClientId() As Integer
        Get
            ClientId = _ClientId
        End Get
        Set(ByVal Value As Integer)
            _ClientId = Value
        End Set
    End Property

    Public Property BankAccountId() As Integer
        Get
            BankAccountId = _BankAccountId
        End Get
        Set(ByVal Value As Integer)
            _BankAccountId = Value
        End Set
    End Property

    Private Sub frmBankAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _ApplicationName = GetApplicationName()

        ' ClientId and BankAccountId must be set before the form is shown; BankAccountId 0 leaves
        ' the fields empty for a new account.
        Try
            tboClientName.Text = New ClientRepository().GetClientById(_ClientId).ClientName
            If _BankAccountId > 0 Then
                SetControlValues(New BankAccountRepository().GetBankAccountById(_BankAccountId))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The form closes with OK only when the account was saved; otherwise it stays open.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If IsInputValid() AndAlso SaveBankAccount() Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub SetControlValues(BankAccount As BankAccountModel)
        tboBankAccountName.Text = BankAccount.BankAccountName
        tboIBAN.Text = BankAccount.IBAN
        tboBIC.Text = BankAccount.BIC
    End Sub

    ''' <summary>
    ''' The IBAN is kept without spaces and in capitals, so "de89 3704 ..." and "DE893704..." are
    ''' the same account.
    ''' </summary>
    Private Function GetControlValues() As BankAccountModel
        Return New BankAccountModel With {
            .Id = _BankAccountId,
            .Client = New ClientModel With {.Id = _ClientId},
            .BankAccountName = tboBankAccountName.Text.Trim(),
            .IBAN = tboIBAN.Text.Replace(" ", String.Empty).ToUpper(),
            .BIC = tboBIC.Text.Trim().ToUpper()
        }
    End Function

    Private Function IsInputValid() As Boolean
        If tboBankAccountName.Text.Trim().Length = 0 OrElse tboIBAN.Text.Trim().Length = 0 Then
            MessageBox.Show(_MessageMandatoryFields, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' An IBAN that another account of the same client already has is refused.
    ''' </summary>
    Private Function SaveBankAccount() As Boolean
        Dim Saved As Boolean
        Dim BankAccount As BankAccountModel = GetControlValues()
        Dim BankAccountRepository As New BankAccountRepository()

        Try
            If BankAccountRepository.ExistsIBAN(_BankAccountId, _ClientId, BankAccount.IBAN) Then
                MessageBox.Show(String.Format(_MessageExistingIBAN, BankAccount.IBAN), _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf _BankAccountId > 0 Then
                Saved = BankAccountRepository.UpdateBankAccount(BankAccount)
            Else
                Saved = BankAccountRepository.InsertBankAccount(BankAccount)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return Saved
    End Function

End Class
