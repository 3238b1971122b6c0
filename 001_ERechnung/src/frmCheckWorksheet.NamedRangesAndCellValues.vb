' Fills the form's text boxes from the active worksheet's named ranges and writes a three-column
' summary sheet. GetValuesFromNamedRanges must run first: it stores the range list in
' _RangeValues. SetControlValues then looks up each range by property name through GetRangeValue
' and GetRangeAddress, showing each value next to its cell address. Along the way it derives the
' due date and the tax total, then reads the recipient block and the invoice positions. For
' output, GetValuesAllowanceCharges and ConvertPropertiesToArray build Category/Property/Value
' arrays, which CreateWorksheet stacks below a caption row on a new sheet named after the active
' sheet plus "_ZugFerd".
Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

#Region "Form manipulation"

    ''' <summary>
    ''' Builds the Category/Property/Value rows for allowances and charges, numbering surcharges and
    ''' discounts separately. Example: surcharge, discount, surcharge become the groups Zuschlag1,
    ''' Abschlag1 and Zuschlag2. Each group gives three or four rows: Bezeichnung, Basisbetrag (only
    ''' when the basis is non-zero), Betrag and MwSt-Satz. Nothing input returns Nothing. An empty
    ''' list returns an array with zero rows.
    ''' </summary>
    Private Function GetValuesAllowanceCharges(AllowanceChargeData As List(Of ZugferdAllowanceChargeModel))

        Dim Properties As New List(Of PropertyModel)
        Dim i As Integer

        Dim BezeichnungText As String
        Dim CountAbschlag As Integer = 0
        Dim CountZuschlag As Integer = 0

        If AllowanceChargeData IsNot Nothing Then
            For Each AllowanceCharge As ZugferdAllowanceChargeModel In AllowanceChargeData
                If AllowanceCharge.IsSurcharge Then
                    BezeichnungText = "Zuschlag"
                    CountZuschlag += 1
                    ' i takes the running count of the current kind, so the two kinds never share
                    ' a counter.
                    i = CountZuschlag
                Else
                    BezeichnungText = "Abschlag"
                    CountAbschlag += 1
                    i = CountAbschlag
                End If
                ' Only this first row of a group carries the numbered name and IsFirstProperty =
                ' True. The later rows store the unnumbered word, but ConvertPropertiesToArray
                ' does not write their RangeName.
                Properties.Add(New PropertyModel With {.RangeName = String.Format("{0}{1}", BezeichnungText, i), .IsFirstProperty = True, .PropertyName = "Bezeichnung", .Value = AllowanceCharge.Reason})
                If AllowanceCharge.BasisAmount <> 0 Then
                    Properties.Add(New PropertyModel With {.RangeName = BezeichnungText, .IsFirstProperty = False, .PropertyName = "Basisbetrag", .Value = AllowanceCharge.BasisAmount})
                End If
                Properties.Add(New PropertyModel With {.RangeName = BezeichnungText, .IsFirstProperty = False, .PropertyName = "Betrag", .Value = AllowanceCharge.Amount})
                Properties.Add(New PropertyModel With {.RangeName = BezeichnungText, .IsFirstProperty = False, .PropertyName = "MwSt-Satz", .Value = AllowanceCharge.TaxPercent})
            Next
            Return ConvertPropertiesToArray(Properties)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Returns Value itself when no address is given. Otherwise it returns a worksheet formula that
    ''' points at that cell on the active sheet: for address B7 the result is ='&lt;sheet&gt;'!B7,
    ''' with the sheet name quoted.
    ''' </summary>
    Private Function GetPropertyValue(Address As String, Value As String) As String
        Dim ValueProperty As String = String.Empty
        If String.IsNullOrEmpty(Address) Then
            ValueProperty = Value
        Else
            ValueProperty = $"='{_ActiveSheetName}'!{Address}"
        End If
        Return ValueProperty
    End Function

    ''' <summary>
    ''' Turns the list into an array with one row per property and three columns: category, property
    ''' name, value. For a row count of 0 the upper bound is -1, which gives an empty first
    ''' dimension.
    ''' </summary>
    Private Function ConvertPropertiesToArray(Properties As List(Of PropertyModel))
        Dim PropertiesArray(Properties.Count - 1, 2) As Object
        Dim i As Integer
        For Each PropertyItem As PropertyModel In Properties
            ' The category cell is filled only on a group's first row, so each category label
            ' appears once and the rows below it stay blank in column 0.
            If PropertyItem.IsFirstProperty Then
                PropertiesArray(i, 0) = PropertyItem.RangeName
            End If
            PropertiesArray(i, 1) = PropertyItem.PropertyName
            PropertiesArray(i, 2) = PropertyItem.Value
            i += 1
        Next
        Return PropertiesArray
    End Function

    ''' <summary>
    ''' The four blocks are untyped and must be two-dimensional arrays, since GetLength(0) and
    ''' GetLength(1) give the row and column counts used for writing. A Nothing block or any write
    ''' failure ends in the Catch, which shows the message. Blocks written before that point are not
    ''' rolled back here.
    ''' </summary>
    Private Sub CreateWorksheet(ValuesDocument, ValuesClient, ValuesRecipient, ValuesInvoiceHeader)

        Dim RowStart As Integer = 1
        Try
            Dim ws As New ControlWorksheet
            ' The new sheet's name is the active sheet's name with "_ZugFerd" appended, so it
            ' depends on _ActiveSheetName being set before this call.
            ws.AddWorksheet($"{_ActiveSheetName}_ZugFerd")
            ws.WriteCaptions(New List(Of String) From {"Kategorie", "Eigenschaft", "Wert"})

            ' Row 1 holds the captions, so data starts at row 2. Example: a three-row ValuesDocument
            ' fills rows 2 to 4, and ValuesClient starts at row 5.
            RowStart += 1
            ws.WriteValuesAtRowColumn(ValuesDocument, RowStart, 1, ValuesDocument.GetLength(0), ValuesDocument.GetLength(1))
            ' Advancing by each block's row count keeps the blocks directly below one another,
            ' with no gap rows.
            RowStart += ValuesDocument.GetLength(0)

            ws.WriteValuesAtRowColumn(ValuesClient, RowStart, 1, ValuesClient.GetLength(0), ValuesClient.GetLength(1))
            RowStart += ValuesClient.GetLength(0)

            ws.WriteValuesAtRowColumn(ValuesRecipient, RowStart, 1, ValuesRecipient.GetLength(0), ValuesRecipient.GetLength(1))
            RowStart += ValuesRecipient.GetLength(0)

            ws.WriteValuesAtRowColumn(ValuesInvoiceHeader, RowStart, 1, ValuesInvoiceHeader.GetLength(0), ValuesInvoiceHeader.GetLength(1))
            RowStart += ValuesInvoiceHeader.GetLength(0)

            ' Bold formatting and autofit come after all writes, so column widths take every block
            ' into account.
            ws.FormatCaptionsBold()
            ws.AutofitColumns()
            ws = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces _RangeValues as a whole. SetControlValues and the lookup helpers read only this
    ''' list, so this call has to come before them.
    ''' </summary>
    Private Sub GetValuesFromNamedRanges()
        Dim WorksheetExtension As New InvoiceWorksheet
        _RangeValues = WorksheetExtension.GetValuesFromNamedRanges
        WorksheetExtension = Nothing
    End Sub

    ''' <summary>
    ''' Copies each named range's value and cell address into paired text boxes. Nothing happens
    ''' unless _RangeValues holds at least one entry. A missing range yields Nothing, which leaves
    ''' the text box empty.
    ''' </summary>
    Private Sub SetControlValues()

        Dim DueDate As String
        Dim InvoiceDateAsString As String = String.Empty
        Dim CellContent As String
        Dim Value As Decimal
        Dim TaxValue As Decimal = 0
        Dim TaxValue1 As Decimal = 0
        Dim TaxValue2 As Decimal = 0
        Dim TaxValue3 As Decimal = 0

        tboWorksheetName.Text = ActiveSheetName

        If _RangeValues IsNot Nothing AndAlso _RangeValues.Count > 0 Then

            ' Kopfdaten
            tboRecipientName.Text = GetRangeValue("Name")
            tboRecipientNameAddress.Text = GetRangeAddress("Name")

            tboRecipientID.Text = GetRangeValue("Kundennummer")
            tboRecipientIDAddress.Text = GetRangeAddress("Kundennummer")
            tboRecipientVatID.Text = GetRangeValue("UmsatzsteuerID")
            tboRecipientVatIDAddress.Text = GetRangeAddress("UmsatzsteuerID")
            tboSupplierID.Text = GetRangeValue("Lieferantenkennung")
            tboSupplierIDAddress.Text = GetRangeAddress("Lieferantenkennung")

            tboRecipientReference.Text = GetRangeValue("Mandatsreferenz")
            tboRecipientReferenceAddress.Text = GetRangeAddress("Mandatsreferenz")
            tboRecipientIban.Text = GetRangeValue("IBAN")
            tboRecipientIbanAddress.Text = GetRangeAddress("IBAN")

            tboDeliverToName.Text = GetRangeValue("Leistungsempfänger")
            tboDeliverToNameAddress.Text = GetRangeAddress("Leistungsempfänger")
            tboDeliverToStreet.Text = GetRangeValue("Lieferanschrift")
            tboDeliverToStreetAddress.Text = GetRangeAddress("Lieferanschrift")

            tboInvoiceNumber.Text = GetRangeValue("Rechnungsnummer")
            tboInvoiceNumberAddress.Text = GetRangeAddress("Rechnungsnummer")
            ' The invoice date and its address also seed both delivery-date boxes, as defaults for
            ' the Leistungsbeginn and Leistungsende lookups below.
            InvoiceDateAsString = GetRangeValue("Rechnungsdatum")
            tboInvoiceDeliveryStartDate.Text = InvoiceDateAsString
            tboInvoiceDeliveryEndDate.Text = InvoiceDateAsString
            tboInvoiceDate.Text = InvoiceDateAsString
            CellContent = GetRangeAddress("Rechnungsdatum")
            tboInvoiceDateAddress.Text = CellContent
            tboInvoiceDeliveryStartDateAddress.Text = CellContent
            tboInvoiceDeliveryEndDateAddress.Text = CellContent

            tboInvoiceOrderNumber.Text = GetRangeValue("Bestellnummer")
            tboInvoiceOrderNumberAddress.Text = GetRangeAddress("Bestellnummer")
            tboInvoicePaymentReference.Text = GetRangeValue("Verwendungszweck")
            tboInvoicePaymentReferenceAddress.Text = GetRangeAddress("Verwendungszweck")

            tboInvoiceRemark.Text = GetRangeValue("Bemerkung")
            tboInvoiceRemarkAddress.Text = GetRangeAddress("Bemerkung")

            ' Without these ranges the delivery dates keep the invoice date and its address.
            tboInvoiceDeliveryStartDate.Text = If(GetRangeValue("Leistungsbeginn"), tboInvoiceDeliveryStartDate.Text)
            ' If() falls back only on Nothing. A range that exists with an empty value therefore
            ' still replaces the invoice date with an empty text.
            tboInvoiceDeliveryStartDateAddress.Text = If(GetRangeAddress("Leistungsbeginn"), tboInvoiceDeliveryStartDateAddress.Text)
            tboInvoiceDeliveryEndDate.Text = If(GetRangeValue("Leistungsende"), tboInvoiceDeliveryEndDate.Text)
            tboInvoiceDeliveryEndDateAddress.Text = If(GetRangeAddress("Leistungsende"), tboInvoiceDeliveryEndDateAddress.Text)

            ' This direct value is overwritten a few lines below by GetDueDate, which returns the
            ' same range value unless it is empty and can be computed.
            tboInvoiceDueDate.Text = GetRangeValue("Fälligkeitsdatum")
            tboInvoiceDueDateAddress.Text = GetRangeAddress("Fälligkeitsdatum")
            tboInvoiceOriginalInvoiceNumber.Text = GetRangeValue("Ursprungsnummer")
            tboInvoiceOriginalInvoiceNumberAddress.Text = GetRangeAddress("Ursprungsnummer")
            tboInvoiceOriginalInvoiceDate.Text = GetRangeValue("Ursprungsdatum")
            tboInvoiceOriginalInvoiceDateAddress.Text = GetRangeAddress("Ursprungsdatum")


            ' Zahlungsdaten
            CellContent = GetRangeValue("Zahlungskondition")
            tboInvoicePaymentTerm.Text = CellContent
            tboInvoicePaymentTermAddress.Text = GetRangeAddress("Zahlungskondition")

            ' CellContent still holds the Zahlungskondition text here, and InvoiceDateAsString
            ' holds the Rechnungsdatum value. Both must be read before this call.
            DueDate = GetDueDate("Fälligkeitsdatum", CellContent, InvoiceDateAsString)
            tboInvoiceDueDate.Text = DueDate

            ' Zuschlag / Abschlag
            tboSurcharge1Description.Text = GetRangeValue("Zuschlag1_Bezeichnung")
            tboSurcharge1DescriptionAddress.Text = GetRangeAddress("Zuschlag1_Bezeichnung")
            CellContent = GetRangeValue("Zuschlag1_Basisbetrag")
            ' The amount is shown in the current culture's currency format only when it parses. On
            ' empty or unparsable text the box keeps its previous content instead of being
            ' cleared.
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboSurcharge1BasisAmount.Text = Value.ToString("c")
            End If
            tboSurcharge1BasisAmountAddress.Text = GetRangeAddress("Zuschlag1_Basisbetrag")
            CellContent = GetRangeValue("Zuschlag1_Betrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboSurcharge1Amount.Text = Value.ToString("c")
            End If
            tboSurcharge1AmountAddress.Text = GetRangeAddress("Zuschlag1_Betrag")

            tboSurcharge2Description.Text = GetRangeValue("Zuschlag2_Bezeichnung")
            tboSurcharge2DescriptionAddress.Text = GetRangeAddress("Zuschlag2_Bezeichnung")
            CellContent = GetRangeValue("Zuschlag2_Basisbetrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboSurcharge2BasisAmount.Text = Value.ToString("c")
            End If
            tboSurcharge2BasisAmountAddress.Text = GetRangeAddress("Zuschlag2_Basisbetrag")
            CellContent = GetRangeValue("Zuschlag2_Betrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboSurcharge2Amount.Text = Value.ToString("c")
            End If
            tboSurcharge2AmountAddress.Text = GetRangeAddress("Zuschlag2_Betrag")

            tboDiscount1Description.Text = GetRangeValue("Abschlag1_Bezeichnung")
            tboDiscount1DescriptionAddress.Text = GetRangeAddress("Abschlag1_Bezeichnung")
            CellContent = GetRangeValue("Abschlag1_Basisbetrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboDiscount1BasisAmount.Text = Value.ToString("c")
            End If
            tboDiscount1BasisAmountAddress.Text = GetRangeAddress("Abschlag1_Basisbetrag")
            CellContent = GetRangeValue("Abschlag1_Betrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboDiscount1Amount.Text = Value.ToString("c")
            End If
            tboDiscount1AmountAddress.Text = GetRangeAddress("Abschlag1_Betrag")

            tboDiscount2Description.Text = GetRangeValue("Abschlag2_Bezeichnung")
            tboDiscount2DescriptionAddress.Text = GetRangeAddress("Abschlag2_Bezeichnung")
            CellContent = GetRangeValue("Abschlag2_Basisbetrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboDiscount2BasisAmount.Text = Value.ToString("c")
            End If
            tboDiscount2BasisAmountAddress.Text = GetRangeAddress("Abschlag2_Basisbetrag")
            CellContent = GetRangeValue("Abschlag2_Betrag")
            If Not String.IsNullOrEmpty(CellContent) AndAlso Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), Value) Then
                tboDiscount2Amount.Text = Value.ToString("c")
            End If
            tboDiscount2AmountAddress.Text = GetRangeAddress("Abschlag2_Betrag")

            ' Net and gross totals are copied as raw range text, unlike the tax total below, which
            ' is parsed and currency-formatted.
            tboInvoiceNetValue.Text = GetRangeValue(_cNettobetrag)
            tboInvoiceNetValueAddress.Text = GetRangeAddress(_cNettobetrag)

            ' A missing, empty or unparsable tax cell leaves TaxValue at 0, because TryParse also
            ' writes 0 on failure.
            CellContent = GetRangeValue("Mehrwertsteuerbetrag")
            If Not String.IsNullOrEmpty(CellContent) Then
                Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), TaxValue)
            End If

            CellContent = GetRangeValue("Mehrwertsteuerbetrag1")
            If Not String.IsNullOrEmpty(CellContent) Then
                Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), TaxValue1)
            End If
            CellContent = GetRangeValue("Mehrwertsteuerbetrag2")
            If Not String.IsNullOrEmpty(CellContent) Then
                Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), TaxValue2)
            End If
            CellContent = GetRangeValue("Mehrwertsteuerbetrag3")
            If Not String.IsNullOrEmpty(CellContent) Then
                Decimal.TryParse(Functions.ReplaceEuroSign(CellContent), TaxValue3)
            End If
            ' The per-rate tax amounts are summed only when the total tax range gives 0 and at
            ' least one rate is non-zero. Example: no total, rate 1 = 19.00, rate 2 = 7.00, rate 3
            ' missing gives 26.00. The address box still shows the Mehrwertsteuerbetrag address.
            If TaxValue = 0 And (TaxValue1 <> 0 Or TaxValue2 <> 0 Or TaxValue3 <> 0) Then
                TaxValue = TaxValue1 + TaxValue2 + TaxValue3
            End If
            ' The tax box is always written, so with no tax data at all it shows zero in currency
            ' format.
            tboInvoiceTaxValue.Text = TaxValue.ToString("c")
            tboInvoiceTaxValueAddress.Text = GetRangeAddress("Mehrwertsteuerbetrag")
            tboInvoiceTotalValue.Text = GetRangeValue(_cBruttobetrag)
            tboInvoiceTotalValueAddress.Text = GetRangeAddress(_cBruttobetrag)

            ' Recipient
            If tboRecipientNameAddress.TextLength > 0 Then
                Dim RecipientData As RecipientModel = GetRecipientData(tboRecipientNameAddress.Text)
                SetControlValuesRecipient(RecipientData)
            End If

            ' Invoice
            tboInvoicePositionsCellArea.Text = GetRangeAddress("Rechnungspositionen")
            ' Positions are analysed only when a Rechnungspositionen address was found.
            If tboInvoicePositionsCellArea.TextLength > 0 Then
                AnalyzeCellPositionsArea()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the value of the first entry whose RangeProperty equals the argument, so with
    ''' duplicates the first wins. If there is no match, FirstOrDefault returns Nothing, not the
    ''' initial empty string. _RangeValues must be filled before the call.
    ''' </summary>
    Private Function GetRangeValue(RangeProperty As String) As String
        Dim RangeValue As String = String.Empty
        Dim Result As IEnumerable(Of RangeValueModel)
        Result = From rv As RangeValueModel In _RangeValues Where rv.RangeProperty = RangeProperty
        RangeValue = Result.Select(Function(rv) rv.RangeValue).FirstOrDefault
        Return RangeValue
    End Function

    ''' <summary>
    ''' Works like GetRangeValue, but returns the matching entry's cell address, or Nothing when no
    ''' entry matches.
    ''' </summary>
    Private Function GetRangeAddress(RangeProperty As String) As String
        Dim RangeAddress As String = String.Empty
        Dim Result As IEnumerable(Of RangeValueModel)
        Result = From rv As RangeValueModel In _RangeValues Where rv.RangeProperty = RangeProperty
        RangeAddress = Result.Select(Function(rv) rv.RangeAddress).FirstOrDefault
        Return RangeAddress
    End Function

    ''' <summary>
    ''' The due date is only computed when the Fälligkeitsdatum range has no value and both the
    ''' payment term and the invoice date are present. Then the day count taken from the term by
    ''' Functions.MaxIntegerInText is added to the invoice date. Parsing and output use the current
    ''' culture's date format. Without a term or an invoice date the result is the range's value.
    ''' </summary>
    Private Function GetDueDate(RangeProperty As String, PaymentTerm As String, InvoiceDateAsString As String) As String
        Dim DueDate As String = GetRangeValue(RangeProperty)
        Dim InvoiceDate As Date
        Dim PaymentDays As Integer

        If Not String.IsNullOrEmpty(PaymentTerm) AndAlso Not String.IsNullOrEmpty(InvoiceDateAsString) Then
            ' Uses And, not AndAlso, so Date.TryParse runs even when a due date is already
            ' present. The result only matters when the range value is empty.
            If String.IsNullOrEmpty(DueDate) And Date.TryParse(InvoiceDateAsString, InvoiceDate) Then
                PaymentDays = Functions.MaxIntegerInText(PaymentTerm)
                ' Date.TryParse yields Date.MinValue on failure; this check also skips a date that
                ' parsed to that value. A day count that carries the date past Date.MaxValue makes
                ' AddDays throw, and nothing here catches it.
                If InvoiceDate > Date.MinValue Then
                    DueDate = InvoiceDate.AddDays(PaymentDays).ToShortDateString
                End If
            End If
        End If

        Return DueDate
    End Function

    ''' <summary>
    ''' True only when the address contains none of ';', ':' or ','. Example: "C4" is one cell,
    ''' while "C4:D9" and "C4;E2" are not. The argument must not be Nothing, since IndexOf is called
    ''' on it.
    ''' </summary>
    Private Function ContainsCellAddressOneCell(CellAddress As String) As Boolean
        Dim OneCell As Boolean
        If CellAddress.IndexOf(";"c) < 0 And CellAddress.IndexOf(":"c) < 0 And CellAddress.IndexOf(","c) < 0 Then
            OneCell = True
        End If
        Return OneCell
    End Function

    ''' <summary>
    ''' Reads one cell's value into the given text box. An empty address, or any exception during
    ''' the read, leaves the box as it was.
    ''' </summary>
    Private Sub GetSingleValueFromRange(ByRef tbo As TextBox, CellAddress As String)
        If Not String.IsNullOrEmpty(CellAddress) Then
            Dim WorksheetExtension As New InvoiceWorksheet
            Try
                With WorksheetExtension
                    tbo.Text = .GetSingleValueFromRangeByAddress(CellAddress)
                End With
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads one cell and splits it into postal code and city, passing the found postal code on to
    ''' the city extraction. An empty address or empty cell leaves both boxes unchanged. Read errors
    ''' are not caught here.
    ''' </summary>
    Private Sub GetSingleValueFromRangeForPostalCodeCity(CellAddress As String)
        If Not String.IsNullOrEmpty(CellAddress) Then
            Dim WorksheetExtension As New InvoiceWorksheet
            Dim Result As String = WorksheetExtension.GetSingleValueFromRangeByAddress(CellAddress)
            If Not String.IsNullOrEmpty(Result) Then
                Dim PostalCode As String = Functions.GetPostalCodeFromText(Result)
                Dim City As String = Functions.GetCityFromText(Result, PostalCode)
                tboRecipientPostalCode.Text = PostalCode
                tboRecipientCity.Text = City
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing for an empty address. Otherwise it returns the parsed address, which is also
    ''' Nothing when the cell itself is empty.
    ''' </summary>
    Private Function GetSingleValueFromRangeForDeliverToAddress(CellAddress As String) As DeliveryToAddressModel
        If String.IsNullOrEmpty(CellAddress) Then
            Return Nothing
        Else
            Dim WorksheetExtension As New InvoiceWorksheet
            Dim StreetAddress As String = WorksheetExtension.GetSingleValueFromRangeByAddress(CellAddress)
            Return AnalyzeDeliverToAddress(StreetAddress)
        End If
    End Function

    ''' <summary>
    ''' Splits the text at commas and sorts each trimmed segment. A segment with a postal code sets
    ''' PostalCode and City. The first segment that yields a street sets Street. Every other segment
    ''' becomes Supplement. Example: in "A, B, C", where A yields a street, B yields neither and C
    ''' holds a postal code, the result is Street from A, Supplement B, and PostalCode and City from
    ''' C.
    ''' </summary>
    Private Function AnalyzeDeliverToAddress(DeliverToAddress As String) As DeliveryToAddressModel
        If String.IsNullOrEmpty(DeliverToAddress) Then
            Return Nothing
        Else
            Dim SingleSegments() As String = DeliverToAddress.Split(","c)
            Dim DeliveryToAddress As New DeliveryToAddressModel
            Dim Segment As String
            Dim PostalCode As String
            Dim Street As String
            For i = 0 To SingleSegments.Length - 1
                Segment = SingleSegments(i).Trim
                PostalCode = Functions.GetPostalCodeFromText(Segment)
                With DeliveryToAddress
                    If Not String.IsNullOrEmpty(PostalCode) Then
                        ' A later segment with a postal code overwrites an earlier one, so the
                        ' last such segment wins.
                        .PostalCode = PostalCode
                        .City = Functions.GetCityFromText(Segment, PostalCode)
                    Else
                        Street = Functions.GetStreetFromExpression(Segment)
                        If Not String.IsNullOrEmpty(Street) Then
                            If String.IsNullOrEmpty(.Street) Then
                                ' Street stores what GetStreetFromExpression returned, while
                                ' Supplement below stores the whole segment. Later supplement
                                ' segments overwrite earlier ones rather than being joined.
                                .Street = Street
                            Else
                                .Supplement = Segment
                            End If
                        Else
                            .Supplement = Segment
                        End If
                    End If
                End With
            Next
            Return DeliveryToAddress
        End If
    End Function

    ''' <summary>
    ''' Shows the range's sum from InvoiceWorksheet in currency format. If the address is empty or
    ''' the sum text does not parse as a decimal, the box keeps its content.
    ''' </summary>
    Private Sub GetSumValueFromRange(ByRef tbo As TextBox, CellAddress As String)
        If Not String.IsNullOrEmpty(CellAddress) Then
            Dim WorksheetExtension As New InvoiceWorksheet
            Dim Value As Decimal
            If Decimal.TryParse(WorksheetExtension.GetSumValueFromRangeByAddress(CellAddress), Value) Then
                tbo.Text = Value.ToString("c")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns Nothing for an empty address. Otherwise it returns whatever the area read produces
    ''' for that address.
    ''' </summary>
    Private Function GetRecipientData(CellAddress As String) As RecipientModel
        Dim RecipientData As RecipientModel = Nothing
        If Not String.IsNullOrEmpty(CellAddress) Then
            Dim WorksheetExtension As New InvoiceWorksheet
            RecipientData = WorksheetExtension.GetValuesFromRangeArea(CellAddress)
        End If
        Return RecipientData
    End Function

    ''' <summary>
    ''' A Nothing recipient leaves every box unchanged. Otherwise name, street, postal code and city
    ''' are replaced, even by empty values.
    ''' </summary>
    Private Sub SetControlValuesRecipient(recipient As RecipientModel)
        If recipient IsNot Nothing Then
            tboRecipientName.Text = recipient.Name
            tboRecipientStreet.Text = recipient.Street
            tboRecipientPostalCode.Text = recipient.PostalCode
            tboRecipientCity.Text = recipient.City
            If String.IsNullOrEmpty(recipient.CountryID) Then
                ' Without a country ID in the model, the ID is derived from the country name and
                ' the VAT ID box, so that box must be filled before this runs.
                tboRecipientCountryID.Text = Functions.GetCountryID(recipient.Country, tboRecipientVatID.Text)
            Else
                tboRecipientCountryID.Text = recipient.CountryID
            End If
        End If
    End Sub

    ''' <summary>
    ''' A Nothing model leaves the boxes untouched. Otherwise all four boxes are overwritten, and
    ''' Nothing properties leave them empty.
    ''' </summary>
    Public Sub SetControlValuesDeliverTo(deliverTo As DeliveryToAddressModel)
        If deliverTo IsNot Nothing Then
            tboDeliverToStreet.Text = deliverTo.Street
            tboDeliverToAddressSupplement.Text = deliverTo.Supplement
            tboDeliverToPostalCode.Text = deliverTo.PostalCode
            tboDeliverToCity.Text = deliverTo.City
        End If
    End Sub

#End Region
End Class
