''' <summary>
''' One invoice line. Prices, quantity and total are texts with a decimal point.
''' </summary>
Public Class InvoicePositionModel
    Public Property PositionId As String
    Public Property SellerAssignedID As String
    Public Property PositionText As String
    Public Property GrossProductTradePrice As String
    Public Property ChargeIndicator As Boolean
    Public Property AllowanceChargeAmount As String
    Public Property NetProductTradePrice As String
    Public Property BilledQuantity As String
    Public Property UnitCode As String
    Public Property TaxRatePercent As String
    Public Property TaxRate As Decimal
    Public Property TaxCategoryCode As String
    Public Property TotalAmount As String
End Class
