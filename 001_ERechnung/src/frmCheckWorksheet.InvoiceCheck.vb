' Validates the invoice input of this form against the worksheet with the invoice positions, and
' pre-fills the column selectors for those positions. CheckWorksheet first checks the typed cell
' range with a regular expression and stops there if it fails. Otherwise it writes the overview
' sheet and calls CheckInvoiceData. CheckInvoiceData collects the form values through the Get…
' helpers into model objects and reads the position range from the active sheet. It hands
' everything to CheckInvoice, whose checks run in a fixed order. Any errors are written to the
' sheet "E_Rechnung_Hinweise", shown in a dialog, and the tab named by the checker is selected.
#Region "Imports"

Imports System.Text.RegularExpressions
Imports E_Rechnung.Enums

#End Region

Partial Public Class frmCheckWorksheet
   Inherits System.Windows.Forms.Form


#Region "Private Methods"

   ''' <summary>
   ''' Positionsdaten aus einem als 2-dimensionales Object übergebenen Zellbereich lesen
   ''' und die Maximalwerte für die Eingabefelder einstellen.
   ''' </summary>
   Private Sub AnalyzeCellPositionsArea()
      ' Runs only when a range has been typed; with empty text all selectors stay as they are. The
      ' address is not checked against the range pattern here, so GetValuesFromRange receives the
      ' text exactly as entered.
      If (tboInvoicePositionsCellArea.TextLength > 0) Then
         Dim objInvoicePositionsWorksheet As InvoiceWorksheet = New InvoiceWorksheet
         ' The loop below indexes from 1 to GetLength(1), so it relies on the returned array
         ' having bounds that start at 1, with row 1 holding the headers.
         Dim valuesRead As Object = objInvoicePositionsWorksheet.GetValuesFromRange(tboInvoicePositionsCellArea.Text)
         If (valuesRead IsNot Nothing) Then
            ' Each invoice position is assumed to take exactly one row.
            tboCountRowsPerPosition.Text = "1"
            ' Dimension 1 is the column count; for example, a range B5:G30 yields 6, and every
            ' selector can then be set to 1 through 6.
            Dim countColumns As Integer = valuesRead.GetLength(1)
            tboCountColumns.Text = countColumns.ToString()
            ' The maxima are raised before any Value is assigned in the loop, because a
            ' NumericUpDown throws ArgumentOutOfRangeException for a Value above its Maximum.
            nudPositionNumber.Maximum = countColumns
            nudProductDescription.Maximum = countColumns
            nudProductNumber.Maximum = countColumns
            nudCount.Maximum = countColumns
            nudProductNumber.Maximum = countColumns
            nudListPrice.Maximum = countColumns
            nudDiscountValue.Maximum = countColumns
            nudDiscountPercent.Maximum = countColumns
            nudUnitPrice.Maximum = countColumns
            nudPositionValue.Maximum = countColumns
            nudTaxNumber.Maximum = countColumns
            nudTaxPercentage.Maximum = countColumns
            ' Only the header row is examined. Each header is trimmed and lower-cased before
            ' matching, so " Menge " sets nudCount to that column's index. When two headers map to
            ' the same selector, the later column wins. Unknown headers leave selectors unchanged.
            For columnIndex As Integer = 1 To countColumns
               ' Empty header cells arrive as Nothing and are skipped rather than converted with
               ' ToString.
               If (valuesRead(1, columnIndex) IsNot Nothing) Then
                  Dim columnName As String = valuesRead(1, columnIndex).ToString().Trim().ToLower()
                  Select Case columnName
                     Case "position", "pos.", "nummer", "pos.-nr.", "positionsnummer"
                        nudPositionNumber.Value = columnIndex
                     Case "artikelbezeichnung", "bezeichnung", "artikel", "beschreibung", "produktbeschreibung"
                        nudProductDescription.Value = columnIndex
                     Case "art.-nr.", "artikelnummer", "artikel-nr.", "produktnummer"
                        nudProductNumber.Value = columnIndex
                     Case "anzahl", "menge", "stück"
                        nudCount.Value = columnIndex
                     Case "preis", "einzelpreis", "stückpreis"
                        nudUnitPrice.Value = columnIndex
                     Case "listenpreis", "list price"
                        nudListPrice.Value = columnIndex
                     Case "rabatt", "rabattwert", "rabattbetrag"
                        nudDiscountValue.Value = columnIndex
                     Case "rabattsatz", "rabatt %", "rabatt in %", "% rabatt", "rabattprozentsatz"
                        nudDiscountPercent.Value = columnIndex
                     Case "gesamtpreis", "positionswert", "wert"
                        nudPositionValue.Value = columnIndex
                     Case "mwst", "mwst-satz", "steuersatz"
                        nudTaxPercentage.Value = columnIndex
                  End Select
               End If
            Next
         End If
      End If
   End Sub

   ''' <summary>
   ''' Daten in den Tabellenblättern für die Arbeitsmappendaten und die
   ''' Rechnungspositionen prüfen.
   ''' </summary>
   ''' <param name="ShowPositiveResultMessage">Wird angezeigt, wenn bei der Prüfung keine Fehler aufgetreten sind.</param>
   ''' <returns>True, wenn die Prüfung keine Fehler ergab. Sonst: False</returns>
   Private Function CheckWorksheet(ShowPositiveResultMessage As Boolean) As Boolean
      Dim valid As Boolean = False

      ' When the range check fails, it has already shown its message, so neither the overview
      ' sheet nor the data check runs and False is returned.
      If (CheckCellAreaControlValue()) Then
         ' The overview sheet is written before the data check, so it is written even when the
         ' check later reports errors.
         WriteCellValuesOverviewWorksheet()
         valid = CheckInvoiceData(ShowPositiveResultMessage)
      End If
      Return valid
   End Function

   ''' <summary>
   ''' Kontrollwert für den Zelbereich auf die Inhalte prüfen.
   ''' </summary>
   ''' <returns>True, wenn der Bereich einschl. der Überschriften korrekt angegeben wurde. Sonts: False.</returns>
   Private Function CheckCellAreaControlValue() As Boolean
      Dim errorMessage As String = String.Empty
      Dim valid As Boolean = True

      ' Accepts one plain rectangular address of 1–3 capital letters and 1–7 digits on each side,
      ' e.g. "B5:H30". Lower-case letters, "$" signs, sheet names or a single cell such as "B5" do
      ' not match.
      Dim patternCellRange As String = "^[A-Z]{1,3}\d{1,7}:[A-Z]{1,3}\d{1,7}$"

      ' An empty box gets its own message, separate from the one for a malformed address.
      If (tboInvoicePositionsCellArea.TextLength = 0) Then
         errorMessage = "Geben Sie zunächst den Zellbereich mit den Rechnungspositionen einschl. den Überschriften an."
      Else
         If (Not Regex.Match(tboInvoicePositionsCellArea.Text, patternCellRange).Success) Then
            errorMessage = "Geben Sie zunächst einen gültigen Zellbereich mit den Rechnungspositionen einschl. den Überschriften an."
         End If
      End If
      ' A non-empty message means failure. The positions tab is selected before the message box
      ' appears, so it is already visible while the user reads the message.
      If (Not String.IsNullOrEmpty(errorMessage)) Then
         ' Fehlermeldung ausgeben und auf die Registerkarte mit den Rechnungspositionen wechseln
         tbcInvoice.SelectedTab = tpInvoicePositions
         valid = False
         MessageBox.Show(errorMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
      Return valid
   End Function

   ''' <summary>
   ''' Daten aus dem Formular zusammentragen und an die Klasse zur Kontrolle der
   ''' Dateninchalte übergeben.
   ''' </summary>
   ''' <param name="ShowPositiveResultMessage">Wird angezeigt, wenn bei der Prüfung keine Fehler aufgetreten sind.</param>
   ''' <returns>True, wenn die Prüfung keine Fehler ergab. Sonst: False</returns>
   Public Function CheckInvoiceData(ShowPositiveResultMessage As Boolean) As Boolean
      Dim valid As Boolean = False

      Dim errorMessages As List(Of ErrorMessageModel) = New List(Of ErrorMessageModel)
      ' Starts as an empty unit model and is replaced by the selected unit only when the unit list
      ' has entries.
      Dim unitCode As ZugferdUnitCodeModel = New ZugferdUnitCodeModel

      ' Daten aus dem Formular zusammentragen
      Dim documentData As ZugferdDocumentModel = GetDocumentData()
      Dim recipientData As ZugferdRecipientDataModel = GetRecipientDataFromForm()
      Dim deliverToData As ZugferdDeliverToDataModel = GetDeliverToDataFromForm()
      Dim invoiceHeaderData As ZugferdInvoiceHeaderDataModel = GetInvoiceHeaderData()
      ' If reading the range throws, GetInvoicePositionsData shows the message and returns
      ' Nothing, and that Nothing is still passed to the checker.
      Dim invoicePositionData As Object = GetInvoicePositionsData(tboInvoicePositionsCellArea.Text)
      Dim columnIndices As InvoicePositionColumnIndexModel = GetInvoicePositionColumnIndices()
      Dim allowanceChargeData As List(Of ZugferdAllowanceChargeModel) = GetAllowanceChargeData()

      ' An empty unit list is recorded as an error, and that error alone makes the whole
      ' CheckInvoice run below be skipped.
      If (cboInvoicePositionUnit.Items.Count > 0) Then
         unitCode = CType(cboInvoicePositionUnit.SelectedItem, ZugferdUnitCodeModel)
      Else
         errorMessages.Add(New ErrorMessageModel With {
                            .Message = "In den Rechnungspositionen steht keine Mengeneinheit zur Auswahl."
                           })
      End If

      ' Daten prüfen
      Dim objCheckInvoice As CheckInvoice = New CheckInvoice
      ' Keeps the Integer default 0 when the checker is not run. With only the unit error, tab 0
      ' is therefore selected.
      Dim indexErrorTabPage As Integer
      If (errorMessages.Count = 0) Then
         ' All inputs are assigned before any Check call, because the checks work on these
         ' properties. The checks run in this order, and afterwards the list read from
         ' .ErrorMessages replaces the local one.
         With objCheckInvoice
            .ActiveSheetName = _ActiveSheetName
            .DocumentData = documentData
            .RecipientData = recipientData
            .DeliverToData = deliverToData
            .InvoiceHeaderData = invoiceHeaderData
            .InvoicePositionData = invoicePositionData
            .AllowanceChargeData = allowanceChargeData
            .TaxValues = GetTaxPercentages()
            .CheckDocumentData()
            .CheckRecipientData()
            .CheckDeliverToData()
            .CheckInvoiceHeaderData()
            .CheckInvoicePositionData(columnIndices, unitCode.Code, unitCode.Name)
            .CheckAllowanceChargeData()
            ' Net and tax totals are checked last, after the positions and the allowances and
            ' charges they depend on.
            .CheckNetValuesAndTaxValues()
            Dim taxValues As List(Of TaxValueModel) = .TaxValues
            ' The positions produced by the checker are stored in a form field, so they remain
            ' available after this call returns.
            _InvoicePositionsData = .InvoicePositions
            ' The position-check controls are updated from the tax values read back from the
            ' checker, even when errors were found.
            SetControlValuesInvoicePositionCheck(taxValues, invoiceHeaderData)
            errorMessages = .ErrorMessages
            indexErrorTabPage = .IndexTabPage
         End With
      End If
      If (errorMessages.Count = 0) Then
         valid = True
         If (ShowPositiveResultMessage) Then
            MessageBox.Show("Die Prüfungen wurden erfolgreich abgeschlossen.", _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
         End If
      Else
         ShowErrorMessages(errorMessages)
         ' Guards against an index outside the tab pages, for example -1. In that case the current
         ' tab stays selected.
         If (indexErrorTabPage >= 0) And (indexErrorTabPage < tbcInvoice.TabPages.Count) Then
            tbcInvoice.SelectedIndex = indexErrorTabPage
         End If
      End If
      Return valid
   End Function

   ''' <summary>
   ''' Die Rechnungshinweise werden einem extra Tabellenblatt "E_Rechnung_Hinweise"
   ''' geschrieben, damit der Anwender die Daten verändern kann.
   ''' </summary>
   ''' <param name="valuesToWrite">Ein 2-dimensionales Object mit den Werten zum Schreiben.</param>
   Private Sub WriteErrorMessagesToWorksheet(valuesToWrite As Object)
      ' The sheet name is fixed. If the sheet exists it is cleared and reused; otherwise it is
      ' added.
      Dim worksheetName As String = "E_Rechnung_Hinweise"
      ' A Nothing input writes no sheet at all.
      If (valuesToWrite IsNot Nothing) Then
         Try
            Dim objControlWorksheet As New ControlWorksheet
            If (objControlWorksheet.ExistsWorksheet(worksheetName)) Then
               objControlWorksheet.ClearWorksheet(worksheetName)
            Else
               objControlWorksheet.AddWorksheet(worksheetName)
            End If
            ' The captions go into the first row and the values start at A2. For example, three
            ' messages fill A2:B4 below the "Adresse" and "Meldung" headings.
            objControlWorksheet.WriteCaptions(New List(Of String) From {"Adresse",
                                                                         "Meldung"})
            ' The row and column counts come from the array dimensions; from
            ' ConvertErrorsTo2DArray these are the message count and 2.
            objControlWorksheet.WriteValues(valuesToWrite, "A2", valuesToWrite.GetLength(0), valuesToWrite.GetLength(1))
            objControlWorksheet.FormatCaptionsBold()
            objControlWorksheet.AutofitColumns()
            objControlWorksheet = Nothing
            ' A new sheet becomes the active one, and InvoiceWorksheet reads the active sheet, so the
            ' checked sheet is activated again.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(_ActiveSheetName).Activate()
         Catch ex As Exception
            ' Any failure while writing the sheet is shown and swallowed, so ShowErrorMessages
            ' still opens the dialog afterwards.
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
         End Try
      End If
   End Sub

   ''' <summary>
   ''' Geparste Fehlermeldungen anzeigen.
   ''' </summary>
   ''' <param name="ErrorMessages">Liste mit den Fehlermeldungen.</param>
   Private Sub ShowErrorMessages(ErrorMessages As List(Of ErrorMessageModel))
      ' A Nothing or empty list shows nothing and writes no sheet.
      If (ErrorMessages IsNot Nothing) AndAlso (ErrorMessages.Count > 0) Then
         Dim objMessagesDialog As frmMessages = New frmMessages With {
            .ActiveSheetName = _ActiveSheetName,
            .ErrorMessages = ErrorMessages
         }
         ' The sheet is filled before the modal dialog opens, so its content already exists while
         ' the dialog is shown.
         WriteErrorMessagesToWorksheet(ConvertErrorsTo2DArray(ErrorMessages))
         objMessagesDialog.ShowDialog()
      End If
   End Sub

   ''' <summary>
   ''' Fehlermeldungen werden in ein 2-D-Array konvertiert, damit sie in einen Zellbereich
   ''' geschrieben werden können.
   ''' </summary>
   ''' <param name="ErrorMessages">Liste der geparsten Fehlermeldungen</param>
   ''' <returns>Ein 2-dimensionales Array.</returns>
   Private Function ConvertErrorsTo2DArray(ErrorMessages As List(Of ErrorMessageModel)) As Object
      ' Bounds (Count - 1, 1) give Count rows and two zero-based columns: cell address in column
      ' 0, message in column 1. Three messages yield a 3×2 array.
      Dim result As Object = New Object(ErrorMessages.Count - 1, 1) {}
      For rowIndex As Integer = 0 To ErrorMessages.Count - 1
         result(rowIndex, 0) = ErrorMessages(rowIndex).CellAddress
         result(rowIndex, 1) = ErrorMessages(rowIndex).Message
      Next
      Return result
   End Function

   ''' <summary>
   ''' Die Daten zur Rechnungsart zusammentragen.
   ''' </summary>
   ''' <returns>Die angegebenen Werte.</returns>
   Private Function GetDocumentData() As Object
      Dim result As ZugferdDocumentModel = New ZugferdDocumentModel
      result.DocumentFormat = _DocumentFormat
      result.DocumentType = _DocumentType
      result.PaymentType = _PaymentType
      result.TaxPercentages = New List(Of Decimal?)
      ' With an empty combo box, -1 is used as the client id. The bank account below follows the
      ' same rule.
      If (cboClient.Items.Count > 0) Then
         result.ClientId = CInt(cboClient.SelectedValue)
      Else
         result.ClientId = -1
      End If
      If (cboBankAccounts.Items.Count > 0) Then
         result.BankAccountId = CInt(cboBankAccounts.SelectedValue)
      Else
         result.BankAccountId = -1
      End If
      ' The count decides how many rate boxes are read. The first box is read whatever the count
      ' is.
      Dim countTaxPercentages As Integer = Convert.ToInt32(nudCountTaxPercentages.Value)
      result.CountTaxPercentages = countTaxPercentages

      Dim taxPercentValue As Decimal
      ' Values above 1 are taken as percentages and divided by 100, so "19" gives 0.19, while 0.07
      ' is kept as it is and exactly 1 stays 1. Text that does not parse adds nothing, so the list
      ' can be shorter than the count.
      If (tboTaxPercent1.TextLength > 0) Then
         If Decimal.TryParse(ReplacePercent(tboTaxPercent1.Text), taxPercentValue) Then
            If (taxPercentValue > 1) Then
               result.TaxPercentages.Add(taxPercentValue / 100)
            Else
               result.TaxPercentages.Add(taxPercentValue)
            End If
         End If
      End If
      If (countTaxPercentages >= 2) Then
         If (tboTaxPercent2.TextLength > 0) Then
            If Decimal.TryParse(ReplacePercent(tboTaxPercent2.Text), taxPercentValue) Then
               If (taxPercentValue > 1) Then
                  result.TaxPercentages.Add(taxPercentValue / 100)
               Else
                  result.TaxPercentages.Add(taxPercentValue)
               End If
            End If
         End If
      End If
      ' For the third rate only, an empty box adds Nothing, so the list still gets an entry at
      ' that position. Empty first or second boxes add no entry.
      If (countTaxPercentages >= 3) Then
         If (tboTaxPercent3.TextLength > 0) Then
            If Decimal.TryParse(ReplacePercent(tboTaxPercent3.Text), taxPercentValue) Then
               If (taxPercentValue > 1) Then
                  result.TaxPercentages.Add(taxPercentValue / 100)
               Else
                  result.TaxPercentages.Add(taxPercentValue)
               End If
            End If
         Else
            result.TaxPercentages.Add(Nothing)
         End If
      End If
      Return result
   End Function

   ''' <summary>
   ''' Die Daten vom Empfänger zusammentragen.
   ''' </summary>
   ''' <returns>Die angegebenen Werte.</returns>
   Private Function GetRecipientDataFromForm() As ZugferdRecipientDataModel
      Dim result As ZugferdRecipientDataModel = New ZugferdRecipientDataModel
      result.RecipientId = tboRecipientID.Text
      result.RecipientName = tboRecipientName.Text
      result.Street = tboRecipientStreet.Text
      result.PostalCode = tboRecipientPostalCode.Text
      result.City = tboRecipientCity.Text
      result.CountryID = tboRecipientCountryID.Text
      result.VatID = tboRecipientVatID.Text
      result.SupplierId = tboSupplierID.Text
      result.EmailAddress = tboRecipientEmailAddress.Text
      ' BuyerReference is filled only for the XRechnung format; otherwise it keeps the model's
      ' default.
      If (_DocumentFormat = enDocumentFormat.XRechnung) Then
         result.BuyerReference = tboBuyerReference.Text
      End If
      ' IBAN and reference are taken only for direct debit; for other payment types they keep the
      ' model's defaults.
      If (_PaymentType = EnPaymentType.DirectDebit) Then
         result.IBAN = tboRecipientIban.Text
         result.Reference = tboRecipientReference.Text
      End If
      Return result
   End Function

   ''' <summary>
   ''' Adresse des Lieferempfängers zusammentragen
   ''' </summary>
   ''' <returns>Die angegebenen Werte.</returns>
   Private Function GetDeliverToDataFromForm() As ZugferdDeliverToDataModel
      Dim result As ZugferdDeliverToDataModel = New ZugferdDeliverToDataModel
      result.DelivertoName = tboDeliverToName.Text
      result.Street = tboDeliverToStreet.Text
      result.PostalCode = tboDeliverToPostalCode.Text
      result.City = tboDeliverToCity.Text
      result.AddressSupplement = tboDeliverToAddressSupplement.Text
      result.CountryID = tboDeliverToCountryID.Text
      result.DeliverToId = tboDeliverToID.Text
      Return result
   End Function

   ''' <summary>
   ''' Die Kopfdaten der Rechnung zusammentragen.
   ''' </summary>
   ''' <returns>Die angegebenen Werte.</returns>
   Private Function GetInvoiceHeaderData() As ZugferdInvoiceHeaderDataModel
      Dim result As New ZugferdInvoiceHeaderDataModel

      ' A failed parse leaves the matching property at the model's default. The invoice, net, tax
      ' and total values are parsed without a length check, so empty text simply fails to parse.
      Dim tmpNetValue, tmpTaxValue, tmpTotalValue As Decimal
      Dim tmpInvoiceDate, tmpDeliveryStartDate, tmpDeliveryEndDate, tmpPaymentDate, tmpInvoiceOriginalDate As Date
      With result
         .InvoiceNumber = tboInvoiceNumber.Text
         If Date.TryParse(tboInvoiceDate.Text, tmpInvoiceDate) Then
            .InvoiceDate = tmpInvoiceDate
         End If
         .OrderNumber = tboInvoiceOrderNumber.Text
         .PaymentReference = tboInvoicePaymentReference.Text
         .Remark = tboInvoiceRemark.Text
         ' Each amount passes through ReplaceEuroSign and is then parsed with Decimal.TryParse
         ' using the current culture.
         If Decimal.TryParse(ReplaceEuroSign(tboInvoiceNetValue.Text), tmpNetValue) Then
            .NetValue = tmpNetValue
         End If
         If Decimal.TryParse(ReplaceEuroSign(tboInvoiceTaxValue.Text), tmpTaxValue) Then
            .TaxValue = tmpTaxValue
         End If
         If Decimal.TryParse(ReplaceEuroSign(tboInvoiceTotalValue.Text), tmpTotalValue) Then
            .TotalValue = tmpTotalValue
         End If
         If (tboInvoiceDeliveryStartDate.TextLength > 0) Then
            If Date.TryParse(tboInvoiceDeliveryStartDate.Text, tmpDeliveryStartDate) Then
               .DeliveryStartDate = tmpDeliveryStartDate
            End If
         End If
         If (tboInvoiceDeliveryEndDate.TextLength > 0) Then
            If Date.TryParse(tboInvoiceDeliveryEndDate.Text, tmpDeliveryEndDate) Then
               .DeliveryEndDate = tmpDeliveryEndDate
            End If
         End If
         If (tboInvoiceDueDate.TextLength > 0) Then
            If Date.TryParse(tboInvoiceDueDate.Text, tmpPaymentDate) Then
               .PaymentDate = tmpPaymentDate
            End If
         End If
         ' The same term text goes to the transfer property when that radio button is checked, and
         ' to the direct-debit property in every other case.
         If (rdbPaymentTransfer.Checked) Then
            .PaymentTermNameTransfer = tboInvoicePaymentTerm.Text
         Else
            .PaymentTermNameDirectDebit = tboInvoicePaymentTerm.Text
         End If
         ' Original invoice number and date are filled only for credit notes. The date is stored
         ' as the string returned by GetFormattedDateString, not as a Date.
         If (_DocumentType = enDocumentType.CreditorNote) Then
            .InvoiceOriginalNumber = tboInvoiceOriginalInvoiceNumber.Text
            If Date.TryParse(tboInvoiceOriginalInvoiceDate.Text, tmpInvoiceOriginalDate) Then
               .InvoiceOriginalDate = GetFormattedDateString(tmpInvoiceOriginalDate)
            End If
         End If
      End With
      Return result
   End Function

   ''' <summary>
   ''' Wert der allgemeinen Abschläge ermitteln.
   ''' </summary>
   ''' <returns>Wert der Abschläge.</returns>
   Private Function GetAllowanceValue() As Decimal
      Dim result As Decimal
      If (_AllowanceChargeData IsNot Nothing) Then
         ' Sums Amount over the entries not flagged as surcharge. For example, allowances of 10
         ' and 5 plus a surcharge of 3 give 15. With no data or no matching entries, the Decimal
         ' default 0 is returned.
         result = _AllowanceChargeData.Where(Function(ac) (Not ac.IsSurcharge)).Sum(Function(ac) ac.Amount)
      End If
      Return result
   End Function

   ''' <summary>
   ''' Wert der allgemeinen Zuschläge ermitteln.
   ''' </summary>
   ''' <returns>Wert der Zuschläge.</returns>
   Private Function GetChargeValue() As Decimal
      Dim result As Decimal
      If (_AllowanceChargeData IsNot Nothing) Then
         ' Mirror of GetAllowanceValue over the surcharge entries only. With the same example data
         ' it returns 3.
         result = _AllowanceChargeData.Where(Function(ac) ac.IsSurcharge).Sum(Function(ac) ac.Amount)
      End If
      Return result
   End Function

   ''' <summary>
   ''' Die Positionsdaten einer Rechnung in einem Zellbereich.
   ''' </summary>
   ''' <param name="CellAreaAddress">Adresse des Zellbereiches zum Kopieren.</param>
   ''' <returns>Ein 2-dimensionales Array mit den gelesenen Daten.</returns>
   Private Function GetInvoicePositionsData(CellAreaAddress As String) As Object
      Dim result As Object = Nothing
      Dim objWorksheet As New InvoiceWorksheet
      ' Any exception from reading the range is shown to the user, and Nothing is returned instead
      ' of rethrowing.
      Try
         result = objWorksheet.GetValuesFromRange(CellAreaAddress)
      Catch ex As Exception
         MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
      End Try
      Return result
   End Function

   ''' <summary>
   ''' Indexwerte für die Spalten der Rechnungspositionen ermitteln.
   ''' </summary>
   ''' <returns>Das Ergebnis vom Parsen.</returns>
   Private Function GetInvoicePositionColumnIndices() As InvoicePositionColumnIndexModel
      ' Converts each selector's current value into the column index the checker uses for that
      ' field of a position row.
      Return New InvoicePositionColumnIndexModel With {
         .Description = Convert.ToInt32(nudProductDescription.Value),
         .ProductId = Convert.ToInt32(nudProductNumber.Value),
         .Count = Convert.ToInt32(nudCount.Value),
         .ListPrice = Convert.ToInt32(nudListPrice.Value),
         .DiscountValue = Convert.ToInt32(nudDiscountValue.Value),
         .DiscountPercent = Convert.ToInt32(nudDiscountPercent.Value),
         .UnitPrice = Convert.ToInt32(nudUnitPrice.Value),
         .NetValue = Convert.ToInt32(nudPositionValue.Value),
         .TaxNumber = Convert.ToInt32(nudTaxNumber.Value),
         .TaxPercentage = Convert.ToInt32(nudTaxPercentage.Value)
      }
   End Function

#End Region

End Class
