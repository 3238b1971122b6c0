' Connects the form's controls to worksheet reads, value formatting and mode switches. Each
' address text box holds a cell reference. A button beside it fills that reference through
' GetCellAddress and then reads the cell. Typing a reference and leaving the box instead runs the
' shared Validating check and then the box's own Validated handler, which reads into the paired
' value box. Value boxes for amounts, dates and tax percentages format their own text in
' Validated, so they act only when the user leaves them. Radio buttons and the client combo box
' set the form-level fields _DocumentFormat, _DocumentType and _PaymentType and switch dependent
' controls on or off, and _StillInitializing keeps the client handler quiet during setup.
Imports System.ComponentModel

Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

#Region "Methods for address changes"

    ''' <summary>
    ''' GetCellAddress must run first, because the value is then read from the address text it has
    ''' just written. Setting the text in code does not raise Validating, so the value is read here
    ''' directly instead of through the Validated handler. The same two-step pattern holds for every
    ''' button below.
    ''' </summary>
    Private Sub btnRangeRecipientVatID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeRecipientVatID.Click

        ' The second argument is the prompt for this pick. Every button below passes its own
        ' prompt and its own pair of address box and value box, and a mismatched pair would write
        ' one field's cell into another field.
        GetCellAddress(tboRecipientVatIDAddress, "Zelle mit Umsatzsteuer-ID des Kunden auswählen")
        GetSingleValueFromRange(tboRecipientVatID, tboRecipientVatIDAddress.Text)

    End Sub

    ''' <summary>
    ''' tboInvoiceOrderNumber is also filled from tboInvoiceOrderNumberAddress_Validated when the
    ''' address is typed, so both paths end in the same GetSingleValueFromRange call and must be
    ''' changed together if the target box changes.
    ''' </summary>
    Private Sub btnRangeInvoiceOrderNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceOrderNumber.Click

        GetCellAddress(tboInvoiceOrderNumberAddress, "Zelle mit Rechnungsnummer auswählen")
        GetSingleValueFromRange(tboInvoiceOrderNumber, tboInvoiceOrderNumberAddress.Text)

    End Sub

    ''' <summary>
    ''' The date lands in tboInvoiceDeliveryStartDate through code, so tboDate_Validating and
    ''' tboDate_Validated do not run for it here. The date is checked and formatted only after the
    ''' user enters and then leaves that box.
    ''' </summary>
    Private Sub btnRangeInvoiceDeliveryStartDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceDeliveryStartDate.Click

        GetCellAddress(tboInvoiceDeliveryStartDateAddress, "Zelle mit Leistungsbeginn auswählen")
        GetSingleValueFromRange(tboInvoiceDeliveryStartDate, tboInvoiceDeliveryStartDateAddress.Text)

    End Sub

    ''' <summary>
    ''' As with the start date, the end date read here skips the date check until
    ''' tboInvoiceDeliveryEndDate itself loses focus.
    ''' </summary>
    Private Sub btnRangeInvoiceDeliveryEndDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceDeliveryEndDate.Click

        GetCellAddress(tboInvoiceDeliveryEndDateAddress, "Zelle mit Leistungende auswählen")
        GetSingleValueFromRange(tboInvoiceDeliveryEndDate, tboInvoiceDeliveryEndDateAddress.Text)

    End Sub

    Private Sub btnRangeInvoicePaymentTerm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoicePaymentTerm.Click

        GetCellAddress(tboInvoicePaymentTermAddress, "Zelle mit Zahlungskondition auswählen")
        GetSingleValueFromRange(tboInvoicePaymentTerm, tboInvoicePaymentTermAddress.Text)

    End Sub

    Private Sub btnRangeInvoicePaymentReference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoicePaymentReference.Click

        GetCellAddress(tboInvoicePaymentReferenceAddress, "Zelle mit Verwendungszweck auswählen")
        GetSingleValueFromRange(tboInvoicePaymentReference, tboInvoicePaymentReferenceAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceRemark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceRemark.Click

        GetCellAddress(tboInvoiceRemarkAddress, "Zelle mit Bemerkung auswählen")
        GetSingleValueFromRange(tboInvoiceRemark, tboInvoiceRemarkAddress.Text)

    End Sub

    Private Sub btnRangeSurcharge1Description_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSurcharge1Description.Click

        GetCellAddress(tboSurcharge1DescriptionAddress, "Zelle mit Bezeichnung für Zuschlag 1 auswählen")
        GetSingleValueFromRange(tboSurcharge1Description, tboSurcharge1DescriptionAddress.Text)

    End Sub

    Private Sub btnRangeSurcharge1BasisAmount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSurcharge1BasisAmount.Click

        ' FormatTextboxWithCurrency for tboSurcharge1BasisAmount is tied to that box's Validated
        ' event, not to this click, so the amount read here keeps whatever text
        ' GetSingleValueFromRange gives it until the box is entered and left.
        GetCellAddress(tboSurcharge1BasisAmountAddress, "Zelle mit Basisbetrag für Zuschlag 1 auswählen")
        GetSingleValueFromRange(tboSurcharge1BasisAmount, tboSurcharge1BasisAmountAddress.Text)

    End Sub

    Private Sub btnRangeSurcharge1Amount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSurcharge1Amount.Click

        GetCellAddress(tboSurcharge1AmountAddress, "Zelle mit Betrag für Zuschlag 1 auswählen")
        GetSingleValueFromRange(tboSurcharge1Amount, tboSurcharge1AmountAddress.Text)

    End Sub

    Private Sub btnRangeSurcharge2Description_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSurcharge2Description.Click

        GetCellAddress(tboSurcharge2DescriptionAddress, "Zelle mit Bezeichnung für Zuschlag 2 auswählen")
        GetSingleValueFromRange(tboSurcharge2Description, tboSurcharge2DescriptionAddress.Text)

    End Sub

    Private Sub btnRangeSurcharge2BasisAmount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSurcharge2BasisAmount.Click

        GetCellAddress(tboSurcharge2BasisAmountAddress, "Zelle mit Basisbetrag für Zuschlag 2 auswählen")
        GetSingleValueFromRange(tboSurcharge2BasisAmount, tboSurcharge2BasisAmountAddress.Text)

    End Sub

    Private Sub btnRangeSurcharge2Amount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSurcharge2Amount.Click

        GetCellAddress(tboSurcharge2AmountAddress, "Zelle mit Betrag für Zuschlag 2 auswählen")
        GetSingleValueFromRange(tboSurcharge2Amount, tboSurcharge2AmountAddress.Text)

    End Sub

    Private Sub btnRangeDiscount1Description_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeDiscount1Description.Click

        GetCellAddress(tboDiscount1DescriptionAddress, "Zelle mit Bezeichnung für Abschlag 1 auswählen")
        GetSingleValueFromRange(tboDiscount1Description, tboDiscount1DescriptionAddress.Text)

    End Sub

    Private Sub btnRangeDiscount1BasisAmount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeDiscount1BasisAmount.Click

        GetCellAddress(tboDiscount1BasisAmountAddress, "Zelle mit Basisbetrag für Abschlag 1 auswählen")
        GetSingleValueFromRange(tboDiscount1BasisAmount, tboDiscount1BasisAmountAddress.Text)

    End Sub

    Private Sub btnRangeDiscount1Amount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeDiscount1Amount.Click

        GetCellAddress(tboDiscount1AmountAddress, "Zelle mit Betrag für Abschlag 1 auswählen")
        GetSingleValueFromRange(tboDiscount1Amount, tboDiscount1AmountAddress.Text)

    End Sub

    Private Sub btnRangeDiscount2Description_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeDiscount2Description.Click

        GetCellAddress(tboDiscount2DescriptionAddress, "Zelle mit Bezeichnung für Abschlag 2 auswählen")
        GetSingleValueFromRange(tboDiscount2Description, tboDiscount2DescriptionAddress.Text)

    End Sub

    Private Sub btnRangeDiscount2BasisAmount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeDiscount2BasisAmount.Click

        GetCellAddress(tboDiscount2BasisAmountAddress, "Zelle mit Basisbetrag für Abschlag 2 auswählen")
        GetSingleValueFromRange(tboDiscount2BasisAmount, tboDiscount2BasisAmountAddress.Text)

    End Sub

    Private Sub btnRangeDiscount2Amount_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeDiscount2Amount.Click

        GetCellAddress(tboDiscount2AmountAddress, "Zelle mit Betrag für Abschlag 2 auswählen")
        GetSingleValueFromRange(tboDiscount2Amount, tboDiscount2AmountAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceDueDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceDueDate.Click

        ' tboInvoiceDueDate is one of the five boxes handled by tboDate_Validating, so a cell that
        ' does not hold a date is only rejected once the user leaves that box.
        GetCellAddress(tboInvoiceDueDateAddress, "Zelle mit Fälligkeitsdatum auswählen")
        GetSingleValueFromRange(tboInvoiceDueDate, tboInvoiceDueDateAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceOriginalInvoiceNumber_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceOriginalInvoiceNumber.Click

        GetCellAddress(tboInvoiceOriginalInvoiceNumberAddress, "Zelle mit der ursprünglichen Rechnungsnummer auswählen")
        GetSingleValueFromRange(tboInvoiceOriginalInvoiceNumber, tboInvoiceOriginalInvoiceNumberAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceOriginalInvoiceDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeInvoiceOriginalInvoiceDate.Click

        GetCellAddress(tboInvoiceOriginalInvoiceDateAddress, "Zelle mit dem ursprünglichen Rechnungsdatum auswählen")
        GetSingleValueFromRange(tboInvoiceOriginalInvoiceDate, tboInvoiceOriginalInvoiceDateAddress.Text)

    End Sub

    ''' <summary>
    ''' tboSupplierIDAddress_Validated fills tboSupplierID the same way when the reference is typed
    ''' instead of picked.
    ''' </summary>
    Private Sub btnRangeSupplierID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeSupplierID.Click

        GetCellAddress(tboSupplierIDAddress, "Zelle mit der Lieferantenkennung oder Nummer beim Lieferanten auswählen")
        GetSingleValueFromRange(tboSupplierID, tboSupplierIDAddress.Text)

    End Sub

    ''' <summary>
    ''' rdbPaymentTransfer_CheckedChanged disables this button together with both reference boxes,
    ''' so a reference can only be picked here while direct debit is selected.
    ''' </summary>
    Private Sub btnRangeRecipientReference_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeRecipientReference.Click

        GetCellAddress(tboRecipientReferenceAddress, "Zelle mit der Mandatsreferenz auswählen")
        GetSingleValueFromRange(tboRecipientReference, tboRecipientReferenceAddress.Text)

    End Sub

    ''' <summary>
    ''' The IBAN button follows the same rule: rdbPaymentTransfer_CheckedChanged disables it and
    ''' rdbPaymentDirectDebit_CheckedChanged enables it again.
    ''' </summary>
    Private Sub btnRangeRecipientIban_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRangeRecipientIban.Click

        GetCellAddress(tboRecipientIbanAddress, "Zelle mit der IBAN des Empfängers auswählen")
        GetSingleValueFromRange(tboRecipientIban, tboRecipientIbanAddress.Text)

    End Sub

    ''' <summary>
    ''' Shared Validating handler for the single-cell address boxes. If ValidateSingleCellAddress
    ''' sets e.Cancel, focus stays in the box and its Validated handler does not run, so no value is
    ''' read from an invalid address. The net, tax and total addresses and tboInvoiceNumberAddress
    ''' are not in this list. They reach their Validated handlers without this check.
    ''' </summary>
    Private Sub tboCellAddress_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tboRecipientIDAddress.Validating, tboRecipientIbanAddress.Validating, tboRecipientReferenceAddress.Validating, tboRecipientVatIDAddress.Validating, tboRecipientCityAddress.Validating, tboRecipientPostalCodeAddress.Validating, tboRecipientStreetAddress.Validating, tboRecipientNameAddress.Validating, tboInvoicePaymentReferenceAddress.Validating, tboInvoiceOrderNumberAddress.Validating, tboInvoiceDateAddress.Validating, tboInvoiceDueDateAddress.Validating, tboInvoicePaymentTermAddress.Validating, tboInvoiceDeliveryEndDateAddress.Validating, tboInvoiceDeliveryStartDateAddress.Validating, tboInvoiceOriginalInvoiceDateAddress.Validating, tboInvoiceOriginalInvoiceNumberAddress.Validating, tboSupplierIDAddress.Validating, tboDeliverToIDAddress.Validating, tboDeliverToStreetAddress.Validating, tboDeliverToNameAddress.Validating, tboInvoiceRemarkAddress.Validating, tboSurcharge1AmountAddress.Validating, tboSurcharge1BasisAmountAddress.Validating, tboSurcharge1DescriptionAddress.Validating, tboDiscount2AmountAddress.Validating, tboDiscount2BasisAmountAddress.Validating, tboDiscount2DescriptionAddress.Validating, tboDiscount1AmountAddress.Validating, tboDiscount1BasisAmountAddress.Validating, tboDiscount1DescriptionAddress.Validating, tboSurcharge2AmountAddress.Validating, tboSurcharge2BasisAmountAddress.Validating, tboSurcharge2DescriptionAddress.Validating

        ' sender is passed through unchanged, so the one helper checks whichever listed box raised
        ' the event and decides alone whether to cancel.
        ValidateSingleCellAddress(sender, e)

    End Sub

    Private Sub tboRecipientNameAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientNameAddress.Validated

        ' GetRecipientData builds a RecipientModel from the name address, and only
        ' SetControlValuesRecipient writes it to the form. Unlike the other address handlers, no
        ' single value box is passed in.
        Dim recipient As RecipientModel = GetRecipientData(tboRecipientNameAddress.Text)

        ' The recipient model is applied only here, after the name address passed
        ' tboCellAddress_Validating. The button-free name box therefore has no other path that
        ' refreshes the recipient controls.
        SetControlValuesRecipient(recipient)

    End Sub

    Private Sub tboRecipientStreetAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientStreetAddress.Validated

        GetSingleValueFromRange(tboRecipientStreet, tboRecipientStreetAddress.Text)

    End Sub

    Private Sub tboRecipientPostalCodeAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientPostalCodeAddress.Validated

        ' Postal code and city share one helper that gets only the address text and no target box,
        ' so leaving either address box runs the same routine.
        GetSingleValueFromRangeForPostalCodeCity(tboRecipientPostalCodeAddress.Text)

    End Sub

    Private Sub tboRecipientCityAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientCityAddress.Validated

        GetSingleValueFromRangeForPostalCodeCity(tboRecipientCityAddress.Text)

    End Sub

    Private Sub tboRecipientIDAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientIDAddress.Validated

        GetSingleValueFromRange(tboRecipientID, tboRecipientIDAddress.Text)

    End Sub

    Private Sub tboSupplierIDAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSupplierIDAddress.Validated

        GetSingleValueFromRange(tboSupplierID, tboSupplierIDAddress.Text)

    End Sub

    Private Sub tboInvoiceNumberAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceNumberAddress.Validated

        GetSingleValueFromRange(tboInvoiceNumber, tboInvoiceNumberAddress.Text)

    End Sub

    Private Sub tboRecipientVatIDAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientVatIDAddress.Validated

        GetSingleValueFromRange(tboRecipientVatID, tboRecipientVatIDAddress.Text)

    End Sub

    Private Sub tboRecipientIbanAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientIbanAddress.Validated

        GetSingleValueFromRange(tboRecipientIban, tboRecipientIbanAddress.Text)

    End Sub

    Private Sub tboRecipientReferenceAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboRecipientReferenceAddress.Validated

        GetSingleValueFromRange(tboRecipientReference, tboRecipientReferenceAddress.Text)

    End Sub

    Private Sub tboDeliverToNameAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDeliverToNameAddress.Validated

        GetSingleValueFromRange(tboDeliverToName, tboDeliverToNameAddress.Text)

    End Sub

    Private Sub tboDeliverToStreetAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDeliverToStreetAddress.Validated

        ' Deliver-to street works like the recipient name: a DeliveryToAddressModel is built from
        ' the street address first, then handed to SetControlValuesDeliverTo, which writes it to
        ' the form.
        Dim _DeliverTarget As DeliveryToAddressModel = GetSingleValueFromRangeForDeliverToAddress(tboDeliverToStreetAddress.Text)
        SetControlValuesDeliverTo(_DeliverTarget)

    End Sub

    Private Sub tboDeliverToIDAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDeliverToIDAddress.Validated

        GetSingleValueFromRange(tboDeliverToID, tboDeliverToIDAddress.Text)

    End Sub

    Private Sub tboInvoiceDateAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceDateAddress.Validated

        GetSingleValueFromRange(tboInvoiceDate, tboInvoiceDateAddress.Text)

    End Sub

    Private Sub tboInvoiceOrderNumberAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceOrderNumberAddress.Validated

        GetSingleValueFromRange(tboInvoiceOrderNumber, tboInvoiceOrderNumberAddress.Text)

    End Sub

    Private Sub tboInvoicePaymentReferenceAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoicePaymentReferenceAddress.Validated

        GetSingleValueFromRange(tboInvoicePaymentReference, tboInvoicePaymentReferenceAddress.Text)

    End Sub

    Private Sub tboInvoiceRemarkAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceRemarkAddress.Validated

        GetSingleValueFromRange(tboInvoiceRemark, tboInvoiceRemarkAddress.Text)

    End Sub

    Private Sub tboInvoiceDeliveryStartDateAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceDeliveryStartDateAddress.Validated

        GetSingleValueFromRange(tboInvoiceDeliveryStartDate, tboInvoiceDeliveryStartDateAddress.Text)

    End Sub

    Private Sub tboInvoiceDeliveryEndDateAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceDeliveryEndDateAddress.Validated

        GetSingleValueFromRange(tboInvoiceDeliveryEndDate, tboInvoiceDeliveryEndDateAddress.Text)

    End Sub

    Private Sub tboInvoiceDueDateAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceDueDateAddress.Validated

        GetSingleValueFromRange(tboInvoiceDueDate, tboInvoiceDueDateAddress.Text)

    End Sub

    Private Sub tboInvoicePaymentTermAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoicePaymentTermAddress.Validated

        GetSingleValueFromRange(tboInvoicePaymentTerm, tboInvoicePaymentTermAddress.Text)

    End Sub

    Private Sub tboInvoiceOriginalInvoiceNumberAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceOriginalInvoiceNumberAddress.Validated

        GetSingleValueFromRange(tboInvoiceOriginalInvoiceNumber, tboInvoiceOriginalInvoiceNumberAddress.Text)

    End Sub

    Private Sub tboInvoiceOriginalInvoiceDateAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceOriginalInvoiceDateAddress.Validated

        GetSingleValueFromRange(tboInvoiceOriginalInvoiceDate, tboInvoiceOriginalInvoiceDateAddress.Text)

    End Sub

    Private Sub tboInvoiceNetValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceNetValue.Validated

        ' This runs only when tboInvoiceNetValue itself loses focus. A value written into it by
        ' tboInvoiceNetValueAddress_Validated is not reformatted by this handler.
        FormatTextboxWithCurrency(tboInvoiceNetValue)

    End Sub

    Private Sub tboInvoiceTaxValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceTaxValue.Validated

        FormatTextboxWithCurrency(tboInvoiceTaxValue)

    End Sub

    Private Sub tboInvoiceTotalValue_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceTotalValue.Validated

        FormatTextboxWithCurrency(tboInvoiceTotalValue)

    End Sub

    Private Sub tboSurcharge1BasisAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge1BasisAmount.Validated

        FormatTextboxWithCurrency(tboSurcharge1BasisAmount)

    End Sub

    Private Sub tboSurcharge1Amount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge1Amount.Validated

        FormatTextboxWithCurrency(tboSurcharge1Amount)

    End Sub

    Private Sub tboSurcharge2BasisAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge2BasisAmount.Validated

        FormatTextboxWithCurrency(tboSurcharge2BasisAmount)

    End Sub

    Private Sub tboSurcharge2Amount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge2Amount.Validated

        FormatTextboxWithCurrency(tboSurcharge2Amount)

    End Sub

    Private Sub tboDiscount1BasisAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount1BasisAmount.Validated

        FormatTextboxWithCurrency(tboDiscount1BasisAmount)

    End Sub

    Private Sub tboDiscount1Amount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount1Amount.Validated

        FormatTextboxWithCurrency(tboDiscount1Amount)

    End Sub

    Private Sub tboDiscount2BasisAmount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount2BasisAmount.Validated

        FormatTextboxWithCurrency(tboDiscount2BasisAmount)

    End Sub

    Private Sub tboDiscount2Amount_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount2Amount.Validated

        FormatTextboxWithCurrency(tboDiscount2Amount)

    End Sub

    Private Sub tboInvoiceNetValueAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceNetValueAddress.Validated

        ' The net address may name one cell or several. ContainsCellAddressOneCell picks the path,
        ' and this address box is not covered by tboCellAddress_Validating, so a multi-cell
        ' reference reaches this point unchecked.
        If ContainsCellAddressOneCell(tboInvoiceNetValueAddress.Text) = True Then

            GetSingleValueFromRange(tboInvoiceNetValue, tboInvoiceNetValueAddress.Text)

        Else

            ' The commas in a list of cells become semicolons before summing. For example, the
            ' text B10,B12 reaches GetSumValueFromRange as B10;B12, while a single reference such
            ' as B10 takes the branch above unchanged.
            GetSumValueFromRange(tboInvoiceNetValue, tboInvoiceNetValueAddress.Text.Replace(",", ";"))

        End If

    End Sub

    Private Sub tboInvoiceTaxValueAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceTaxValueAddress.Validated

        If ContainsCellAddressOneCell(tboInvoiceTaxValueAddress.Text) = True Then

            GetSingleValueFromRange(tboInvoiceTaxValue, tboInvoiceTaxValueAddress.Text)

        Else

            ' The tax address uses the same one-cell-or-sum split as the net address, including
            ' the comma-to-semicolon replacement.
            GetSumValueFromRange(tboInvoiceTaxValue, tboInvoiceTaxValueAddress.Text.Replace(",", ";"))

        End If

    End Sub

    Private Sub tboInvoiceTotalValueAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceTotalValueAddress.Validated

        ' The total has no sum branch. Any reference here, single or multi-cell, goes straight to
        ' GetSingleValueFromRange.
        GetSingleValueFromRange(tboInvoiceTotalValue, tboInvoiceTotalValueAddress.Text)

    End Sub

    Private Sub tboDate_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboInvoiceDate.Validated, tboInvoiceDeliveryEndDate.Validated, tboInvoiceDeliveryStartDate.Validated, tboInvoiceDueDate.Validated, tboInvoiceOriginalInvoiceDate.Validated

        ' A single handler serves all five date boxes, so sender is passed to FormatTextboxDate.
        ' It runs only if tboDate_Validating did not cancel, so it never sees text that the date
        ' check rejected.
        FormatTextboxDate(sender)

    End Sub

    Private Sub tboDate_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tboInvoiceDate.Validating, tboInvoiceDeliveryEndDate.Validating, tboInvoiceDeliveryStartDate.Validating, tboInvoiceDueDate.Validating, tboInvoiceOriginalInvoiceDate.Validating

        ' The same helper checks all five date boxes. Its third argument is False here, while the
        ' tax percentage check passes True to its own helper.
        ValidateTextboxOnDate(sender, e, False)

    End Sub

    Private Sub tboSurcharge1DescriptionAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge1DescriptionAddress.Validated

        GetSingleValueFromRange(tboSurcharge1Description, tboSurcharge1DescriptionAddress.Text)

    End Sub

    Private Sub tboSurcharge1BasisAmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge1BasisAmountAddress.Validated

        GetSingleValueFromRange(tboSurcharge1BasisAmount, tboSurcharge1BasisAmountAddress.Text)

    End Sub

    Private Sub tboSurcharge1AmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge1AmountAddress.Validated

        GetSingleValueFromRange(tboSurcharge1Amount, tboSurcharge1AmountAddress.Text)

    End Sub

    Private Sub tboSurcharge2DescriptionAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge2DescriptionAddress.Validated

        GetSingleValueFromRange(tboSurcharge2Description, tboSurcharge2DescriptionAddress.Text)

    End Sub

    Private Sub tboSurcharge2BasisAmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge2BasisAmountAddress.Validated

        GetSingleValueFromRange(tboSurcharge2BasisAmount, tboSurcharge2BasisAmountAddress.Text)

    End Sub

    Private Sub tboSurcharge2AmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboSurcharge2AmountAddress.Validated

        GetSingleValueFromRange(tboSurcharge2Amount, tboSurcharge2AmountAddress.Text)

    End Sub

    Private Sub tboDiscount1DescriptionAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount1DescriptionAddress.Validated

        GetSingleValueFromRange(tboDiscount1Description, tboDiscount1DescriptionAddress.Text)

    End Sub

    Private Sub tboDiscount1BasisAmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount1BasisAmountAddress.Validated

        GetSingleValueFromRange(tboDiscount1BasisAmount, tboDiscount1BasisAmountAddress.Text)

    End Sub

    Private Sub tboDiscount1AmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount1AmountAddress.Validated

        GetSingleValueFromRange(tboDiscount1Amount, tboDiscount1AmountAddress.Text)

    End Sub

    Private Sub tboDiscount2DescriptionAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount2DescriptionAddress.Validated

        GetSingleValueFromRange(tboDiscount2Description, tboDiscount2DescriptionAddress.Text)

    End Sub

    Private Sub tboDiscount2BasisAmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount2BasisAmountAddress.Validated

        GetSingleValueFromRange(tboDiscount2BasisAmount, tboDiscount2BasisAmountAddress.Text)

    End Sub

    Private Sub tboDiscount2AmountAddress_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboDiscount2AmountAddress.Validated

        GetSingleValueFromRange(tboDiscount2Amount, tboDiscount2AmountAddress.Text)

    End Sub

#End Region

#Region "Methods for changes of selected recipient or invoice type"

    Private Sub cboClient_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboClient.SelectedIndexChanged

        ' During setup _StillInitializing stops bank accounts from loading early. The index check
        ' matters because SelectedIndex is -1 when nothing is selected, and SelectedItem would
        ' then be Nothing and CountryCode would fail.
        If _StillInitializing = False AndAlso
           cboClient.Items.Count > 0 AndAlso
           cboClient.SelectedIndex >= 0 Then

            ' SelectedItem is typed as Object, so this assignment only works if the combo box
            ' holds ClientModel items.
            Dim _SelectedClient As ClientModel = cboClient.SelectedItem

            ' The country code comes from the selected client and replaces any country text
            ' already in the box.
            tboRecipientCountryID.Text = _SelectedClient.CountryCode

            ' The bank account list is rebuilt from the client's Id on each change of selection,
            ' so it always matches the client that is currently shown.
            FillComboboxBankAccounts(_SelectedClient.Id)

        End If

    End Sub

    Private Sub rdbZugferd_CheckedChanged(sender As Object, e As EventArgs) Handles rdbZugferd.CheckedChanged

        ' CheckedChanged fires both for the radio button that is checked and for the one being
        ' unchecked. This test makes only the newly checked option act.
        If rdbZugferd.Checked = True Then

            _DocumentFormat = Enums.enDocumentFormat.Zugferd

            ' Reset buyer reference because not available in FACTUR-X
            tboBuyerReference.Text = Nothing
            ' The box is cleared before it is disabled, so a buyer reference entered under
            ' XRechnung does not stay in a disabled box after switching to ZUGFeRD.
            tboBuyerReference.Enabled = False

        End If

    End Sub

    Private Sub rdbXrechnung_CheckedChanged(sender As Object, e As EventArgs) Handles rdbXrechnung.CheckedChanged

        If rdbXrechnung.Checked = True Then

            ' Enabling the box does not bring back text that the ZUGFeRD switch cleared, so the
            ' buyer reference starts empty after switching back.
            _DocumentFormat = Enums.enDocumentFormat.XRechnung

            ' Enable buyer reference
            tboBuyerReference.Enabled = True

        End If

    End Sub

    Private Sub rdbInvoice_CheckedChanged(sender As Object, e As EventArgs) Handles rdbInvoice.CheckedChanged

        If rdbInvoice.Checked = True Then

            ' _DocumentType is set before ChangeTabPageTextDocumentType runs, and that call
            ' receives the new value.
            _DocumentType = Enums.enDocumentType.Invoice
            ' Credit-note controls are turned off whenever a plain invoice is chosen.
            ' rdbCreditorNote_CheckedChanged turns them on again.
            EnablingCreditorNoteControls(False)
            ChangeTabPageTextDocumentType(_DocumentType)

        End If

    End Sub

    Private Sub rdbCreditorNote_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCreditorNote.CheckedChanged

        If rdbCreditorNote.Checked = True Then

            _DocumentType = Enums.enDocumentType.CreditorNote
            ' Checking rdbPaymentTransfer raises rdbPaymentTransfer_CheckedChanged if it was not
            ' already checked. That handler clears and disables the reference and IBAN fields, so
            ' a credit note cannot keep direct debit data.
            rdbPaymentTransfer.Checked = True
            EnablingCreditorNoteControls(True)
            ChangeTabPageTextDocumentType(_DocumentType)

        End If

    End Sub

    Private Sub rdbPaymentDirectDebit_CheckedChanged(sender As Object, e As EventArgs) Handles rdbPaymentDirectDebit.CheckedChanged

        If rdbPaymentDirectDebit.Checked = True Then

            ' Direct debit only enables the three reference controls and the three IBAN controls.
            ' Text that rdbPaymentTransfer_CheckedChanged cleared earlier stays empty until it is
            ' read or typed again.
            _PaymentType = Enums.EnPaymentType.DirectDebit

            tboRecipientReference.Enabled = True
            tboRecipientReferenceAddress.Enabled = True
            btnRangeRecipientReference.Enabled = True
            tboRecipientIban.Enabled = True
            tboRecipientIbanAddress.Enabled = True
            btnRangeRecipientIban.Enabled = True

        End If

    End Sub

    Private Sub rdbPaymentTransfer_CheckedChanged(sender As Object, e As EventArgs) Handles rdbPaymentTransfer.CheckedChanged

        If rdbPaymentTransfer.Checked = True Then

            _PaymentType = Enums.EnPaymentType.Transfer

            ' Both the value boxes and their address boxes are emptied, so a later read cannot
            ' bring back the old cell. Setting Text in code here does not raise Validated, so no
            ' worksheet read is started.
            tboRecipientReference.Text = Nothing
            tboRecipientReferenceAddress.Text = Nothing
            tboRecipientReference.Enabled = False
            tboRecipientReferenceAddress.Enabled = False
            btnRangeRecipientReference.Enabled = False
            tboRecipientIban.Text = Nothing
            tboRecipientIbanAddress.Text = Nothing
            tboRecipientIban.Enabled = False
            tboRecipientIbanAddress.Enabled = False
            btnRangeRecipientIban.Enabled = False

        End If

    End Sub

#End Region

#Region "Changes of tax percentage of invoice positions"

    Private Sub tboTaxPercent_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tboTaxPercent1.Validating, tboTaxPercent2.Validating, tboTaxPercent3.Validating

        ' The three tax boxes share this check. If it cancels, focus stays in the box and the
        ' formatting and label updates in the Validated handlers below do not run.
        ValidateTextboxOnTaxValue(sender, e, True)

    End Sub

    Private Sub tboTaxPercent1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboTaxPercent1.Validated

        ' Formatting comes first, so GetCurrentTaxPercentages at the end sees the text as
        ' FormatTextboxWithPercent left it.
        FormatTextboxWithPercent(tboTaxPercent1)

        ' The argument is the position number of the tax box, 1 for tboTaxPercent1, 2 and 3 for
        ' the other two handlers.
        ChangeLabelsOfValues(1)
        ' The percentages are collected again after every change, so all three boxes are read
        ' afresh even though only one changed.
        GetCurrentTaxPercentages()

    End Sub

    Private Sub tboTaxPercent2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboTaxPercent2.Validated

        FormatTextboxWithPercent(tboTaxPercent2)

        ChangeLabelsOfValues(2)
        GetCurrentTaxPercentages()

    End Sub

    Private Sub tboTaxPercent3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tboTaxPercent3.Validated

        FormatTextboxWithPercent(tboTaxPercent3)

        ChangeLabelsOfValues(3)
        GetCurrentTaxPercentages()

    End Sub

#End Region

#Region "Selecting range in Excel for double-clicked textbox"
    Private Sub tboCellAddress_DoubleClick(sender As Object, e As EventArgs) Handles tboRecipientIDAddress.DoubleClick, tboRecipientIbanAddress.DoubleClick, tboRecipientReferenceAddress.DoubleClick, tboRecipientVatIDAddress.DoubleClick, tboRecipientCityAddress.DoubleClick, tboRecipientPostalCodeAddress.DoubleClick, tboRecipientStreetAddress.DoubleClick, tboRecipientNameAddress.DoubleClick, tboInvoicePaymentReferenceAddress.DoubleClick, tboInvoiceOrderNumberAddress.DoubleClick, tboInvoiceDateAddress.DoubleClick, tboInvoiceNumberAddress.DoubleClick, tboInvoiceDueDateAddress.DoubleClick, tboInvoicePaymentTermAddress.DoubleClick, tboInvoiceDeliveryEndDateAddress.DoubleClick, tboInvoiceDeliveryStartDateAddress.DoubleClick, tboInvoiceOriginalInvoiceDateAddress.DoubleClick, tboInvoiceOriginalInvoiceNumberAddress.DoubleClick, tboSupplierIDAddress.DoubleClick, tboInvoiceTotalValueAddress.DoubleClick, tboInvoiceTaxValueAddress.DoubleClick, tboInvoiceNetValueAddress.DoubleClick, tboInvoicePositionsCellArea.DoubleClick, tboDeliverToStreetAddress.DoubleClick, tboDeliverToNameAddress.DoubleClick, tboInvoiceRemarkAddress.DoubleClick, tboSurcharge1AmountAddress.DoubleClick, tboSurcharge1BasisAmountAddress.DoubleClick, tboSurcharge1DescriptionAddress.DoubleClick, tboDiscount2AmountAddress.DoubleClick, tboDiscount2BasisAmountAddress.DoubleClick, tboDiscount2DescriptionAddress.DoubleClick, tboDiscount1AmountAddress.DoubleClick, tboDiscount1BasisAmountAddress.DoubleClick, tboDiscount1DescriptionAddress.DoubleClick, tboSurcharge2AmountAddress.DoubleClick, tboSurcharge2BasisAmountAddress.DoubleClick, tboSurcharge2DescriptionAddress.DoubleClick

        ' sender is assigned to a TextBox, which works because every control in the Handles list
        ' is a TextBox. Adding another kind of control to that list would make this assignment
        ' fail.
        Dim _Textbox As TextBox = sender

        ' An empty box is skipped, so SelectRangeInExcel is never called with empty text.
        If _Textbox.TextLength > 0 Then

            ' The text is passed as typed. For net and tax addresses that can be a comma list,
            ' which is passed here without the semicolon replacement used before summing.
            SelectRangeInExcel(_Textbox.Text)

        End If

    End Sub
#End Region

End Class
