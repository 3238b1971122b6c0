''' <summary>
''' Creates the e-invoice for the checked worksheet: saves the sheet as a temporary PDF and has
''' PrepareEInvoice turn it into a ZUGFeRD PDF, or into an XRechnung XML beside the PDF when the
''' recipient has a buyer reference. Afterwards it writes the control worksheet, keeps directory
''' and file name in the sheet's overview row, and opens the mail and the PDF as chosen. The options
''' are kept in the user's settings for the next call.
''' </summary>
Public Class frmCreateDocument
    Private Const _cExtensionPdf As String = ".pdf"
    Private Const _cExtensionXml As String = ".xml"
    ''' <summary>
    ''' The placeholder in the file name pattern that stands for the invoice number, so one pattern
    ''' per sheet gives a new file name for every invoice number.
    ''' </summary>
    Private Const _cPlaceholderInvoiceNumber As String = "{Rechnungsnummer}"
    Private Const _cDefaultFilenamePattern As String = "E-Rechnung_" & _cPlaceholderInvoiceNumber
    ''' <summary>
    ''' The same suffix as frmCheckWorksheet.CreateWorksheet gives its control worksheet.
    ''' </summary>
    Private Const _cSuffixControlWorksheet As String = "_ZugFerd"
    ''' <summary>
    ''' Column indices (0-based) of "Ordner" and "Dateiname" in the overview list, as
    ''' frmCheckWorksheet.GetValuesForListRow fills them.
    ''' </summary>
    Private Const _cColumnDirectory As Integer = 50
    Private Const _cColumnFilenamePattern As Integer = 51
    Private Const _cCountColumnsOverview As Integer = 52

    Private _ApplicationName As String

    Public Property ZugferdDocument As ZugferdDocumentModel
    Public Property Client As ClientModel
    Public Property BankAccount As BankAccountModel
    Public Property RecipientData As ZugferdRecipientDataModel
    Public Property DeliverToData As ZugferdDeliverToDataModel
    Public Property InvoiceHeaderData As ZugferdInvoiceHeaderDataModel
    Public Property InvoicePositionsData As List(Of ZugferdInvoicePositionDataModel)
    Public Property AllowanceChargeData As List(Of ZugferdAllowanceChargeModel)
    ''' <summary>
    ''' The directory and file name pattern stored for the sheet; the ones used are read back after
    ''' the dialog closes.
    ''' </summary>
    Public Property Directory As String
    Public Property FilenamePattern As String
    Public Property ActiveSheetName As String
    Public Property IsDemoversion As Boolean
    ''' <summary>
    ''' The Count x 3 grid of category, property and value from
    ''' frmCheckWorksheet.PrepareValuesControlWorksheet.
    ''' </summary>
    Public Property ValuesControlWorksheet As Object

