' Fills the worksheet-check form with defaults and list data, and turns the form's entries into
' property lists for the Excel sheet. Setup code seeds the country and tax-rate boxes. It binds
' the client, bank-account and unit-code combo boxes from repositories or, in demo mode, from
' DemoData. The four surcharge/discount tax combos stay in step with the typed tax rates through
' the shared _CurrentTaxPercentages list. GetCellAddress lets the user pick a range on the active
' sheet and writes its address into a text box. Each GetValues function builds a list of
' PropertyModel entries for one block, flags the block's first entry with IsFirstProperty and
' hands the list to ConvertPropertiesToArray.
Imports System.Collections
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design
Imports Microsoft.Office.Interop

Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

#Region "Events handles"

    ''' <summary>
    ''' Reacts to the number of tax rates (1 to 3). Each tax-rate box that is still empty gets a
    ''' default from the workbook's named constants, the dependent controls are adjusted, and then
    ''' the shared rate list is rebuilt. Text the user already typed is kept because only empty
    ''' boxes receive a default.
    ''' </summary>
    Private Sub nudCountTaxPercentages_ValueChanged(sender As Object, e As EventArgs) Handles nudCountTaxPercentages.ValueChanged

        ' Skipped while the form is still being set up, so loading the initial counter value
        ' neither overwrites boxes nor rebuilds the lists early.
        If Not _StillInitializing Then

            ' A value outside 1 to 3 matches no case, so only the rate list below is refreshed.
            Select Case nudCountTaxPercentages.Value
                Case 1

                    If tboTaxPercent1.TextLength = 0 Then

                        tboTaxPercent1.Text = GetTaxPercentagebyName("MwSt_Satz1")

                    End If

                    ' Passes the chosen count on so the dependent control settings match the
                    ' number of rates.
                    ChangeControlPropertiesByCountTaxPercentages(1)

                Case 2

                    If tboTaxPercent1.TextLength = 0 Then

                        tboTaxPercent1.Text = GetTaxPercentagebyName("MwSt_Satz1")

                    End If

                    If tboTaxPercent2.TextLength = 0 Then

                        tboTaxPercent2.Text = GetTaxPercentagebyName("MwSt_Satz2")

                    End If

                    ChangeControlPropertiesByCountTaxPercentages(2)

                Case 3

                    If tboTaxPercent1.TextLength = 0 Then

                        tboTaxPercent1.Text = GetTaxPercentagebyName("MwSt_Satz1")

                    End If

                    If tboTaxPercent2.TextLength = 0 Then

                        tboTaxPercent2.Text = GetTaxPercentagebyName("MwSt_Satz2")

                    End If

                    If tboTaxPercent3.TextLength = 0 Then

                        tboTaxPercent3.Text = GetTaxPercentagebyName("MwSt_Satz3")

                    End If

                    ChangeControlPropertiesByCountTaxPercentages(3)

            End Select

            ' Rebuilds _CurrentTaxPercentages from every non-empty rate box and refills the tax
            ' combos. A box for a rate no longer counted still contributes if it holds text.
            GetCurrentTaxPercentages()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Switches the two tab captions between credit-note and invoice wording; every document type
    ''' other than CreditorNote gets the invoice captions.
    ''' </summary>
    Private Sub ChangeTabPageTextDocumentType(DocumentType As Enums.enDocumentType)

        If DocumentType = Enums.enDocumentType.CreditorNote Then

            tpInvoiceHeader.Text = "Gutschriftskopf"
            tpInvoicePositions.Text = "Gutschriftspositionen"

        Else

            tpInvoiceHeader.Text = "Rechnungskopf"
            tpInvoicePositions.Text = "Rechnungspositionen"

        End If

    End Sub

    ''' <summary>
    ''' Turns the original-invoice number and date fields and their range buttons on or off
    ''' together. The direct-debit option gets the opposite state, so it cannot be picked while
    ''' these fields are enabled.
    ''' </summary>
    Private Sub EnablingCreditorNoteControls(Enabling As Boolean)

        ' Fields are cleared only when disabling, so switching them back on starts with empty
        ' boxes rather than old values.
        If Not Enabling Then

            tboInvoiceOriginalInvoiceNumber.Text = Nothing
            tboInvoiceOriginalInvoiceNumberAddress.Text = Nothing
            tboInvoiceOriginalInvoiceDate.Text = Nothing
            tboInvoiceOriginalInvoiceDateAddress.Text = Nothing

        End If

        tboInvoiceOriginalInvoiceNumber.Enabled = Enabling
        tboInvoiceOriginalInvoiceNumberAddress.Enabled = Enabling
        btnRangeInvoiceOriginalInvoiceNumber.Enabled = Enabling

        tboInvoiceOriginalInvoiceDate.Enabled = Enabling
        tboInvoiceOriginalInvoiceDateAddress.Enabled = Enabling
        btnRangeInvoiceOriginalInvoiceDate.Enabled = Enabling

        rdbPaymentDirectDebit.Enabled = Not Enabling

    End Sub


    ''' <summary>
    ''' Hides the form so the user can select cells in Excel, then asks for a range through Excel's
    ''' InputBox. The range's address is written into tbo only when the range lies on the sheet
    ''' named ActiveSheetName.
    ''' </summary>
    Private Sub GetCellAddress(ByRef tbo As TextBox, Prompt As String)

        Dim currentApplication As Excel.Application = Globals.ThisAddIn.Application

        Me.Hide()

        Try

            ' Type:=8 makes Excel return a Range object rather than text.
            Dim selectedRange As Excel.Range = currentApplication.InputBox(Prompt, "Bereich auswählen", Type:=8)

            If selectedRange IsNot Nothing Then

                ' Sheet names are compared case-insensitively. A range on another sheet is
                ' rejected with a warning, and tbo keeps its old text.
                If String.Compare(selectedRange.Worksheet.Name, ActiveSheetName, True) <> 0 Then

                    MessageBox.Show($"Der ausgewählte Bereich befindet sich nicht auf dem aktiven Arbeitsblatt. Bitte wählen Sie einen Bereich auf dem Arbeitsblatt '{ActiveSheetName}' aus.", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Else

                    ' Address(False, False) gives relative references without dollar signs.
                    ' Multi-area selections come back comma-separated, so "A1:B2,D4" is stored as
                    ' "A1:B2;D4".
                    tbo.Text = selectedRange.Address(False, False,,,).Replace(",", ";")

                End If

            End If

        Catch ex As Exception
        Finally
            ' Finally runs on every path, including a cancelled or failed selection whose
            ' exception is swallowed, so the form always reappears and regains focus.
            Me.Show()
            Activate()
        End Try

    End Sub

    ''' <summary>
    ''' Sets the initial state: both country IDs from _cCountryIdGermany, tax rate 1 from the
    ''' workbook constant, the rate list and tax combos, and a three-row calculated-values panel.
    ''' </summary>
    Private Sub SetDefaults()

        tboRecipientCountryID.Text = _cCountryIdGermany
        tboDeliverToCountryID.Text = _cCountryIdGermany

        tboTaxPercent1.Text = GetTaxPercentagebyName("MwSt_Satz1")

        GetCurrentTaxPercentages()

        FillComboboxesSurchargeDiscount()

        lblValue1.Text = _cNettobetrag
        ' This label text is fixed and does not follow the rate read into tboTaxPercent1.
        lblValue2.Text = "MwSt.-Betrag 19%"
        lblValue3.Text = _cBruttobetrag

        ' Rows 4 to 9 are hidden. Controls are looked up by name inside
        ' gboCalculatedValuesInvoicePositions, so renaming any lblValueN or tboValueN there makes
        ' the lookup return Nothing and this loop throw.
        For i = 4 To 9

            tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("lblValue" & i.ToString).Visible = False
            tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("tboValue" & i.ToString).Visible = False

        Next

    End Sub

    ''' <summary>
    ''' Replaces _CurrentTaxPercentages with a new list of the non-empty rate boxes in the order 1,
    ''' 2, 3, then rebinds the tax combos. Example: the boxes "19 %", empty and "7 %" yield the list
    ''' "19 %", "7 %".
    ''' </summary>
    Private Sub GetCurrentTaxPercentages()

        _CurrentTaxPercentages = New List(Of String)

        If tboTaxPercent1.TextLength > 0 Then
            _CurrentTaxPercentages.Add(tboTaxPercent1.Text)
        End If

        If tboTaxPercent2.TextLength > 0 Then
            _CurrentTaxPercentages.Add(tboTaxPercent2.Text)
        End If

        If tboTaxPercent3.TextLength > 0 Then
            _CurrentTaxPercentages.Add(tboTaxPercent3.Text)
        End If

        FillComboboxesSurchargeDiscount()

    End Sub

    ''' <summary>
    ''' Binds each of the four surcharge/discount tax combos to its own copy of the rate list.
    ''' Combos sharing one data source share a binding position, so choosing a rate in one would
    ''' change the others. Nothing happens while _CurrentTaxPercentages is still Nothing.
    ''' </summary>
    Private Sub FillComboboxesSurchargeDiscount()

        If _CurrentTaxPercentages IsNot Nothing Then

            Dim TaxPercentages1 As List(Of String) = New List(Of String)(_CurrentTaxPercentages)
            Dim TaxPercentages2 As List(Of String) = New List(Of String)(_CurrentTaxPercentages)
            Dim TaxPercentages3 As List(Of String) = New List(Of String)(_CurrentTaxPercentages)

            Dim TaxPercentages4 As List(Of String) = New List(Of String)(_CurrentTaxPercentages)

            cboSurcharge1TaxNumber.DataSource = TaxPercentages1
            cboSurcharge2TaxNumber.DataSource = TaxPercentages2
            cboDiscount1TaxNumber.DataSource = TaxPercentages3
            cboDiscount2TaxNumber.DataSource = TaxPercentages4

        End If

    End Sub

    ''' <summary>
    ''' Appends " (Demoversion)" to the current caption. Each call appends again, so it must run
    ''' only once per form instance.
    ''' </summary>
    Private Sub SetFormCaption()

        If _IsDemoversion Then

            Text = Text & " (Demoversion)"

        End If

    End Sub


    ''' <summary>
    ''' Both the maximum and the minimum stored heights start from the group box's current height.
    ''' </summary>
    Private Sub GetControlValues()

        _MaxHeightGroupBoxCalculatedValues = gboCalculatedValuesInvoicePositions.Height
        _MinHeightGroupBoxCalculatedValues = gboCalculatedValuesInvoicePositions.Height

    End Sub

    ''' <summary>
    ''' Reads a named constant from the workbook through InvoiceWorksheet, removes every "=" and
    ''' puts a space before each "%". For example, a stored "=19%" becomes "19 %".
    ''' </summary>
    Private Function GetTaxPercentagebyName(Name As String) As String

        Dim invWs As InvoiceWorksheet = New InvoiceWorksheet

        Dim constantValue As String = invWs.GetConstantValueByExcelName(Name)

        Return constantValue.Replace("=", String.Empty).Replace("%", " %")

    End Function


    ''' <summary>
    ''' Binds cboClient to all clients, showing ClientName and using Id as the value. DisplayMember
    ''' and ValueMember are set before DataSource so the list is drawn with the right members from
    ''' the start.
    ''' </summary>
    Private Sub GetClients()

        Dim Clients As System.Collections.Generic.List(Of ClientModel) = GetAllClients()

        cboClient.DisplayMember = "ClientName"
        cboClient.ValueMember = "Id"

        cboClient.DataSource = Clients

    End Sub

    ''' <summary>
    ''' Demo mode returns a one-item list holding DemoData's client. Otherwise the database list is
    ''' returned, which is Nothing when the query failed.
    ''' </summary>
    Private Function GetAllClients() As List(Of ClientModel)

        Dim ClientList As List(Of ClientModel) = New List(Of ClientModel)

        If Not _IsDemoversion Then

            ClientList = GetAllClientsFromDatabase()

        Else

            Dim ClientModel As ClientModel = DemoData.GetDemoClient()

            ClientList.Add(ClientModel)

        End If

        Return ClientList

    End Function

    ''' <summary>
    ''' Any exception from the repository is shown as an information message and swallowed. The
    ''' function then returns Nothing, not an empty list.
    ''' </summary>
    Private Function GetAllClientsFromDatabase() As List(Of ClientModel)

        Dim ClientRepository As ClientRepository = New ClientRepository

        Dim ClientList As List(Of ClientModel) = Nothing

        Try

            ClientList = ClientRepository.GetAllClients()

        Catch ex As Exception

            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Return ClientList

    End Function

    ''' <summary>
    ''' Rebinds cboBankAccounts to the accounts of ClientId, displaying BankAccountName_IBAN and
    ''' using Id as the value.
    ''' </summary>
    Private Sub FillComboboxBankAccounts(ClientId As Integer)

        Dim BankAccounts As System.Collections.Generic.List(Of BankAccountModel) = GetBankAccountsByClientId(ClientId)

        cboBankAccounts.DisplayMember = "BankAccountName_IBAN"
        cboBankAccounts.ValueMember = "Id"
        cboBankAccounts.DataSource = BankAccounts

    End Sub

    ''' <summary>
    ''' Demo mode yields a single demo account for ClientId. Otherwise the database list is
    ''' returned, which is Nothing after a failed query.
    ''' </summary>
    Private Function GetBankAccountsByClientId(ClientId As Integer) As List(Of BankAccountModel)

        Dim BankAccountsList As List(Of BankAccountModel) = New List(Of BankAccountModel)

        If Not _IsDemoversion Then

            BankAccountsList = GetBankAccountsByClientIdFromDatabase(ClientId)

        Else

            Dim BankAccountModel As BankAccountModel = DemoData.GetDemoBankAccount(ClientId)

            BankAccountsList.Add(BankAccountModel)

        End If

        Return BankAccountsList

    End Function

    ''' <summary>
    ''' Handles errors the same way as the client lookup: the message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Private Function GetBankAccountsByClientIdFromDatabase(ClientId As Integer) As List(Of BankAccountModel)

        Dim BankAccountRepository As BankAccountRepository = New BankAccountRepository

        Dim BankAccountsList As List(Of BankAccountModel) = Nothing

        Try

            BankAccountsList = BankAccountRepository.GetBankAccountsByClientId(ClientId)

        Catch ex As Exception

            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Return BankAccountsList

    End Function


    ''' <summary>
    ''' Binds the unit combo to the unit codes from the database, or to a single fallback entry when
    ''' that lookup returned Nothing.
    ''' </summary>
    Private Sub FillComboboxUnitCodes()

        Dim UnitCodes As List(Of ZugferdUnitCodeModel) = GetAllZugferdUnitCodes()

        ' Nothing arrives only from a failed query. An empty list from the database is bound as is
        ' and leaves the combo empty.
        If UnitCodes Is Nothing Then
            UnitCodes = GetDefaultUnitcode()
        End If

        cboInvoicePositionUnit.DisplayMember = "Name"
        cboInvoicePositionUnit.ValueMember = "Id"

        cboInvoicePositionUnit.DataSource = UnitCodes

    End Sub

    ''' <summary>
    ''' UnitCodeList stays Nothing when the repository throws, after the message is shown. That
    ''' Nothing triggers the fallback in FillComboboxUnitCodes.
    ''' </summary>
    Private Function GetAllZugferdUnitCodes() As List(Of ZugferdUnitCodeModel)

        Dim UnitCodeList As List(Of ZugferdUnitCodeModel)
        Dim UnitCodeRepository As ZugferdUnitCodeRepository = New ZugferdUnitCodeRepository

        Try

            UnitCodeList = UnitCodeRepository.GetAllZugferdUnitCodes()

        Catch ex As Exception

            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

        Return UnitCodeList

    End Function

    ''' <summary>
    ''' Returns a fallback list with one unit: Id 1, Name "Anzahl", Code "C62".
    ''' </summary>
    Private Function GetDefaultUnitcode() As List(Of ZugferdUnitCodeModel)

        Return New List(Of ZugferdUnitCodeModel) From {New ZugferdUnitCodeModel With {.Id = 1, .Name = "Anzahl", .Code = "C62"}}

    End Function

#Region "Get values as array for excel sheet"

    ''' <summary>
    ''' Builds the "Dokument" block: sheet name, format, document type, payment type and one to
    ''' three tax rates. The names start as "ZUGFeRD", "Rechnung" and "Überweisung" and are replaced
    ''' by constants only for XRechnung, CreditorNote and DirectDebit; every other enum value keeps
    ''' the default.
    ''' </summary>
    Private Function GetValuesDocument(DocumentData As ZugferdDocumentModel)

        Dim DocumentFormatName = "ZUGFeRD"
        Dim DocumentTypeName = "Rechnung"
        Dim PaymentTypeName As String = "Überweisung"

        Dim PropertyModels As List(Of PropertyModel) = New List(Of PropertyModel)

        With DocumentData

            If DocumentData.DocumentFormat = Enums.enDocumentFormat.XRechnung Then
                DocumentFormatName = _cXRechnung
            End If

            If .DocumentType = Enums.enDocumentType.CreditorNote Then
                DocumentTypeName = _cGutschrift
            End If

            If .PaymentType = Enums.EnPaymentType.DirectDebit Then
                PaymentTypeName = _cLastschrift
            End If

        End With

        ' Only the first entry of each block sets IsFirstProperty to True, marking where the block
        ' begins.
        PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = True, .PropertyName = "Tabellenblatt", .Value = _ActiveSheetName})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = False, .PropertyName = "Format", .Value = DocumentFormatName})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = False, .PropertyName = "Belegart", .Value = DocumentTypeName})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = False, .PropertyName = "Zahlungsart", .Value = PaymentTypeName})

        PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = False, .PropertyName = "Steuersatz 1", .Value = tboTaxPercent1.Text})

        ' Tax rates follow the counter: 1 adds only rate 1, 2 adds rates 1 and 2, and 3 adds all
        ' three, regardless of text left in the uncounted boxes.
        If nudCountTaxPercentages.Value >= 2 Then

            PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = False, .PropertyName = "Steuersatz 2", .Value = tboTaxPercent2.Text})

        End If

        If nudCountTaxPercentages.Value = 3 Then

            PropertyModels.Add(New PropertyModel With {.RangeName = "Dokument", .IsFirstProperty = False, .PropertyName = "Steuersatz 3", .Value = tboTaxPercent3.Text})

        End If

        Return ConvertPropertiesToArray(PropertyModels)

    End Function

    ''' <summary>
    ''' Builds the "Mandant" block from the selected client and bank account.
    ''' </summary>
    Private Function GetValuesClient()

        Dim PropertyModels As List(Of PropertyModel) = New List(Of PropertyModel)

        ' New, unfilled models are used when a combo is empty or nothing is selected, so the block
        ' is still built from their unset properties instead of failing.
        Dim Client As ClientModel = New ClientModel

        Dim BankAccount As BankAccountModel = New BankAccountModel

        If cboClient.Items.Count > 0 AndAlso cboClient.SelectedIndex >= 0 Then
            ' SelectedItem is an Object and is assigned to ClientModel without an explicit cast.
            ' This relies on the combo being bound to ClientModel items by GetClients.
            Client = cboClient.SelectedItem
        End If

        If cboBankAccounts.Items.Count > 0 AndAlso cboBankAccounts.SelectedIndex >= 0 Then
            BankAccount = cboBankAccounts.SelectedItem

        End If

        PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = True, .PropertyName = "ID", .Value = Client.Id})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = False, .PropertyName = "Name", .Value = Client.ClientName})

        ' The creditor ID is written only for direct debit, judged by the form's _PaymentType
        ' field rather than by a passed model.
        If _PaymentType = Enums.EnPaymentType.DirectDebit Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = False, .PropertyName = "Gläubigerkennung", .Value = Client.CreditorId})
        End If

        PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = False, .PropertyName = "ID Bank", .Value = BankAccount.Id})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = False, .PropertyName = "Bankbezeichnung", .Value = BankAccount.BankAccountName})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = False, .PropertyName = "IBAN", .Value = BankAccount.IBAN})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Mandant", .IsFirstProperty = False, .PropertyName = "BIC", .Value = BankAccount.BIC})

        Return ConvertPropertiesToArray(PropertyModels)

    End Function

    ''' <summary>
    ''' Builds the "Empfänger" block. Name, street, postal code, city and country are always
    ''' written; ID, supplier ID, e-mail and VAT ID are written only when their box has text. Most
    ''' values go through GetPropertyValue with the cell-address box first and the typed value
    ''' second.
    ''' </summary>
    Private Function GetValuesRecipient(RecipientData As ZugferdRecipientDataModel)

        Dim PropertyModels As List(Of PropertyModel) = New List(Of PropertyModel)

        PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = True, .PropertyName = "Name", .Value = GetPropertyValue(tboRecipientNameAddress.Text, tboRecipientName.Text)})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Straße", .Value = GetPropertyValue(tboRecipientStreetAddress.Text, tboRecipientStreet.Text)})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "PLZ", .Value = GetPropertyValue(tboRecipientPostalCodeAddress.Text, tboRecipientPostalCode.Text)})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Ort", .Value = GetPropertyValue(tboRecipientCityAddress.Text, tboRecipientCity.Text)})
        ' Country and e-mail are written straight from their boxes, with no cell address.
        PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Länderkennung", .Value = tboRecipientCountryID.Text})

        If tboRecipientID.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Kennung", .Value = GetPropertyValue(tboRecipientIDAddress.Text, tboRecipientID.Text)})
        End If

        If tboSupplierID.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Lieferantenkennung", .Value = GetPropertyValue(tboSupplierIDAddress.Text, tboSupplierID.Text)})
        End If

        If tboRecipientEmailAddress.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "E-Mail-Adresse", .Value = tboRecipientEmailAddress.Text})
        End If

        If tboRecipientVatID.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Umsatzsteuer-ID", .Value = GetPropertyValue(tboRecipientVatIDAddress.Text, tboRecipientVatID.Text)})
        End If

        ' Leitweg-ID is added only for XRechnung documents, and only when filled.
        If _DocumentFormat = Enums.enDocumentFormat.XRechnung Then

            If tboBuyerReference.TextLength > 0 Then
                PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Leitweg-ID", .Value = tboBuyerReference.Text})
            End If

        End If

        ' Mandate reference and debtor IBAN are written for direct debit even when their boxes are
        ' empty.
        If _PaymentType = Enums.EnPaymentType.DirectDebit Then

            PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "Mandatsreferenz", .Value = GetPropertyValue(tboRecipientReferenceAddress.Text, tboRecipientReference.Text)})
            PropertyModels.Add(New PropertyModel With {.RangeName = "Empfänger", .IsFirstProperty = False, .PropertyName = "IBAN", .Value = GetPropertyValue(tboRecipientIbanAddress.Text, tboRecipientIban.Text)})

        End If

        Return ConvertPropertiesToArray(PropertyModels)


    End Function

    ''' <summary>
    ''' Builds the "Lieferung an" block from the delivery fields. Each field is added only when its
    ''' value box has text, so blank fields are left out and an all-blank form yields an empty list.
    ''' </summary>
    Private Function GetValuesDeliverTo()

        Dim PropertyModels As List(Of PropertyModel) = New List(Of PropertyModel)

        ' Only the name entry carries IsFirstProperty. When the name is empty, no entry in this
        ' block is flagged first.
        If tboDeliverToName.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = True, .PropertyName = "Name", .Value = GetPropertyValue(tboDeliverToNameAddress.Text, tboDeliverToName.Text)})
        End If

        If tboDeliverToStreet.TextLength > 0 Then
            ' Street passes String.Empty as its cell address, so no address box is read for it.
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = False, .PropertyName = "Straße", .Value = GetPropertyValue(String.Empty, tboDeliverToStreet.Text)})
        End If

        If tboDeliverToAddressSupplement.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = False, .PropertyName = "Addresszusatz", .Value = GetPropertyValue(tboDeliverToAddressSupplementAddress.Text, tboDeliverToAddressSupplement.Text)})
        End If

        If tboDeliverToPostalCode.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = False, .PropertyName = "PLZ", .Value = GetPropertyValue(tboDeliverToPostalCodeAddress.Text, tboDeliverToPostalCode.Text)})
        End If

        If tboDeliverToCity.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = False, .PropertyName = "Ort", .Value = GetPropertyValue(tboDeliverToCityAddress.Text, tboDeliverToCity.Text)})
        End If

        If tboDeliverToCountryID.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = False, .PropertyName = "Länderkennung", .Value = tboDeliverToCountryID.Text})
        End If

        If tboDeliverToID.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Lieferung an", .IsFirstProperty = False, .PropertyName = "Kennung", .Value = GetPropertyValue(tboDeliverToIDAddress.Text, tboDeliverToID.Text)})
        End If

        Return ConvertPropertiesToArray(PropertyModels)

    End Function

    ''' <summary>
    ''' Builds the "Belegkopf" block. Number, date, delivery period, payment term and gross total
    ''' are always written; order number, payment reference, remark and due date only when filled;
    ''' original invoice data only for credit notes.
    ''' </summary>
    Private Function GetValuesInvoiceHeader(InvoiceHeaderData As ZugferdInvoiceHeaderDataModel)

        Dim PropertyModels As List(Of PropertyModel) = New List(Of PropertyModel)

        PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = True, .PropertyName = "Nummer", .Value = GetPropertyValue(tboInvoiceNumberAddress.Text, tboInvoiceNumber.Text)})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Datum", .Value = GetPropertyValue(tboInvoiceDateAddress.Text, tboInvoiceDate.Text)})

        If tboInvoiceOrderNumber.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Bestellnummer", .Value = GetPropertyValue(tboInvoiceOrderNumberAddress.Text, tboInvoiceOrderNumber.Text)})
        End If

        If tboInvoicePaymentReference.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Verwendungszweck", .Value = GetPropertyValue(tboInvoicePaymentReferenceAddress.Text, tboInvoicePaymentReference.Text)})
        End If

        If tboInvoiceRemark.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Bemerkung", .Value = GetPropertyValue(tboInvoiceRemarkAddress.Text, tboInvoiceRemark.Text)})
        End If

        PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Leistungsbeginn", .Value = GetPropertyValue(tboInvoiceDeliveryStartDateAddress.Text, tboInvoiceDeliveryStartDate.Text)})
        PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Leistungsende", .Value = GetPropertyValue(tboInvoiceDeliveryEndDateAddress.Text, tboInvoiceDeliveryEndDate.Text)})

        If tboInvoiceDueDate.TextLength > 0 Then
            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Fälligkeitsdatum", .Value = GetPropertyValue(tboInvoiceDueDateAddress.Text, tboInvoiceDueDate.Text)})
        End If

        PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Zahlungskondition", .Value = GetPropertyValue(tboInvoicePaymentTermAddress.Text, tboInvoicePaymentTerm.Text)})

        If _DocumentType = Enums.enDocumentType.CreditorNote Then

            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Originalrechnungsnummer", .Value = GetPropertyValue(tboInvoiceOriginalInvoiceNumberAddress.Text, tboInvoiceOriginalInvoiceNumber.Text)})
            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "Originalrechnungsdatum", .Value = GetPropertyValue(tboInvoiceOriginalInvoiceDateAddress.Text, tboInvoiceOriginalInvoiceDate.Text)})

        End If

        ' With one tax rate, the single net and tax boxes are used. With two or three rates,
        ' calculated-value rows 1 to 6 are written instead, each named after its label.
        If nudCountTaxPercentages.Value = 1 Then

            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = _cNettobetrag, .Value = GetPropertyValue(tboInvoiceNetValueAddress.Text, Functions.ReplaceEuroSign(tboInvoiceNetValue.Text))})
            PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = "MwSt-Betrag", .Value = GetPropertyValue(tboInvoiceTaxValueAddress.Text, Functions.ReplaceEuroSign(tboInvoiceTaxValue.Text))})

        Else

            ' dec is reused for every row. TryParse sets it before each Add, so a failed parse
            ' never carries an earlier value into a property.
            Dim dec As Decimal

            ' Rows whose text does not parse as a Decimal under the current culture after
            ' ReplaceEuroSign are skipped, including empty rows. Example: with two rates, the
            ' label "MwSt.-Betrag 19%" and its parsed amount become one property.
            If Decimal.TryParse(Functions.ReplaceEuroSign(tboValue1.Text), dec) Then

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = lblValue1.Text, .Value = dec})

            End If

            If Decimal.TryParse(Functions.ReplaceEuroSign(tboValue2.Text), dec) Then

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = lblValue2.Text, .Value = dec})

            End If

            If Decimal.TryParse(Functions.ReplaceEuroSign(tboValue3.Text), dec) Then

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = lblValue3.Text, .Value = dec})

            End If

            If Decimal.TryParse(Functions.ReplaceEuroSign(tboValue4.Text), dec) Then

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = lblValue4.Text, .Value = dec})

            End If

            If Decimal.TryParse(Functions.ReplaceEuroSign(tboValue5.Text), dec) Then

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = lblValue5.Text, .Value = dec})

            End If

            If Decimal.TryParse(Functions.ReplaceEuroSign(tboValue6.Text), dec) Then

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = lblValue6.Text, .Value = dec})

            End If

        End If

        ' The gross total is passed without ReplaceEuroSign, unlike the net and tax values above.
        PropertyModels.Add(New PropertyModel With {.RangeName = "Belegkopf", .IsFirstProperty = False, .PropertyName = _cBruttobetrag, .Value = GetPropertyValue(tboInvoiceTotalValueAddress.Text, tboInvoiceTotalValue.Text)})

        Return ConvertPropertiesToArray(PropertyModels)

    End Function

    ''' <summary>
    ''' Builds one block per invoice position from _InvoicePositionsData, numbering positions from 1
    ''' in list order. Returns Nothing when no position data exists.
    ''' </summary>
    Private Function GetValuesInvoicePositions()

        Dim PropertyModels As List(Of PropertyModel) = New List(Of PropertyModel)

        Dim InvoicePositionNumber As Integer

        If _InvoicePositionsData IsNot Nothing Then

            For Each InvPos As ZugferdInvoicePositionDataModel In _InvoicePositionsData

                InvoicePositionNumber += 1

                ' Only each position's first entry carries the number in its range name
                ' ("Belegposition1", "Belegposition2", …) and IsFirstProperty; the remaining
                ' entries use plain "Belegposition".
                PropertyModels.Add(New PropertyModel With {.RangeName = $"Belegposition{InvoicePositionNumber}", .IsFirstProperty = True, .PropertyName = "Position", .Value = InvoicePositionNumber})
                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Artikelbezeichnung", .Value = InvPos.Description})

                If Not String.IsNullOrEmpty(InvPos.ProductId) Then
                    PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Artikelkennung", .Value = InvPos.ProductId})
                End If

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Menge", .Value = InvPos.Count})
                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Mengeneinheit", .Value = InvPos.UnitCodeDescription})

                ' List price and discount percent are written only when positive. The discount
                ' amount is written whenever it is non-zero, so negative amounts are included.
                If InvPos.ListPrice > 0 Then
                    PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Listenpreis", .Value = InvPos.ListPrice})
                End If

                If InvPos.DiscountValue <> 0 Then
                    PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Rabatt", .Value = InvPos.DiscountValue})
                End If

                If InvPos.DiscountPercent > 0 Then
                    PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Rabattprozentsatz", .Value = InvPos.DiscountPercent})
                End If

                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Einzelpreis", .Value = InvPos.UnitPrice})
                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "Positionswert", .Value = InvPos.PositionValue})
                PropertyModels.Add(New PropertyModel With {.RangeName = "Belegposition", .IsFirstProperty = False, .PropertyName = "MwSt-Satz", .Value = InvPos.TaxPercent})

            Next

            ' An empty position collection still reaches this line and converts an empty list.
            Return ConvertPropertiesToArray(PropertyModels)

        Else

            Return Nothing

        End If

    End Function

#End Region


End Class
