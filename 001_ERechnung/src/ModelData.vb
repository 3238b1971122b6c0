''' <summary>
''' Two plain holders: one ties a range name and property name to an untyped value, the other pairs
''' a range type with address and value strings.
''' </summary>
Public Class PropertyModel
    Public Property RangeName As String
    Public Property IsFirstProperty As Boolean
    Public Property PropertyName As String

    Public Property Value As Object
End Class

Public Class RangeValueModel
    Public Property RangeType As Enums.enRangeType

    Public Property RangeProperty As String
    Public Property RangeAddress As String
    Public Property RangeValue As String
End Class
