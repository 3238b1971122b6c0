''' <summary>
''' Checking the invoice sheet as Ribbon.StartCheckWorksheet runs it (frmCheckWorksheet on the active
''' sheet, demo version), and the rules of CheckInvoice behind it. Each test works on a copy of the
''' sample workbook, opened in the Excel stand-in.
''' </summary>
Public Class CheckWorksheetTests
    Implements IDisposable

    ''' <summary>
    ''' Both the form, through ActiveSheetName, and the checker in Check look up the invoice sheet
    ''' by this name.
    ''' </summary>
    Private Const _cSheetName As String = "Rechnung"
    ''' <summary>
    ''' The file name is built when the class is instantiated, and xUnit makes a new instance for
    ''' each test, so every test gets its own copy of the sample.
    ''' </summary>
    Private ReadOnly _Filename As String = Path.Combine(Path.GetTempPath(), $"Rechnung_{Guid.NewGuid():N}.xlsx")
    Private ReadOnly _Workbook As Microsoft.Office.Interop.Excel.Workbook
    ' The columns of the sample's positions area A10:G13, as the form assigns them from the headings.
    Private ReadOnly _Columns As New InvoicePositionColumnIndexModel With {
        .ProductId = 2, .Description = 3, .Count = 4, .UnitPrice = 5, .TaxPercentage = 6, .NetValue = 7}

    Public Sub New()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rechnung_Beispiel.xlsx"), _Filename)
        Dim excelApplication As New Microsoft.Office.Interop.Excel.Application
        _Workbook = excelApplication.Workbooks.Open(_Filename)
        Globals.ThisAddIn = New ThisAddIn(excelApplication)
    End Sub

    ''' <summary>
    ''' Only the copy on disk is removed here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(_Filename)
    End Sub

    ''' <summary>
    ''' Opens the form as the ribbon does, lets its Load fill the controls and runs the check.
    ''' </summary>
    Private Function CheckInvoiceData(Optional ByRef SelectedTab As Integer = 0) As Boolean
        ' The same sheet name and demo flag are set before Show, so the form's Load reads this
        ' sheet.
        Using form As New frmCheckWorksheet With {.ActiveSheetName = _cSheetName, .IsDemoversion = True}
            form.Show()
            CheckInvoiceData = form.CheckInvoiceData(True)
            ' The tab is read after the check, so a caller passing a variable ByRef learns which
            ' tab the check left selected.
            SelectedTab = form.tbcInvoice.SelectedIndex
        End Using
    End Function

    ''' <summary>
    ''' The queued click answers the message box that a passing check shows. Done is asserted so the
    ''' test also fails when that dialog never appears.
    ''' </summary>
    <Fact>
    Public Sub CheckingTheSampleInvoiceEndsWithTheSuccessMessage()
        Using driver As New DialogDriver
            driver.Click("OK")

            Assert.True(CheckInvoiceData())
            Assert.True(driver.Done)
        End Using
    End Sub

    ''' <summary>
    ''' The positions add up to 1.249,00 €, so setting G16 to 1250 puts the net value 1 € too high.
    ''' The expected text shows a gross message with 1.481,43 € against the positions' 1.480,43 €,
    ''' next to the message for the emptied invoice number.
    ''' </summary>
    <Fact>
    Public Sub EmptyInvoiceNumberAndWrongNetValueAreWrittenToTheNotesSheet()
        Dim sheet = _Workbook.Worksheets(_cSheetName)
        sheet.Range("F5").Value = Nothing
        sheet.Range("G16").Value = 1250
        Dim selectedTab As Integer

        Using driver As New DialogDriver
            ' A failed check brings up a dialog answered through its btnOK control, not a message
            ' box's OK.
            driver.Click("btnOK")

            Assert.False(CheckInvoiceData(selectedTab))
            Assert.True(driver.Done)
        End Using

        ' UsedRange.Value is a two-dimensional array, and Cast walks it row by row. The heading
        ' pair comes first, then one address and message pair per note.
        Assert.Equal({"Adresse", "Meldung",
                      "F5", "Die Rechnungsnummer fehlt.",
                      "G16", "Die Summe der Positionen mit Zu- und Abschlägen (1.249,00 €) stimmt nicht mit dem Nettobetrag (1.250,00 €) überein.",
                      "G19", "Netto- und Mehrwertsteuerbetrag der Positionen (1.480,43 €) stimmen nicht mit dem Bruttobetrag (1.481,43 €) überein."},
                     CType(_Workbook.Worksheets("E_Rechnung_Hinweise").UsedRange.Value, Array).Cast(Of Object))
        Assert.Equal(2, selectedTab)
    End Sub

    ''' <summary>
    ''' The notes sheet that a failed check adds doesn't stand in for the invoice: the same form's
    ''' next check reads the positions from the checked sheet again.
    ''' </summary>
    <Fact>
    Public Sub ASecondCheckAfterTheNotesAreWrittenReadsTheCheckedSheet()
        ' Selecting XRechnung makes the Leitweg-ID mandatory, so the first check fails and is
        ' answered with btnOK. The second check passes and is answered with OK, in the order the
        ' clicks are queued.
        Using form As New frmCheckWorksheet With {.ActiveSheetName = _cSheetName, .IsDemoversion = True}, driver As New DialogDriver
            form.Show()
            form.rdbXrechnung.Checked = True
            driver.Click("btnOK").Click("OK")

            Assert.False(form.CheckInvoiceData(True))
            ' This buyer reference is accepted by the check. The second check passing shows that
            ' it read the positions from the invoice sheet again, not from the notes sheet.
            form.tboBuyerReference.Text = "04011000-1234512345-06"
            Assert.True(form.CheckInvoiceData(True))
            Assert.True(driver.Done)
        End Using
    End Sub

    ''' <summary>
    ''' Each row holds a change to the saved copy, or Nothing for the unchanged sample, then a
    ''' reader for form fields and the text they must show.
    ''' </summary>
    Public Shared ReadOnly Property SheetVariants As IEnumerable(Of Object())
        Get
            Return {
                New Object() {Nothing, New Func(Of frmCheckWorksheet, String)(Function(f) $"{f.tboInvoiceDeliveryStartDate.Text} {f.tboInvoiceDeliveryEndDateAddress.Text}"), "15.03.2024 $F$6"},
                New Object() {New Action(Of ClosedXML.Excel.IXLWorksheet)(Sub(s)
                                                                              ' H4 below is empty, so the name alone makes up the
                                                                              ' recipient's address. The positions range is
                                                                              ' expected to stay A10:G13.
                                                                              s.Cell("H3").Value = "Einzelkunde"
                                                                              s.NamedRange("KundennameStart").SetRefersTo("Rechnung!$H$3")
                                                                          End Sub),
                              New Func(Of frmCheckWorksheet, String)(Function(f) $"{f.tboRecipientName.Text} {f.tboInvoicePositionsCellArea.Text}"), "Einzelkunde A10:G13"},
                New Object() {New Action(Of ClosedXML.Excel.IXLWorksheet)(Sub(s) s.NamedRanges.Add("IBAN", "Rechnung!$H$4")),
                              New Func(Of frmCheckWorksheet, String)(Function(f) f.tboInvoiceNumber.Text), "RE-2024-0815"},
                New Object() {New Action(Of ClosedXML.Excel.IXLWorksheet)(Sub(s)
                                                                              ' A21 holds the sample's payment term, so clearing
                                                                              ' it leaves the due date as the only payment date.
                                                                              ' The leading apostrophe stores 12.04.2024 as text,
                                                                              ' not as a date.
                                                                              s.Cell("A21").Value = ""
                                                                              s.Cell("H6").Value = "'12.04.2024"
                                                                              s.NamedRanges.Add("Fälligkeitsdatum", "Rechnung!$H$6")
                                                                          End Sub),
                              New Func(Of frmCheckWorksheet, String)(Function(f) f.tboInvoiceDueDate.Text), "12.04.2024"}}
        End Get
    End Property

    ''' <summary>
    ''' What the form reads from the sheet when it opens: the delivery dates are the invoice date
    ''' without ranges of their own, a name cell with an empty cell below is the whole address, an
    ''' empty IBAN cell doesn't stop the other ranges and a due date needs no payment term. Change
    ''' alters the copy of the sample with ClosedXML, which defines names as Excel does.
    ''' </summary>
    <Theory>
    <MemberData(NameOf(SheetVariants))>
    Public Sub TheFormTakesTheSheetsValues(Change As Action(Of ClosedXML.Excel.IXLWorksheet), Field As Func(Of frmCheckWorksheet, String), Expected As String)
        If Change IsNot Nothing Then
            Using document As New ClosedXML.Excel.XLWorkbook(_Filename)
                Change(document.Worksheet(_cSheetName))
                document.Save()
            End Using
            Dim excelApplication As New Microsoft.Office.Interop.Excel.Application
            excelApplication.Workbooks.Open(_Filename)
            Globals.ThisAddIn = New ThisAddIn(excelApplication)
        End If

        ' Show runs the form's Load, which fills the fields from the sheet, so they can be read
        ' right away.
        Using form As New frmCheckWorksheet With {.ActiveSheetName = _cSheetName, .IsDemoversion = True}
            form.Show()
            Assert.Equal(Expected, Field(form))
        End Using
    End Sub

    ''' <summary>
    ''' Abbrechen closes the form whatever its fields hold (Mono validates every field when a form is
    ''' closed), before a check and after one.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub CancelClosesTheForm(AfterACheck As Boolean)
        Using form As New frmCheckWorksheet With {.ActiveSheetName = _cSheetName, .IsDemoversion = True}, driver As New DialogDriver
            form.Show()
            If AfterACheck Then
                ' Only the check queues a dialog. Without it, a dialog appearing during Cancel
                ' would leave nothing to answer it.
                driver.Click("OK")
                Assert.True(form.CheckInvoiceData(True))
            End If
            form.btnCancel.PerformClick()

            Assert.False(form.Visible)
            Assert.True(driver.Done)
        End Using
    End Sub

    ''' <summary>
    ''' The sample invoice as the form hands it to the checker; Change alters it before the checks run
    ''' in the form's order.
    ''' </summary>
    Private Function Check(Optional Change As Action(Of CheckInvoice) = Nothing) As CheckInvoice
        ' These values match the sample sheet. The positions are 950 € (Beratung) and 240 €
        ' (Installation) at 19 %, and 49 € (Fachbuch) at 7 %. The 10 € surcharge at 19 % makes
        ' 1.200 + 49 = 1.249 € net, and 228,00 + 3,43 = 231,43 € tax.
        Dim checker As New CheckInvoice With {
            .ActiveSheetName = _cSheetName,
            .DocumentData = New ZugferdDocumentModel With {
                .DocumentFormat = Enums.enDocumentFormat.Zugferd, .DocumentType = Enums.enDocumentType.Invoice,
                .PaymentType = Enums.EnPaymentType.Transfer, .ClientId = 1, .BankAccountId = 1,
                .CountTaxPercentages = 2, .TaxPercentages = New List(Of Decimal?) From {0.19D, 0.07D}},
            .RecipientData = New ZugferdRecipientDataModel With {
                .RecipientName = "Beispielkunde AG", .Street = "Kundenweg 7", .PostalCode = "54321",
                .City = "Kundenstadt", .CountryID = "DE", .VatID = "DE987654321"},
            .DeliverToData = New ZugferdDeliverToDataModel,
            .InvoiceHeaderData = New ZugferdInvoiceHeaderDataModel With {
                .InvoiceNumber = "RE-2024-0815", .InvoiceDate = #3/15/2024#, .PaymentTermNameTransfer = "14 Tage",
                .NetValue = 1249D, .TaxValue = 231.43D, .TotalValue = 1480.43D},
            .InvoicePositionData = _Workbook.Worksheets(_cSheetName).Range("A10:G13").Value,
            .AllowanceChargeData = New List(Of ZugferdAllowanceChargeModel) From {
                New ZugferdAllowanceChargeModel With {.IsSurcharge = True, .Index = 1, .Reason = "Versandkosten", .Amount = 10D, .TaxPercent = 0.19D}},
            .TaxValues = New List(Of TaxValueModel) From {
                New TaxValueModel With {.TaxPercentage = 0.19D}, New TaxValueModel With {.TaxPercentage = 0.07D}}
        }
        ' The change runs before the checks, so every check sees the altered data.
        Change?.Invoke(checker)
        ' The messages and IndexTabPage depend on this order. The tests expect messages in it, and
        ' the first tab with a failure is kept even when later checks also fail.
        With checker
            .CheckDocumentData()
            .CheckRecipientData()
            .CheckDeliverToData()
            .CheckInvoiceHeaderData()
            .CheckInvoicePositionData(_Columns, "C62", "Stück")
            .CheckAllowanceChargeData()
            .CheckNetValuesAndTaxValues()
        End With
        Return checker
    End Function

    ''' <summary>
    ''' A message without a cell address gives an entry starting with ": ".
    ''' </summary>
    Private Shared Function Messages(Checker As CheckInvoice) As String()
        Return Checker.ErrorMessages.Select(Function(m) $"{m.CellAddress}: {m.Message}").ToArray
    End Function

    <Fact>
    Public Sub PositionsAndSurchargesAddUpPerTaxRate()
        Dim checker = Check()

        Assert.Empty(checker.ErrorMessages)
        ' At 19 %, 950 + 240 for the positions plus 10 for the surcharge gives 1.200. The only
        ' position at 7 % gives 49.
        Assert.Equal({1200D, 49D}, checker.TaxValues.Select(Function(t) t.NetValue))
        Assert.Equal({"Beratung", "Fachbuch", "Installation"}, checker.InvoicePositions.Select(Function(p) p.Description))
        Assert.Equal({0.19D, 0.07D, 0.19D}, checker.InvoicePositions.Select(Function(p) p.TaxPercent))
    End Sub

    <Fact>
    Public Sub MissingMandatoryFieldsGiveTheirCellsAndTheFirstTabWithAFailedField()
        Dim checker = Check(Sub(c)
                                ' A ClientId of -1 counts as no client selected, a Nothing among
                                ' the rates as a missing rate, and Date.MinValue as a missing
                                ' invoice date.
                                c.DocumentData.ClientId = -1
                                c.DocumentData.TaxPercentages = New List(Of Decimal?) From {0.19D, Nothing}
                                c.InvoiceHeaderData.InvoiceDate = Date.MinValue
                                c.InvoiceHeaderData.PaymentTermNameTransfer = Nothing
                                c.RecipientData.City = " "
                                c.AllowanceChargeData(0).Reason = Nothing
                            End Sub)

        Assert.Equal({": Es ist kein Mandant ausgewählt.",
                      ": Es sind nicht alle Steuersätze angegeben.",
                      "A3: Der Ort des Empfängers fehlt.",
                      "F6: Das Rechnungsdatum fehlt oder ist kein gültiges Datum.",
                      "A21: Geben Sie eine Zahlungskondition oder ein Fälligkeitsdatum an.",
                      "E15: Zuschlag 1: Die Bezeichnung fehlt."}, Messages(checker))
        ' The document data fails first, so the tab at index 0 is the one reported.
        Assert.Equal(0, checker.IndexTabPage)
    End Sub

    ''' <summary>
    ''' Each row pairs a change with every message it must cause, joined by "|".
    ''' </summary>
    Public Shared ReadOnly Property DependentFields As IEnumerable(Of Object())
        Get
            Return {
                New Object() {New Action(Of CheckInvoice)(Sub(c) c.RecipientData.VatID = "CH123456789"),
                              "F4: Die Umsatzsteuer-ID CH123456789 beginnt nicht mit dem Länderkennzeichen eines EU-Staates."},
                New Object() {New Action(Of CheckInvoice)(Sub(c) c.DocumentData.DocumentFormat = Enums.enDocumentFormat.XRechnung),
                              ": Für eine XRechnung ist die Leitweg-ID anzugeben."},
                New Object() {New Action(Of CheckInvoice)(Sub(c)
                                                               c.DocumentData.DocumentFormat = Enums.enDocumentFormat.XRechnung
                                                               c.RecipientData.BuyerReference = "991-33333TEST-12"
                                                           End Sub),
                              ": Die Leitweg-ID 991-33333TEST-12 ist ungültig."},
                New Object() {New Action(Of CheckInvoice)(Sub(c)
                                                               c.DocumentData.PaymentType = Enums.EnPaymentType.DirectDebit
                                                               c.RecipientData.IBAN = "DE02120300000000202051"
                                                           End Sub),
                              ": Für die Lastschrift fehlt die Mandatsreferenz."},
                New Object() {New Action(Of CheckInvoice)(Sub(c) c.DeliverToData.Street = "Lagerstraße 3"),
                              ": Die PLZ der Lieferanschrift fehlt.|: Der Ort der Lieferanschrift fehlt.|: Die Länderkennung der Lieferanschrift fehlt."},
                New Object() {New Action(Of CheckInvoice)(Sub(c) c.DocumentData.DocumentType = Enums.enDocumentType.CreditorNote),
                              ": Für eine Gutschrift fehlt die ursprüngliche Rechnungsnummer.|: Für eine Gutschrift fehlt das ursprüngliche Rechnungsdatum."},
                New Object() {New Action(Of CheckInvoice)(Sub(c)
                                                               c.InvoiceHeaderData.DeliveryStartDate = #3/10/2024#
                                                               c.InvoiceHeaderData.DeliveryEndDate = #3/1/2024#
                                                           End Sub),
                              ": Das Leistungsende liegt vor dem Leistungsbeginn."}}
        End Get
    End Property

    <Theory>
    <MemberData(NameOf(DependentFields))>
    Public Sub FieldsThatDependOnFormatPaymentOrOtherFields(Change As Action(Of CheckInvoice), Expected As String)
        ' Splitting on "|" and comparing whole arrays also requires that no other message appears.
        Assert.Equal(Expected.Split("|"c), Messages(Check(Change)))
    End Sub

    <Fact>
    Public Sub AValidLeitwegIdPasses()
        ' This Leitweg-ID differs from the rejected one above only in its last two characters.
        Assert.Empty(Check(Sub(c)
                               c.DocumentData.DocumentFormat = Enums.enDocumentFormat.XRechnung
                               c.RecipientData.BuyerReference = "991-33333TEST-33"
                           End Sub).ErrorMessages)
    End Sub

    ''' <summary>
    ''' Range.Value gives a 1-based array whose row 1 is the heading row A10. So d(3, 4) is D12,
    ''' position 2, and d(2, 7) is G11, position 1.
    ''' </summary>
    Public Shared ReadOnly Property WrongPositionCells As IEnumerable(Of Object())
        Get
            Return {
                New Object() {New Action(Of Object)(Sub(d) d(3, 4) = "zwei"), "D12: Position 2: Die Menge fehlt oder ist keine Zahl."},
                New Object() {New Action(Of Object)(Sub(d) d(2, 3) = Nothing), "C11: Position 1: Die Beschreibung fehlt."},
                New Object() {New Action(Of Object)(Sub(d) d(2, 7) = "950,01 €"), "G11: Position 1: Menge × Preis pro Einheit (950,00 €) ergibt nicht den Gesamtpreis (950,01 €)."},
                New Object() {New Action(Of Object)(Sub(d) d(3, 6) = "16 %"), "F12: Position 2: Der USt.-Satz 16 % gehört zu keinem der angegebenen Steuersätze."}}
        End Get
    End Property

    <Theory>
    <MemberData(NameOf(WrongPositionCells))>
    Public Sub PositionCellsThatFailAreReportedWithTheirCell(Change As Action(Of Object), Expected As String)
        ' Only the first message is compared, since a wrong cell can also cause later messages
        ' about the sums.
        Assert.Equal(Expected, Messages(Check(Sub(c) Change(c.InvoicePositionData))).First)
    End Sub

    <Fact>
    Public Sub EmptyRowsAreSkippedAndARateNumberColumnPicksTheRate()
        ' The "Pos." column as the number of the rate: 1 is 19 %, 2 is 7 % and 3 is no rate.
        _Columns.TaxPercentage = 0
        _Columns.TaxNumber = 1
        Assert.Equal("A13: Position 3: Die USt.-Satz-Nr. 3 gehört zu keinem der angegebenen Steuersätze.", Messages(Check()).First)

        ' Emptying every cell of row 4 (A13:G13) leaves two positions, with rates 1 and 2, instead
        ' of an error for that row.
        Dim checker = Check(Sub(c)
                                For column As Integer = 1 To 7
                                    c.InvoicePositionData(4, column) = Nothing
                                Next
                            End Sub)
        Assert.Equal({0.19D, 0.07D}, checker.InvoicePositions.Select(Function(p) p.TaxPercent))
    End Sub

    <Fact>
    Public Sub PositionsNeedTheirColumnsAssigned()
        ' A column index of 0 means unassigned. Both missing columns are named in a single
        ' message.
        _Columns.Count = 0
        _Columns.TaxPercentage = 0

        Assert.Equal(": Den Rechnungspositionen ist keine Spalte zugeordnet für: Menge, USt.-Satz.", Messages(Check()).First)
    End Sub

    <Fact>
    Public Sub DiscountsLowerTheNetValueOfTheirRate()
        ' A negative amount without IsSurcharge lowers the 7 % net value from 49 to 40. The sum
        ' then becomes 1.190 + 10 + 49 − 9 = 1.240 € against the 1.249 € net value.
        Dim checker = Check(Sub(c) c.AllowanceChargeData.Add(New ZugferdAllowanceChargeModel With {.Index = 1, .Reason = "Treuerabatt", .Amount = -9D, .TaxPercent = 0.07D}))

        Assert.Equal({1200D, 40D}, checker.TaxValues.Select(Function(t) t.NetValue))
        Assert.Equal("G16: Die Summe der Positionen mit Zu- und Abschlägen (1.240,00 €) stimmt nicht mit dem Nettobetrag (1.249,00 €) überein.", Messages(checker).First)
    End Sub

    <Fact>
    Public Sub SurchargeWithoutAmountOrRateIsReportedOnItsTab()
        Dim checker = Check(Sub(c)
                                c.AllowanceChargeData(0).Amount = 0
                                c.AllowanceChargeData(0).TaxPercent = Nothing
                            End Sub)

        Assert.Equal({"G15: Zuschlag 1: Der Betrag fehlt oder ist nicht größer als 0.",
                      ": Zuschlag 1: Es ist keiner der angegebenen Steuersätze gewählt."}, Messages(checker).Take(2))
        ' The surcharge failures are the first ones, so their tab, at index 4, is reported even
        ' though later checks fail too.
        Assert.Equal(4, checker.IndexTabPage)
    End Sub

    <Fact>
    Public Sub TaxIsRoundedPerRateBeforeItIsAddedUp()
        ' 1200,03 × 19 % = 228,0057 and 49,08 × 7 % = 3,4356: 228,01 + 3,44 = 231,45, not 231,44.
        Dim change = Sub(c As CheckInvoice)
                         ' Net becomes 1.190 + 10,03 = 1.200,03 € at 19 % and 49 + 0,08 = 49,08 €
                         ' at 7 %, so 1.249,11 € in all. The gross value is 1.249,11 + 231,45 =
                         ' 1.480,56 €.
                         c.AllowanceChargeData(0).Amount = 10.03D
                         c.AllowanceChargeData.Add(New ZugferdAllowanceChargeModel With {.IsSurcharge = True, .Index = 2, .Reason = "Verpackung", .Amount = 0.08D, .TaxPercent = 0.07D})
                         c.InvoiceHeaderData.NetValue = 1249.11D
                         c.InvoiceHeaderData.TotalValue = 1480.56D
                     End Sub

        Assert.Empty(Check(Sub(c)
                               change(c)
                               c.InvoiceHeaderData.TaxValue = 231.45D
                           End Sub).ErrorMessages)
        ' With 231,44 € as the tax, the positions still match the net and gross values, so the tax
        ' message is the only one.
        Assert.Equal({": Die Mehrwertsteuer der Positionen je Steuersatz (231,45 €) stimmt nicht mit dem Mehrwertsteuerbetrag (231,44 €) überein."},
                     Messages(Check(Sub(c)
                                        change(c)
                                        c.InvoiceHeaderData.TaxValue = 231.44D
                                    End Sub)))
    End Sub

End Class
