''' <summary>
''' Creating the e-invoice as the program joins it: frmCheckWorksheet on the sample sheet (demo
''' version) checks the invoice, its "E-Rechnung erstellen" opens frmCreateDocument, and "Erstellen"
''' there has PrepareEInvoice write the ZUGFeRD PDF or the XRechnung XML. Each test works on a copy
''' of the sample workbook, opened in the Excel stand-in, and writes into its own folder.
''' </summary>
Public Class CreateDocumentTests
    Implements IDisposable

    Private Const _cSheetName As String = "Rechnung"
    Private Const _cInvoiceNumber As String = "RE-2024-0815"
    Private ReadOnly _Folder As String = Path.Combine(Path.GetTempPath(), $"E-Rechnung_{Guid.NewGuid():N}")
    Private ReadOnly _Workbook As Microsoft.Office.Interop.Excel.Workbook
    Private ReadOnly _Settings As String() = {Functions.GetRegKeyDirectory(), Functions.GetRegKeyControlWorksheet(),
        Functions.GetRegKeyOpenPdfFile(), Functions.GetRegKeyCreateMail(), Functions.GetRegKeyEmailAddress()}

    Public Sub New()
        Directory.CreateDirectory(_Folder)
        Dim filename As String = Path.Combine(_Folder, "Rechnung.xlsx")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rechnung_Beispiel.xlsx"), filename)
        Dim excelApplication As New Microsoft.Office.Interop.Excel.Application
        _Workbook = excelApplication.Workbooks.Open(filename)
        Globals.ThisAddIn = New ThisAddIn(excelApplication)
        ' The options as the user left them last time; the PDF is never opened here.
        Functions.WriteVBSettings(Functions.GetRegKeyControlWorksheet(), "True")
        Functions.WriteVBSettings(Functions.GetRegKeyOpenPdfFile(), "False")
        Functions.WriteVBSettings(Functions.GetRegKeyCreateMail(), "False")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each key As String In _Settings
            Functions.DeleteVBSetting(key)
        Next
        Directory.Delete(_Folder, True)
    End Sub

    ''' <summary>
    ''' Opens the check form as the ribbon does, lets Change alter it and clicks its "E-Rechnung
    ''' erstellen"; Steps answer frmCreateDocument, by default with the folder, "Erstellen" and the
    ''' closing message.
    ''' </summary>
    Private Sub CreateDocument(Optional Change As Action(Of frmCheckWorksheet) = Nothing, Optional Steps As Action(Of DialogDriver) = Nothing)
        Using form As New frmCheckWorksheet With {.ActiveSheetName = _cSheetName, .IsDemoversion = True}
            form.Show()
            Change?.Invoke(form)
            Using driver As New DialogDriver
                If Steps Is Nothing Then
                    driver.Fill("tboDirectory", _Folder).Click("btnCreate").Click("OK")
                Else
                    Steps(driver)
                End If
                form.btnCreateInvoice.PerformClick()
                Assert.True(driver.Done)
            End Using
        End Using
    End Sub

    Private Function OutputFile(Extension As String, Optional Prefix As String = "E-Rechnung_") As String
        Return Path.Combine(_Folder, $"{Prefix}{_cInvoiceNumber}{Extension}")
    End Function

    ''' <summary>
    ''' The XML files in the PDF's /EmbeddedFiles name tree, by name.
    ''' </summary>
    Private Shared Function EmbeddedFiles(Filename As String) As Dictionary(Of String, XDocument)
        Dim result As New Dictionary(Of String, XDocument)
        Using document = PdfSharp.Pdf.IO.PdfReader.Open(Filename, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Dim names = document.Internals.Catalog.Elements.GetDictionary("/Names")?.Elements.GetDictionary("/EmbeddedFiles")?.Elements.GetArray("/Names")
            For i As Integer = 0 To If(names?.Elements.Count, 0) - 1 Step 2
                Dim content = names.Elements.GetDictionary(i + 1).Elements.GetDictionary("/EF").Elements.GetDictionary("/F").Stream.UnfilteredValue
                result.Add(names.Elements.GetString(i), XDocument.Load(New MemoryStream(content)))
            Next
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The text of the first element Child below the first element Parent, e.g. ExchangedDocument/ID.
    ''' </summary>
    Private Shared Function Value(Document As XDocument, Parent As String, Child As String) As String
        Return Document.Descendants.First(Function(e) e.Name.LocalName = Parent).Descendants.First(Function(e) e.Name.LocalName = Child).Value.Trim
    End Function

    <Fact>
    Public Sub ZugferdInvoiceIsAPdfWithTheInvoiceEmbeddedAndTheControlWorksheet()
        CreateDocument()

        Dim xml As XDocument = EmbeddedFiles(OutputFile(".pdf"))("factur-x.xml")
        Assert.Equal({_cInvoiceNumber, "380"}, {Value(xml, "ExchangedDocument", "ID"), Value(xml, "ExchangedDocument", "TypeCode")})
        Assert.Equal("1480.43", Value(xml, "SpecifiedTradeSettlementHeaderMonetarySummation", "GrandTotalAmount"))
        Assert.False(File.Exists(OutputFile(".xml")))
        Dim control As Object(,) = _Workbook.Worksheets(_cSheetName & "_ZugFerd").UsedRange.Value
        Assert.Equal({"Kategorie", "Eigenschaft", "Wert", "Dokument", "Tabellenblatt", _cSheetName},
                     {control(1, 1), control(1, 2), control(1, 3), control(2, 1), control(2, 2), control(2, 3)})
    End Sub

    ''' <summary>
    ''' The control sheet that "Erstellen" adds doesn't stand in for the invoice: "Prüfen" on the
    ''' same check form reads the checked sheet again and passes.
    ''' </summary>
    <Fact>
    Public Sub ACheckAfterTheControlWorksheetIsWrittenReadsTheCheckedSheet()
        Using form As New frmCheckWorksheet With {.ActiveSheetName = _cSheetName, .IsDemoversion = True}, driver As New DialogDriver
            form.Show()
            driver.Fill("tboDirectory", _Folder).Click("btnCreate").Click("OK").Click("OK")
            form.btnCreateInvoice.PerformClick()
            form.btnCheckInvoice.PerformClick()
            Assert.True(driver.Done)
        End Using
    End Sub

    ''' <summary>
    ''' A file name that the user ends in ".PDF" keeps the XML beside the PDF too. The control
    ''' sheet holds the recipient's VAT ID once and the Leitweg-ID.
    ''' </summary>
    <Theory>
    <InlineData(".pdf", "")>
    <InlineData(".PDF", ".PDF")>
    Public Sub XRechnungWithBuyerReferenceIsAnXmlBesideThePlainPdf(PdfExtension As String, PatternExtension As String)
        CreateDocument(Sub(form)
                           form.rdbXrechnung.Checked = True
                           form.tboBuyerReference.Text = "991-33333TEST-33"
                       End Sub, Sub(driver) driver.Fill("tboDirectory", _Folder).Fill("tboFilename", "E-Rechnung_{Rechnungsnummer}" & PatternExtension).Click("btnCreate").Click("OK"))

        Dim xml As XDocument = XDocument.Load(OutputFile(".xml"))
        Assert.Equal({_cInvoiceNumber, "991-33333TEST-33"}, {Value(xml, "ExchangedDocument", "ID"), Value(xml, "ApplicableHeaderTradeAgreement", "BuyerReference")})
        Assert.Empty(EmbeddedFiles(OutputFile(PdfExtension)))
        Dim control As Object(,) = _Workbook.Worksheets(_cSheetName & "_ZugFerd").UsedRange.Value
        Dim properties As List(Of Object) = Enumerable.Range(1, control.GetLength(0)).Select(Function(row) control(row, 2)).ToList
        Assert.Single(properties, "Umsatzsteuer-ID")
        Assert.Equal("991-33333TEST-33", control(properties.IndexOf("Leitweg-ID") + 1, 3))
    End Sub

    <Fact>
    Public Sub CreditNoteHasTypeCode381AndTheOriginalInvoice()
        CreateDocument(Sub(form)
                           form.rdbCreditorNote.Checked = True
                           form.tboInvoiceOriginalInvoiceNumber.Text = "RE-2024-0700"
                           form.tboInvoiceOriginalInvoiceDate.Text = "01.03.2024"
                       End Sub)

        Dim xml As XDocument = EmbeddedFiles(OutputFile(".pdf"))("factur-x.xml")
        Assert.Equal("381", Value(xml, "ExchangedDocument", "TypeCode"))
        Assert.Equal("RE-2024-0700", Value(xml, "InvoiceReferencedDocument", "IssuerAssignedID"))
        Assert.Equal("20240301", Value(xml, "InvoiceReferencedDocument", "DateTimeString"))
    End Sub

    ''' <summary>
    ''' The second run takes the folder from the sheet's overview row and writes the new file name
    ''' pattern into the same row, also when a heading that the list had is no longer there.
    ''' </summary>
    <Theory>
    <InlineData("Belegart")>
    <InlineData("Art")>
    Public Sub OverviewRowIsAddedAndUpdatedOnTheSecondRun(DocumentTypeHeading As String)
        CreateDocument()
        ' The folder used last is forgotten, so the sheet's own one must come from its row.
        Functions.DeleteVBSetting(Functions.GetRegKeyDirectory())
        _Workbook.Worksheets("Übersicht_E_Rechnungen").Range("C1").Value = DocumentTypeHeading
        CreateDocument(Steps:=Sub(driver) driver.Fill("tboFilename", "Rechnung_{Rechnungsnummer}").Click("btnCreate").Click("OK"))

        Assert.True(File.Exists(OutputFile(".pdf", "Rechnung_")))
        Dim overview As Object(,) = _Workbook.Worksheets("Übersicht_E_Rechnungen").UsedRange.Value
        Assert.Equal(2, overview.GetLength(0))
        Assert.Equal({_cSheetName, _Folder, "Rechnung_{Rechnungsnummer}"}, {overview(2, 1), overview(2, 51), overview(2, 52)})
    End Sub

    <Fact>
    Public Sub MailIsWrittenThroughOutlookWithTheInvoiceAttached()
        Dim mailFolder As String = Path.Combine(_Folder, "Mails")
        Functions.WriteVBSettings(Functions.GetRegKeyCreateMail(), "True")
        Environment.SetEnvironmentVariable("E_RECHNUNG_MAIL_DIR", mailFolder)
        Try
            CreateDocument(Steps:=Sub(driver) driver.Fill("tboDirectory", _Folder).Fill("tboEmailAddress", "buchhaltung@kunde.example").Click("btnCreate").Click("OK"))
        Finally
            Environment.SetEnvironmentVariable("E_RECHNUNG_MAIL_DIR", Nothing)
        End Try

        Dim mail As String = File.ReadAllText(Directory.GetFiles(mailFolder, "*.eml").Single)
        Assert.Contains("To: buchhaltung@kunde.example", mail)
        Assert.Contains($"Subject: Rechnung {_cInvoiceNumber}", mail)
        Assert.Contains($"filename=""E-Rechnung_{_cInvoiceNumber}.pdf""", mail)
        Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(OutputFile(".pdf")), Base64FormattingOptions.InsertLineBreaks), mail)
    End Sub

    <Fact>
    Public Sub InvalidMailAddressKeepsTheDialogOpenAndCreatesNothing()
        Functions.WriteVBSettings(Functions.GetRegKeyCreateMail(), "True")

        CreateDocument(Steps:=Sub(driver) driver.Fill("tboDirectory", _Folder).Fill("tboEmailAddress", "buchhaltung@").Click("btnCreate").Click("OK").Click("btnCancel"))

        Assert.False(File.Exists(OutputFile(".pdf")))
    End Sub

End Class
