''' <summary>
''' A code-and-name record with an integer Id and a creation date.
''' </summary>
Public Class ZugferdUnitCodeModel

    Public Property Id As Integer
    Public Property Code As String
    Public Property Name As String
    Public Property Created As Date
End Class
