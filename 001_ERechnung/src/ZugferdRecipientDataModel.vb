''' <summary>
''' Recipient fields for the document, all strings, including identifiers, buyer reference, VAT ID
''' and IBAN. Unlike RecipientModel it has no country name, only CountryID.
''' </summary>
Public Class ZugferdRecipientDataModel
    Public Property RecipientName As String
    Public Property Street As String
    Public Property PostalCode As String
    Public Property City As String

    Public Property RecipientId As String
    Public Property SupplierId As String
    Public Property EmailAddress As String
    Public Property BuyerReference As String
    Public Property VatID As String
    Public Property Reference As String

    Public Property IBAN As String

    Public Property CountryID As String

End Class
