' Wraps Outlook through COM interop to build and send or display one mail. Either IsOutlookLoaded
' or StartOutlook must first set _outlookApp, which CreateNewMail reads. AddAttachment gathers
' file paths, and EmailAddress and Subject are set as properties. CreateNewMail then copies all of
' these into a new MailItem.
Imports Microsoft.Office.Interop.Outlook

Public Class OutlookMail
    Private _outlookApp As Application
    Private _Attachments As List(Of String)

    Private Const _cOutlookApplication As String = "Outlook.Application"
    Private Const _cErrorNoOutlook As String = "Das klassische Outllok konnte nicht gestartet werden "


    Public Property EmailAddress As String
    Public Property Subject As String

    ''' <summary>
    ''' On success it also keeps the running instance in _outlookApp for CreateNewMail; otherwise it
    ''' returns the Boolean default, False.
    ''' </summary>
    Public Function IsOutlookLoaded() As Boolean
        Try
            ' GetObject with no path attaches to a running instance and throws if there is none.
            _outlookApp = (CType(GetObject(, _cOutlookApplication), Application))
            IsOutlookLoaded = True
        Catch ex As Exception
            'Nothing to do
        End Try
    End Function


    ''' <summary>
    ''' Startet Outlook. Wenn Outlook bereit gestartet, wird es angehaengt
    ''' </summary>
    Public Sub StartOutlook()
        Try
            ' If this fails, _outlookApp keeps whatever an earlier call stored.
            _outlookApp = (CType(GetObject(, _cOutlookApplication), Application))
        Catch ex As Exception
            'Nothing to do
        End Try

        If _outlookApp Is Nothing Then
            Try
                ' A new instance is created only when no instance could be attached.
                _outlookApp = New Application()
            Catch ex As Exception
                'Nothing to do
            End Try

        End If

        ' Both ways failed, so the constant message is raised.
        If _outlookApp Is Nothing Then
            Throw New Exception(_cErrorNoOutlook)
        End If
    End Sub

    Public Sub CreateNewMail(Optional OnlyDisplaying As Boolean = False)
        Try
            ' If no prior call set _outlookApp, this line throws, and the Catch below turns it
            ' into a plain Exception.
            Dim _mailItem As MailItem = _outlookApp.CreateItem(OlItemType.olMailItem)

            _mailItem.To = _EmailAddress
            _mailItem.Subject = _Subject

            If _Attachments IsNot Nothing Then
                For i As Integer = 0 To _Attachments.Count - 1
                    _mailItem.Attachments.Add(_Attachments(i))
                Next
            End If

            ' The default False sends at once; True only opens the mail for the user.
            If OnlyDisplaying = False Then
                _mailItem.Send()
            Else
                _mailItem.Display()
            End If
            _mailItem = Nothing
        Catch ex As Exception
            ' Only the message is kept; the original exception type and stack trace are dropped.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub AddAttachment(AttachmentFile As String)
        If _Attachments Is Nothing Then
            _Attachments = New List(Of String)
        End If

        ' Paths pile up across CreateNewMail calls because nothing clears the list.
        _Attachments.Add(AttachmentFile)
    End Sub

End Class
