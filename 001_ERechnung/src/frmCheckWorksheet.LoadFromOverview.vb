' Restores the check form's settings for the active worksheet from its saved row in the overview
' table. An OverviewWorksheet supplies the table's header row and the list row matched to
' ActiveSheetName. Each stored value is then copied into the form. Format, document type, client,
' bank, payment type and tax rates are found by header name and set radio buttons, combo boxes or
' text boxes. Every later column is read by a fixed position from 10 to 52. Most of those hold a
' cell address that goes into an "...Address" box before the worksheet value behind it is loaded
' into the paired box.
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.VisualStudio.Tools.Office.Excel

Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Check if tab E-Rechnungen exists and load data to forms fields
    ''' </summary>
    Private Sub CheckOverviewWorksheet()

        ' These are declared as Object so they can hold the arrays the overview returns. They stay
        ' Nothing when the worksheet or its list object is missing, and the check below then skips
        ' the whole load.
        Dim overviewWorksheet As OverviewWorksheet
        Dim rowEInvoiceData As Object = Nothing
        Dim headerRowValues As Object = Nothing

        ' A new OverviewWorksheet is created on every call, so nothing from an earlier load is
        ' reused.
        overviewWorksheet = New OverviewWorksheet()

        Try
            With overviewWorksheet
                ' AndAlso short-circuits, so the list object is only checked when the overview
                ' worksheet exists. Both checks must pass before any header or row data is read.
                If .ExistsWorksheetOverview AndAlso .ExistsListObjectEInvoices = True Then
                    headerRowValues = .GetHeaderRowValues
                    ' The row is addressed as (1, column) below, so it is used as a
                    ' two-dimensional array whose single data row has index 1.
                    rowEInvoiceData = .GetListRowByWorksheetName(ActiveSheetName)
                End If
            End With

            ' GetLength(0) = 1 requires exactly one matching row. With no match or several matches
            ' the form is left unchanged, and no message is shown.
            If rowEInvoiceData IsNot Nothing AndAlso rowEInvoiceData.GetLength(0) = 1 Then
                ' row found in worksheet of current sheet
                Dim currentColumnIndex As Integer

                ' The header position is reused as the column index into the data row, so headers
                ' and row must share the same column order. Only a positive index is used, so a
                ' header that is not found skips this field.
                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Format")
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    ' The comparison ignores case. Only a match selects the XRechnung radio
                    ' button; any other value leaves the current selection as it is.
                    If String.Compare(rowEInvoiceData(1, currentColumnIndex), _cXRechnung, True) = 0 Then
                        rdbXrechnung.Checked = True
                    End If
                End If

                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Belegart")
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    If String.Compare(rowEInvoiceData(1, currentColumnIndex), _cGutschrift, True) = 0 Then
                        rdbCreditorNote.Checked = True
                    End If
                End If

                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Mandant")
                Dim clientID As Integer
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    ' TryParse guards against text that is not numeric. A cell holding 3 selects
                    ' the client whose value is 3, while "abc" leaves the combo box untouched.
                    If Integer.TryParse(rowEInvoiceData(1, currentColumnIndex), clientID) Then
                        cboClient.SelectedValue = clientID
                    End If
                End If

                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Bankverbindung")
                Dim bankID As Integer
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    ' The bank ID follows the same rule as the client ID: only a value that parses
                    ' to an integer changes the selected bank account.
                    If Integer.TryParse(rowEInvoiceData(1, currentColumnIndex), bankID) Then
                        cboBankAccounts.SelectedValue = bankID
                    End If
                End If

                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Zahlungsart")
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    ' Only the direct debit radio button is ever set here, and only on a
                    ' case-insensitive match. Other payment types keep the form's current choice.
                    If String.Compare(rowEInvoiceData(1, currentColumnIndex), _cLastschrift, True) = 0 Then
                        rdbPaymentDirectDebit.Checked = True
                    End If
                End If

                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Steuersatz1")
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    ' The stored rate is copied as text and then passed to
                    ' FormatTextboxWithPercent, which receives the filled box.
                    tboTaxPercent1.Text = rowEInvoiceData(1, currentColumnIndex).ToString
                    FormatTextboxWithPercent(tboTaxPercent1)
                End If
                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Steuersatz2")
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    ' The count is raised before the second box is filled. Because rate 3 is
                    ' handled after rate 2, a row with both ends at 3, and a row with only rate 3
                    ' also ends at 3. The count is never lowered here, so a row with only rate 1
                    ' keeps whatever count the form already had.
                    nudCountTaxPercentages.Value = 2
                    tboTaxPercent2.Text = rowEInvoiceData(1, currentColumnIndex).ToString
                    FormatTextboxWithPercent(tboTaxPercent2)
                End If
                currentColumnIndex = GetIndexOfValueInArray(headerRowValues, "Steuersatz3")
                If currentColumnIndex > 0 AndAlso rowEInvoiceData(1, currentColumnIndex) IsNot Nothing Then
                    nudCountTaxPercentages.Value = 3
                    tboTaxPercent3.Text = rowEInvoiceData(1, currentColumnIndex).ToString
                    FormatTextboxWithPercent(tboTaxPercent3)
                End If

                ' From here on, columns are read by fixed position rather than by header name.
                ' Inserting a column into the table before column 52 shifts every field after it.
                ' A row with fewer than 52 columns throws, and the handler at the end catches it.
                ' Empty cells come back as Nothing and are skipped, so the control keeps its
                ' current content.
                If rowEInvoiceData(1, 10) IsNot Nothing Then
                    ' The address box is filled first because GetRecipientData is given that box's
                    ' text. The returned RecipientModel is then spread over the recipient controls
                    ' by SetControlValuesRecipient.
                    tboRecipientNameAddress.Text = rowEInvoiceData(1, 10)
                    Dim recipient As RecipientModel
                    recipient = GetRecipientData(tboRecipientNameAddress.Text)

                    SetControlValuesRecipient(recipient)
                End If

                If rowEInvoiceData(1, 11) IsNot Nothing Then
                    tboRecipientIDAddress.Text = rowEInvoiceData(1, 11)
                    ' This is the pattern used by most fields below: the stored address is kept in
                    ' the "...Address" box, and GetSingleValueFromRange receives both the value
                    ' box and that address.
                    GetSingleValueFromRange(tboRecipientID, tboRecipientIDAddress.Text)
                End If

                If rowEInvoiceData(1, 12) IsNot Nothing Then
                    tboSupplierIDAddress.Text = rowEInvoiceData(1, 12)
                    GetSingleValueFromRange(tboSupplierID, tboSupplierIDAddress.Text)
                End If

                If rowEInvoiceData(1, 13) IsNot Nothing Then
                    tboRecipientVatIDAddress.Text = rowEInvoiceData(1, 13)
                    GetSingleValueFromRange(tboRecipientVatID, tboRecipientVatIDAddress.Text)
                End If

                If rowEInvoiceData(1, 14) IsNot Nothing Then
                    tboRecipientReferenceAddress.Text = rowEInvoiceData(1, 14)
                    GetSingleValueFromRange(tboRecipientReference, tboRecipientReferenceAddress.Text)
                End If

                If rowEInvoiceData(1, 15) IsNot Nothing Then
                    tboRecipientIbanAddress.Text = rowEInvoiceData(1, 15)
                    GetSingleValueFromRange(tboRecipientIban, tboRecipientIbanAddress.Text)
                End If

                If rowEInvoiceData(1, 16) IsNot Nothing Then
                    tboDeliverToNameAddress.Text = rowEInvoiceData(1, 16)
                    GetSingleValueFromRange(tboDeliverToName, tboDeliverToNameAddress.Text)
                End If

                If rowEInvoiceData(1, 17) IsNot Nothing Then
                    tboDeliverToStreetAddress.Text = rowEInvoiceData(1, 17)
                    Dim deliverTo As DeliveryToAddressModel
                    ' Unlike the other address fields, the delivery street returns a
                    ' DeliveryToAddressModel. SetControlValuesDeliverTo applies that model to the
                    ' delivery controls, not to a single box.
                    deliverTo = GetSingleValueFromRangeForDeliverToAddress(tboDeliverToStreetAddress.Text)

                    SetControlValuesDeliverTo(deliverTo)
                End If

                If rowEInvoiceData(1, 18) IsNot Nothing Then
                    tboDeliverToIDAddress.Text = rowEInvoiceData(1, 18)
                    GetSingleValueFromRange(tboDeliverToID, tboDeliverToIDAddress.Text)
                End If

                If rowEInvoiceData(1, 19) IsNot Nothing Then
                    tboInvoiceNumberAddress.Text = rowEInvoiceData(1, 19)
                    GetSingleValueFromRange(tboInvoiceNumber, tboInvoiceNumberAddress.Text)
                End If

                If rowEInvoiceData(1, 20) IsNot Nothing Then
                    tboInvoiceDateAddress.Text = rowEInvoiceData(1, 20)
                    GetSingleValueFromRange(tboInvoiceDate, tboInvoiceDateAddress.Text)
                End If

                If rowEInvoiceData(1, 21) IsNot Nothing Then
                    tboInvoiceOrderNumberAddress.Text = rowEInvoiceData(1, 21)
                    GetSingleValueFromRange(tboInvoiceOrderNumber, tboInvoiceOrderNumberAddress.Text)
                End If

                If rowEInvoiceData(1, 22) IsNot Nothing Then
                    tboInvoicePaymentReferenceAddress.Text = rowEInvoiceData(1, 22)
                    GetSingleValueFromRange(tboInvoicePaymentReference, tboInvoicePaymentReferenceAddress.Text)
                End If

                If rowEInvoiceData(1, 23) IsNot Nothing Then
                    tboInvoiceRemarkAddress.Text = rowEInvoiceData(1, 23)
                    GetSingleValueFromRange(tboInvoiceRemark, tboInvoiceRemarkAddress.Text)
                End If

                If rowEInvoiceData(1, 24) IsNot Nothing Then
                    tboInvoiceDeliveryStartDateAddress.Text = rowEInvoiceData(1, 24)
                    GetSingleValueFromRange(tboInvoiceDeliveryStartDate, tboInvoiceDeliveryStartDateAddress.Text)
                End If

                If rowEInvoiceData(1, 25) IsNot Nothing Then
                    tboInvoiceDeliveryEndDateAddress.Text = rowEInvoiceData(1, 25)
                    GetSingleValueFromRange(tboInvoiceDeliveryEndDate, tboInvoiceDeliveryEndDateAddress.Text)
                End If

                If rowEInvoiceData(1, 26) IsNot Nothing Then
                    tboInvoiceDueDateAddress.Text = rowEInvoiceData(1, 26)
                    GetSingleValueFromRange(tboInvoiceDueDate, tboInvoiceDueDateAddress.Text)
                End If

                If rowEInvoiceData(1, 27) IsNot Nothing Then
                    tboInvoicePaymentTermAddress.Text = rowEInvoiceData(1, 27)
                    GetSingleValueFromRange(tboInvoicePaymentTerm, tboInvoicePaymentTermAddress.Text)
                End If

                ' columns invoice positions to ListColumns
                If rowEInvoiceData(1, 28) IsNot Nothing Then
                    ' The stored value is passed straight to AssignPositionColumns; no text box
                    ' holds it.
                    AssignPositionColumns(rowEInvoiceData(1, 28))
                End If

                If rowEInvoiceData(1, 29) IsNot Nothing Then
                    tboInvoiceNetValueAddress.Text = rowEInvoiceData(1, 29)
                    ' The net value is read through one of two routes. When
                    ' ContainsCellAddressOneCell accepts the stored address, a single value is
                    ' read; otherwise GetSumValueFromRange is used for the same box.
                    If ContainsCellAddressOneCell(tboInvoiceNetValueAddress.Text) Then
                        GetSingleValueFromRange(tboInvoiceNetValue, tboInvoiceNetValueAddress.Text)
                    Else
                        GetSumValueFromRange(tboInvoiceNetValue, tboInvoiceNetValueAddress.Text)
                    End If
                End If

                If rowEInvoiceData(1, 30) IsNot Nothing Then
                    tboInvoiceTaxValueAddress.Text = rowEInvoiceData(1, 30)
                    ' The tax value uses the same single-or-sum choice as the net value.
                    If ContainsCellAddressOneCell(tboInvoiceTaxValueAddress.Text) Then
                        GetSingleValueFromRange(tboInvoiceTaxValue, tboInvoiceTaxValueAddress.Text)
                    Else
                        GetSumValueFromRange(tboInvoiceTaxValue, tboInvoiceTaxValueAddress.Text)
                    End If
                End If

                If rowEInvoiceData(1, 31) IsNot Nothing Then
                    tboInvoiceTotalValueAddress.Text = rowEInvoiceData(1, 31)
                    ' The total value always goes through the single-value read, with no sum
                    ' alternative.
                    GetSingleValueFromRange(tboInvoiceTotalValue, tboInvoiceTotalValueAddress.Text)
                End If

                If rowEInvoiceData(1, 32) IsNot Nothing Then
                    tboInvoiceOriginalInvoiceNumberAddress.Text = rowEInvoiceData(1, 32)
                    GetSingleValueFromRange(tboInvoiceOriginalInvoiceNumber, tboInvoiceOriginalInvoiceNumberAddress.Text)
                End If

                If rowEInvoiceData(1, 33) IsNot Nothing Then
                    tboInvoiceOriginalInvoiceDateAddress.Text = rowEInvoiceData(1, 33)
                    GetSingleValueFromRange(tboInvoiceOriginalInvoiceDate, tboInvoiceOriginalInvoiceDateAddress.Text)
                End If

                If rowEInvoiceData(1, 34) IsNot Nothing Then
                    ' AnalyzeCellPositionsArea takes no arguments and is called right after the
                    ' positions area box is set. It therefore works on form state that must
                    ' already be filled at this point.
                    tboInvoicePositionsCellArea.Text = rowEInvoiceData(1, 34)
                    AnalyzeCellPositionsArea()
                End If

                If rowEInvoiceData(1, 35) IsNot Nothing Then
                    tboSurcharge1DescriptionAddress.Text = rowEInvoiceData(1, 35)
                    GetSingleValueFromRange(tboSurcharge1Description, tboSurcharge1DescriptionAddress.Text)
                End If

                If rowEInvoiceData(1, 36) IsNot Nothing Then
                    tboSurcharge1BasisAmountAddress.Text = rowEInvoiceData(1, 36)
                    GetSingleValueFromRange(tboSurcharge1BasisAmount, tboSurcharge1BasisAmountAddress.Text)
                End If

                If rowEInvoiceData(1, 37) IsNot Nothing Then
                    tboSurcharge1AmountAddress.Text = rowEInvoiceData(1, 37)
                    GetSingleValueFromRange(tboSurcharge1Amount, tboSurcharge1AmountAddress.Text)
                End If

                If rowEInvoiceData(1, 38) IsNot Nothing Then
                    ' The tax number combo box is set from the stored value itself, not from a
                    ' cell address. SetSelectedIndexOfComboboxByValue receives the combo box and
                    ' that value.
                    SetSelectedIndexOfComboboxByValue(cboSurcharge1TaxNumber, rowEInvoiceData(1, 38))
                End If

                If rowEInvoiceData(1, 39) IsNot Nothing Then
                    tboSurcharge2DescriptionAddress.Text = rowEInvoiceData(1, 39)
                    GetSingleValueFromRange(tboSurcharge2Description, tboSurcharge2DescriptionAddress.Text)
                End If

                If rowEInvoiceData(1, 40) IsNot Nothing Then
                    tboSurcharge2BasisAmountAddress.Text = rowEInvoiceData(1, 40)
                    GetSingleValueFromRange(tboSurcharge2BasisAmount, tboSurcharge2BasisAmountAddress.Text)
                End If

                If rowEInvoiceData(1, 41) IsNot Nothing Then
                    tboSurcharge2AmountAddress.Text = rowEInvoiceData(1, 41)
                    GetSingleValueFromRange(tboSurcharge2Amount, tboSurcharge2AmountAddress.Text)
                End If

                If rowEInvoiceData(1, 42) IsNot Nothing Then
                    ' The second surcharge's tax number is selected by value in the same way as
                    ' the first.
                    SetSelectedIndexOfComboboxByValue(cboSurcharge2TaxNumber, rowEInvoiceData(1, 42))
                End If

                If rowEInvoiceData(1, 43) IsNot Nothing Then
                    tboDiscount1DescriptionAddress.Text = rowEInvoiceData(1, 43)
                    GetSingleValueFromRange(tboDiscount1Description, tboDiscount1DescriptionAddress.Text)
                End If

                If rowEInvoiceData(1, 44) IsNot Nothing Then
                    tboDiscount1BasisAmountAddress.Text = rowEInvoiceData(1, 44)
                    GetSingleValueFromRange(tboDiscount1BasisAmount, tboDiscount1BasisAmountAddress.Text)
                End If

                If rowEInvoiceData(1, 45) IsNot Nothing Then
                    tboDiscount1AmountAddress.Text = rowEInvoiceData(1, 45)
                    GetSingleValueFromRange(tboDiscount1Amount, tboDiscount1AmountAddress.Text)
                End If

                If rowEInvoiceData(1, 46) IsNot Nothing Then
                    ' The discount tax numbers follow the surcharge pattern. Description, basis
                    ' amount and amount come from addresses; the tax number comes from the stored
                    ' value.
                    SetSelectedIndexOfComboboxByValue(cboDiscount1TaxNumber, rowEInvoiceData(1, 46))
                End If

                If rowEInvoiceData(1, 47) IsNot Nothing Then
                    tboDiscount2DescriptionAddress.Text = rowEInvoiceData(1, 47)
                    GetSingleValueFromRange(tboDiscount2Description, tboDiscount2DescriptionAddress.Text)
                End If

                If rowEInvoiceData(1, 48) IsNot Nothing Then
                    tboDiscount2BasisAmountAddress.Text = rowEInvoiceData(1, 48)
                    GetSingleValueFromRange(tboDiscount2BasisAmount, tboDiscount2BasisAmountAddress.Text)
                End If

                If rowEInvoiceData(1, 49) IsNot Nothing Then
                    tboDiscount2AmountAddress.Text = rowEInvoiceData(1, 49)
                    GetSingleValueFromRange(tboDiscount2Amount, tboDiscount2AmountAddress.Text)
                End If

                If rowEInvoiceData(1, 50) IsNot Nothing Then
                    SetSelectedIndexOfComboboxByValue(cboDiscount2TaxNumber, rowEInvoiceData(1, 50))
                End If

                If rowEInvoiceData(1, 51) IsNot Nothing Then
                    ' _Directory and _FilenamePattern are form fields, not controls. They are only
                    ' overwritten when the cell is not empty, so earlier values survive an empty
                    ' cell.
                    _Directory = rowEInvoiceData(1, 51)
                End If

                If rowEInvoiceData(1, 52) IsNot Nothing Then
                    _FilenamePattern = rowEInvoiceData(1, 52)
                End If
            End If

        Catch ex As Exception
            ' Any exception ends the load at the step that failed. Controls filled before it keep
            ' their new values, and later ones are not touched. The message is shown with an
            ' information icon rather than an error icon.
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

End Class
