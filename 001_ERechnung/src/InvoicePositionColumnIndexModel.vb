''' <summary>
''' Holds one integer column index per invoice-position field; unset indexes default to zero, so
''' they cannot be told apart from index zero.
''' </summary>
Public Class InvoicePositionColumnIndexModel
    Public Property Description As Integer
    Public Property ProductId As Integer
    Public Property ListPrice As Integer
    Public Property DiscountValue As Integer
    Public Property DiscountPercent As Integer
    Public Property UnitPrice As Integer
    Public Property Count As Integer
    Public Property NetValue As Integer
    Public Property TaxNumber As Integer
    Public Property TaxPercentage As Integer
End Class
