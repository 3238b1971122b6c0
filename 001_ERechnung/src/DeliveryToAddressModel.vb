''' <summary>
''' Street, supplement, postal code and city read from one delivery address cell.
''' </summary>
Public Class DeliveryToAddressModel
    Public Property Street As String
    Public Property Supplement As String
    Public Property PostalCode As String
    Public Property City As String
End Class
