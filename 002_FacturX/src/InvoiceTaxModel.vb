''' <summary>
''' One line of the tax breakdown: basis and tax amount for one rate.
''' </summary>
Public Class InvoiceTaxModel
    Public Property TaxBasisAmount As String
    Public Property TaxCalculatedAmount As String
    Public Property TaxRatePercent As String
    Public Property TaxRate As Decimal
    Public Property CategoryCode As String
End Class
