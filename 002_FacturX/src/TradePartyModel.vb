''' <summary>
''' Seller, buyer or ship-to party of the invoice. Amounts and codes are kept as text.
''' </summary>
Public Class TradePartyModel
    ''' <summary>
    ''' One class serves each party role, so fields that do not apply to a role are left as they
    ''' start, and every String here starts as Nothing.
    ''' </summary>
    Public Property Id As String
    Public Property TradePartyName As String
    Public Property TradePartyDescription As String

    Public Property AddressLineOne As String
    Public Property AddressLineTwo As String
    Public Property AddressLineThree As String
    Public Property PostcodeCode As String
    Public Property CityName As String
    Public Property CountryID As String
    Public Property CountrySubDivisionName As String

    Public Property Management As String
    Public Property CommercialRegister As String
    Public Property CreditorReferenceID As String
    Public Property SpecifiedLegalOrganization As String
    Public Property SpecifiedTaxRegistrationVA As String
    Public Property SpecifiedTaxRegistrationFC As String

    ''' <summary>
    ''' There are three exemption reasons, one for each case the property names, and this class does
    ''' not decide which one applies.
    ''' </summary>
    Public Property ExemptionReasonDomestic As String
    Public Property ExemptionReasonEC As String
    Public Property ExemptionReasonOutsideEC As String
    ''' <summary>
    ''' A Boolean, so it reads False until set, unlike the String fields beside it.
    ''' </summary>
    Public Property WithReverseCharge As Boolean

    Public Property DefinedTradeContactName As String
    Public Property DefinedTradeContactEmail As String
    Public Property DefinedTradeContactTelephone As String

    Public Property GLN As String
    Public Property DUNS As String

    Public Property IBANID As String
    Public Property BIC As String
    Public Property BankAccountName As String
    Public Property DirectDebitMandateID As String

    ''' <summary>
    ''' Starts as Nothing, as in InvoiceHeaderModel, so assign a list before adding notes.
    ''' </summary>
    Public Property IncludedNotes As List(Of IncludedNoteModel)
End Class
