''' <summary>
''' Plain postal address of a recipient, with a country name and a separate country identifier.
''' </summary>
Public Class RecipientModel
    Public Property Name As String
    Public Property Street As String
    Public Property PostalCode As String
    Public Property City As String

    Public Property Country As String
    Public Property CountryID As String

End Class
