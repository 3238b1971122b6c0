''' <summary>
''' Holds one bank account with its owning client and creation time, plus a read-only display label.
''' </summary>
Public Class BankAccountModel

    Public Property Id As Integer
    Public Property Client As ClientModel

    Public Property BankAccountName As String
    Public Property IBAN As String
    Public Property BIC As String
    Public Property BankAccountHolder As String
    Public Property CreatedAt As Date

    Public ReadOnly Property BankAccountName_IBAN As String
        Get
            ' Reads the backing fields directly and starts with a space: name "Giro" and IBAN "X1"
            ' give " Giro (IBAN X1)".
            BankAccountName_IBAN = $" {_BankAccountName} (IBAN {_IBAN})"
        End Get

    End Property
End Class
