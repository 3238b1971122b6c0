' Stands in for Microsoft Outlook's mail item and its attachments (Microsoft.Office.Interop.Outlook.MailItem,
' .Attachments): a mail that, instead of going out, is written as an .eml file (MIME, attachments in
' base64) into the folder named by the environment variable E_RECHNUNG_MAIL_DIR, or else into
' "E-Rechnung-Mails" in the temp folder, so that it can be looked at.

Namespace Microsoft.Office.Interop.Outlook

    Public Class MailItem

        Private Const _cMailFolderVariable As String = "E_RECHNUNG_MAIL_DIR"
        Private Const _cDefaultMailFolder As String = "E-Rechnung-Mails"

        Private ReadOnly _Attachments As New Attachments

        Public Property [To] As String
        Public Property Subject As String

        Public ReadOnly Property Attachments As Attachments
            Get
                Return _Attachments
            End Get
        End Property

        ''' <summary>
        ''' "Sends" the mail: writes it as an .eml file.
        ''' </summary>
        Public Sub Send()
            WriteEml(False)
        End Sub

        ''' <summary>
        ''' "Shows" the mail for the user to finish: writes it as an .eml file marked as not sent
        ''' (X-Unsent: 1), which mail programs open as a draft.
        ''' </summary>
        Public Sub Display()
            WriteEml(True)
        End Sub

        Private Sub WriteEml(Unsent As Boolean)
            Dim folder As String = Environment.GetEnvironmentVariable(_cMailFolderVariable)
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.GetTempPath, _cDefaultMailFolder)
            Directory.CreateDirectory(folder)

            Dim boundary As String = "----=_Part_" & Guid.NewGuid.ToString("N")
            Dim mail As New StringBuilder
            If Unsent Then mail.Append("X-Unsent: 1" & vbCrLf)
            mail.Append("To: " & _To & vbCrLf)
            mail.Append("Subject: " & EncodedWord(_Subject) & vbCrLf)
            Dim sent As DateTimeOffset = DateTimeOffset.Now
            mail.Append("Date: " & sent.ToString("ddd, dd MMM yyyy HH:mm:ss ", Globalization.CultureInfo.InvariantCulture) & sent.ToString("zzz", Globalization.CultureInfo.InvariantCulture).Replace(":", String.Empty) & vbCrLf)
            mail.Append("MIME-Version: 1.0" & vbCrLf)
            mail.Append("Content-Type: multipart/mixed; boundary=""" & boundary & """" & vbCrLf & vbCrLf)
            mail.Append("--" & boundary & vbCrLf)
            mail.Append("Content-Type: text/plain; charset=utf-8" & vbCrLf & vbCrLf & vbCrLf)
            For Each attachment As Attachment In _Attachments.Items
                mail.Append("--" & boundary & vbCrLf)
                mail.Append("Content-Type: application/octet-stream; name=""" & EncodedWord(attachment.FileName) & """" & vbCrLf)
                mail.Append("Content-Transfer-Encoding: base64" & vbCrLf)
                mail.Append("Content-Disposition: attachment; filename=""" & EncodedWord(attachment.FileName) & """" & vbCrLf & vbCrLf)
                mail.Append(Convert.ToBase64String(attachment.Content, Base64FormattingOptions.InsertLineBreaks) & vbCrLf)
            Next
            mail.Append("--" & boundary & "--" & vbCrLf)

            File.WriteAllText(Path.Combine(folder, sent.ToString("yyyyMMdd-HHmmss-fff") & "-" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".eml"), mail.ToString, New UTF8Encoding(False))
        End Sub

        ''' <summary>
        ''' Text with other than plain ASCII as a MIME encoded word (RFC 2047).
        ''' </summary>
        Private Shared Function EncodedWord(Text As String) As String
            If Text Is Nothing Then Return String.Empty
            If Text.All(Function(c) AscW(c) >= 32 AndAlso AscW(c) < 127) Then Return Text
            Return "=?utf-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(Text)) & "?="
        End Function

    End Class

    ''' <summary>
    ''' The files attached to a mail; as in Outlook a file is read when it is added.
    ''' </summary>
    Public Class Attachments

        Friend ReadOnly Items As New List(Of Attachment)

        ''' <summary>
        ''' Attaches the file at the path Source; a missing file throws.
        ''' </summary>
        Public Function Add(Source As Object) As Attachment
            Dim attachment As New Attachment(Path.GetFileName(CStr(Source)), File.ReadAllBytes(CStr(Source)))
            Items.Add(attachment)
            Return attachment
        End Function

    End Class

    Public Class Attachment

        Friend ReadOnly FileName As String
        Friend ReadOnly Content As Byte()

        Friend Sub New(FileName As String, Content As Byte())
            Me.FileName = FileName
            Me.Content = Content
        End Sub

    End Class

End Namespace
