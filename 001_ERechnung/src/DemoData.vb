''' <summary>
''' The one client and bank account that the demo version offers instead of the client database.
''' Plain sample data.
''' </summary>
Public Class DemoData

    Public Shared Function GetDemoClient() As ClientModel
        Return New ClientModel With {
            .Id = 1,
            .ClientName = "Musterfirma GmbH",
            .AddressLine1 = "Musterstraße 1",
            .PostalCode = "12345",
            .City = "Musterstadt",
            .CountryCode = "DE",
            .NameContactPerson = "Max Mustermann",
            .Telephone = "0123 456789",
            .EmailAddress = "info@musterfirma.example",
            .VatID = "DE123456789",
            .VatNumber = "123/456/78901",
            .Management = "Max Mustermann",
            .RegistryNumber = "HRB 12345",
            .RegistryCourt = "Amtsgericht Musterstadt",
            .CreditorId = "DE98ZZZ09999999999"
        }
    End Function

    ''' <summary>
    ''' The demo version knows only the demo client, so every ClientId gets its bank account.
    ''' </summary>
    Public Shared Function GetDemoBankAccount(ClientId As Integer) As BankAccountModel
        Return New BankAccountModel With {
            .Id = 1,
            .Client = GetDemoClient(),
            .BankAccountName = "Musterbank",
            .IBAN = "DE02120300000000202051",
            .BIC = "BYLADEM1001",
            .BankAccountHolder = "Musterfirma GmbH"
        }
    End Function

End Class
