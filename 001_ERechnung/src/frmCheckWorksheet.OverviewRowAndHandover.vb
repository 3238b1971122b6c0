' Moves invoice settings between a worksheet-mapping form, the workbook's overview table and the
' document-creation dialog. GetValuesForListRow and GetInvoicePositionColumnAssignments flatten
' the form into one overview-table row, which WriteCellValuesOverviewWorksheet updates or appends
' by sheet name. AssignPositionColumns reads the same semicolon string back.
' OpenFormCreateDocument collects the header, position and allowance/charge data, folds allowances
' and charges into the header totals, and formats every figure as culture-independent text before
' the modal handover. It also passes on the grid that PrepareControlWorksheet last stored. The
' remaining members are Validating-event helpers for dates, amounts, percentages and single cell
' addresses.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

    Private Sub SetSelectedIndexOfComboboxByValue(ByRef cboTaxNumber As ComboBox, value As Object)
        Dim v As Decimal
        ' Does nothing when the list is empty or the value cannot be parsed as a decimal, so the
        ' current selection stays as it is.
        If (cboTaxNumber.Items.Count > 0 AndAlso Decimal.TryParse(CType(value, String), v)) Then
            ' The number is formatted with the same pattern the combo items use, so the match
            ' works on text rather than on numbers.
            Dim s As String = v.ToString(_cFormatPercent)
            For Each o As String In cboTaxNumber.Items
                ' Case-insensitive comparison; the first matching item wins and the loop stops
                ' there.
                If (0 = String.Compare(o, s, True)) Then
                    cboTaxNumber.SelectedItem = o
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub AssignPositionColumns(ColumnAssignments As String)
        If (Not String.IsNullOrEmpty(ColumnAssignments)) Then
            Dim columnNumbers() As String = ColumnAssignments.Split(";"c)
            ' Fewer than four entries leaves every position column unchanged.
            If (columnNumbers.Length >= 4) Then
                Me.nudPositionNumber.Value = Convert.ToInt32(columnNumbers(0))
                Me.nudProductDescription.Value = Convert.ToInt32(columnNumbers(1))
                Me.nudProductNumber.Value = Convert.ToInt32(columnNumbers(2))
                Me.nudCount.Value = Convert.ToInt32(columnNumbers(3))
                Dim nextIndex As Integer
                ' With 8 entries there are no list-price or discount columns, so the last four
                ' values start at index 4. For example, "1;2;3;4;5;6;7;8" sets unit price 5,
                ' position value 6, tax percentage 7 and tax number 8.
                If (8 = columnNumbers.Length) Then
                    nextIndex = 4
                ElseIf (11 = columnNumbers.Length) Then
                    Me.nudListPrice.Value = Convert.ToInt32(columnNumbers(4))
                    Me.nudDiscountValue.Value = Convert.ToInt32(columnNumbers(5))
                    Me.nudDiscountPercent.Value = Convert.ToInt32(columnNumbers(6))
                    nextIndex = 7
                End If
                ' With any other entry count, nextIndex keeps its default of 0.
                Me.nudUnitPrice.Value = Convert.ToInt32(columnNumbers(nextIndex))
                Me.nudPositionValue.Value = Convert.ToInt32(columnNumbers(nextIndex + 1))
                Me.nudTaxPercentage.Value = Convert.ToInt32(columnNumbers(nextIndex + 2))
                Me.nudTaxNumber.Value = Convert.ToInt32(columnNumbers(nextIndex + 3))
            End If
        End If
    End Sub

    Private Sub WriteCellValuesOverviewWorksheet()
        Dim overviewWorksheet As OverviewWorksheet
        Dim objRowFields As Object = Nothing
        overviewWorksheet = New OverviewWorksheet

        Try
            With overviewWorksheet
                Dim pos As Integer
                ' Both definitions are set up before the row lookup, which searches the list
                ' object.
                .DefineWorksheetOverview()
                .DefineListObjectEInvoices()
                pos = .GetListRowIndexByWorksheetName(Me.ActiveSheetName)
                objRowFields = GetValuesForListRow()
                ' A positive index means this sheet already has a row in the overview table, so
                ' the row is overwritten. Otherwise a new row is appended, giving one row per
                ' worksheet name.
                If (pos > 0) Then
                    .UpdateListRowByIndex(pos, objRowFields)
                Else
                    .AddListRow(objRowFields)
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    Private Function GetValuesForListRow() As Object
        ' Builds a single row (1 x 52) laid out column by column for the overview table. Each
        ' index is a fixed column, so inserting or reordering entries shifts every later value
        ' into another column.
        Dim values As Object(,) = New Object(0, 51) {}
        values(0, 0) = Me.ActiveSheetName
        If (Me.rdbZugferd.Checked) Then
            values(0, 1) = Me.rdbZugferd.Text
        Else
            values(0, 1) = Me.rdbXrechnung.Text
        End If
        If (Me.rdbInvoice.Checked) Then
            values(0, 2) = Me.rdbInvoice.Text
        Else
            values(0, 2) = Me.rdbCreditorNote.Text
        End If
        ' SelectedValue is only read when the combo has items; otherwise the cell stays Nothing
        ' and ends up empty.
        If (0 < Me.cboClient.Items.Count) Then
            values(0, 3) = Me.cboClient.SelectedValue.ToString
        End If
        If (0 < Me.cboBankAccounts.Items.Count) Then
            values(0, 4) = Me.cboBankAccounts.SelectedValue.ToString
        End If
        If (Me.rdbPaymentTransfer.Checked) Then
            values(0, 5) = Me.rdbPaymentTransfer.Text
        Else
            values(0, 5) = Me.rdbPaymentDirectDebit.Text
        End If
        values(0, 6) = Me.tboTaxPercent1.Text
        values(0, 7) = Me.tboTaxPercent2.Text
        values(0, 8) = Me.tboTaxPercent3.Text
        values(0, 9) = Me.tboRecipientNameAddress.Text
        values(0, 10) = Me.tboRecipientIDAddress.Text
        values(0, 11) = Me.tboSupplierIDAddress.Text
        values(0, 12) = Me.tboRecipientVatIDAddress.Text
        values(0, 13) = Me.tboRecipientReferenceAddress.Text
        values(0, 14) = Me.tboRecipientIbanAddress.Text
        values(0, 15) = Me.tboDeliverToNameAddress.Text
        values(0, 16) = Me.tboDeliverToStreetAddress.Text
        values(0, 17) = Me.tboDeliverToIDAddress.Text
        values(0, 18) = Me.tboInvoiceNumberAddress.Text
        values(0, 19) = Me.tboInvoiceDateAddress.Text
        values(0, 20) = Me.tboInvoiceOrderNumberAddress.Text
        values(0, 21) = Me.tboInvoicePaymentReferenceAddress.Text
        values(0, 22) = Me.tboInvoiceRemarkAddress.Text
        values(0, 23) = Me.tboInvoiceDeliveryStartDateAddress.Text
        values(0, 24) = Me.tboInvoiceDeliveryEndDateAddress.Text
        values(0, 25) = Me.tboInvoiceDueDateAddress.Text
        values(0, 26) = Me.tboInvoicePaymentTermAddress.Text
        ' Column 27 holds all eleven position column numbers as one semicolon string, which
        ' AssignPositionColumns can read back.
        values(0, 27) = Me.GetInvoicePositionColumnAssignments()
        values(0, 28) = Me.tboInvoiceNetValueAddress.Text
        values(0, 29) = Me.tboInvoiceTaxValueAddress.Text
        values(0, 30) = Me.tboInvoiceTotalValueAddress.Text
        values(0, 31) = Me.tboInvoiceOriginalInvoiceNumberAddress.Text
        values(0, 32) = Me.tboInvoiceOriginalInvoiceDateAddress.Text
        values(0, 33) = Me.tboInvoicePositionsCellArea.Text
        values(0, 34) = Me.tboSurcharge1DescriptionAddress.Text
        values(0, 35) = Me.tboSurcharge1BasisAmountAddress.Text
        values(0, 36) = Me.tboSurcharge1AmountAddress.Text
        If (0 < Me.cboSurcharge1TaxNumber.Items.Count) Then
            values(0, 37) = Me.cboSurcharge1TaxNumber.SelectedValue.ToString
        End If
        values(0, 38) = Me.tboSurcharge2DescriptionAddress.Text
        values(0, 39) = Me.tboSurcharge2BasisAmountAddress.Text
        values(0, 40) = Me.tboSurcharge2AmountAddress.Text
        If (0 < Me.cboSurcharge2TaxNumber.Items.Count) Then
            values(0, 41) = Me.cboSurcharge2TaxNumber.SelectedValue.ToString
        End If
        values(0, 42) = Me.tboDiscount1DescriptionAddress.Text
        values(0, 43) = Me.tboDiscount1BasisAmountAddress.Text
        values(0, 44) = Me.tboDiscount1AmountAddress.Text
        If (0 < Me.cboDiscount1TaxNumber.Items.Count) Then
            values(0, 45) = Me.cboDiscount1TaxNumber.SelectedValue.ToString
        End If
        values(0, 46) = Me.tboDiscount2DescriptionAddress.Text
        values(0, 47) = Me.tboDiscount2BasisAmountAddress.Text
        values(0, 48) = Me.tboDiscount2AmountAddress.Text
        If (0 < Me.cboDiscount2TaxNumber.Items.Count) Then
            values(0, 49) = Me.cboDiscount2TaxNumber.SelectedValue.ToString
        End If
        ' The last two columns keep the output directory and file-name pattern, which
        ' OpenFormCreateDocument refreshes from the dialog.
        values(0, 50) = Me._Directory
        values(0, 51) = Me._FilenamePattern
        Return values
    End Function

    Private Function GetInvoicePositionColumnAssignments() As String
        Dim parts As List(Of String)
        parts = New List(Of String)
        parts.Add(Me.nudPositionNumber.Value.ToString)
        parts.Add(Me.nudProductDescription.Value.ToString)
        parts.Add(Me.nudProductNumber.Value.ToString)
        parts.Add(Me.nudCount.Value.ToString)
        parts.Add(Me.nudListPrice.Value.ToString)
        parts.Add(Me.nudDiscountValue.Value.ToString)
        parts.Add(Me.nudDiscountPercent.Value.ToString)
        parts.Add(Me.nudUnitPrice.Value.ToString)
        parts.Add(Me.nudPositionValue.Value.ToString)
        parts.Add(Me.nudTaxPercentage.Value.ToString)
        parts.Add(Me.nudTaxNumber.Value.ToString)

        ' Always eleven entries in fixed order, so AssignPositionColumns takes its 11-entry branch
        ' on this string.
        Return String.Join(";", parts)
    End Function

    Private Sub PrepareControlWorksheet()
        Dim docModel As ZugferdDocumentModel

        ' Each section below turns one part of the form into a category/property/value block for
        ' the control worksheet.
        docModel = CType(GetDocumentData(), ZugferdDocumentModel)
        ' Grundwerte
        Dim docValues As Object = Me.GetValuesDocument(docModel)
        Dim clientValues As Object = Me.GetValuesClient()
        ' Empfänger:
        Dim recipientModel As ZugferdRecipientDataModel
        Dim recipientValues As Object

        recipientModel = Me.GetRecipientDataFromForm()
        recipientValues = Me.GetValuesRecipient(recipientModel)
        ' Liefern an:
        Dim deliveryModel As ZugferdDeliverToDataModel
        Dim deliveryValues As Object

        deliveryModel = Me.GetDeliverToDataFromForm()
        deliveryValues = Me.GetValuesDeliverTo()
        ' Rechnung Kopfdaten:
        Dim invoiceModel As ZugferdInvoiceHeaderDataModel
        Dim invoiceValues As Object

        invoiceModel = Me.GetInvoiceHeaderData()
        invoiceValues = Me.GetValuesInvoiceHeader(invoiceModel)
        ' Positionsdaten:
        Dim positionValues As Object

        positionValues = Me.GetValuesInvoicePositions()
        ' Allowances und Charges:
        Dim acData As List(Of ZugferdAllowanceChargeModel)
        Dim acValues As Object

        acData = Me.GetAllowanceChargeData()
        acValues = Me.GetValuesAllowanceCharges(acData)

        ' The stacked result lands in _ValuesControlWorksheet, which OpenFormCreateDocument later
        ' hands to the dialog.
        Me.PrepareValuesControlWorksheet(docValues, clientValues, recipientValues, deliveryValues, invoiceValues, positionValues, acValues)

    End Sub

    Private Sub OpenFormCreateDocument()
        Dim sFrmCreateDocument As frmCreateDocument
        Dim docData As ZugferdDocumentModel

        sFrmCreateDocument = New frmCreateDocument
        ' The dialog receives freshly built models, apart from positions, where the current
        ' _InvoicePositionsData is handed over as it is.
        docData = CType(Me.GetDocumentData(), ZugferdDocumentModel)
        ' Empfaenger
        Dim recipientData As ZugferdRecipientDataModel
        recipientData = Me.GetRecipientDataFromForm()
        ' Liefern an:
        Dim deliverData As ZugferdDeliverToDataModel
        deliverData = Me.GetDeliverToDataFromForm()
        ' positionsDaten
        Me._AllowanceChargeData = Me.GetAllowanceChargeData()
        Me._InvoiceHeaderData = Me.GetInvoiceHeaderData()
        Me.GetAllowanceChargeForInvoiceHeader()
        ' Formatting runs after the net value has been adjusted, so the text fields show the
        ' adjusted totals.
        Me.FormatInvoiceHeaderValues()
        Me.FormatInvoicePositionValues()
        Me.FormatAllowanceChargeValues()

        With sFrmCreateDocument
            .ZugferdDocument = docData
            .Client = CType(Me.cboClient.SelectedItem, ClientModel)
            .BankAccount = CType(Me.cboBankAccounts.SelectedItem, BankAccountModel)
            .RecipientData = recipientData
            .DeliverToData = deliverData
            .InvoiceHeaderData = Me._InvoiceHeaderData
            .InvoicePositionsData = Me._InvoicePositionsData
            .AllowanceChargeData = Me._AllowanceChargeData
            .Directory = Me._Directory
            .FilenamePattern = Me._FilenamePattern
            .ActiveSheetName = Me._ActiveSheetName
            .IsDemoversion = Me._IsDemoversion
            ' Carries whatever grid PrepareControlWorksheet last stored; no new grid is built
            ' here.
            .ValuesControlWorksheet = Me._ValuesControlWorksheet
            ' Modal: the following lines run only after the dialog closes.
            .ShowDialog()

            ' Takes back any directory or file-name pattern changed in the dialog, so later
            ' overview rows (columns 50 and 51) save the new values.
            Me._Directory = .Directory
            Me._FilenamePattern = .FilenamePattern
        End With
    End Sub

    Private Sub GetAllowanceChargeForInvoiceHeader()
        Dim charges As Decimal
        Dim allowances As Decimal

        ' With no allowance/charge list the header totals are left untouched. When there is a
        ' list, _InvoiceHeaderData must already be set.
        If (Not Me._AllowanceChargeData Is Nothing) Then
            For Each ac As ZugferdAllowanceChargeModel In Me._AllowanceChargeData
                If (ac.IsSurcharge) Then
                    charges += ac.Amount
                Else
                    ' Allowance amounts are summed with their sign flipped. A discount of 5 adds
                    ' -5, and a stored -5 adds +5.
                    allowances += (ac.Amount * Decimal.MinusOne)
                End If
            Next
            Me._InvoiceHeaderData.AllowanceValue = allowances
            Me._InvoiceHeaderData.ChargeValue = charges
            ' Worked example: net 100, one surcharge of 10 and one discount of 5 give ChargeValue
            ' 10, AllowanceValue -5 and NetValue 100 - 10 + (-5) = 85.
            Me._InvoiceHeaderData.NetValue = Me._InvoiceHeaderData.NetValue - Me._InvoiceHeaderData.ChargeValue + Me._InvoiceHeaderData.AllowanceValue
        End If
    End Sub

    Private Sub FormatInvoiceHeaderValues()
        With Me._InvoiceHeaderData
            ' als String:
            .InvoiceDateAsString = Me.GetFormattedDateString(.InvoiceDate)
            .PaymentDateAsString = Me.GetFormattedDateString(.PaymentDate)
            .DeliveryStartDateAsString = Me.GetFormattedDateString(.DeliveryStartDate)
            .DeliveryEndDateAsString = Me.GetFormattedDateString(.DeliveryEndDate)
            .NetValueAsString = Me.GetFormattedNumberString(.NetValue)
            .TaxValueAsString = Me.GetFormattedNumberString(.TaxValue)
            .TotalValueAsString = Me.GetFormattedNumberString(.TotalValue)
            .ChargeValueAsString = Me.GetFormattedNumberString(.ChargeValue)
            ' The minus sign is removed from the text only, so an AllowanceValue of -5 is shown as
            ' "5.00" while the number keeps its sign.
            .AllowanceValueAsString = Me.GetFormattedNumberString(.AllowanceValue).Replace("-", String.Empty)
        End With
    End Sub

    Private Sub FormatInvoicePositionValues()
        If (Not Me._InvoicePositionsData Is Nothing) Then
            For Each ip As ZugferdInvoicePositionDataModel In Me._InvoicePositionsData
                ip.CountAsString = Me.GetFormattedCountString(ip.Count)
                ' Listenwerte
                If (ip.ListPrice > 0) Then
                    ip.ListPriceAsString = Me.GetFormattedNumberString(ip.ListPrice)
                    If ip.DiscountValue <> 0 Then
                        ip.DiscountValueAsString = Me.GetFormattedNumberString(ip.DiscountValue)
                    End If
                    If ip.DiscountPercent > 0 Then
                        ip.DiscountPercentAsString = Me.GetFormattedPercentString(ip.DiscountPercent)
                    End If
                End If
                ip.UnitPriceAsString = Me.GetFormattedNumberString(ip.UnitPrice)
                ip.PositionValueAsString = Me.GetFormattedNumberString(ip.PositionValue)
                ip.TaxPercentAsString = Me.GetFormattedPercentString(ip.TaxPercent)
            Next
        End If
    End Sub

    Private Sub FormatAllowanceChargeValues()
        If (Not Me._AllowanceChargeData Is Nothing) Then
            For Each ac As ZugferdAllowanceChargeModel In Me._AllowanceChargeData
                ' Amount text is shown without its sign, whether the amount is stored positive or
                ' negative.
                ac.AmountAsString = Me.GetFormattedNumberString(ac.Amount).Replace("-", String.Empty)
                ' A basis amount of zero or less leaves its text field unchanged.
                If (ac.BasisAmount > 0) Then
                    ac.BasisAmountAsString = Me.GetFormattedNumberString(ac.BasisAmount)
                End If
                ' TaxPercent is nullable, and reading .Value throws when it holds no value, so
                ' every entry needs a tax percent here.
                ac.TaxPercentAsString = GetFormattedPercentString(ac.TaxPercent.Value)
            Next
        End If
    End Sub

    Private Function GetFormattedDateString(FieldValue As DateTime) As String
        Dim value As String = String.Empty
        ' DateTime.MinValue stands for "no date" and yields an empty string. Any other date
        ' becomes eight digits, year first.
        If (FieldValue > DateTime.MinValue) Then
            value = FieldValue.ToString("yyyyMMdd")
        End If
        Return value
    End Function

    Private Function GetFormattedNumberString(FieldValue As Decimal) As String
        ' A fixed en-US culture gives a point as the decimal separator whatever the user's
        ' regional settings are. "0.00" rounds to two places without grouping, so 1234.5 becomes
        ' "1234.50".
        Return FieldValue.ToString("0.00", Globalization.CultureInfo.CreateSpecificCulture("en-US"))
    End Function

    Private Function GetFormattedCountString(FieldValue As Decimal) As String
        ' Quantities keep four decimals: 3 becomes "3.0000" and 2.5 becomes "2.5000".
        Return FieldValue.ToString("0.0000", Globalization.CultureInfo.CreateSpecificCulture("en-US"))
    End Function

    Private Function GetFormattedPercentString(FieldValue As Decimal) As String
        Dim p As Decimal
        ' Values above 1 are taken as percentages already, and values up to 1 as fractions. So 19
        ' and 0.19 both give "19.00", but exactly 1 gives "100.00" and 0.5 gives "50.00".
        If (FieldValue > 1) Then
            p = FieldValue
        Else
            p = FieldValue * 100
        End If
        Return p.ToString("0.00", Globalization.CultureInfo.CreateSpecificCulture("en-US"))
    End Function

    Private Sub ValidateTextboxOnDate(ByVal tbo As TextBox, ByVal e As CancelEventArgs, Mandatory As Boolean)
        Dim IsValid As Boolean = True

        ' An empty box passes unless the field is mandatory. Non-empty text must be recognised by
        ' IsDate under the current culture.
        If (0 < tbo.TextLength) Then
            If Not IsDate(tbo.Text) Then
                IsValid = False
            End If
        Else
            If (True = Mandatory) Then
                IsValid = False
            End If
        End If

        If (True <> IsValid) Then
            tbo.SelectAll()
            MessageBox.Show("Geben Sie bitte ein gültiges Datum ein.", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cancelling the Validating event keeps focus in the box, with its text selected for
            ' correction.
            e.Cancel = True
        End If
    End Sub

    Private Sub FormatTextboxDate(ByVal tbo As TextBox)
        With tbo
            If (0 < .TextLength) Then
                ' CDate throws on text it cannot read, so this assumes the box has already passed
                ' ValidateTextboxOnDate. The result uses the current culture's short date pattern.
                .Text = CDate(.Text).ToShortDateString()
            End If
        End With
    End Sub

    Public Sub ValidateTextboxOnDecimal(ByVal tbo As TextBox, ByVal e As CancelEventArgs, Mandatory As Boolean)
        ' Aktuelle Validierung Decimal-Value
        Dim numValue As Decimal
        Dim IsValid As Boolean = True

        If (0 < tbo.TextLength) Then
            ' The text is parsed only after ReplaceEuroSign, using the current culture. Zero is
            ' accepted and negatives are rejected.
            If (Not Decimal.TryParse(ReplaceEuroSign(tbo.Text), numValue)) OrElse (0 > numValue) Then
                IsValid = False
            End If
        Else
            If (True = Mandatory) Then
                IsValid = False
            End If
        End If

        If (True <> IsValid) Then
            tbo.SelectAll()
            MessageBox.Show("Geben Sie bitte eine Zahl ein, die größer oder gleich 0 ist.", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub ValidateTextboxOnTaxValue(ByVal tbo As TextBox, ByVal e As CancelEventArgs, Mandatory As Boolean)
        ' Aktuelle Validierung Decimal-Value
        Dim numValue As Decimal
        Dim IsValid As Boolean = True

        If (0 < tbo.TextLength) Then
            ' Accepts 0 to 100 inclusive after ReplacePercent. For example, 19 passes while 101
            ' and -1 fail.
            If (Not Decimal.TryParse(ReplacePercent(tbo.Text), numValue)) OrElse ((0 > numValue) Or (100 < numValue)) Then
                IsValid = False
            End If
        Else
            If (True = Mandatory) Then
                IsValid = False
            End If
        End If

        If (True <> IsValid) Then
            tbo.SelectAll()
            MessageBox.Show("Geben Sie bitte eine Prozentzahl zwischen 0 und 100 ein.", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True
        End If
    End Sub

    Private Sub ValidateSingleCellAddress(ByRef tbo As TextBox, e As CancelEventArgs)
        Dim reg As Regex
        Dim result As Match
        ' An empty box is always accepted; only non-empty text is checked.
        If (0 < tbo.TextLength) Then
            ' The whole text must be one to three uppercase letters followed by one to seven
            ' digits. So "B12" and "XFD1048576" pass, while "b12", "$B$12" and "A1:B2" fail.
            reg = New Regex("^[A-Z]{1,3}\d{1,7}$")
            result = reg.Match(tbo.Text)
            If (Not result.Success) Then
                tbo.SelectAll()
                MessageBox.Show("Geben Sie eine einzige gültige Zelladresse ein.", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub SelectRangeInExcel(ByVal Address As String)
        Dim rangeController As InvoiceWorksheet

        rangeController = New InvoiceWorksheet
        ' Selection errors are shown as an information message and not passed to the caller.
        Try
            rangeController.SelectRangeByAddress(Address)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Stacks the category/property/value blocks in the order given into one Count x 3 grid and keeps
    ''' it in _ValuesControlWorksheet for the control worksheet. Blocks that are Nothing (no positions,
    ''' no surcharges/discounts) are left out.
    ''' </summary>
    Private Sub PrepareValuesControlWorksheet(DocValues As Object, ClientValues As Object, RecipientValues As Object, DeliveryValues As Object, InvoiceValues As Object, PositionValues As Object, AcValues As Object)
        Dim blocks() As Object = {DocValues, ClientValues, RecipientValues, DeliveryValues, InvoiceValues, PositionValues, AcValues}
        Dim countRows As Integer
        ' First pass: sum the row counts of the non-empty blocks so the grid can be sized once.
        ' Blocks are late-bound two-dimensional arrays with at least three columns.
        For Each block As Object In blocks
            If (block IsNot Nothing) Then
                countRows += block.GetLength(0)
            End If
        Next

        ' Upper bound countRows - 1 gives exactly countRows rows. If every block is Nothing the
        ' bound is -1, which yields an empty grid.
        Dim values(countRows - 1, 2) As Object
        Dim rowIndex As Integer
        ' Second pass: copy the blocks in the same order, one after another. For example, blocks
        ' of 4, 2 and 5 rows fill rows 0-3, 4-5 and 6-10 of an 11-row grid.
        For Each block As Object In blocks
            If (block IsNot Nothing) Then
                For i As Integer = 0 To block.GetLength(0) - 1
                    For j As Integer = 0 To 2
                        values(rowIndex, j) = block(i, j)
                    Next
                    rowIndex += 1
                Next
            End If
        Next
        Me._ValuesControlWorksheet = values
    End Sub

End Class
