''' <summary>
''' Opens a new mail by building a mailto link from EmailAddress and Subject, inserted as given, and
''' passing it to FollowHyperlink; any exception from that call is rethrown unchanged to the caller.
''' </summary>
Public Class EmailClient
    Private _EmailAddress As String
    Private _Subject As String

    Property EmailAddress As String
        Get
            Return _EmailAddress
        End Get
        Set(value As String)
            _EmailAddress = value
        End Set
    End Property

    Property Subject As String
        Get
            Return _Subject
        End Get
        Set(value As String)
            _Subject = value
        End Set
    End Property

    Public Sub CreateEmail()
        Dim url As String = String.Format("mailto:{0}?Subject={1}", EmailAddress, Subject)
        Try
            FollowHyperlink(url)
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
