''' <summary>
''' One note of the document, written as IncludedNote with its subject code.
''' </summary>
Public Class IncludedNoteModel
    Public Property SubjectCode As String
    Public Property Value As String
End Class
