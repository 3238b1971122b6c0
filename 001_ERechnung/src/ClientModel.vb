''' <summary>
''' Holds one client's postal, contact, tax, registry and identifier data as plain auto-properties
''' with no validation, so any string may be Nothing. BankAccountModel points back to a client
''' through its Client property.
''' </summary>
Public Class ClientModel
    Public Property Id As Integer

    Public Property ClientName As String

    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property AddressLine3 As String
    Public Property PostalCode As String
    Public Property City As String
    Public Property State As String
    Public Property CountryCode As String

    Public Property NameContactPerson As String
    Public Property Telephone As String
    Public Property EmailAddress As String

    Public Property VatID As String
    Public Property VatNumber As String

    Public Property Management As String
    Public Property RegistryNumber As String
    Public Property RegistryCourt As String


    ''' <summary>
    ''' These strings are stored as given; nothing here picks between the three exemption reasons.
    ''' </summary>
    Public Property CreditorId As String
    Public Property VatExemptionReasonDomestic As String
    Public Property VatExemptionReasonEC As String
    Public Property VatExemptionReasonOutsideEC As String

    ''' <summary>
    ''' Plain flag with no logic here; it defaults to False.
    ''' </summary>
    Public Property WithReverseCharge As Boolean

    Public Property Gln As String
    Public Property Duns As String
    ''' <summary>
    ''' Created is a DateTime while BankAccountModel uses CreatedAt As Date; in VB both are the same
    ''' .NET type.
    ''' </summary>
    Public Property Created As DateTime
End Class