#Region "Form"

    Private Sub frmCreateDocument_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _ApplicationName = GetApplicationName()
        SetFormCaption()
        SetControlValues()
    End Sub

    Private Sub SetFormCaption()
        If IsDemoversion Then
            Text = Text & " (Demoversion)"
        End If
    End Sub

    ''' <summary>
    ''' The sheet's own directory comes first, then the one used last, then the documents folder.
    ''' The recipient's e-mail address from the sheet comes before the one used last.
    ''' </summary>
    Private Sub SetControlValues()
        tboDirectory.Text = Directory
        If String.IsNullOrEmpty(tboDirectory.Text) Then
            tboDirectory.Text = GetVBSetting(GetRegKeyDirectory())
        End If
        If String.IsNullOrEmpty(tboDirectory.Text) Then
            tboDirectory.Text = GetFolderMyDocuments()
        End If

        tboFilename.Text = FilenamePattern
        If String.IsNullOrEmpty(tboFilename.Text) Then
            tboFilename.Text = _cDefaultFilenamePattern
        End If

        chkControlWorksheet.Checked = GetBooleanSetting(GetRegKeyControlWorksheet())
        chkOpenPdfFile.Checked = GetBooleanSetting(GetRegKeyOpenPdfFile())
        chkCreateMail.Checked = GetBooleanSetting(GetRegKeyCreateMail())

        tboEmailAddress.Text = RecipientData.EmailAddress
        If String.IsNullOrEmpty(tboEmailAddress.Text) Then
            tboEmailAddress.Text = GetVBSetting(GetRegKeyEmailAddress())
        End If
        tboEmailAddress.Enabled = chkCreateMail.Checked
    End Sub

    Private Sub chkCreateMail_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateMail.CheckedChanged
        tboEmailAddress.Enabled = chkCreateMail.Checked
    End Sub

    Private Sub btnDirectory_Click(sender As Object, e As EventArgs) Handles btnDirectory.Click
        fbdDirectory.SelectedPath = tboDirectory.Text
        If fbdDirectory.ShowDialog() = DialogResult.OK Then
            tboDirectory.Text = fbdDirectory.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The dialog stays open when an entry is missing or the e-invoice could not be created.
    ''' </summary>
    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        If IsInputValid() Then
            SaveSettings()
            If CreateDocument() Then
                DialogResult = DialogResult.OK
                Close()
            End If
        End If
    End Sub

    Private Function IsInputValid() As Boolean
        Dim message As String = String.Empty
        Dim tbo As TextBox = Nothing

        If tboDirectory.TextLength = 0 Then
            message = "Geben Sie bitte einen Ordner an."
            tbo = tboDirectory
        ElseIf tboFilename.TextLength = 0 Then
            message = "Geben Sie bitte einen Dateinamen an."
            tbo = tboFilename
        ElseIf chkCreateMail.Checked AndAlso Not IsEmailAddressValid(tboEmailAddress.Text) Then
            message = "Geben Sie bitte eine gültige E-Mail-Adresse ein."
            tbo = tboEmailAddress
        End If

        If tbo IsNot Nothing Then
            tbo.Focus()
            MessageBox.Show(message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    Private Sub SaveSettings()
        WriteVBSettings(GetRegKeyDirectory(), tboDirectory.Text)
        WriteVBSettings(GetRegKeyControlWorksheet(), chkControlWorksheet.Checked.ToString)
        WriteVBSettings(GetRegKeyOpenPdfFile(), chkOpenPdfFile.Checked.ToString)
        WriteVBSettings(GetRegKeyCreateMail(), chkCreateMail.Checked.ToString)
        WriteVBSettings(GetRegKeyEmailAddress(), tboEmailAddress.Text)
    End Sub

    Private Function GetBooleanSetting(KeyName As String) As Boolean
        Dim value As Boolean
        ' A missing or unreadable setting leaves the option off.
        Boolean.TryParse(GetVBSetting(KeyName), value)
        Return value
    End Function

#End Region

#Region "Create the e-invoice"

    ''' <summary>
    ''' Only a failure to create the e-invoice itself returns False. Errors in the steps after it
    ''' are shown and the next step runs.
    ''' </summary>
    Private Function CreateDocument() As Boolean
        Dim filenamePdfTemp As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName()) & _cExtensionPdf)
        Dim filenamePdfZugferd As String
        Dim eInvoiceFilename As String

        Try
            DirectoryExistsOrCreated(tboDirectory.Text)
            filenamePdfZugferd = IO.Path.Combine(tboDirectory.Text, AppendExtension(GetFilename(), _cExtensionPdf))

            ' InvoiceWorksheet exports the active sheet, which writing the overview may have
            ' changed, so the checked sheet is activated first.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(ActiveSheetName).Activate()
            Dim invoiceWorksheet As New InvoiceWorksheet
            invoiceWorksheet.SaveWorksheetAsPdf(filenamePdfTemp)

            Dim prepare As New PrepareEInvoice
            With prepare
                .ZugferdDocument = ZugferdDocument
                .Client = Client
                .BankAccount = BankAccount
                .RecipientData = RecipientData
                .DeliveryToData = DeliverToData
                .InvoiceHeaderData = InvoiceHeaderData
                .InvoicePositionValues = InvoicePositionsData
                .AllowanceChargeValues = AllowanceChargeData
                If Not .CreateEInvoice(filenamePdfTemp, filenamePdfZugferd) Then
                    MessageBox.Show(.ErrorMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        ' With a buyer reference PrepareEInvoice writes the XRechnung XML beside the PDF under the
        ' same name, and that XML is the e-invoice.
        eInvoiceFilename = filenamePdfZugferd
        If Not String.IsNullOrEmpty(RecipientData.BuyerReference) Then
            eInvoiceFilename = IO.Path.ChangeExtension(filenamePdfZugferd, _cExtensionXml)
        End If

        Directory = tboDirectory.Text
        FilenamePattern = tboFilename.Text

        If chkControlWorksheet.Checked Then
            WriteControlWorksheet()
        End If
        WriteOverviewWorksheet()

        MessageBox.Show($"Die E-Rechnung wurde erstellt:{vbCrLf}{eInvoiceFilename}", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        If chkCreateMail.Checked Then
            CreateMail(eInvoiceFilename)
        End If
        If chkOpenPdfFile.Checked Then
            OpenPdfFile(filenamePdfZugferd)
        End If
        Return True
    End Function

    ''' <summary>
    ''' The pattern with the invoice number in place of the placeholder. Characters a file name
    ''' cannot hold, such as "/" in "R/2024/1", become "_".
    ''' </summary>
    Private Function GetFilename() As String
        Dim invoiceNumber As String = InvoiceHeaderData.InvoiceNumber
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            invoiceNumber = invoiceNumber.Replace(c, "_"c)
        Next
        Return tboFilename.Text.Replace(_cPlaceholderInvoiceNumber, invoiceNumber)
    End Function

    ''' <summary>
    ''' Writes the values from the check form to the sheet "name_ZugFerd", below the captions. An
    ''' existing sheet of that name is cleared first, so a second run replaces its values. The
    ''' checked sheet is the active one again afterwards.
    ''' </summary>
    Private Sub WriteControlWorksheet()
        Dim worksheetName As String = ActiveSheetName & _cSuffixControlWorksheet
        Try
            Dim objControlWorksheet As New ControlWorksheet
            If objControlWorksheet.ExistsWorksheet(worksheetName) Then
                objControlWorksheet.ClearWorksheet(worksheetName)
            Else
                objControlWorksheet.AddWorksheet(worksheetName)
            End If
            objControlWorksheet.WriteCaptions(New List(Of String) From {"Kategorie", "Eigenschaft", "Wert"})
            objControlWorksheet.WriteValues(ValuesControlWorksheet, "A2", ValuesControlWorksheet.GetLength(0), ValuesControlWorksheet.GetLength(1))
            objControlWorksheet.FormatCaptionsBold()
            objControlWorksheet.AutofitColumns()
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(ActiveSheetName).Activate()
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps directory and file name pattern in the sheet's row of the overview, which
    ''' frmCheckWorksheet.CheckOverviewWorksheet reads on the next check. The rest of an existing
    ''' row stays as frmCheckWorksheet wrote it; without a row, one holding only the sheet name,
    ''' directory and file name pattern is added.
    ''' </summary>
    Private Sub WriteOverviewWorksheet()
        Dim overviewWorksheet As New OverviewWorksheet
        Try
            With overviewWorksheet
                .DefineWorksheetOverview()
                .DefineListObjectEInvoices()
                Dim pos As Integer = .GetListRowIndexByWorksheetName(ActiveSheetName)
                Dim values As Object = Nothing
                If pos > 0 Then
                    values = .GetListRowByWorksheetName(ActiveSheetName)
                End If
                ' A list just created holds one empty row at index 1, which GetListRowByWorksheetName
                ' does not find.
                If values Is Nothing Then
                    values = New Object(0, _cCountColumnsOverview - 1) {}
                    values(0, 0) = ActiveSheetName
                End If
                ' Range values are 1-based, the new row 0-based.
                Dim row As Integer = values.GetLowerBound(0)
                Dim column As Integer = values.GetLowerBound(1)
                values(row, column + _cColumnDirectory) = Directory
                values(row, column + _cColumnFilenamePattern) = FilenamePattern
                If pos > 0 Then
                    .UpdateListRowByIndex(pos, values)
                Else
                    .AddListRow(values)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

