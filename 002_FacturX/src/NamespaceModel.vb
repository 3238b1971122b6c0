''' <summary>
''' One XML namespace of the invoice. Sequence 0 marks the root namespace.
''' </summary>
Public Class NamespaceModel
    Public Property Prefix As String
    Public Property NamespaceName As String
    Public Property Sequence As Integer
End Class
