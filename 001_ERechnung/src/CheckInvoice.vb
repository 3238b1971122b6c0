''' <summary>
''' Checks the invoice data that frmCheckWorksheet collects. All data is assigned first, then the
''' Check methods run in the form's order; CheckNetValuesAndTaxValues comes last, because the
''' position and surcharge/discount checks add their net values to TaxValues. Every failed rule adds
''' an ErrorMessageModel with the cell of the invoice sheet where a named range holds the value.
''' </summary>
Public Class CheckInvoice

    ' Tab pages of frmCheckWorksheet.tbcInvoice that show the fields
    Private Const _cTabPageRecipient As Integer = 0
    Private Const _cTabPageDeliverTo As Integer = 1
    Private Const _cTabPageInvoiceHeader As Integer = 2
    Private Const _cTabPageInvoicePositions As Integer = 3
    Private Const _cTabPageSurchargeDiscount As Integer = 4
    Private Const _cNoTabPage As Integer = -1
    Private Const _cRangeInvoicePositions As String = "Rechnungspositionen"

    Public Property ActiveSheetName As String
    Public Property DocumentData As ZugferdDocumentModel
    Public Property RecipientData As ZugferdRecipientDataModel
    Public Property DeliverToData As ZugferdDeliverToDataModel
    Public Property InvoiceHeaderData As ZugferdInvoiceHeaderDataModel

    ''' <summary>
    ''' The cell area of the positions as Excel's 1-based 2-D array; row 1 holds the headings.
    ''' </summary>
    Public Property InvoicePositionData As Object
    Public Property AllowanceChargeData As List(Of ZugferdAllowanceChargeModel)

    ''' <summary>
    ''' In: the invoice's tax rates as fractions (0.19). Out: each rate with the net value of its
    ''' positions, plus its surcharges and minus its discounts.
    ''' </summary>
    Public Property TaxValues As List(Of TaxValueModel)

    ''' <summary>
    ''' The positions read from the cell area, empty rows left out.
    ''' </summary>
    Public ReadOnly Property InvoicePositions As New List(Of ZugferdInvoicePositionDataModel)
    Public ReadOnly Property ErrorMessages As New List(Of ErrorMessageModel)

    ''' <summary>
    ''' The tab page with the first failed field, or -1 when no failed field is on a tab page.
    ''' </summary>
    Public ReadOnly Property IndexTabPage As Integer = _cNoTabPage

    Public Sub CheckDocumentData()
        With DocumentData
            ' The form passes -1 when its list is empty.
            If .ClientId <= 0 Then
                AddError(_cNoTabPage, "Es ist kein Mandant ausgewählt.")
            End If
            If .BankAccountId <= 0 Then
                AddError(_cNoTabPage, "Es ist keine Bankverbindung ausgewählt.")
            End If
            ' A rate that is empty or doesn't parse is missing from the list or Nothing in it.
            If .TaxPercentages.Count < .CountTaxPercentages OrElse .TaxPercentages.Any(Function(t) Not t.HasValue) Then
                AddError(_cNoTabPage, "Es sind nicht alle Steuersätze angegeben.")
            End If
        End With
    End Sub

    Public Sub CheckRecipientData()
        With RecipientData
            CheckMandatory(.RecipientName, _cTabPageRecipient, "Der Name des Empfängers fehlt.", "KundennameStart")
            CheckMandatory(.Street, _cTabPageRecipient, "Die Straße des Empfängers fehlt.", "KundennameStart")
            CheckMandatory(.PostalCode, _cTabPageRecipient, "Die PLZ des Empfängers fehlt.", "KundennameStart")
            CheckMandatory(.City, _cTabPageRecipient, "Der Ort des Empfängers fehlt.", "KundennameStart")
            CheckMandatory(.CountryID, _cTabPageRecipient, "Die Länderkennung des Empfängers fehlt.")
            ' The first two letters of a VAT ID name the member state that issued it.
            If Not String.IsNullOrEmpty(.VatID) AndAlso Not GetVatCountryCodes().Contains(Left(.VatID, 2)) Then
                AddError(_cTabPageRecipient, $"Die Umsatzsteuer-ID {(.VatID)} beginnt nicht mit dem Länderkennzeichen eines EU-Staates.", "UmsatzsteuerID")
            End If
            If DocumentData.DocumentFormat = enDocumentFormat.XRechnung Then
                If String.IsNullOrEmpty(.BuyerReference) Then
                    AddError(_cTabPageRecipient, "Für eine XRechnung ist die Leitweg-ID anzugeben.")
                ElseIf Not IsBuyerReferenceValid(.BuyerReference) Then
                    AddError(_cTabPageRecipient, $"Die Leitweg-ID {(.BuyerReference)} ist ungültig.")
                End If
            End If
            If DocumentData.PaymentType = EnPaymentType.DirectDebit Then
                CheckMandatory(.IBAN, _cTabPageRecipient, "Für die Lastschrift fehlt die IBAN des Empfängers.", "IBAN")
                CheckMandatory(.Reference, _cTabPageRecipient, "Für die Lastschrift fehlt die Mandatsreferenz.", "Mandatsreferenz")
            End If
        End With
    End Sub

    ''' <summary>
    ''' A deliver-to address is optional, but once one of street, postal code or city is given, the
    ''' address must be complete.
    ''' </summary>
    Public Sub CheckDeliverToData()
        With DeliverToData
            If Not String.IsNullOrEmpty(.Street & .PostalCode & .City) Then
                CheckMandatory(.Street, _cTabPageDeliverTo, "Die Straße der Lieferanschrift fehlt.", "Lieferanschrift")
                CheckMandatory(.PostalCode, _cTabPageDeliverTo, "Die PLZ der Lieferanschrift fehlt.", "Lieferanschrift")
                CheckMandatory(.City, _cTabPageDeliverTo, "Der Ort der Lieferanschrift fehlt.", "Lieferanschrift")
                CheckMandatory(.CountryID, _cTabPageDeliverTo, "Die Länderkennung der Lieferanschrift fehlt.")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Dates that don't parse reach here unset (Date.MinValue).
    ''' </summary>
    Public Sub CheckInvoiceHeaderData()
        With InvoiceHeaderData
            CheckMandatory(.InvoiceNumber, _cTabPageInvoiceHeader, "Die Rechnungsnummer fehlt.", "Rechnungsnummer")
            If .InvoiceDate = Date.MinValue Then
                AddError(_cTabPageInvoiceHeader, "Das Rechnungsdatum fehlt oder ist kein gültiges Datum.", "Rechnungsdatum")
            End If
            If .DeliveryStartDate > Date.MinValue AndAlso .DeliveryEndDate > Date.MinValue AndAlso .DeliveryEndDate < .DeliveryStartDate Then
                AddError(_cTabPageInvoiceHeader, "Das Leistungsende liegt vor dem Leistungsbeginn.")
            End If
            ' The form fills only the payment term of the chosen payment type.
            If String.IsNullOrEmpty(.PaymentTermNameTransfer & .PaymentTermNameDirectDebit) AndAlso .PaymentDate = Date.MinValue Then
                AddError(_cTabPageInvoiceHeader, "Geben Sie eine Zahlungskondition oder ein Fälligkeitsdatum an.", "Zahlungskondition")
            End If
            If DocumentData.DocumentType = enDocumentType.CreditorNote Then
                CheckMandatory(.InvoiceOriginalNumber, _cTabPageInvoiceHeader, "Für eine Gutschrift fehlt die ursprüngliche Rechnungsnummer.")
                CheckMandatory(.InvoiceOriginalDate, _cTabPageInvoiceHeader, "Für eine Gutschrift fehlt das ursprüngliche Rechnungsdatum.")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Reads every row below the headings into InvoicePositions and adds its value to the net value
    ''' of its tax rate. Column indices are 1-based within the area, 0 for a column not assigned.
    ''' The tax rate comes from the rate column, or else from the column with the number (1 to 3) of
    ''' one of the invoice's rates.
    ''' </summary>
    Public Sub CheckInvoicePositionData(ColumnIndices As InvoicePositionColumnIndexModel, UnitCode As String, UnitName As String)
        ' A single cell or a failed read is no area.
        Dim data As Object(,) = TryCast(InvoicePositionData, Object(,))
        If data Is Nothing Then
            AddError(_cTabPageInvoicePositions, "Der Zellbereich der Rechnungspositionen enthält keine Positionen.", _cRangeInvoicePositions)
            Return
        End If

        Dim missingColumns As New List(Of String)
        With ColumnIndices
            If .Description = 0 Then missingColumns.Add("Beschreibung")
            If .Count = 0 Then missingColumns.Add("Menge")
            If .UnitPrice = 0 Then missingColumns.Add("Preis pro Einheit")
            If .NetValue = 0 Then missingColumns.Add("Gesamtpreis")
            If .TaxPercentage = 0 AndAlso .TaxNumber = 0 Then missingColumns.Add("USt.-Satz")
        End With
        If missingColumns.Count > 0 Then
            AddError(_cTabPageInvoicePositions, $"Den Rechnungspositionen ist keine Spalte zugeordnet für: {String.Join(", ", missingColumns)}.")
            Return
        End If

        For rowIndex As Integer = 2 To data.GetLength(0)
            Dim row As Integer = rowIndex
            If Enumerable.Range(1, data.GetLength(1)).All(Function(columnIndex) IsEmptyCell(data(row, columnIndex))) Then
                Continue For
            End If

            Dim countErrors As Integer = ErrorMessages.Count
            Dim label As String = $"Position {InvoicePositions.Count + 1}"
            Dim position As New ZugferdInvoicePositionDataModel With {
                .Description = GetCellText(data, row, ColumnIndices.Description),
                .ProductId = GetCellText(data, row, ColumnIndices.ProductId),
                .UnitCode = UnitCode,
                .UnitCodeDescription = UnitName,
                .Count = GetNumber(data, row, ColumnIndices.Count, True, $"{label}: Die Menge fehlt oder ist keine Zahl."),
                .UnitPrice = GetNumber(data, row, ColumnIndices.UnitPrice, True, $"{label}: Der Preis pro Einheit fehlt oder ist keine Zahl."),
                .PositionValue = GetNumber(data, row, ColumnIndices.NetValue, True, $"{label}: Der Gesamtpreis fehlt oder ist keine Zahl."),
                .ListPrice = GetNumber(data, row, ColumnIndices.ListPrice, False, $"{label}: Der Listenpreis ist keine Zahl."),
                .DiscountValue = GetNumber(data, row, ColumnIndices.DiscountValue, False, $"{label}: Der Rabattbetrag ist keine Zahl."),
                .DiscountPercent = GetNumber(data, row, ColumnIndices.DiscountPercent, False, $"{label}: Der Rabattprozentsatz ist keine Zahl.")
            }
            ' The product is only compared when all the numbers of the row could be read.
            If ErrorMessages.Count = countErrors AndAlso RoundCents(position.Count * position.UnitPrice) <> RoundCents(position.PositionValue) Then
                AddError(_cTabPageInvoicePositions, $"{label}: Menge × Preis pro Einheit ({position.Count * position.UnitPrice:c}) ergibt nicht den Gesamtpreis ({position.PositionValue:c}).", _cRangeInvoicePositions, row, ColumnIndices.NetValue)
            End If
            If String.IsNullOrEmpty(position.Description) Then
                AddError(_cTabPageInvoicePositions, $"{label}: Die Beschreibung fehlt.", _cRangeInvoicePositions, row, ColumnIndices.Description)
            End If

            countErrors = ErrorMessages.Count
            Dim byPercentage As Boolean = ColumnIndices.TaxPercentage > 0
            Dim taxColumn As Integer = If(byPercentage, ColumnIndices.TaxPercentage, ColumnIndices.TaxNumber)
            Dim taxCell As Decimal = GetNumber(data, row, taxColumn, True, $"{label}: Der USt.-Satz fehlt oder ist keine Zahl.")
            Dim taxValue As TaxValueModel = Nothing
            If byPercentage Then
                ' 19 and 0.19 both stand for 19 %.
                position.TaxPercent = If(taxCell > 1, taxCell / 100, taxCell)
                taxValue = TaxValues.FirstOrDefault(Function(t) t.TaxPercentage = position.TaxPercent)
            ElseIf taxCell >= 1 AndAlso taxCell <= TaxValues.Count AndAlso taxCell = Math.Truncate(taxCell) Then
                taxValue = TaxValues(CInt(taxCell) - 1)
                position.TaxPercent = taxValue.TaxPercentage
            End If
            If taxValue IsNot Nothing Then
                taxValue.NetValue += position.PositionValue
            ElseIf ErrorMessages.Count = countErrors Then
                Dim taxText As String = If(byPercentage, $"Der USt.-Satz {position.TaxPercent * 100:0.##} %", $"Die USt.-Satz-Nr. {taxCell}")
                AddError(_cTabPageInvoicePositions, $"{label}: {taxText} gehört zu keinem der angegebenen Steuersätze.", _cRangeInvoicePositions, row, taxColumn)
            End If
            InvoicePositions.Add(position)
        Next

        If InvoicePositions.Count = 0 Then
            AddError(_cTabPageInvoicePositions, "Der Zellbereich der Rechnungspositionen enthält keine Positionen.", _cRangeInvoicePositions)
        End If
    End Sub

    ''' <summary>
    ''' Surcharges add to the net value of their tax rate and discounts, entered negative, take from
    ''' it. Amounts that don't parse reach here as 0, a rate that isn't chosen as Nothing.
    ''' </summary>
    Public Sub CheckAllowanceChargeData()
        For Each allowanceCharge As ZugferdAllowanceChargeModel In AllowanceChargeData
            With allowanceCharge
                Dim kind As String = If(.IsSurcharge, "Zuschlag", "Abschlag")
                Dim label As String = $"{kind} {(.Index)}"
                ' Named like the sheet's ranges, e.g. Zuschlag1_Betrag.
                Dim rangePrefix As String = $"{kind}{(.Index)}_"
                CheckMandatory(.Reason, _cTabPageSurchargeDiscount, $"{label}: Die Bezeichnung fehlt.", rangePrefix & "Bezeichnung")
                ' A discount is entered as a negative amount: the e-invoice adds every amount to the
                ' tax basis of its rate and writes it without its sign.
                If .IsSurcharge AndAlso .Amount <= 0 Then
                    AddError(_cTabPageSurchargeDiscount, $"{label}: Der Betrag fehlt oder ist nicht größer als 0.", rangePrefix & "Betrag")
                ElseIf Not .IsSurcharge AndAlso .Amount >= 0 Then
                    AddError(_cTabPageSurchargeDiscount, $"{label}: Der Betrag fehlt oder ist nicht kleiner als 0.", rangePrefix & "Betrag")
                End If
                Dim taxPercent As Decimal? = .TaxPercent
                Dim taxValue As TaxValueModel = TaxValues.FirstOrDefault(Function(t) taxPercent.HasValue AndAlso t.TaxPercentage = taxPercent.Value)
                If taxValue Is Nothing Then
                    AddError(_cTabPageSurchargeDiscount, $"{label}: Es ist keiner der angegebenen Steuersätze gewählt.")
                Else
                    taxValue.NetValue += .Amount
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' The tax of each rate is rounded to cents before the rates are added up, as the form shows it.
    ''' </summary>
    Public Sub CheckNetValuesAndTaxValues()
        Dim netValue As Decimal = RoundCents(TaxValues.Sum(Function(t) t.NetValue))
        Dim taxValue As Decimal = TaxValues.Sum(Function(t) RoundCents(t.NetValue * t.TaxPercentage))
        With InvoiceHeaderData
            If netValue <> .NetValue Then
                AddError(_cTabPageInvoicePositions, $"Die Summe der Positionen mit Zu- und Abschlägen ({netValue:c}) stimmt nicht mit dem Nettobetrag ({(.NetValue):c}) überein.", "Nettobetrag")
            End If
            If taxValue <> .TaxValue Then
                AddError(_cTabPageInvoicePositions, $"Die Mehrwertsteuer der Positionen je Steuersatz ({taxValue:c}) stimmt nicht mit dem Mehrwertsteuerbetrag ({(.TaxValue):c}) überein.", "Mehrwertsteuerbetrag")
            End If
            If netValue + taxValue <> .TotalValue Then
                AddError(_cTabPageInvoicePositions, $"Netto- und Mehrwertsteuerbetrag der Positionen ({netValue + taxValue:c}) stimmen nicht mit dem Bruttobetrag ({(.TotalValue):c}) überein.", "Bruttobetrag")
            End If
        End With
    End Sub

    Private Sub CheckMandatory(Value As String, TabPage As Integer, Message As String, Optional RangeName As String = Nothing)
        If String.IsNullOrWhiteSpace(Value) Then
            AddError(TabPage, Message, RangeName)
        End If
    End Sub

    ''' <summary>
    ''' The cell address is looked up only for a failed rule; RowIndex and ColumnIndex are 1-based
    ''' within the named range.
    ''' </summary>
    Private Sub AddError(TabPage As Integer, Message As String, Optional RangeName As String = Nothing, Optional RowIndex As Integer = 1, Optional ColumnIndex As Integer = 1)
        ErrorMessages.Add(New ErrorMessageModel With {
            .CellAddress = If(RangeName Is Nothing, Nothing, GetCellAddress(RangeName, RowIndex, ColumnIndex)),
            .Message = Message
        })
        If _IndexTabPage = _cNoTabPage Then
            _IndexTabPage = TabPage
        End If
    End Sub

    ''' <summary>
    ''' The address (e.g. "F5") of a cell in a sheet-level named range of the sheet ActiveSheetName,
    ''' or Nothing when the sheet has no such name.
    ''' </summary>
    Private Function GetCellAddress(RangeName As String, RowIndex As Integer, ColumnIndex As Integer) As String
        Dim worksheet As Microsoft.Office.Interop.Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(ActiveSheetName)
        For Each name As Microsoft.Office.Interop.Excel.Name In worksheet.Names
            If String.Compare(GetNamedRangeNameWithoutWorksheet(name.NameLocal), RangeName, True) = 0 Then
                Return name.RefersToRange.Cells(RowIndex, ColumnIndex).Address(False, False)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads a number from a position cell: a number as it is, a text in the current culture, with
    ''' or without euro or percent sign. A column index of 0 gives 0. An empty cell fails only where
    ''' the value is mandatory.
    ''' </summary>
    Private Function GetNumber(Data As Object(,), RowIndex As Integer, ColumnIndex As Integer, Mandatory As Boolean, Message As String) As Decimal
        Dim number As Decimal
        If ColumnIndex > 0 Then
            Dim cellValue As Object = Data(RowIndex, ColumnIndex)
            Dim valid As Boolean
            If TypeOf cellValue Is String Then
                valid = Decimal.TryParse(ReplacePercent(ReplaceEuroSign(cellValue)), number)
            ElseIf IsNumeric(cellValue) Then
                number = CDec(cellValue)
                valid = True
            End If
            If Not valid AndAlso (Mandatory OrElse Not IsEmptyCell(cellValue)) Then
                AddError(_cTabPageInvoicePositions, Message, _cRangeInvoicePositions, RowIndex, ColumnIndex)
            End If
        End If
        Return number
    End Function

    Private Shared Function GetCellText(Data As Object(,), RowIndex As Integer, ColumnIndex As Integer) As String
        If ColumnIndex = 0 Then
            Return Nothing
        End If
        Return Convert.ToString(Data(RowIndex, ColumnIndex)).Trim
    End Function

    Private Shared Function IsEmptyCell(CellValue As Object) As Boolean
        Return String.IsNullOrWhiteSpace(Convert.ToString(CellValue))
    End Function

    Private Shared Function RoundCents(Value As Decimal) As Decimal
        Return Math.Round(Value, 2, MidpointRounding.AwayFromZero)
    End Function

End Class
