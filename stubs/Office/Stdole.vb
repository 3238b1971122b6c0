' Stands in for OLE's picture type (stdole.IPictureDisp and its class stdole.StdPicture), in which an
' add-in hands the ribbon a button image. Here it simply holds the image.

Namespace stdole

    ''' <summary>
    ''' A picture for the host to show; Image is the stand-in's way of handing it over (Office
    ''' passes a handle instead).
    ''' </summary>
    Public Interface IPictureDisp
        ReadOnly Property Image As System.Drawing.Image
    End Interface

    Public Class StdPicture
        Implements IPictureDisp

        Private ReadOnly _Image As System.Drawing.Image

        Public Sub New(Image As System.Drawing.Image)
            _Image = Image
        End Sub

        Public ReadOnly Property Image As System.Drawing.Image Implements IPictureDisp.Image
            Get
                Return _Image
            End Get
        End Property

    End Class

End Namespace
