''' <summary>
''' Selects format, document and payment type by enum and refers to client and bank account by
''' integer id.
''' </summary>
Public Class ZugferdDocumentModel
    Public Property DocumentFormat As Enums.enDocumentFormat
    Public Property DocumentType As Enums.enDocumentType
    Public Property PaymentType As Enums.EnPaymentType
    Public Property ClientId As Integer
    Public Property BankAccountId As Integer

    Public Property CountTaxPercentages As Integer


    ''' <summary>
    ''' Entries are nullable, so a slot may hold no rate; CountTaxPercentages is set separately and
    ''' is not tied to this list's Count.
    ''' </summary>
    Public Property TaxPercentages As List(Of Decimal?)

End Class
