''' <summary>
''' Pairs a net amount with its tax percentage, both as Decimal.
''' </summary>
Public Class TaxValueModel
    Public Property NetValue As Decimal
    Public Property TaxPercentage As Decimal
End Class
