' Maps the application's invoice data into the FacturX library's models and drives the creation of
' an electronic invoice. The caller sets the public data properties, then calls CreateEInvoice.
' That method fills a CreateEInvoice object with seller, buyer, ship-to, tax, header, line and
' allowance/charge models built by the private Get functions. A non-empty buyer reference selects
' the XML route; otherwise the ZUGFeRD PDF route is used. GetInvoiceTaxes stores the summed tax
' basis in a field that GetInvoiceHeaderData reads, so the taxes must be built before the header.
' Failures are reported through the Boolean result and ErrorMessage.
Imports System.ComponentModel
Imports FacturX

Public Class PrepareEInvoice
    Private Const _cExtensionXml As String = ".xml"
    Private Const _cCategoryCodeStandard As String = "S"
    Private Const _cCategoryCodeExemption As String = "E"
    ''' <summary>
    ''' Sum of all tax group bases. GetInvoiceTaxes writes it and GetInvoiceHeaderData reads it, so
    ''' the header only gets the right total if the taxes were built first.
    ''' </summary>
    Private _TaxBasisTotalAmount As Decimal

    Private _ZugferdDocument As ZugferdDocumentModel
    ''' <summary>
    ''' Supplies DocumentType and PaymentType. These choose the invoice type code, the buyer bank
    ''' details, the payment terms text and the credit note references.
    ''' </summary>
    Public Property ZugferdDocument As ZugferdDocumentModel
        Get
            Return _ZugferdDocument
        End Get
        Set(value As ZugferdDocumentModel)
            _ZugferdDocument = value
        End Set
    End Property

    Private _Client As ClientModel
    ''' <summary>
    ''' Source of all seller data. Its VatID decides whether the seller Id comes from the supplier
    ''' id or from the registry number.
    ''' </summary>
    Public Property Client As ClientModel
        Get
            Return _Client
        End Get
        Set(value As ClientModel)
            _Client = value
        End Set
    End Property

    Private _BankAccount As BankAccountModel
    ''' <summary>
    ''' Seller's IBAN, BIC and account holder. GetSeller dereferences it directly, so it must be set
    ''' before CreateEInvoice.
    ''' </summary>
    Public Property BankAccount As BankAccountModel
        Get
            Return _BankAccount
        End Get
        Set(value As BankAccountModel)
            _BankAccount = value
        End Set
    End Property

    Private _RecipientData As ZugferdRecipientDataModel
    ''' <summary>
    ''' Its BuyerReference decides the output route in CreateEInvoice. It also supplies the buyer
    ''' address and ids, and the supplier id used for the seller.
    ''' </summary>
    Public Property RecipientData As ZugferdRecipientDataModel
        Get
            Return _RecipientData
        End Get
        Set(value As ZugferdRecipientDataModel)
            _RecipientData = value
        End Set
    End Property

    Private _DeliveryToData As ZugferdDeliverToDataModel
    Public Property DeliveryToData As ZugferdDeliverToDataModel
        Get
            Return _DeliveryToData
        End Get
        Set(value As ZugferdDeliverToDataModel)
            _DeliveryToData = value
        End Set
    End Property

    Private _InvoiceHeaderData As ZugferdInvoiceHeaderDataModel
    Public Property InvoiceHeaderData As ZugferdInvoiceHeaderDataModel
        Get
            Return _InvoiceHeaderData
        End Get
        Set(value As ZugferdInvoiceHeaderDataModel)
            _InvoiceHeaderData = value
        End Set
    End Property

    Private _InvoicePositionValues As List(Of ZugferdInvoicePositionDataModel)
    ''' <summary>
    ''' Must hold at least one position, because GetInvoiceHeaderData reads the header tax rate from
    ''' the first element. The tax groups are built from the distinct rates in this list.
    ''' </summary>
    Public Property InvoicePositionValues As List(Of ZugferdInvoicePositionDataModel)
        Get
            Return _InvoicePositionValues
        End Get
        Set(value As List(Of ZugferdInvoicePositionDataModel))
            _InvoicePositionValues = value
        End Set
    End Property

    Private _AllowanceChargeValues As List(Of ZugferdAllowanceChargeModel)
    ''' <summary>
    ''' Must not be Nothing even when there are no allowances or charges, since GetTaxBasisAmount
    ''' and GetAllowanceCharges enumerate it. An empty list is fine.
    ''' </summary>
    Public Property AllowanceChargeValues As List(Of ZugferdAllowanceChargeModel)
        Get
            Return _AllowanceChargeValues
        End Get
        Set(value As List(Of ZugferdAllowanceChargeModel))
            _AllowanceChargeValues = value
        End Set
    End Property

    Private _ErrorMessage As String
    ''' <summary>
    ''' Reset to empty at the start of each CreateEInvoice call and non-empty only when that call
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Returns True on success and requires all data properties to be set. On the PDF route the
    ''' library writes FilenamePdfZugferd from FilenamePdfTemp. On the XML route it writes an .xml
    ''' file beside FilenamePdfZugferd, and the temp PDF then replaces FilenamePdfZugferd.
    ''' </summary>
    Public Function CreateEInvoice(FilenamePdfTemp As String, FilenamePdfZugferd As String) As Boolean
        Dim retVal As Boolean = True
        Dim createFacturX As CreateEInvoice = New CreateEInvoice
        _ErrorMessage = String.Empty

        ' A non-empty BuyerReference marks an XInvoice. A null or empty reference leaves False and
        ' takes the PDF route.
        Dim isXInvoice As Boolean
        If Not String.IsNullOrEmpty(_RecipientData.BuyerReference) Then
            isXInvoice = True
        End If

        With createFacturX
            .IsXInvoice = isXInvoice
            .Namespaces = GetAllNamespaces()
            .BuyerReference = _RecipientData.BuyerReference

            .Seller = GetSeller()
            .Buyer = GetBuyer()
            .ShipTo = GetShipTo()
            .InvoiceType = GetInvoiceType()
            ' Must stay before InvoiceHeader: GetInvoiceTaxes fills _TaxBasisTotalAmount, which
            ' GetInvoiceHeaderData formats as TaxBasisTotalAmount.
            .InvoiceTaxes = GetInvoiceTaxes()
            .InvoiceHeader = GetInvoiceHeaderData()
            .InvoicePositions = GetInvoicePositions()
            .AllowanceCharges = GetAllowanceCharges()

            If Not isXInvoice Then
                .FilenamePdfTemp = FilenamePdfTemp
                .FilenamePdfZugferd = FilenamePdfZugferd

                If Not .CreateZugferdInvoice Then
                    retVal = False
                    _ErrorMessage = .ErrorMessage
                End If
            Else
                ' The XML path is the PDF path with its extension changed, e.g. "R123.pdf" or
                ' "R123.PDF" becomes "R123.xml".
                Dim xFileName As String = IO.Path.ChangeExtension(FilenamePdfZugferd, _cExtensionXml)
                If Not .CreateXInvoice(xFileName) Then
                    _ErrorMessage = .ErrorMessage
                    retVal = False
                Else
                    ' This runs only after the XML succeeded. Any old file at the target name is
                    ' removed so the temp PDF can be moved there. A non-empty message from
                    ' MoveFile counts as failure and becomes ErrorMessage.
                    Functions.DeleteFile(FilenamePdfZugferd)
                    _ErrorMessage = Functions.MoveFile(FilenamePdfTemp, FilenamePdfZugferd)
                    If Not String.IsNullOrEmpty(_ErrorMessage) Then
                        retVal = False
                    End If
                End If
            End If

        End With

        Return retVal
    End Function

    Private Function GetAllNamespaces() As List(Of NamespaceModel)
        ' Reads the mandatory namespaces from the codes database. The Catch rethrows, so a failure
        ' here leaves CreateEInvoice as an exception instead of setting ErrorMessage.
        Dim namespaceRepositoryAccess As FacturX.NamespaceRepositoryAccess = New NamespaceRepositoryAccess(Functions.GetConnectionStringAccessZugferdCodes)
        Dim allNamespaces As List(Of FacturX.NamespaceModel) = Nothing

        Try
            allNamespaces = namespaceRepositoryAccess.GetAllMandatoryNamespaces()
        Catch ex As Exception
            Throw
        End Try

        Return allNamespaces
    End Function

    ''' <summary>
    ''' Maps the document type to the ZUGFeRD type code. Any other document type matches no case and
    ''' returns 0.
    ''' </summary>
    Private Function GetInvoiceType() As Integer
        Dim retVal As Integer

        Select Case _ZugferdDocument.DocumentType
            Case Enums.enDocumentType.Invoice
                retVal = Enums.enZugferdDocumentType.Invoice
            Case Enums.enDocumentType.CreditorNote
                retVal = Enums.enZugferdDocumentType.Credit
        End Select

        Return retVal
    End Function

    Private Function GetSeller() As TradePartyModel
        Dim res As New TradePartyModel
        With res
            .Id = _RecipientData.SupplierId
            .TradePartyName = Client.ClientName
            .AddressLineOne = Client.AddressLine1
            .AddressLineTwo = Client.AddressLine2
            .AddressLineThree = Client.AddressLine3
            .PostcodeCode = Client.PostalCode
            .CityName = Client.City
            .CountryID = Client.CountryCode
            .CountrySubDivisionName = Client.State

            .Management = Client.Management
            .CommercialRegister = Client.RegistryNumber
            .CreditorReferenceID = Client.CreditorId

            .ExemptionReasonDomestic = Client.VatExemptionReasonDomestic
            .ExemptionReasonEC = Client.VatExemptionReasonEC
            .ExemptionReasonOutsideEC = Client.VatExemptionReasonOutsideEC
            .WithReverseCharge = Client.WithReverseCharge

            .DefinedTradeContactName = Client.NameContactPerson
            .DefinedTradeContactEmail = Client.EmailAddress
            .DefinedTradeContactTelephone = Client.Telephone

            .GLN = Client.Gln
            .DUNS = Client.Duns

            ' Without a VAT id, the registry number replaces the supplier id set above and also
            ' fills the legal organization. VatID is assigned either way, so it may be empty.
            If String.IsNullOrEmpty(Client.VatID) Then
                .Id = Client.RegistryNumber
                .SpecifiedLegalOrganization = Client.RegistryNumber
            End If
            .SpecifiedTaxRegistrationVA = Client.VatID
            .SpecifiedTaxRegistrationFC = Client.VatNumber

            .IBANID = BankAccount.IBAN
            .BIC = BankAccount.BIC
            .BankAccountName = BankAccount.BankAccountHolder

            .IncludedNotes = GetIncludedNotesSeller(Client)
        End With

        Return res
    End Function

    Private Function GetIncludedNotesSeller(client As ClientModel) As List(Of FacturX.IncludedNoteModel)
        Dim res As List(Of FacturX.IncludedNoteModel) = New List(Of FacturX.IncludedNoteModel)
        ' Notes are added only for non-empty values, so the list can be empty but is never
        ' Nothing. Both notes use subject code REG; a registry number "HRB 1" becomes
        ' "Handelsregister :  HRB 1".
        Dim formatRegistryNumber As String = "Handelsregister :  {0}"

        If Not String.IsNullOrEmpty(client.Management) Then
            res.Add(New FacturX.IncludedNoteModel With {.SubjectCode = "REG", .Value = client.Management})
        End If

        If Not String.IsNullOrEmpty(client.RegistryNumber) Then
            res.Add(New FacturX.IncludedNoteModel With {.SubjectCode = "REG", .Value = String.Format(formatRegistryNumber, client.RegistryNumber)})
        End If

        Return res
    End Function


    Private Function GetBuyer() As TradePartyModel
        Dim retVal As New TradePartyModel

        With retVal
            .TradePartyName = _RecipientData.RecipientName
            .AddressLineOne = _RecipientData.Street
            .PostcodeCode = _RecipientData.PostalCode
            .CityName = _RecipientData.City
            .CountryID = _RecipientData.CountryID
            .Id = _RecipientData.RecipientId
            .DefinedTradeContactEmail = _RecipientData.EmailAddress
            .SpecifiedTaxRegistrationVA = _RecipientData.VatID


            ' Buyer IBAN and mandate reference are sent only for direct debit; other payment types
            ' leave them unset.
            If ZugferdDocument.PaymentType = Enums.EnPaymentType.DirectDebit Then
                .IBANID = _RecipientData.IBAN
                .DirectDebitMandateID = _RecipientData.Reference
            End If
        End With

        Return retVal
    End Function

    Private Function GetShipTo() As TradePartyModel
        Dim retVal As New TradePartyModel

        With retVal
            .TradePartyName = _DeliveryToData.DelivertoName
            .AddressLineOne = _DeliveryToData.Street
            .AddressLineTwo = _DeliveryToData.AddressSupplement
            .PostcodeCode = _DeliveryToData.PostalCode
            .CityName = _DeliveryToData.City
            .CountryID = _DeliveryToData.CountryID
            .Id = _DeliveryToData.DeliverToId
        End With

        Return retVal
    End Function

    Private Function GetInvoiceHeaderData() As InvoiceHeaderModel
        Dim retVal As New InvoiceHeaderModel
        With retVal
            .InvoiceNumber = _InvoiceHeaderData.InvoiceNumber
            .InvoiceDate = _InvoiceHeaderData.InvoiceDateAsString

            If Not String.IsNullOrEmpty(_InvoiceHeaderData.OrderNumber) Then .BuyerOrderReferencedDocument = _InvoiceHeaderData.OrderNumber

            If Not String.IsNullOrEmpty(_InvoiceHeaderData.PaymentReference) Then
                .PaymentReference = _InvoiceHeaderData.PaymentReference
            End If

            ' The delivery end date serves both as the occurrence date and as the billing period
            ' end.
            .OccurrenceDateTime = _InvoiceHeaderData.DeliveryEndDateAsString
            .BillingSpecifiedPeriodStart = _InvoiceHeaderData.DeliveryStartDateAsString
            .BillingSpecifiedPeriodEnd = _InvoiceHeaderData.DeliveryEndDateAsString

            .LineTotalAmount = _InvoiceHeaderData.NetValueAsString
            .TaxBasisTotalAmount = Functions.GetFormattedNumberString(_TaxBasisTotalAmount)
            .TaxCalculatedAmount = _InvoiceHeaderData.TaxValueAsString
            .GrandTotalAmount = _InvoiceHeaderData.TotalValueAsString
            ' The due amount equals the grand total; no prepaid amount is subtracted here.
            .DuePayableAmount = _InvoiceHeaderData.TotalValueAsString

            ' Any payment type other than Transfer takes the direct debit terms text.
            If ZugferdDocument.PaymentType = Enums.EnPaymentType.Transfer Then
                .PaymentTermsDescription = _InvoiceHeaderData.PaymentTermNameTransfer
            Else
                .PaymentTermsDescription = _InvoiceHeaderData.PaymentTermNameDirectDebit
            End If

            .TaxTotalAmount = _InvoiceHeaderData.TaxValueAsString
            ' The header tax rate comes from the first position only; per-rate figures are in
            ' InvoiceTaxes. This throws if the position list is empty.
            .TaxRatePercent = _InvoicePositionValues(0).TaxPercentAsString

            .ChargeTotalAmount = _InvoiceHeaderData.ChargeValueAsString
            .AllowanceTotalAmount = _InvoiceHeaderData.AllowanceValueAsString

            If Not String.IsNullOrEmpty(_InvoiceHeaderData.PaymentDateAsString) Then
                .DueDateTime = _InvoiceHeaderData.PaymentDateAsString
            End If

            ' Credit notes reference the number and date of the original invoice.
            If _ZugferdDocument.DocumentType = Enums.enDocumentType.CreditorNote Then
                .InvoiceReferencedDocumentNumber = _InvoiceHeaderData.InvoiceOriginalNumber
                .InvoiceReferencedDocumentDate = _InvoiceHeaderData.InvoiceOriginalDate
            End If

            .IncludedNotes = GetIncludedNotesInvoiceHeader()
        End With

        Return retVal
    End Function


    Private Function GetIncludedNotesInvoiceHeader() As List(Of FacturX.IncludedNoteModel)
        Dim res As List(Of FacturX.IncludedNoteModel) = New List(Of FacturX.IncludedNoteModel)
        ' A remark becomes one note with subject code ACB; no remark gives an empty list.
        If Not String.IsNullOrEmpty(_InvoiceHeaderData.Remark) Then
            res.Add(New FacturX.IncludedNoteModel With {.SubjectCode = "ACB", .Value = _InvoiceHeaderData.Remark})
        End If

        Return res
    End Function

    Private Function GetInvoiceTaxes() As List(Of FacturX.InvoiceTaxModel)
        Dim retVal As List(Of FacturX.InvoiceTaxModel) = New List(Of FacturX.InvoiceTaxModel)
        ' Reset so that repeated calls do not add to an earlier total.
        _TaxBasisTotalAmount = 0

        Dim invoiceTax As FacturX.InvoiceTaxModel
        Dim allTaxPercents As List(Of Decimal) = GetTaxGroupsFromInvoicePositions()
        Dim taxBasisAmount As Decimal
        Dim taxCalculatedAmount As Decimal
        Dim taxRate As Decimal


        ' One tax entry per distinct rate among the positions. Allowances or charges with a rate
        ' that no position has fall into no group.
        For Each tax In allTaxPercents
            invoiceTax = New FacturX.InvoiceTaxModel

            taxBasisAmount = GetTaxBasisAmount(tax)
            _TaxBasisTotalAmount += taxBasisAmount
            ' Rates below 1 are taken as fractions and others as percents. A basis of 200 at 19
            ' gives 38.00, and at 0.07 gives 14.00; a rate of 0 gives 0. Rounding is to cents away
            ' from zero, so 12.345 becomes 12.35.
            If tax < 1 Then
                taxCalculatedAmount = Math.Round(taxBasisAmount * tax, 2, MidpointRounding.AwayFromZero)
            Else
                taxCalculatedAmount = Math.Round(taxBasisAmount * tax / 100, 2, MidpointRounding.AwayFromZero)
            End If

            taxRate = Functions.GetTaxRateNotAsPercent(tax)
            With invoiceTax
                .TaxBasisAmount = Functions.GetFormattedNumberString(taxBasisAmount)
                .TaxCalculatedAmount = Functions.GetFormattedNumberString(taxCalculatedAmount)
                .TaxRatePercent = Functions.GetFormattedPercentString(taxRate)
                .TaxRate = tax

                ' Rate 0 gets category E and every other rate gets S. Positions and allowance
                ' charges use the same rule, so their categories match the tax entries.
                If tax = 0 Then
                    .CategoryCode = _cCategoryCodeExemption
                Else
                    .CategoryCode = _cCategoryCodeStandard
                End If
            End With

            retVal.Add(invoiceTax)
        Next


        Return retVal
    End Function

    Private Function GetTaxGroupsFromInvoicePositions() As List(Of Decimal)
        ' Distinct TaxPercent values in order of first appearance; positions at 19, 7 and 19 give
        ' [19, 7].
        Return _InvoicePositionValues.GroupBy(Function(ip) ip.TaxPercent).Select(Function(g) g.Key).ToList()
    End Function

    Private Function GetTaxBasisAmount(TaxPercent As Decimal) As Decimal
        Dim retVal As Decimal
        Dim taxBasisInvoicePos As Decimal
        Dim taxBasisAllowanceCharges As Decimal

        ' Sums position values and allowance/charge amounts that have exactly this rate. Amounts
        ' are added as stored, and IsSurcharge is not consulted. Positions of 100 and 50 at 19
        ' plus a charge of 10 at 19 give 160.
        taxBasisInvoicePos = _InvoicePositionValues.Where(Function(ip) ip.TaxPercent = TaxPercent).Sum(Function(ip) ip.PositionValue)
        taxBasisAllowanceCharges = _AllowanceChargeValues.Where(Function(ac) ac.TaxPercent = TaxPercent).Sum(Function(ac) ac.Amount)

        retVal = taxBasisInvoicePos + taxBasisAllowanceCharges

        Return retVal
    End Function

    Private Function GetInvoicePositions() As List(Of InvoicePositionModel)
        Dim retVal As List(Of InvoicePositionModel) = New List(Of InvoicePositionModel)
        Dim invoicePos As InvoicePositionModel
        ' Position ids are 1-based in list order.
        Dim counter As Integer

        For Each pos In _InvoicePositionValues
            counter += 1
            invoicePos = New InvoicePositionModel

            With invoicePos
                .SellerAssignedID = pos.ProductId
                .BilledQuantity = pos.CountAsString
                .PositionId = counter.ToString

                .PositionText = pos.Description
                ' Gross price and discount are sent only when there is a list price. The discount
                ' is sent as an allowance (ChargeIndicator False), and only when it is greater
                ' than zero.
                If Not String.IsNullOrEmpty(pos.ListPriceAsString) Then
                    .GrossProductTradePrice = pos.ListPriceAsString
                    If pos.DiscountValue > 0 Then
                        .ChargeIndicator = False
                        .AllowanceChargeAmount = pos.DiscountValueAsString
                    End If
                End If

                .NetProductTradePrice = pos.UnitPriceAsString

                .TaxRatePercent = pos.TaxPercentAsString
                .TaxRate = pos.TaxPercent

                If pos.TaxPercent = 0 Then
                    .TaxCategoryCode = _cCategoryCodeExemption
                Else
                    .TaxCategoryCode = _cCategoryCodeStandard
                End If

                .TotalAmount = pos.PositionValueAsString
                .UnitCode = pos.UnitCode
            End With

            retVal.Add(invoicePos)
        Next



        Return retVal
    End Function

    Private Function GetAllowanceCharges() As List(Of FacturX.AllowanceChargeModel)
        Dim retVal As List(Of FacturX.AllowanceChargeModel) = New List(Of FacturX.AllowanceChargeModel)
        Dim allowanceCharge As FacturX.AllowanceChargeModel
        Dim counter As Integer

        For Each ac In _AllowanceChargeValues
            counter += 1
            allowanceCharge = New FacturX.AllowanceChargeModel

            With allowanceCharge

                ' Here the indicator is a String, so IsSurcharge is converted to the lowercase
                ' text "true" or "false".
                .ChargeIndicator = GetChargeIndicatorAsString(ac.IsSurcharge)
                .BasisAmount = ac.BasisAmountAsString
                .ActualAmount = ac.AmountAsString
                .Reason = ac.Reason

                If ac.TaxPercent = 0 Then
                    .TaxCategoryCode = _cCategoryCodeExemption
                Else
                    .TaxCategoryCode = _cCategoryCodeStandard
                End If

                .TaxRatePercent = ac.TaxPercentAsString
                .TaxRate = ac.TaxPercent
            End With

            retVal.Add(allowanceCharge)
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Produces lowercase Boolean text, unlike Boolean.ToString, which would give "True" or
    ''' "False".
    ''' </summary>
    Private Function GetChargeIndicatorAsString(isSurcharge As Boolean) As String
        Dim retVal As String

        If isSurcharge Then
            retVal = "true"
        Else
            retVal = "false"
        End If

        Return retVal
    End Function

End Class
