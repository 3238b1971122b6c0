''' <summary>
''' Header, dates and totals of the invoice. Dates are eight-digit texts (yyyyMMdd), amounts are
''' texts with a decimal point.
''' </summary>
Public Class InvoiceHeaderModel
    ''' <summary>
    ''' Every property here is a String or a list without an initializer, so a new header holds
    ''' Nothing in each one until it is set.
    ''' </summary>
    Public Property InvoiceNumber As String
    Public Property InvoiceDate As String
    Public Property BuyerOrderReferencedDocument As String
    Public Property SellerOrderReferencedDocument As String
    Public Property PaymentReference As String
    Public Property PaymentTermsDescription As String
    Public Property DueDateTime As String
    Public Property OccurrenceDateTime As String
    Public Property BillingSpecifiedPeriodStart As String
    Public Property BillingSpecifiedPeriodEnd As String

    Public Property LineTotalAmount As String
    Public Property ChargeTotalAmount As String
    Public Property AllowanceTotalAmount As String
    Public Property TaxBasisTotalAmount As String
    Public Property TaxCalculatedAmount As String
    Public Property TaxTotalAmount As String
    ''' <summary>
    ''' Only the text form of the rate is kept here, while InvoicePositionModel, InvoiceTaxModel and
    ''' AllowanceChargeModel also carry it as a Decimal TaxRate.
    ''' </summary>
    Public Property TaxRatePercent As String
    Public Property GrandTotalAmount As String
    Public Property DuePayableAmount As String

    Public Property InvoiceReferencedDocumentNumber As String
    Public Property InvoiceReferencedDocumentDate As String

    ''' <summary>
    ''' Starts as Nothing, so assign a list before adding notes.
    ''' </summary>
    Public Property IncludedNotes As List(Of IncludedNoteModel)
End Class
