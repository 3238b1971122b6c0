''' <summary>
''' Pairs a cell address with a message text; holds no logic.
''' </summary>
Public Class ErrorMessageModel
    Public Property CellAddress As String
    Public Property Message As String

End Class
