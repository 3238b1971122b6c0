' Drives a dialog that collects invoice data from an Excel-style worksheet. On load it runs a
' fixed chain of setup calls. Each range button first calls GetCellAddress with a target address
' textbox and a German prompt, then reads that textbox's Text to pull the cell value, or a sum,
' into the matching value control. Creating a document depends on CheckWorksheet(False) returning
' True; only then are the control worksheet prepared and the create-document form opened.
Imports E_Rechnung.Enums
Imports E_Rechnung.Functions
Imports System.Windows.Forms

Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

#Region "Public variables"
    Public Property ActiveSheetName As String
    Public Property IsDemoversion As Boolean
#End Region

#Region " "

    ''' <summary>
    ''' Setup runs in a fixed order: defaults, then values read from the controls, clients and unit
    ''' codes, then named-range values, and finally SetControlValues and the overview-worksheet
    ''' check.
    ''' </summary>
    Private Sub frmCheckWorksheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The flag is cleared before any setup call, so every call below sees it as False.
        _StillInitializing = False
        _ApplicationName = GetApplicationName()

        SetFormCaption()
        SetDefaults()
        GetControlValues()
        GetClients()
        FillComboboxUnitCodes()
        GetValuesFromNamedRanges()
        SetControlValues()
        CheckOverviewWorksheet()

    End Sub

    Private Sub btnCheckInvoice_Click(sender As Object, e As EventArgs) Handles btnCheckInvoice.Click
        ' The same check as the create path but called with True, and its result is discarded, so
        ' this button never leads on to document creation.
        CheckWorksheet(True)
    End Sub

    Private Sub btnCreateInvoice_Click(sender As Object, e As EventArgs) Handles btnCreateInvoice.Click
        ' If the check returns False, neither the control worksheet is prepared nor the
        ' create-document form opened.
        If CheckWorksheet(False) Then
            PrepareControlWorksheet()
            OpenFormCreateDocument()
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Nothing here calls it, but Mono's Windows Forms does when the form is closed and keeps the
    ''' form open when a field fails; a close goes through whatever the fields hold.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function

    Private Sub btnRangeFirstCellRecipient_Click(sender As Object, e As EventArgs) Handles btnRangeFirstCellRecipient.Click
        GetCellAddress(tboRecipientNameAddress, "Erste Zelle des Empfängerbereichs auswählen")

        ' check to avoid error
        If tboRecipientNameAddress.TextLength > 0 Then
            ' An empty address box skips the recipient lookup entirely, so the recipient controls
            ' keep whatever they held before.
            Dim recipient As RecipientModel = GetRecipientData(tboRecipientNameAddress.Text)
            SetControlValuesRecipient(recipient)
        End If
    End Sub

    Private Sub btnRangeFirstCellInvoicePosition_Click(sender As Object, e As EventArgs) Handles btnRangeFirstCellInvoicePosition.Click
        GetCellAddress(tboInvoicePositionsCellArea, "Zellbereich mit Rechnungspositionen einschl. der Überschriften auswählen")

        ' Runs right after the selection with no empty-text guard, so it is also reached when the
        ' address box holds no text.
        AnalyzeCellPositionsArea()

    End Sub

    Private Sub btnRangeRecipientStreet_Click(sender As Object, e As EventArgs) Handles btnRangeRecipientStreet.Click
        GetCellAddress(tboRecipientStreetAddress, "Zelle mit Straße auswählen")

        ' The value target is passed explicitly, unlike the postal-code and city buttons.
        GetSingleValueFromRange(tboRecipientStreet, tboRecipientStreetAddress.Text)

    End Sub

    Private Sub btnRangeRecipientPostalCode_Click(sender As Object, e As EventArgs) Handles btnRangeRecipientPostalCode.Click
        GetCellAddress(tboRecipientPostalCodeAddress, "Zelle mit PLZ auswählen")

        ' Postal code and city share one routine that takes only the address, so that routine
        ' alone decides which controls receive the values.
        GetSingleValueFromRangeForPostalCodeCity(tboRecipientPostalCodeAddress.Text)

    End Sub

    Private Sub btnRangeRecipientCity_Click(sender As Object, e As EventArgs) Handles btnRangeRecipientCity.Click
        GetCellAddress(tboRecipientCityAddress, "Zelle mit Ort auswählen")

        ' Same routine as the postal-code button, fed with the city cell's address instead.
        GetSingleValueFromRangeForPostalCodeCity(tboRecipientCityAddress.Text)

    End Sub

    Private Sub btnRangeDeliverToName_Click(sender As Object, e As EventArgs) Handles btnRangeDeliverToName.Click
        GetCellAddress(tboDeliverToNameAddress, "Zelle mit Leistungsempfänger auswählen")

        GetSingleValueFromRange(tboDeliverToName, tboDeliverToNameAddress.Text)

    End Sub

    Private Sub btnRangeDeliverToStreet_Click(sender As Object, e As EventArgs) Handles btnRangeDeliverToStreet.Click
        Dim deliverToAddress As DeliveryToAddressModel

        GetCellAddress(tboDeliverToStreetAddress, "Zelle mit Lieferanschrift auswählen")

        ' Unlike the single-value buttons, this returns a model that is then applied to the
        ' deliver-to controls in a separate step.
        deliverToAddress = GetSingleValueFromRangeForDeliverToAddress(tboDeliverToStreetAddress.Text)
        SetControlValuesDeliverTo(deliverToAddress)

    End Sub

    Private Sub btnRangeDeliverToID_Click(sender As Object, e As EventArgs) Handles btnRangeDeliverToID.Click
        GetCellAddress(tboDeliverToIDAddress, "Zelle mit der Kennung für den Leistungsempfänger auswählen")

        GetSingleValueFromRange(tboDeliverToID, tboDeliverToIDAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceDate_Click(sender As Object, e As EventArgs) Handles btnRangeInvoiceDate.Click
        GetCellAddress(tboInvoiceDateAddress, "Zelle mit Rechnungsdatum auswählen")

        GetSingleValueFromRange(tboInvoiceDate, tboInvoiceDateAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceNumber_Click(sender As Object, e As EventArgs) Handles btnRangeInvoiceNumber.Click
        GetCellAddress(tboInvoiceNumberAddress, "Zelle mit Rechnungsnummer auswählen")

        GetSingleValueFromRange(tboInvoiceNumber, tboInvoiceNumberAddress.Text)

    End Sub

    Private Sub btnRangeInvoiceNetValue_Click(sender As Object, e As EventArgs) Handles btnRangeInvoiceNetValue.Click
        GetCellAddress(tboInvoiceNetValueAddress, "Einzelne Zelle mit Nettobetrag oder meherere Zellen mit Nettobeträgen auswählen")
        ' A one-cell address is read as a single value; any other address is summed.
        If ContainsCellAddressOneCell(tboInvoiceNetValueAddress.Text) Then
            GetSingleValueFromRange(tboInvoiceNetValue, tboInvoiceNetValueAddress.Text)
        Else
            ' Commas in the address are turned into semicolons before summing; for example "A1,A3"
            ' is passed on as "A1;A3".
            GetSumValueFromRange(tboInvoiceNetValue, tboInvoiceNetValueAddress.Text.Replace(",", ";"))
        End If

    End Sub

    Private Sub btnRangeInvoiceVatValue_Click(sender As Object, e As EventArgs) Handles btnRangeInvoiceVatValue.Click
        GetCellAddress(tboInvoiceTaxValueAddress, "Einzelne Zelle mit Mehrwertsteuerbetrag oder meherere Zellen mit Mehrwertsteuerbeträgen auswählen")
        ' Same single-versus-sum branching and comma replacement as the net-amount button.
        If ContainsCellAddressOneCell(tboInvoiceTaxValueAddress.Text) Then
            GetSingleValueFromRange(tboInvoiceTaxValue, tboInvoiceTaxValueAddress.Text)
        Else
            GetSumValueFromRange(tboInvoiceTaxValue, tboInvoiceTaxValueAddress.Text.Replace(",", ";"))
        End If

    End Sub

    Private Sub btnRangeInvoiceTotalValue_Click(sender As Object, e As EventArgs) Handles btnRangeInvoiceTotalValue.Click
        ' The gross amount is always read as one value, with no summing branch as for the net and
        ' tax amounts.
        GetCellAddress(tboInvoiceTotalValueAddress, "Zelle mit Bruttobetrag auswählen")

        GetSingleValueFromRange(tboInvoiceTotalValue, tboInvoiceTotalValueAddress.Text)

    End Sub

    Private Sub btnRangeRecipientID_Click(sender As Object, e As EventArgs) Handles btnRangeRecipientID.Click
        GetCellAddress(tboRecipientIDAddress, "Zelle mit Kundennummer auswählen")

        ' Follows the same pick-then-read pattern as the other single-cell buttons, into the
        ' recipient ID box.
        GetSingleValueFromRange(tboRecipientID, tboRecipientIDAddress.Text)

    End Sub


#End Region

End Class
