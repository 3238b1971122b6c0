''' <summary>
''' Delivery address of the invoice as the check form collects it; all fields are strings.
''' </summary>
Public Class ZugferdDeliverToDataModel
    Public Property DelivertoName As String
    Public Property Street As String
    Public Property AddressSupplement As String
    Public Property PostalCode As String
    Public Property City As String
    Public Property CountryID As String
    Public Property DeliverToId As String
End Class
