''' <summary>
''' Turns a picture from the resources into the OLE picture type the ribbon's getImage callback
''' returns to Office.
''' </summary>
Public NotInheritable Class clsPictureConverter

    Private Sub New()
    End Sub

    Public Shared Function ImageToPictureDisp(Image As Image) As stdole.IPictureDisp
        Return New stdole.StdPicture(Image)
    End Function

End Class
