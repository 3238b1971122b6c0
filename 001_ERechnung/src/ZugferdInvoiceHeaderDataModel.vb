''' <summary>
''' Carries invoice header values, many as a Date or Decimal paired with a string form. Nothing here
''' keeps a pair in sync, so setting one side leaves the other unchanged.
''' </summary>
Public Class ZugferdInvoiceHeaderDataModel
    Public Property InvoiceNumber As String
    Public Property InvoiceDate As Date
    Public Property InvoiceDateAsString As String

    Public Property OrderNumber As String
    Public Property PaymentReference As String
    Public Property Remark As String

    Public Property NetValue As Decimal
    Public Property NetValueAsString As String

    Public Property TaxValue As Decimal
    Public Property TaxValueAsString As String

    ''' <summary>
    ''' Plain flag beside TaxValue; nothing here sets or reads it.
    ''' </summary>
    Public Property IsTaxValueCalculated As Boolean

    ''' <summary>
    ''' TotalValue is stored, not derived: NetValue 100 and TaxValue 19 give no 119 unless it is
    ''' assigned.
    ''' </summary>
    Public Property TotalValue As Decimal
    Public Property TotalValueAsString As String

    Public Property ChargeValue As Decimal
    Public Property ChargeValueAsString As String

    Public Property AllowanceValue As Decimal
    Public Property AllowanceValueAsString As String

    ''' <summary>
    ''' One term name per payment kind; which one applies is not chosen here.
    ''' </summary>
    Public Property PaymentTermNameTransfer As String
    Public Property PaymentTermNameDirectDebit As String

    ''' <summary>
    ''' Unset Date properties hold Date.MinValue, while their AsString twins stay Nothing.
    ''' </summary>
    Public Property PaymentDate As Date
    Public Property PaymentDateAsString As String

    Public Property DeliveryStartDate As Date
    Public Property DeliveryStartDateAsString As String

    Public Property DeliveryEndDate As Date
    Public Property DeliveryEndDateAsString As String

    Public Property InvoiceOriginalNumber As String
    ''' <summary>
    ''' Unlike the other dates, this one has no Date twin: it holds the date already written as
    ''' yyyyMMdd (format 102), as the other AsString dates are.
    ''' </summary>
    Public Property InvoiceOriginalDate As String

End Class
