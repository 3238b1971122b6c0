' Stands in for Microsoft Outlook's Application object and item types
' (Microsoft.Office.Interop.Outlook.Application, .OlItemType): the Outlook that new mails are made in.

Namespace Microsoft.Office.Interop.Outlook

    ''' <summary>
    ''' Made with New. (Attaching to a running Outlook with GetObject fails here, as no Outlook
    ''' runs.)
    ''' </summary>
    Public Class Application

        ''' <summary>
        ''' A new, empty item of the given type; only mails are made.
        ''' </summary>
        Public Function CreateItem(ItemType As OlItemType) As Object
            Return New MailItem
        End Function

    End Class

    Public Enum OlItemType
        olMailItem = 0
    End Enum

End Namespace
