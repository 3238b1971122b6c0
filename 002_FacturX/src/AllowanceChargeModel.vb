''' <summary>
''' A surcharge or discount on document level. ChargeIndicator is the text "true" or "false".
''' </summary>
Public Class AllowanceChargeModel
    Public Property ChargeIndicator As String
    Public Property BasisAmount As String
    Public Property ActualAmount As String
    Public Property Reason As String
    Public Property TaxCategoryCode As String
    Public Property TaxRatePercent As String
    Public Property TaxRate As Decimal
End Class