#End Region

#Region "Mail and PDF"

    ''' <summary>
    ''' With Outlook the mail carries the e-invoice and is only displayed, so it can be checked
    ''' before sending. Otherwise the default mail program opens through a mailto link, which cannot
    ''' carry an attachment.
    ''' </summary>
    Private Sub CreateMail(AttachmentFile As String)
        Try
            If IsOutlookAvailable() Then
                Dim mail As New OutlookMail
                mail.StartOutlook()
                mail.EmailAddress = tboEmailAddress.Text
                mail.Subject = GetMailSubject()
                mail.AddAttachment(AttachmentFile)
                mail.CreateNewMail(True)
            Else
                Dim client As New EmailClient
                client.EmailAddress = tboEmailAddress.Text
                ' EmailClient inserts the subject as is, so it is encoded here.
                client.Subject = Uri.EscapeDataString(GetMailSubject())
                client.CreateEmail()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' IsOutlookInstalled looks up the Outlook ProgID, which Mono cannot do
    ''' (NotImplementedException). Outlook is then tried, and StartOutlook reports when it cannot
    ''' be started.
    ''' </summary>
    Private Function IsOutlookAvailable() As Boolean
        Try
            Return IsOutlookInstalled()
        Catch ex As NotImplementedException
            Return True
        End Try
    End Function

    Private Function GetMailSubject() As String
        Dim documentTypeName As String = "Rechnung"
        If ZugferdDocument.DocumentType = Enums.enDocumentType.CreditorNote Then
            documentTypeName = "Gutschrift"
        End If
        Return $"{documentTypeName} {InvoiceHeaderData.InvoiceNumber}"
    End Function

    Private Sub OpenPdfFile(Filename As String)
        Try
            FollowHyperlink(Filename)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
