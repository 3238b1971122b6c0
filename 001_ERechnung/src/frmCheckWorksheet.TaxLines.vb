' Reads the worksheet's discount, surcharge and tax-rate entries into model lists, then checks the
' invoice lines against the invoice header totals in a grid of up to nine value boxes.
' GetTaxPercentages and GetAllowanceChargeData read text boxes and combo boxes and store every
' percentage as a fraction, so 19 becomes 0.19. SetControlValuesInvoicePositionCheck reads
' NetValue and TaxPercentage from each tax line. It writes per-rate net, tax and gross amounts
' into tboValue1 to tboValue9, and the box each amount goes to depends on how many lines there
' are. ChangeControlPropertiesByCountTaxPercentages sets the labels, fonts and visibility of those
' boxes for 1, 2 or 3 rates, and ChangeLabelsOfValues retitles only the rows of one rate. The slot
' layout set for each count must match the slots the check method fills, so the two must be
' changed together.
Partial Public Class frmCheckWorksheet
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Builds up to four entries in a fixed order: discount 1, discount 2, surcharge 1, surcharge
    ''' 2. Index only tells slot 1 from slot 2 within one kind, so discount 1 and surcharge 1 both
    ''' carry Index 1 and differ only by IsSurcharge.
    ''' </summary>
    Private Function GetAllowanceChargeData() As List(Of ZugferdAllowanceChargeModel)
        Dim RetVal As List(Of ZugferdAllowanceChargeModel) = New List(Of ZugferdAllowanceChargeModel)
        Dim cModel As ZugferdAllowanceChargeModel
        ' A slot is taken as soon as any one of its three boxes has text, even if that is only the
        ' description. If all three boxes are empty, no model is created for that slot.
        If tboDiscount1Description.TextLength > 0 Or
                                    tboDiscount1BasisAmount.TextLength > 0 Or
                                    tboDiscount1Amount.TextLength > 0 Then
            cModel = New ZugferdAllowanceChargeModel
            With cModel
                .IsSurcharge = False
                .Index = 1
                .Reason = tboDiscount1Description.Text
                ' Text that does not parse as a decimal under the current culture gives 0 instead
                ' of an error, so a mistyped amount silently becomes zero in the model.
                If Not Decimal.TryParse(ReplaceEuroSign(tboDiscount1BasisAmount.Text), .BasisAmount) Then
                    .BasisAmount = 0
                End If
                If Not Decimal.TryParse(ReplaceEuroSign(tboDiscount1Amount.Text), .Amount) Then
                    .Amount = 0
                End If
                ' TaxPercent stays Nothing when the combo box has no items or its selection is not
                ' a positive number.
                .TaxPercent = GetTaxPercentageFromCombobox(cboDiscount1TaxNumber)
            End With
            RetVal.Add(cModel)
        End If

        If tboDiscount2Description.TextLength > 0 Or
                                    tboDiscount2BasisAmount.TextLength > 0 Or
                                    tboDiscount2Amount.TextLength > 0 Then
            cModel = New ZugferdAllowanceChargeModel
            With cModel
                .IsSurcharge = False
                .Index = 2
                .Reason = tboDiscount2Description.Text
                ' Same parsing rules as discount 1: an amount that cannot be read falls back to 0.
                If Not Decimal.TryParse(ReplaceEuroSign(tboDiscount2BasisAmount.Text), .BasisAmount) Then
                    .BasisAmount = 0
                End If
                If Not Decimal.TryParse(ReplaceEuroSign(tboDiscount2Amount.Text), .Amount) Then
                    .Amount = 0
                End If
                .TaxPercent = GetTaxPercentageFromCombobox(cboDiscount2TaxNumber)
            End With
            RetVal.Add(cModel)
        End If

        If tboSurcharge1Description.TextLength > 0 Or
                                    tboSurcharge1BasisAmount.TextLength > 0 Or
                                    tboSurcharge1Amount.TextLength > 0 Then
            cModel = New ZugferdAllowanceChargeModel
            With cModel
                ' Surcharges use the same three-box test and the same zero fallback as discounts;
                ' only IsSurcharge and the controls they read differ.
                .IsSurcharge = True
                .Index = 1
                .Reason = tboSurcharge1Description.Text
                If Not Decimal.TryParse(ReplaceEuroSign(tboSurcharge1BasisAmount.Text), .BasisAmount) Then
                    .BasisAmount = 0
                End If
                If Not Decimal.TryParse(ReplaceEuroSign(tboSurcharge1Amount.Text), .Amount) Then
                    .Amount = 0
                End If
                .TaxPercent = GetTaxPercentageFromCombobox(cboSurcharge1TaxNumber)
            End With
            RetVal.Add(cModel)
        End If

        If tboSurcharge2Description.TextLength > 0 Or
                                    tboSurcharge2BasisAmount.TextLength > 0 Or
                                    tboSurcharge2Amount.TextLength > 0 Then
            cModel = New ZugferdAllowanceChargeModel
            With cModel
                .IsSurcharge = True
                .Index = 2
                .Reason = tboSurcharge2Description.Text
                If Not Decimal.TryParse(ReplaceEuroSign(tboSurcharge2BasisAmount.Text), .BasisAmount) Then
                    .BasisAmount = 0
                End If
                If Not Decimal.TryParse(ReplaceEuroSign(tboSurcharge2Amount.Text), .Amount) Then
                    .Amount = 0
                End If
                .TaxPercent = GetTaxPercentageFromCombobox(cboSurcharge2TaxNumber)
            End With
            RetVal.Add(cModel)
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Turns the selected item into a fraction after passing its text through ReplacePercent; if
    ''' that text parses as 19, the result is 0.19. A parsed rate of 0 or less returns Nothing, the
    ''' same as an empty list or unparseable text, so callers cannot tell a zero rate from no rate.
    ''' </summary>
    Private Function GetTaxPercentageFromCombobox(ByRef cbo As ComboBox) As Decimal?
        Dim RetVal As Decimal? = Nothing
        Dim TaxPercentage As Decimal
        If cbo.Items.Count > 0 Then
            If Decimal.TryParse(ReplacePercent(cbo.SelectedItem.ToString), TaxPercentage) Then
                If TaxPercentage > 0 Then
                    RetVal = TaxPercentage / 100
                End If
            End If
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Reads only as many rate boxes as nudCountTaxPercentages selects, and box 1 whenever it has
    ''' text. These lines use Decimal.Parse, so non-numeric text raises an exception instead of
    ''' falling back to zero.
    ''' </summary>
    Private Function GetTaxPercentages() As List(Of TaxValueModel)
        Dim RetVal As List(Of TaxValueModel) = New List(Of TaxValueModel)
        If tboTaxPercent1.TextLength > 0 Then
            RetVal.Add(New TaxValueModel With {.TaxPercentage = Decimal.Parse(ReplacePercent(tboTaxPercent1.Text)) / 100})
        End If

        If nudCountTaxPercentages.Value = 2 Then
            If tboTaxPercent2.TextLength > 0 Then
                RetVal.Add(New TaxValueModel With {.TaxPercentage = (Decimal.Parse(ReplacePercent((tboTaxPercent2.Text))) / 100)})
            End If
        End If

        ' An empty box is skipped rather than added as zero. With count 3 and boxes "19", "" and
        ' "7", the list holds 0.19 and 0.07, so a list position no longer equals the box number.
        If nudCountTaxPercentages.Value = 3 Then
            If tboTaxPercent2.TextLength > 0 Then
                RetVal.Add(New TaxValueModel With {.TaxPercentage = (Decimal.Parse(ReplacePercent((tboTaxPercent2.Text))) / 100)})
            End If
            If tboTaxPercent3.TextLength > 0 Then
                RetVal.Add(New TaxValueModel With {.TaxPercentage = (Decimal.Parse(ReplacePercent((tboTaxPercent3.Text))) / 100)})
            End If
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Totals net, tax and gross over the lines in list order and shows each value in the slot that
    ''' matches the current layout. It then shows how far the header totals are from these sums.
    ''' </summary>
    Private Sub SetControlValuesInvoicePositionCheck(ByVal taxValues As List(Of TaxValueModel), ByVal InvoiceHeaderData As ZugferdInvoiceHeaderDataModel)
        Dim TaxValueTotal As Decimal
        Dim ActualTaxValue As Decimal
        Dim TotalValueTotal As Decimal
        Dim NetValueTotal As Decimal
        ' CountCurrentTaxLines chooses the layout; CountProcessedTaxLines is the 1-based position
        ' of the current line, and together they select the target box.
        Dim CountCurrentTaxLines As Integer = taxValues.Count
        Dim CountProcessedTaxLines As Integer

        Dim StillNotEqualValue As Decimal
        Dim StillNotEqualTax As Decimal
        Dim StillNotEqualTotal As Decimal

        ' An empty list leaves every value box and difference box holding its previous text.
        If taxValues IsNot Nothing AndAlso taxValues.Count > 0 Then

            For Each cTaxModel As TaxValueModel In taxValues
                CountProcessedTaxLines += 1
                ' summary the values
                NetValueTotal += cTaxModel.NetValue
                ' Tax is rounded per line before summing, to two places with midpoints away from
                ' zero. For example, net 100.05 at 0.19 gives 19.0095, rounded to 19.01, so that
                ' line's gross is 119.06. Summing first and rounding once could differ by a cent.
                ActualTaxValue = Math.Round(cTaxModel.NetValue * cTaxModel.TaxPercentage, 2, MidpointRounding.AwayFromZero)
                ' add the tax value to the previous values
                TaxValueTotal += ActualTaxValue
                ' add the tax value to the net value of the singe tax lines
                TotalValueTotal += (cTaxModel.NetValue + ActualTaxValue)
                ' Layouts: one line uses box 1 net, 2 tax, 3 gross. Two lines use 1 and 2 net, 3
                ' net total, 4 and 5 tax, 6 tax total, 7 gross. Three lines use 1 to 3 net, 4 net
                ' total, 5 to 7 tax, 8 tax total, 9 gross.
                Select Case CountProcessedTaxLines
                    Case 1 ' net value of the first tax line
                        tboValue1.Text = cTaxModel.NetValue.ToString("c")
                        Select Case CountCurrentTaxLines
                            Case 1
                                'tax value of the singe tax line
                                tboValue2.Text = ActualTaxValue.ToString("c")
                                'total value of the singe tax line
                                tboValue3.Text = TotalValueTotal.ToString("c")
                            Case 2
                                'tax value of the first tax line
                                tboValue4.Text = ActualTaxValue.ToString("c")
                            Case 3
                                'tax value of the first tax line
                                tboValue5.Text = ActualTaxValue.ToString("c")
                        End Select
                    Case 2 ' summary values net, tax and total of 2 tax lines
                        Select Case CountCurrentTaxLines
                            Case 2
                                'net value of the second tax line
                                tboValue2.Text = cTaxModel.NetValue.ToString("c")
                                'total net value
                                tboValue3.Text = NetValueTotal.ToString("c")
                                'tax value of the second tax line
                                tboValue5.Text = ActualTaxValue.ToString("c")
                                'total tax value
                                tboValue6.Text = TaxValueTotal.ToString("c")
                                'total value of the two tax lines
                                tboValue7.Text = TotalValueTotal.ToString("c")

                            Case 3
                                'net value of the second tax line
                                tboValue2.Text = cTaxModel.NetValue.ToString("c")
                                'tax value value of the second tax line
                                tboValue6.Text = ActualTaxValue.ToString("c")
                        End Select
                    ' This branch does not check the line count. A fourth or later line gets no
                    ' box of its own but still adds to the totals behind the difference boxes.
                    Case 3 ' summary values of 3 tax lines
                        'net value of the third tax line
                        tboValue3.Text = cTaxModel.NetValue.ToString("c")
                        'total value net summary of the three tax lines
                        tboValue4.Text = NetValueTotal.ToString("c")
                        'tax amount of the third tax line
                        tboValue7.Text = ActualTaxValue.ToString("c")
                        'total tax amount of the three tax lines
                        tboValue8.Text = TaxValueTotal.ToString("c")
                        'total total value of the three tax lines
                        tboValue9.Text = TotalValueTotal.ToString("c")
                End Select
            Next

            ' Header minus computed sum: a header net of 250.00 against lines summing to 249.99
            ' shows 0.01, and a negative value means the lines exceed the header.
            StillNotEqualValue = InvoiceHeaderData.NetValue - NetValueTotal
            StillNotEqualTax = InvoiceHeaderData.TaxValue - TaxValueTotal
            StillNotEqualTotal = InvoiceHeaderData.TotalValue - TotalValueTotal

            tboDifferenceNetValue.Text = StillNotEqualValue.ToString("c")
            tboDifferenceTaxValue.Text = StillNotEqualTax.ToString("c")
            tboDifferenceTotalValue.Text = StillNotEqualTotal.ToString("c")
        End If
    End Sub

    ''' <summary>
    ''' Switches the grid between the three layouts that SetControlValuesInvoicePositionCheck fills;
    ''' total rows get the bold font. Two fonts are created on every call.
    ''' </summary>
    Private Sub ChangeControlPropertiesByCountTaxPercentages(ByVal CountTaxPercentages As Integer)
        Dim FontBold As Font = New Font(New FontFamily("Microsoft Sans Serif"), 9.75, FontStyle.Bold)
        Dim FontRegular As Font = New Font(New FontFamily("Microsoft Sans Serif"), 9.75, FontStyle.Regular)
        Dim LoopCount As Integer
        Select Case CountTaxPercentages
            Case 1
                ' Clearing and disabling the unused rate boxes keeps GetTaxPercentages from
                ' reading stale rates when the count drops.
                tboTaxPercent2.Text = String.Empty
                tboTaxPercent2.Enabled = False
                tboTaxPercent3.Text = String.Empty
                tboTaxPercent3.Enabled = False
                ' Hiding rows 4 to 9 is skipped while _StillInitializing is set. Rows are found by
                ' name through the group box, and a missing name returns Nothing, so a renamed
                ' control makes this line throw.
                If Not _StillInitializing Then
                    'hide the controls of no needed tax values part 2 (tax lines 2 and 3)
                    For LoopCount = 4 To 9
                        tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("lblValue" & LoopCount.ToString).Visible = False
                        tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("tboValue" & LoopCount.ToString).Visible = False
                    Next
                End If
                ' Bold is removed from rows 3, 6 and 7 because the two-rate layout makes them bold
                ' and the single-rate layout puts plain net, tax and gross there.
                lblValue1.Text = _cNettobetrag
                lblValue2.Text = "MwSt.-Betrag " & tboTaxPercent1.Text
                lblValue3.Text = _cBruttobetrag
                lblValue3.Font = FontRegular
                tboValue3.Font = FontRegular
                lblValue6.Font = FontRegular
                tboValue6.Font = FontRegular
                lblValue7.Font = FontRegular
                tboValue7.Font = FontRegular
                ' Trims _CurrentTaxPercentages down to its first entry; only the single-rate case
                ' changes that list here.
                If _CurrentTaxPercentages.Count > 1 Then
                    _CurrentTaxPercentages.RemoveRange(1, _CurrentTaxPercentages.Count - 1)
                End If
            Case 2
                tboTaxPercent2.Enabled = True
                tboTaxPercent3.Text = String.Empty
                tboTaxPercent3.Enabled = False
                'hide the controls of no needed tax values part 2 (tax line 3)
                For LoopCount = 8 To 9
                    tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("lblValue" & LoopCount.ToString).Visible = False
                    tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("tboValue" & LoopCount.ToString).Visible = False
                Next
                'show the needed controls from values part 2 (tax line 2)
                For LoopCount = 4 To 7
                    tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("lblValue" & LoopCount.ToString).Visible = True
                    tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("tboValue" & LoopCount.ToString).Visible = True
                Next
                lblValue1.Text = "Nettobetrag " & tboTaxPercent1.Text
                lblValue2.Text = "Nettobetrag " & tboTaxPercent2.Text
                lblValue3.Text = "Nettobetrag gesamt"
                lblValue3.Font = FontBold
                tboValue3.Font = FontBold
                lblValue4.Text = "MwSt.-Betrag " & tboTaxPercent1.Text
                lblValue4.Font = FontRegular
                tboValue4.Font = FontRegular
                lblValue5.Text = "MwSt.-Betrag " & tboTaxPercent2.Text
                lblValue6.Text = "MwSt.-Betrag gesamt"
                lblValue6.Font = FontBold
                tboValue6.Font = FontBold
                lblValue7.Text = _cBruttobetrag
                lblValue7.Font = FontBold
                tboValue7.Font = FontBold
            Case 3
                tboTaxPercent2.Enabled = True
                tboTaxPercent3.Enabled = True
                'show the needed controls from values part 2 (tax line 2 and 3)
                For LoopCount = 4 To 9
                    tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("lblValue" & LoopCount.ToString).Visible = True
                    tpInvoicePositions.Controls("gboCalculatedValuesInvoicePositions").Controls("tboValue" & LoopCount.ToString).Visible = True
                Next

                lblValue1.Text = "Nettobetrag " & tboTaxPercent1.Text
                lblValue2.Text = "Nettobetrag " & tboTaxPercent2.Text
                lblValue3.Text = "Nettobetrag " & tboTaxPercent3.Text
                ' Row 3 goes back to regular, and the net-total bold moves to row 4 to match the
                ' three-line slot layout.
                lblValue3.Font = FontRegular
                tboValue3.Font = FontRegular
                lblValue4.Text = "Nettobetrag gesamt"
                lblValue4.Font = FontBold
                tboValue4.Font = FontBold
                lblValue5.Text = "MwSt.-Betrag " & tboTaxPercent1.Text
                lblValue5.Font = FontRegular
                tboValue5.Font = FontRegular
                lblValue6.Text = "MwSt.-Betrag " & tboTaxPercent2.Text
                lblValue6.Font = FontRegular
                tboValue6.Font = FontRegular
                lblValue7.Text = "MwSt.-Betrag " & tboTaxPercent3.Text
                lblValue7.Font = FontRegular
                tboValue7.Font = FontRegular
        End Select
    End Sub

    ''' <summary>
    ''' Retitles only the net and tax rows of the rate numbered TaxPercentNumber, using the same row
    ''' positions as the current layout. A number outside the current count changes nothing. With
    ''' count 1, the number is ignored.
    ''' </summary>
    Private Sub ChangeLabelsOfValues(ByVal TaxPercentNumber As Integer)
        If nudCountTaxPercentages.Value = 1 Then
            lblValue1.Text = "Nettobetrag " & tboTaxPercent1.Text
            ' This wording puts the rate before "MwSt.", unlike the "MwSt.-Betrag" prefix the
            ' single-rate layout sets for row 2.
            lblValue2.Text = tboTaxPercent1.Text & " MwSt."
        ElseIf nudCountTaxPercentages.Value = 2 Then
            Select Case TaxPercentNumber
                Case 1
                    lblValue1.Text = "Nettobetrag " & tboTaxPercent1.Text
                    lblValue4.Text = "MwSt.-Betrag " & tboTaxPercent1.Text
                Case 2
                    lblValue2.Text = "Nettobetrag " & tboTaxPercent2.Text
                    lblValue5.Text = "MwSt.-Betrag " & tboTaxPercent2.Text
            End Select
        ElseIf nudCountTaxPercentages.Value = 3 Then
            ' For three rates, the tax rows are shifted to 5, 6 and 7 because row 4 holds the net
            ' total.
            Select Case TaxPercentNumber
                Case 1
                    lblValue1.Text = "Nettobetrag " & tboTaxPercent1.Text
                    lblValue5.Text = "MwSt.-Betrag " & tboTaxPercent1.Text
                Case 2
                    lblValue2.Text = "Nettobetrag " & tboTaxPercent2.Text
                    lblValue6.Text = "MwSt.-Betrag " & tboTaxPercent2.Text
                Case 3
                    lblValue3.Text = "Nettobetrag " & tboTaxPercent3.Text
                    lblValue7.Text = "MwSt.-Betrag " & tboTaxPercent3.Text
            End Select
        End If
    End Sub

#End Region

End Class
