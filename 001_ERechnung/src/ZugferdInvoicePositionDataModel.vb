''' <summary>
''' One invoice line, pairing each Decimal with a string twin. UnitPrice and PositionValue are
''' stored, not computed from Count, ListPrice or the discounts.
''' </summary>
Public Class ZugferdInvoicePositionDataModel
    Public Property Count As Decimal
    Public Property CountAsString As String

    Public Property UnitCode As String
    Public Property UnitCodeDescription As String


    Public Property ListPrice As Decimal
    Public Property ListPriceAsString As String

    Public Property DiscountValue As Decimal
    Public Property DiscountValueAsString As String

    Public Property DiscountPercent As Decimal
    Public Property DiscountPercentAsString As String

    Public Property UnitPrice As Decimal
    Public Property UnitPriceAsString As String

    Public Property PositionValue As Decimal
    Public Property PositionValueAsString As String

    Public Property TaxPercent As Decimal
    Public Property TaxPercentAsString As String

    ''' <summary>
    ''' Here ProductId is the product's String value, while
    ''' InvoicePositionColumnIndexModel.ProductId is an Integer column index.
    ''' </summary>
    Public Property ProductId As String
    Public Property Description As String


End Class
