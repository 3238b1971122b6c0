' Builds an invoice XML document in the CrossIndustryInvoice layout from the models assigned to an
' XmlFile instance, then writes it to the path in FilenameXml. The caller fills the public
' properties first and then calls CreateXmlFile. That method works through the document context,
' header and notes, then each invoice position, then the seller and buyer parties, delivery,
' payment means, tax breakdown, allowances and totals, always in a fixed order, appending one
' element per value. Private helpers look up namespace prefixes, cut the payment reference to
' length, and derive the tax category code and exemption text from the rate and the two parties'
' countries and VAT registrations. IsXInvoice switches on the extra context, buyer reference and
' buyer contact elements. Any exception during the build or the save is caught and turned into a
' False result, with its message kept in ErrorMessage.
Imports System.Xml
Imports System.Xml.XPath

Public Class XmlFile

    ''' <summary>
    ''' These are the tax category codes written into every CategoryCode element. GetCategoryCode
    ''' returns one of them for each rate. CreateXmlFile compares against the reverse-charge code
    ''' when it decides which country goes into the delivery address.
    ''' </summary>
    Private Const _cCategoryCodeExportOutsideEC As String = "G"
    Private Const _cCategoryCodeDefault As String = "S"
    Private Const _cCategoryCodeReverseCharge As String = "K"
    Private Const _cCategoryCodeExemption As String = "E"

    ''' <summary>
    ''' No setup happens here. Every property must be assigned before CreateXmlFile is called,
    ''' because the build reads Seller, Buyer, ShipTo, InvoiceHeader, InvoicePositions and
    ''' InvoiceTaxes without null checks; a Nothing there ends the build with False.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' These are the namespace declarations for the output. The entry with Sequence 0 supplies the
    ''' prefix and URI of the root-level elements, and entries with the prefixes ram, udt and qdt
    ''' are looked up by name. Every entry, the root one included, is also declared as an xmlns
    ''' attribute on the root element.
    ''' </summary>
    Public Property Namespaces As List(Of NamespaceModel)
    ''' <summary>
    ''' This is the target path passed to XmlDocument.Save, which overwrites a file already at that
    ''' path.
    ''' </summary>
    Public Property FilenameXml As String
    ''' <summary>
    ''' When True, the output gets the business-process context parameter, the alternative guideline
    ''' identifier, the buyer reference, and the buyer's contact and electronic address elements.
    ''' When False, those are left out even if the models hold the values.
    ''' </summary>
    Public Property IsXInvoice As Boolean
    ''' <summary>
    ''' Written as BuyerReference only when IsXInvoice is True and the value is not empty; otherwise
    ''' it is ignored.
    ''' </summary>
    Public Property BuyerReferenceValue As String
    ''' <summary>
    ''' Copied verbatim into the document's TypeCode element; nothing checks its value, and an empty
    ''' value still produces the element.
    ''' </summary>
    Public Property TypeCode As String
    ''' <summary>
    ''' The buyer model is required. Its CountryID and VA registration, together with the seller's,
    ''' decide the tax category and exemption text chosen for every zero-rate entry. Its IBAN and
    ''' direct-debit mandate also feed the payment section.
    ''' </summary>
    Public Property Buyer As TradePartyModel
    ''' <summary>
    ''' Besides the party data, the seller model carries the bank details, the creditor reference,
    ''' the reverse-charge switch, the three exemption reason texts and any notes that go into the
    ''' document header.
    ''' </summary>
    Public Property Seller As TradePartyModel
    ''' <summary>
    ''' ShipTo must be assigned even when no delivery address is wanted. It is only written out when
    ''' both its postcode and its city are filled.
    ''' </summary>
    Public Property ShipTo As TradePartyModel
    ''' <summary>
    ''' Header values such as the invoice number, dates, references and totals are strings written
    ''' as given. Amounts and dates must therefore already be formatted for the output, because
    ''' nothing here converts or checks them.
    ''' </summary>
    Public Property InvoiceHeader As InvoiceHeaderModel
    ''' <summary>
    ''' Each entry produces one ApplicableTradeTax breakdown in the settlement section, in list
    ''' order. The list is iterated without a check, so it must not be Nothing.
    ''' </summary>
    Public Property InvoiceTaxes As List(Of InvoiceTaxModel)
    ''' <summary>
    ''' Each entry produces one line item, in list order. An empty list gives no line items, while
    ''' Nothing makes the build fail.
    ''' </summary>
    Public Property InvoicePositions As List(Of InvoicePositionModel)
    ''' <summary>
    ''' These are optional document-level allowances and charges. Nothing or an empty list simply
    ''' produces no SpecifiedTradeAllowanceCharge elements.
    ''' </summary>
    Public Property AllowanceCharges As List(Of AllowanceChargeModel)
    ''' <summary>
    ''' Holds the message of the exception caught in CreateXmlFile. It is only written on failure,
    ''' so after a later successful call it still holds the earlier text; check the return value
    ''' first.
    ''' </summary>
    Private _ErrorMessage As String
    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Builds the whole document in memory and saves it. It returns True on success, or False if
    ''' anything throws, with the exception text in ErrorMessage. All properties are read in place
    ''' and none of them are changed.
    ''' </summary>
    Public Function CreateXmlFile() As Boolean

        ' The method starts from success, and only the Catch block sets this to False.
        Dim isOK As Boolean = True
        Dim ExemptionReasonText As String = String.Empty
        ' This one variable is shared across sections. After the line-item loop it holds the code
        ' of the last position, and the delivery section reads it to choose the ship-to country.
        ' The tax breakdown and allowance loops overwrite it afterwards, but nothing reads it
        ' after that.
        Dim CategoryCode As String = String.Empty
        Dim PaymentReference As String = String.Empty

        Try

            ' *****************************************************************
            ' *
            ' * Subroutine: CreateXmlFile
            ' *
            ' * Description: Erzeugt das XML Dokument
            ' *
            ' * Parameters: - 
            ' *
            ' * Return:
            ' *
            ' * Date/Time: 11.09.2016/15:19
            ' *
            ' *****************************************************************
            Dim xmlDocumentX As XmlDocument = New XmlDocument()

            ' **********************
            ' ** Root Eintrag
            ' **********************
            Dim NamespaceRoot As NamespaceModel = GetNamespaceRoot()
            ' Each lookup returns Nothing when no entry has that prefix. The first CreateElement
            ' that then uses the Nothing model throws, and the method returns False, so all three
            ' prefixes must be present in Namespaces.
            Dim NamespaceRam As NamespaceModel = GetNamespaceByPrefix("ram")
            Dim NamespaceUdt As NamespaceModel = GetNamespaceByPrefix("udt")
            Dim NamespaceQdt As NamespaceModel = GetNamespaceByPrefix("qdt")

            ' The root element takes its prefix and URI from the Sequence 0 entry. If Namespaces
            ' is Nothing or empty, GetNamespaceRoot returns an unfilled model instead.
            Dim nodeMcCrossIndustryInvoice As XmlElement = xmlDocumentX.CreateElement(NamespaceRoot.Prefix, "CrossIndustryInvoice", NamespaceRoot.NamespaceName)
            ' Every namespace is declared on the root element, so the prefixes appear once at the
            ' top rather than on each child that uses them.
            For Each ns As NamespaceModel In _Namespaces
                nodeMcCrossIndustryInvoice.SetAttribute("xmlns:" & ns.Prefix, ns.NamespaceName)
            Next

            ' **********************
            ' ** Dokument-Kontext
            ' **********************
            Dim nodeMcExchangedDocumentContext As XmlElement = xmlDocumentX.CreateElement(NamespaceRoot.Prefix, "ExchangedDocumentContext", NamespaceRoot.NamespaceName)
            ' The business-process parameter exists only in the XInvoice variant. It is appended
            ' first, so it precedes the guideline parameter inside ExchangedDocumentContext.
            If _IsXInvoice Then
                Dim nodeMcBusinessProcessSpecifiedDocumentContextParameter As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BusinessProcessSpecifiedDocumentContextParameter", NamespaceRam.NamespaceName)
                Dim nodeMcID3 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID3.InnerText = "urn:fdc:peppol.eu:2017:poacc:billing:01:1.0"
                nodeMcBusinessProcessSpecifiedDocumentContextParameter.AppendChild(nodeMcID3)
                nodeMcExchangedDocumentContext.AppendChild(nodeMcBusinessProcessSpecifiedDocumentContextParameter)
            End If

            ' The guideline parameter is written in both variants; only its identifier text
            ' differs, as chosen below.
            Dim nodeMcGuidelineSpecifiedDocumentContextParameter As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "GuidelineSpecifiedDocumentContextParameter", NamespaceRam.NamespaceName)
            Dim nodeMcID4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
            If Not _IsXInvoice Then
                nodeMcID4.InnerText = "urn:cen.eu:en16931:2017"
            Else
                nodeMcID4.InnerText = "urn:cen.eu:en16931:2017#compliant#urn:xeinkauf.de:kosit:xrechnung_3.0"
            End If
            nodeMcGuidelineSpecifiedDocumentContextParameter.AppendChild(nodeMcID4)
            nodeMcExchangedDocumentContext.AppendChild(nodeMcGuidelineSpecifiedDocumentContextParameter)
            ' The context element is attached to the root before ExchangedDocument and the
            ' transaction, which fixes the order of the root's three children.
            nodeMcCrossIndustryInvoice.AppendChild(nodeMcExchangedDocumentContext)

            ' ExchangedDocument receives ID, TypeCode and IssueDateTime in that order, then any
            ' notes. Its child elements use the ram prefix, while the element itself uses the root
            ' namespace.
            Dim nodeMcExchangedDocument As XmlElement = xmlDocumentX.CreateElement(NamespaceRoot.Prefix, "ExchangedDocument", NamespaceRoot.NamespaceName)
            Dim nodeMcID As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
            ' The invoice number, type code and issue date are written unconditionally, so an
            ' empty value still yields an empty element.
            nodeMcID.InnerText = _InvoiceHeader.InvoiceNumber
            Dim nodeMcTypeCode As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TypeCode", NamespaceRam.NamespaceName)
            nodeMcTypeCode.InnerText = _TypeCode
            Dim nodeMcIssueDateTime As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IssueDateTime", NamespaceRam.NamespaceName)
            Dim nodeMcDateTimeString As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "DateTimeString", NamespaceUdt.NamespaceName)
            ' The issue date string is written as given. The caller must supply it in the form
            ' that format code 102 expects, because no date conversion takes place here.
            nodeMcDateTimeString.SetAttribute("format", "102")
            nodeMcDateTimeString.InnerText = InvoiceHeader.InvoiceDate
            nodeMcIssueDateTime.AppendChild(nodeMcDateTimeString)

            nodeMcExchangedDocument.AppendChild(nodeMcID)
            nodeMcExchangedDocument.AppendChild(nodeMcTypeCode)
            nodeMcExchangedDocument.AppendChild(nodeMcIssueDateTime)

            ' Seller notes are appended before invoice header notes, so both kinds land after
            ' IssueDateTime in ExchangedDocument. Each note becomes an IncludedNote holding
            ' Content followed by SubjectCode. A Nothing or empty list adds nothing.
            If _Seller.IncludedNotes IsNot Nothing AndAlso _Seller.IncludedNotes.Count > 0 Then
                For Each itm As IncludedNoteModel In _Seller.IncludedNotes
                    Dim nodeMcIncludedNote As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IncludedNote", NamespaceRam.NamespaceName)
                    Dim nodeMcContent As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Content", NamespaceRam.NamespaceName)
                    Dim nodeMcSubjectCode As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SubjectCode", NamespaceRam.NamespaceName)
                    nodeMcContent.InnerText = itm.Value
                    nodeMcSubjectCode.InnerText = itm.SubjectCode
                    nodeMcIncludedNote.AppendChild(nodeMcContent)
                    nodeMcIncludedNote.AppendChild(nodeMcSubjectCode)
                    nodeMcExchangedDocument.AppendChild(nodeMcIncludedNote)
                Next
            End If

            ' Header notes use the same element shape as the seller notes and follow them
            ' directly.
            If _InvoiceHeader.IncludedNotes IsNot Nothing AndAlso _InvoiceHeader.IncludedNotes.Count > 0 Then
                For Each itm As IncludedNoteModel In _InvoiceHeader.IncludedNotes
                    Dim nodeMcIncludedNote As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IncludedNote", NamespaceRam.NamespaceName)
                    Dim nodeMcContent As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Content", NamespaceRam.NamespaceName)
                    Dim nodeMcSubjectCode As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SubjectCode", NamespaceRam.NamespaceName)
                    nodeMcContent.InnerText = itm.Value
                    nodeMcSubjectCode.InnerText = itm.SubjectCode
                    nodeMcIncludedNote.AppendChild(nodeMcContent)
                    nodeMcIncludedNote.AppendChild(nodeMcSubjectCode)
                    nodeMcExchangedDocument.AppendChild(nodeMcIncludedNote)
                Next
            End If

            nodeMcCrossIndustryInvoice.AppendChild(nodeMcExchangedDocument)

            ' *************************
            ' ** Rechnungspositionen
            ' *************************
            Dim nodeMcSupplyChainTradeTransaction As XmlElement = xmlDocumentX.CreateElement(NamespaceRoot.Prefix, "SupplyChainTradeTransaction", NamespaceRoot.NamespaceName)

            ' Each position yields one IncludedSupplyChainTradeLineItem. Its five child groups are
            ' built separately and only attached, in a fixed order, at the end of the iteration.
            For Each itm As InvoicePositionModel In _InvoicePositions
                Dim nodeMcIncludedSupplyChainTradeLineItem As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IncludedSupplyChainTradeLineItem", NamespaceRam.NamespaceName)

                ' **** Positionsnummer
                Dim nodeMcAssociatedDocumentLineDocument As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "AssociatedDocumentLineDocument", NamespaceRam.NamespaceName)
                Dim nodeMcLineID As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineID", NamespaceRam.NamespaceName)
                ' PositionId is written as given, so keeping the line IDs unique and numbered is
                ' up to the caller.
                nodeMcLineID.InnerText = itm.PositionId
                nodeMcAssociatedDocumentLineDocument.AppendChild(nodeMcLineID)

                ' **** Positionstext
                Dim nodeMcSpecifiedTradeProduct As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradeProduct", NamespaceRam.NamespaceName)
                ' The seller's article number is optional and, when present, precedes Name inside
                ' SpecifiedTradeProduct.
                If Not String.IsNullOrEmpty(itm.SellerAssignedID) Then
                    Dim nodeMcSellerAssignedID As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SellerAssignedID", NamespaceRam.NamespaceName)
                    nodeMcSellerAssignedID.InnerText = itm.SellerAssignedID
                    nodeMcSpecifiedTradeProduct.AppendChild(nodeMcSellerAssignedID)
                End If
                Dim nodeMcName As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Name", NamespaceRam.NamespaceName)
                ' The product name is written for every line, even when PositionText is empty.
                nodeMcName.InnerText = itm.PositionText
                nodeMcSpecifiedTradeProduct.AppendChild(nodeMcName)

                ' **** Preis und Menge
                Dim nodeMcSpecifiedLineTradeAgreement As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedLineTradeAgreement", NamespaceRam.NamespaceName)
                ' The gross price block is optional. When present, it precedes the net price
                ' inside SpecifiedLineTradeAgreement, and a line allowance or charge can only be
                ' attached inside it; without a gross price, AllowanceChargeAmount is ignored.
                If Not String.IsNullOrEmpty(itm.GrossProductTradePrice) Then

                    Dim nodeMcGrossPriceProductTradePrice As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "GrossPriceProductTradePrice", NamespaceRam.NamespaceName)
                    Dim nodeMcChargeAmount5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ChargeAmount", NamespaceRam.NamespaceName)
                    ' Every hyphen is removed, so the gross price is always written unsigned. For
                    ' example, "-15.00" becomes "15.00".
                    nodeMcChargeAmount5.InnerText = itm.GrossProductTradePrice.Replace("-", Nothing)
                    nodeMcGrossPriceProductTradePrice.AppendChild(nodeMcChargeAmount5)

                    If Not String.IsNullOrEmpty(itm.AllowanceChargeAmount) Then
                        Dim nodeMcAppliedTradeAllowanceCharge1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "AppliedTradeAllowanceCharge", NamespaceRam.NamespaceName)
                        Dim nodeMcChargeIndicator As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ChargeIndicator", NamespaceRam.NamespaceName)
                        Dim nodeMcIndicator As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "Indicator", NamespaceUdt.NamespaceName)
                        ' The Boolean is mapped to lowercase text explicitly, so the indicator
                        ' reads false for an allowance flag of False and true otherwise.
                        If Not itm.ChargeIndicator Then
                            nodeMcIndicator.InnerText = "false"
                        Else
                            nodeMcIndicator.InnerText = "true"
                        End If

                        nodeMcChargeIndicator.AppendChild(nodeMcIndicator)
                        nodeMcAppliedTradeAllowanceCharge1.AppendChild(nodeMcChargeIndicator)
                        Dim nodeMcActualAmount1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ActualAmount", NamespaceRam.NamespaceName)
                        ' The sign is dropped the same way as for the gross price. Whether the
                        ' amount is an allowance or a charge is carried only by ChargeIndicator.
                        nodeMcActualAmount1.InnerText = itm.AllowanceChargeAmount.Replace("-", Nothing)
                        nodeMcAppliedTradeAllowanceCharge1.AppendChild(nodeMcActualAmount1)
                        nodeMcGrossPriceProductTradePrice.AppendChild(nodeMcAppliedTradeAllowanceCharge1)
                    End If

                    nodeMcSpecifiedLineTradeAgreement.AppendChild(nodeMcGrossPriceProductTradePrice)
                End If

                ' The net price block is written for every line, whether or not a gross price
                ' exists.
                Dim nodeMcNetPriceProductTradePrice As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "NetPriceProductTradePrice", NamespaceRam.NamespaceName)
                Dim nodeMcChargeAmount7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ChargeAmount", NamespaceRam.NamespaceName)
                ' NetProductTradePrice must not be Nothing, because Replace is called on it
                ' without a guard. Its sign is stripped here and moved onto the quantity below.
                nodeMcChargeAmount7.InnerText = itm.NetProductTradePrice.Replace("-", Nothing)
                nodeMcNetPriceProductTradePrice.AppendChild(nodeMcChargeAmount7)
                nodeMcSpecifiedLineTradeAgreement.AppendChild(nodeMcNetPriceProductTradePrice)

                Dim nodeMcSpecifiedLineTradeDelivery As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedLineTradeDelivery", NamespaceRam.NamespaceName)
                Dim nodeMcBilledQuantity As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BilledQuantity", NamespaceRam.NamespaceName)
                ' The unit code is set as an attribute on every line, even when it is empty.
                nodeMcBilledQuantity.SetAttribute("unitCode", itm.UnitCode)
                ' A negative net price is expressed as a negative quantity instead. The test reads
                ' the original string, so it still sees the minus sign that was stripped from the
                ' written price. For example, net price "-12.50" with quantity "3" gives
                ' ChargeAmount 12.50 and BilledQuantity -3.
                If itm.NetProductTradePrice.StartsWith("-") Then
                    nodeMcBilledQuantity.InnerText = "-" & itm.BilledQuantity
                Else
                    nodeMcBilledQuantity.InnerText = itm.BilledQuantity
                End If
                nodeMcSpecifiedLineTradeDelivery.AppendChild(nodeMcBilledQuantity)

                ' **** Steuersatz und Betrag
                Dim nodeMcSpecifiedLineTradeSettlement As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedLineTradeSettlement", NamespaceRam.NamespaceName)

                ' Steuereintrage in der "Rechnungs-Entfernung"
                Dim nodeMcApplicableTradeTax3 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ApplicableTradeTax", NamespaceRam.NamespaceName)
                ' Each line's tax element carries only the type, category and percent, with no
                ' amount. Amounts per rate appear only in the header tax breakdown built from
                ' InvoiceTaxes.
                Dim nodeMcTypeCode7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TypeCode", NamespaceRam.NamespaceName)
                nodeMcTypeCode7.InnerText = "VAT"
                nodeMcApplicableTradeTax3.AppendChild(nodeMcTypeCode7)

                ' The line's category is derived from its decimal TaxRate, but the percent written
                ' below comes from the separate TaxRatePercent string, so the two must describe
                ' the same rate. After the loop, this variable still holds the last position's
                ' code, which the delivery section relies on.
                CategoryCode = GetCategoryCode(itm.TaxRate)
                Dim nodeMcCategoryCode3 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CategoryCode", NamespaceRam.NamespaceName)
                nodeMcCategoryCode3.InnerText = CategoryCode

                nodeMcApplicableTradeTax3.AppendChild(nodeMcCategoryCode3)

                Dim nodeMcRateApplicablePercent9 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "RateApplicablePercent", NamespaceRam.NamespaceName)
                nodeMcRateApplicablePercent9.InnerText = itm.TaxRatePercent
                nodeMcApplicableTradeTax3.AppendChild(nodeMcRateApplicablePercent9)
                nodeMcSpecifiedLineTradeSettlement.AppendChild(nodeMcApplicableTradeTax3)

                ' The line total sits in its own summation element after the tax element inside
                ' SpecifiedLineTradeSettlement.
                Dim nodeMcSpecifiedTradeSettlementLineMonetarySummation As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradeSettlementLineMonetarySummation", NamespaceRam.NamespaceName)
                Dim nodeMcLineTotalAmount1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineTotalAmount", NamespaceRam.NamespaceName)
                ' TotalAmount is written as given, with its sign, unlike the prices above.
                nodeMcLineTotalAmount1.InnerText = itm.TotalAmount
                nodeMcSpecifiedTradeSettlementLineMonetarySummation.AppendChild(nodeMcLineTotalAmount1)

                nodeMcSpecifiedLineTradeSettlement.AppendChild(nodeMcSpecifiedTradeSettlementLineMonetarySummation)

                ' The append order fixes the line item's child order: line document, product,
                ' agreement, delivery, settlement.
                nodeMcIncludedSupplyChainTradeLineItem.AppendChild(nodeMcAssociatedDocumentLineDocument)
                nodeMcIncludedSupplyChainTradeLineItem.AppendChild(nodeMcSpecifiedTradeProduct)
                nodeMcIncludedSupplyChainTradeLineItem.AppendChild(nodeMcSpecifiedLineTradeAgreement)
                nodeMcIncludedSupplyChainTradeLineItem.AppendChild(nodeMcSpecifiedLineTradeDelivery)
                nodeMcIncludedSupplyChainTradeLineItem.AppendChild(nodeMcSpecifiedLineTradeSettlement)

                'Hinzufügen der aktuellen Rechnungsposition zu den Rechnungspositionen
                nodeMcSupplyChainTradeTransaction.AppendChild(nodeMcIncludedSupplyChainTradeLineItem)
            Next

            ' *************************************************************************************************************
            ' ********************** ApplicableHeaderTradeAgreement = Verkäufer und Käuferdaten ***************************
            ' *************************************************************************************************************

            Dim nodeMcApplicableHeaderTradeAgreement As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ApplicableHeaderTradeAgreement", NamespaceRam.NamespaceName)

            ' BuyerReference is appended before the seller party, so when present it is the first
            ' child of ApplicableHeaderTradeAgreement.
            If _IsXInvoice AndAlso Not String.IsNullOrEmpty(_BuyerReferenceValue) Then
                Dim nodeMcBuyerReference As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BuyerReference", NamespaceRam.NamespaceName)
                nodeMcBuyerReference.InnerText = _BuyerReferenceValue
                nodeMcApplicableHeaderTradeAgreement.AppendChild(nodeMcBuyerReference)
            End If

            ' The seller party is assembled in order: identifiers, name, description, legal
            ' organization, contact, address, electronic address, tax registrations.
            Dim nodeMcSellerTradeParty As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SellerTradeParty", NamespaceRam.NamespaceName)

            ' The seller's internal ID comes first, then up to two GlobalID elements, one per
            ' identifier scheme, each written only when its value is filled.
            If Not String.IsNullOrEmpty(_Seller.Id) Then
                Dim nodeMcID7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID7.InnerText = _Seller.Id
                nodeMcSellerTradeParty.AppendChild(nodeMcID7)
            End If

            If Not String.IsNullOrEmpty(_Seller.GLN) Then
                Dim nodeMcGlobalID As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "GlobalID", NamespaceRam.NamespaceName)
                ' The scheme code 0088 is paired with the GLN value, and 0060 below with the DUNS
                ' value. When both are set, two GlobalID elements are written, GLN first.
                nodeMcGlobalID.SetAttribute("schemeID", "0088")
                nodeMcGlobalID.InnerText = _Seller.GLN
                nodeMcSellerTradeParty.AppendChild(nodeMcGlobalID)
            End If
            If Not String.IsNullOrEmpty(_Seller.DUNS) Then
                Dim nodeMcGlobalID As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "GlobalID", NamespaceRam.NamespaceName)
                nodeMcGlobalID.SetAttribute("schemeID", "0060")
                nodeMcGlobalID.InnerText = _Seller.DUNS
                nodeMcSellerTradeParty.AppendChild(nodeMcGlobalID)
            End If

            ' Name is written even when empty, while Description and the legal organization ID
            ' below are optional.
            Dim nodeMcName16 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Name", NamespaceRam.NamespaceName)
            nodeMcName16.InnerText = _Seller.TradePartyName
            nodeMcSellerTradeParty.AppendChild(nodeMcName16)

            If Not String.IsNullOrEmpty(_Seller.TradePartyDescription) Then
                Dim nodeMcDescription As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Description", NamespaceRam.NamespaceName)
                nodeMcDescription.InnerText = _Seller.TradePartyDescription
                nodeMcSellerTradeParty.AppendChild(nodeMcDescription)
            End If

            ' When set, the legal organization ID is wrapped in its own SpecifiedLegalOrganization
            ' element.
            If Not String.IsNullOrEmpty(_Seller.SpecifiedLegalOrganization) Then
                Dim nodeMcSpecifiedLegalOrganization As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedLegalOrganization", NamespaceRam.NamespaceName)
                Dim nodeMcID22 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID22.InnerText = _Seller.SpecifiedLegalOrganization
                nodeMcSpecifiedLegalOrganization.AppendChild(nodeMcID22)
                nodeMcSellerTradeParty.AppendChild(nodeMcSpecifiedLegalOrganization)
            End If

            ' *****************************************************
            ' ** Kontaktinformationen
            ' *****************************************************
            If Not String.IsNullOrEmpty(_Seller.DefinedTradeContactName) Or Not String.IsNullOrEmpty(_Seller.DefinedTradeContactTelephone) Or Not String.IsNullOrEmpty(_Seller.DefinedTradeContactEmail) Then
                ' This block is only reached when at least one of name, telephone or e-mail is
                ' filled. It holds only the filled parts, in the order person name, telephone,
                ' e-mail.
                Dim nodeMcDefinedTradeContact As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "DefinedTradeContact", NamespaceRam.NamespaceName)

                If Not String.IsNullOrEmpty(_Seller.DefinedTradeContactName) Then
                    Dim nodeMcPersonName As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PersonName", NamespaceRam.NamespaceName)
                    nodeMcPersonName.InnerText = _Seller.DefinedTradeContactName
                    nodeMcDefinedTradeContact.AppendChild(nodeMcPersonName)
                End If

                If Not String.IsNullOrEmpty(_Seller.DefinedTradeContactTelephone) Then
                    Dim nodeMcTelephoneUniversalCommunication As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TelephoneUniversalCommunication", NamespaceRam.NamespaceName)
                    Dim nodeMcCompleteNumber As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CompleteNumber", NamespaceRam.NamespaceName)
                    nodeMcCompleteNumber.InnerText = _Seller.DefinedTradeContactTelephone
                    nodeMcTelephoneUniversalCommunication.AppendChild(nodeMcCompleteNumber)
                    nodeMcDefinedTradeContact.AppendChild(nodeMcTelephoneUniversalCommunication)
                End If
                If Not String.IsNullOrEmpty(_Seller.DefinedTradeContactEmail) Then
                    Dim nodeMcEmailURIUniversalCommunication As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "EmailURIUniversalCommunication", NamespaceRam.NamespaceName)
                    Dim nodeMcURIID1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "URIID", NamespaceRam.NamespaceName)
                    nodeMcURIID1.InnerText = _Seller.DefinedTradeContactEmail
                    nodeMcEmailURIUniversalCommunication.AppendChild(nodeMcURIID1)
                    nodeMcDefinedTradeContact.AppendChild(nodeMcEmailURIUniversalCommunication)
                End If
                nodeMcSellerTradeParty.AppendChild(nodeMcDefinedTradeContact)
            End If

            ' *****************************************************
            ' ** Adresse
            ' *****************************************************
            Dim nodeMcPostalTradeAddress5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostalTradeAddress", NamespaceRam.NamespaceName)
            ' The seller address is written as postcode, optional first line, city, country and
            ' optional subdivision. Postcode, city and country are written even when empty, and
            ' unlike the buyer and ship-to addresses, there is no second or third line.
            Dim nodeMcPostcodeCode5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostcodeCode", NamespaceRam.NamespaceName)
            nodeMcPostcodeCode5.InnerText = _Seller.PostcodeCode
            nodeMcPostalTradeAddress5.AppendChild(nodeMcPostcodeCode5)
            If Not String.IsNullOrEmpty(_Seller.AddressLineOne) Then
                Dim nodeMcAddressLineOne5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineOne", NamespaceRam.NamespaceName)
                nodeMcAddressLineOne5.InnerText = _Seller.AddressLineOne
                nodeMcPostalTradeAddress5.AppendChild(nodeMcAddressLineOne5)
            End If

            Dim nodeMcCityName5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CityName", NamespaceRam.NamespaceName)
            nodeMcCityName5.InnerText = _Seller.CityName
            nodeMcPostalTradeAddress5.AppendChild(nodeMcCityName5)

            ' The seller's CountryID also decides, in GetCategoryCode and GetExemptionReasonText,
            ' whether a zero rate counts as domestic.
            Dim nodeMcCountryID5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CountryID", NamespaceRam.NamespaceName)
            nodeMcCountryID5.InnerText = _Seller.CountryID
            nodeMcPostalTradeAddress5.AppendChild(nodeMcCountryID5)

            If Not String.IsNullOrEmpty(_Seller.CountrySubDivisionName) Then
                Dim nodeMcCountrySubDivisionName As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CountrySubDivisionName", NamespaceRam.NamespaceName)
                nodeMcCountrySubDivisionName.InnerText = _Seller.CountrySubDivisionName
                nodeMcPostalTradeAddress5.AppendChild(nodeMcCountrySubDivisionName)
            End If

            nodeMcSellerTradeParty.AppendChild(nodeMcPostalTradeAddress5)

            ' When the seller's e-mail is set, it is written twice: once inside
            ' DefinedTradeContact above and once here as the party's electronic address with
            ' scheme EM. This happens in both variants.
            If Not String.IsNullOrEmpty(_Seller.DefinedTradeContactEmail) Then
                Dim nodeMcURIUniversalCommunication5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "URIUniversalCommunication", NamespaceRam.NamespaceName)
                Dim nodeMcURIID5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "URIID", NamespaceRam.NamespaceName)
                nodeMcURIID5.SetAttribute("schemeID", "EM")
                nodeMcURIID5.InnerText = _Seller.DefinedTradeContactEmail
                nodeMcURIUniversalCommunication5.AppendChild(nodeMcURIID5)
                nodeMcSellerTradeParty.AppendChild(nodeMcURIUniversalCommunication5)
            End If

            ' Tax registrations follow the address. The FC and VA identifiers each get their own
            ' SpecifiedTaxRegistration element, FC first.
            If Not String.IsNullOrEmpty(_Seller.SpecifiedTaxRegistrationFC) Then
                Dim nodeMcSpecifiedTaxRegistration5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTaxRegistration", NamespaceRam.NamespaceName)
                Dim nodeMcID32 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID32.SetAttribute("schemeID", "FC")
                nodeMcID32.InnerText = _Seller.SpecifiedTaxRegistrationFC
                nodeMcSpecifiedTaxRegistration5.AppendChild(nodeMcID32)
                nodeMcSellerTradeParty.AppendChild(nodeMcSpecifiedTaxRegistration5)
            End If

            ' The seller's VA registration is also tested by the category and exemption helpers
            ' when the buyer is in another country.
            If Not String.IsNullOrEmpty(_Seller.SpecifiedTaxRegistrationVA) Then
                Dim nodeMcSpecifiedTaxRegistration5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTaxRegistration", NamespaceRam.NamespaceName)
                Dim nodeMcID32 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID32.SetAttribute("schemeID", "VA")
                nodeMcID32.InnerText = _Seller.SpecifiedTaxRegistrationVA
                nodeMcSpecifiedTaxRegistration5.AppendChild(nodeMcID32)
                nodeMcSellerTradeParty.AppendChild(nodeMcSpecifiedTaxRegistration5)
            End If

            nodeMcApplicableHeaderTradeAgreement.AppendChild(nodeMcSellerTradeParty)

            ' The buyer party mirrors the seller's structure but has no GlobalID, description,
            ' legal organization, subdivision or FC registration elements.
            Dim nodeMcBuyerTradeParty As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BuyerTradeParty", NamespaceRam.NamespaceName)

            If Not String.IsNullOrEmpty(Buyer.Id) Then
                Dim nodeMcID33 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID33.InnerText = _Buyer.Id
                nodeMcBuyerTradeParty.AppendChild(nodeMcID33)
            End If

            ' The buyer name is written even when empty.
            Dim nodeMcName35 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Name", NamespaceRam.NamespaceName)
            nodeMcName35.InnerText = _Buyer.TradePartyName
            nodeMcBuyerTradeParty.AppendChild(nodeMcName35)

            ' Buyer contact details are only written for the XInvoice variant; in the other
            ' variant they are ignored even when filled.
            If _IsXInvoice Then
                ' *****************************************************
                ' ** Kontaktinformationen
                ' *****************************************************
                If Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactName) Or Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactTelephone) Or Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactEmail) Then
                    ' Same shape as the seller's contact block: only the filled parts, in the
                    ' order person name, telephone, e-mail.
                    Dim nodeMcDefinedTradeContact As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "DefinedTradeContact", NamespaceRam.NamespaceName)

                    If Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactName) Then
                        Dim nodeMcPersonName As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PersonName", NamespaceRam.NamespaceName)
                        nodeMcPersonName.InnerText = _Buyer.DefinedTradeContactName
                        nodeMcDefinedTradeContact.AppendChild(nodeMcPersonName)
                    End If

                    If Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactTelephone) Then
                        Dim nodeMcTelephoneUniversalCommunication As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TelephoneUniversalCommunication", NamespaceRam.NamespaceName)
                        Dim nodeMcCompleteNumber As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CompleteNumber", NamespaceRam.NamespaceName)
                        nodeMcCompleteNumber.InnerText = _Buyer.DefinedTradeContactTelephone
                        nodeMcTelephoneUniversalCommunication.AppendChild(nodeMcCompleteNumber)
                        nodeMcDefinedTradeContact.AppendChild(nodeMcTelephoneUniversalCommunication)
                    End If
                    If Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactEmail) Then
                        Dim nodeMcEmailURIUniversalCommunication As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "EmailURIUniversalCommunication", NamespaceRam.NamespaceName)
                        Dim nodeMcURIID1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "URIID", NamespaceRam.NamespaceName)
                        nodeMcURIID1.InnerText = _Buyer.DefinedTradeContactEmail
                        nodeMcEmailURIUniversalCommunication.AppendChild(nodeMcURIID1)
                        nodeMcDefinedTradeContact.AppendChild(nodeMcEmailURIUniversalCommunication)
                    End If
                    nodeMcBuyerTradeParty.AppendChild(nodeMcDefinedTradeContact)
                End If
            End If

            ' Postcode, city and country are always written for the buyer, even when empty, while
            ' the three address lines are each optional.
            Dim nodeMcPostalTradeAddress6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostalTradeAddress", NamespaceRam.NamespaceName)
            Dim nodeMcPostcodeCode6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostcodeCode", NamespaceRam.NamespaceName)
            nodeMcPostcodeCode6.InnerText = Buyer.PostcodeCode
            nodeMcPostalTradeAddress6.AppendChild(nodeMcPostcodeCode6)
            If Not String.IsNullOrEmpty(_Buyer.AddressLineOne) Then
                Dim nodeMcAddressLineOne6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineOne", NamespaceRam.NamespaceName)
                nodeMcAddressLineOne6.InnerText = _Buyer.AddressLineOne
                nodeMcPostalTradeAddress6.AppendChild(nodeMcAddressLineOne6)
            End If
            ' The second and third address lines exist only for buyer and ship-to addresses.
            If Not String.IsNullOrEmpty(_Buyer.AddressLineTwo) Then
                Dim nodeMcAddressLineTwo6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineTwo", NamespaceRam.NamespaceName)
                nodeMcAddressLineTwo6.InnerText = _Buyer.AddressLineTwo
                nodeMcPostalTradeAddress6.AppendChild(nodeMcAddressLineTwo6)
            End If
            If Not String.IsNullOrEmpty(_Buyer.AddressLineThree) Then
                Dim nodeMcAddressLineThree6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineThree", NamespaceRam.NamespaceName)
                nodeMcAddressLineThree6.InnerText = _Buyer.AddressLineThree
                nodeMcPostalTradeAddress6.AppendChild(nodeMcAddressLineThree6)
            End If

            Dim nodeMcCityName6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CityName", NamespaceRam.NamespaceName)
            nodeMcCityName6.InnerText = _Buyer.CityName
            nodeMcPostalTradeAddress6.AppendChild(nodeMcCityName6)

            Dim nodeMcCountryID6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CountryID", NamespaceRam.NamespaceName)
            nodeMcCountryID6.InnerText = _Buyer.CountryID
            nodeMcPostalTradeAddress6.AppendChild(nodeMcCountryID6)
            nodeMcBuyerTradeParty.AppendChild(nodeMcPostalTradeAddress6)

            ' As with the contact block, the buyer's electronic address with scheme EM is only
            ' written for the XInvoice variant.
            If _IsXInvoice Then

                If Not String.IsNullOrEmpty(_Buyer.DefinedTradeContactEmail) Then
                    Dim nodeMcURIUniversalCommunication5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "URIUniversalCommunication", NamespaceRam.NamespaceName)
                    Dim nodeMcURIID5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "URIID", NamespaceRam.NamespaceName)
                    nodeMcURIID5.SetAttribute("schemeID", "EM")
                    nodeMcURIID5.InnerText = _Buyer.DefinedTradeContactEmail
                    nodeMcURIUniversalCommunication5.AppendChild(nodeMcURIID5)
                    nodeMcBuyerTradeParty.AppendChild(nodeMcURIUniversalCommunication5)
                End If

            End If

            ' Only the VA registration is written for the buyer. The same value decides reverse
            ' charge and the exemption text for zero rates.
            If Not String.IsNullOrEmpty(_Buyer.SpecifiedTaxRegistrationVA) Then
                Dim nodeMcSpecifiedTaxRegistration6 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTaxRegistration", NamespaceRam.NamespaceName)
                Dim nodeMcID35 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                nodeMcID35.SetAttribute("schemeID", "VA")
                nodeMcID35.InnerText = _Buyer.SpecifiedTaxRegistrationVA
                nodeMcSpecifiedTaxRegistration6.AppendChild(nodeMcID35)
                nodeMcBuyerTradeParty.AppendChild(nodeMcSpecifiedTaxRegistration6)
            End If

            nodeMcApplicableHeaderTradeAgreement.AppendChild(nodeMcBuyerTradeParty)

            ' Order references come after both parties, the seller's first, each in its own
            ' element with an IssuerAssignedID child.
            If Not String.IsNullOrEmpty(_InvoiceHeader.SellerOrderReferencedDocument) Then
                Dim nodeMcSellerOrderReferencedDocument As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SellerOrderReferencedDocument", NamespaceRam.NamespaceName)
                Dim nodeMcIssuerAssignedID4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IssuerAssignedID", NamespaceRam.NamespaceName)
                nodeMcIssuerAssignedID4.InnerText = _InvoiceHeader.SellerOrderReferencedDocument
                nodeMcSellerOrderReferencedDocument.AppendChild(nodeMcIssuerAssignedID4)
                nodeMcApplicableHeaderTradeAgreement.AppendChild(nodeMcSellerOrderReferencedDocument)
            End If

            If Not String.IsNullOrEmpty(_InvoiceHeader.BuyerOrderReferencedDocument) Then
                Dim nodeMcBuyerOrderReferencedDocument As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BuyerOrderReferencedDocument", NamespaceRam.NamespaceName)
                Dim nodeMcIssuerAssignedID4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IssuerAssignedID", NamespaceRam.NamespaceName)
                nodeMcIssuerAssignedID4.InnerText = _InvoiceHeader.BuyerOrderReferencedDocument
                nodeMcBuyerOrderReferencedDocument.AppendChild(nodeMcIssuerAssignedID4)
                nodeMcApplicableHeaderTradeAgreement.AppendChild(nodeMcBuyerOrderReferencedDocument)
            End If

            ' The agreement section is attached before the delivery and settlement sections, after
            ' all line items, so the transaction's children read: line items, agreement, delivery,
            ' settlement.
            nodeMcSupplyChainTradeTransaction.AppendChild(nodeMcApplicableHeaderTradeAgreement)

            ' *************************************************************************************************************
            ' ********************** ApplicableHeaderTradeDelivery = Lieferanschrift **************************************
            ' *************************************************************************************************************
            Dim nodeMcApplicableHeaderTradeDelivery As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ApplicableHeaderTradeDelivery", NamespaceRam.NamespaceName)

            ' A full ship-to party is only written when both postcode and city are filled. And
            ' evaluates both tests, and ShipTo is dereferenced either way, so it must not be
            ' Nothing.
            If (Not String.IsNullOrEmpty(_ShipTo.PostcodeCode)) And (Not String.IsNullOrEmpty(_ShipTo.CityName)) Then

                Dim nodeMcShipToTradeParty As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ShipToTradeParty", NamespaceRam.NamespaceName)
                ' ID and Name are optional for the ship-to party, unlike for the buyer, where Name
                ' is always written.
                If Not String.IsNullOrEmpty(_ShipTo.Id) Then
                    Dim nodeMcID38 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ID", NamespaceRam.NamespaceName)
                    nodeMcID38.InnerText = _ShipTo.Id
                    nodeMcShipToTradeParty.AppendChild(nodeMcID38)
                End If

                If Not String.IsNullOrEmpty(_ShipTo.TradePartyName) Then
                    Dim nodeMcName40 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Name", NamespaceRam.NamespaceName)
                    nodeMcName40.InnerText = _ShipTo.TradePartyName
                    nodeMcShipToTradeParty.AppendChild(nodeMcName40)
                End If

                ' The ship-to address follows the buyer's layout: postcode, optional lines one to
                ' three, city, country.
                Dim nodeMcPostalTradeAddress8 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostalTradeAddress", NamespaceRam.NamespaceName)
                Dim nodeMcPostcodeCode7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostcodeCode", NamespaceRam.NamespaceName)
                nodeMcPostcodeCode7.InnerText = _ShipTo.PostcodeCode
                nodeMcPostalTradeAddress8.AppendChild(nodeMcPostcodeCode7)
                If Not String.IsNullOrEmpty(_ShipTo.AddressLineOne) Then
                    Dim nodeMcAddressLineOne7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineOne", NamespaceRam.NamespaceName)
                    nodeMcAddressLineOne7.InnerText = _ShipTo.AddressLineOne
                    nodeMcPostalTradeAddress8.AppendChild(nodeMcAddressLineOne7)
                End If
                If Not String.IsNullOrEmpty(_ShipTo.AddressLineTwo) Then
                    Dim nodeMcAddressLineTwo7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineTwo", NamespaceRam.NamespaceName)
                    nodeMcAddressLineTwo7.InnerText = _ShipTo.AddressLineTwo
                    nodeMcPostalTradeAddress8.AppendChild(nodeMcAddressLineTwo7)
                End If
                If Not String.IsNullOrEmpty(_ShipTo.AddressLineThree) Then
                    Dim nodeMcAddressLineThree7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineThree", NamespaceRam.NamespaceName)
                    nodeMcAddressLineThree7.InnerText = _ShipTo.AddressLineThree
                    nodeMcPostalTradeAddress8.AppendChild(nodeMcAddressLineThree7)
                End If

                Dim nodeMcCityName7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CityName", NamespaceRam.NamespaceName)
                nodeMcCityName7.InnerText = _ShipTo.CityName
                nodeMcPostalTradeAddress8.AppendChild(nodeMcCityName7)

                ' CategoryCode here is the value left over from the last invoice position. When it
                ' equals the reverse-charge code (compared case-insensitively), the buyer's
                ' country replaces the ship-to country. For example, ship-to country FR, buyer AT
                ' and last line category K give CountryID AT.
                Dim nodeMcCountryID7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CountryID", NamespaceRam.NamespaceName)
                ' MWST 0 bei Reverse Charge: Land des Rechnungsempfängers
                If String.Compare(CategoryCode, _cCategoryCodeReverseCharge, True) = 0 Then
                    nodeMcCountryID7.InnerText = _Buyer.CountryID
                Else
                    nodeMcCountryID7.InnerText = _ShipTo.CountryID
                End If

                nodeMcPostalTradeAddress8.AppendChild(nodeMcCountryID7)

                nodeMcShipToTradeParty.AppendChild(nodeMcPostalTradeAddress8)
                nodeMcApplicableHeaderTradeDelivery.AppendChild(nodeMcShipToTradeParty)
            ElseIf String.Compare(CategoryCode, _cCategoryCodeReverseCharge, True) = 0 Then

                ' Without a usable ship-to address, a reverse-charge invoice still gets a minimal
                ' ship-to party carrying only the buyer's country. Otherwise no ShipToTradeParty
                ' is written at all.
                Dim nodeMcShipToTradeParty As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ShipToTradeParty", NamespaceRam.NamespaceName)

                Dim nodeMcPostalTradeAddress8 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PostalTradeAddress", NamespaceRam.NamespaceName)
                Dim nodeMcCountryID7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CountryID", NamespaceRam.NamespaceName)
                nodeMcCountryID7.InnerText = _Buyer.CountryID
                nodeMcPostalTradeAddress8.AppendChild(nodeMcCountryID7)
                nodeMcShipToTradeParty.AppendChild(nodeMcPostalTradeAddress8)
                nodeMcApplicableHeaderTradeDelivery.AppendChild(nodeMcShipToTradeParty)
            End If
            ' The delivery date is optional and follows the ship-to party inside
            ' ApplicableHeaderTradeDelivery. Like the other dates, it is written without
            ' conversion.
            If Not String.IsNullOrEmpty(InvoiceHeader.OccurrenceDateTime) Then
                Dim nodeMcActualDeliverySupplyChainEvent As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ActualDeliverySupplyChainEvent", NamespaceRam.NamespaceName)
                Dim nodeMcOccurrenceDateTime As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "OccurrenceDateTime", NamespaceRam.NamespaceName)
                Dim nodeMcDateTimeString12 As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "DateTimeString", NamespaceUdt.NamespaceName)
                nodeMcDateTimeString12.SetAttribute("format", "102")
                nodeMcDateTimeString12.InnerText = InvoiceHeader.OccurrenceDateTime
                nodeMcOccurrenceDateTime.AppendChild(nodeMcDateTimeString12)
                nodeMcActualDeliverySupplyChainEvent.AppendChild(nodeMcOccurrenceDateTime)
                nodeMcApplicableHeaderTradeDelivery.AppendChild(nodeMcActualDeliverySupplyChainEvent)
            End If

            ' ApplicableHeaderTradeDelivery is attached even when it ended up with no children.
            nodeMcSupplyChainTradeTransaction.AppendChild(nodeMcApplicableHeaderTradeDelivery)

            ' *************************************************************************************************************
            ' ********************** ApplicableHeaderTradeSettlement = Zahlungs-, Steuer-, Summen-, Referenzdaten *********
            ' *************************************************************************************************************

            Dim nodeMcApplicableHeaderTradeSettlement As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ApplicableHeaderTradeSettlement", NamespaceRam.NamespaceName)
            ' *****************************************************
            ' ** Zahlungsreferenz Verkäufer
            ' *****************************************************
            If Not String.IsNullOrEmpty(_Seller.CreditorReferenceID) Then
                ' The creditor reference and the payment reference open the settlement section, in
                ' that order, each only when filled.
                Dim nodeMcCreditorReferenceID4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CreditorReferenceID", NamespaceRam.NamespaceName)
                nodeMcCreditorReferenceID4.InnerText = _Seller.CreditorReferenceID
                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcCreditorReferenceID4)
            End If

            If Not String.IsNullOrEmpty(_InvoiceHeader.PaymentReference) Then
                Dim nodeMcPaymentReference1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PaymentReference", NamespaceRam.NamespaceName)
                ' GetPaymentReferenceString cuts the reference to at most 140 characters before it
                ' is written.
                PaymentReference = GetPaymentReferenceString(_InvoiceHeader.PaymentReference)

                nodeMcPaymentReference1.InnerText = PaymentReference
                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcPaymentReference1)
            End If

            ' *****************************************************
            ' ** Währungsbezeichnung
            ' *****************************************************
            Dim nodeMcInvoiceCurrencyCode As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "InvoiceCurrencyCode", NamespaceRam.NamespaceName)
            ' The invoice currency is fixed and no property changes it; the tax total below
            ' repeats the same currency as an attribute.
            nodeMcInvoiceCurrencyCode.InnerText = "EUR"
            nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcInvoiceCurrencyCode)

            ' *****************************************************
            ' ** Abwicklungsinformationen
            ' *****************************************************
            If Not String.IsNullOrEmpty(_Seller.IBANID) Then
                ' Seller bank details produce a payment-means entry with a fixed type code. It
                ' holds the IBAN and optional account name in the creditor account, then an
                ' optional BIC in a separate institution element. Without a seller IBAN, the
                ' account name and BIC are not written.
                Dim nodeMcSpecifiedTradeSettlementPaymentMeans1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradeSettlementPaymentMeans", NamespaceRam.NamespaceName)
                Dim nodeMcTypeCode9 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TypeCode", NamespaceRam.NamespaceName)
                nodeMcTypeCode9.InnerText = "58"
                nodeMcSpecifiedTradeSettlementPaymentMeans1.AppendChild(nodeMcTypeCode9)
                Dim nodeMcPayeePartyCreditorFinancialAccount1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PayeePartyCreditorFinancialAccount", NamespaceRam.NamespaceName)
                Dim nodeMcIBANID3 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IBANID", NamespaceRam.NamespaceName)
                nodeMcIBANID3.InnerText = _Seller.IBANID
                nodeMcPayeePartyCreditorFinancialAccount1.AppendChild(nodeMcIBANID3)

                If Not String.IsNullOrEmpty(_Seller.BankAccountName) Then
                    Dim nodeMcAccountName2 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "AccountName", NamespaceRam.NamespaceName)
                    nodeMcAccountName2.InnerText = _Seller.BankAccountName
                    nodeMcPayeePartyCreditorFinancialAccount1.AppendChild(nodeMcAccountName2)
                End If

                nodeMcSpecifiedTradeSettlementPaymentMeans1.AppendChild(nodeMcPayeePartyCreditorFinancialAccount1)

                If Not String.IsNullOrEmpty(_Seller.BIC) Then
                    Dim nodeMcPayeeSpecifiedCreditorFinancialInstitution1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PayeeSpecifiedCreditorFinancialInstitution", NamespaceRam.NamespaceName)
                    Dim nodeMcBICID1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BICID", NamespaceRam.NamespaceName)
                    nodeMcBICID1.InnerText = _Seller.BIC
                    nodeMcPayeeSpecifiedCreditorFinancialInstitution1.AppendChild(nodeMcBICID1)
                    nodeMcSpecifiedTradeSettlementPaymentMeans1.AppendChild(nodeMcPayeeSpecifiedCreditorFinancialInstitution1)
                End If
                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcSpecifiedTradeSettlementPaymentMeans1)
            End If

            ' Buyer bank details produce a second, independent payment-means entry with its own
            ' fixed type code and the IBAN in the debtor account, so one invoice can carry both
            ' entries.
            If Not String.IsNullOrEmpty(_Buyer.IBANID) Then
                ' Zahlungsdaten des Käufers
                Dim nodeMcSpecifiedTradeSettlementPaymentMeans2 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradeSettlementPaymentMeans", NamespaceRam.NamespaceName)
                Dim nodeMcTypeCode10 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TypeCode", NamespaceRam.NamespaceName)
                nodeMcTypeCode10.InnerText = "59"
                nodeMcSpecifiedTradeSettlementPaymentMeans2.AppendChild(nodeMcTypeCode10)
                Dim nodeMcPayerPartyDebtorFinancialAccount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "PayerPartyDebtorFinancialAccount", NamespaceRam.NamespaceName)

                Dim nodeMcIBANID4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IBANID", NamespaceRam.NamespaceName)
                nodeMcIBANID4.InnerText = Buyer.IBANID
                nodeMcPayerPartyDebtorFinancialAccount.AppendChild(nodeMcIBANID4)

                nodeMcSpecifiedTradeSettlementPaymentMeans2.AppendChild(nodeMcPayerPartyDebtorFinancialAccount)

                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcSpecifiedTradeSettlementPaymentMeans2)
            End If

            ' ************************************************
            ' ***** Rechnungsaufteilung nach Steuersatz ******
            ' ************************************************
            For Each itm As InvoiceTaxModel In _InvoiceTaxes

                ' Steuereintrage in der "Rechnungs-Entfernung" nach Steuersatz
                Dim nodeMcApplicableTradeTax7 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ApplicableTradeTax", NamespaceRam.NamespaceName)

                ' Each InvoiceTaxes entry gives one breakdown, built in the order: calculated
                ' amount, type, optional exemption reason, basis amount, category, percent.
                ' Amounts are written as given, and nothing checks them against the lines.
                Dim nodeMcCalculatedAmount1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CalculatedAmount", NamespaceRam.NamespaceName)
                nodeMcCalculatedAmount1.InnerText = itm.TaxCalculatedAmount
                nodeMcApplicableTradeTax7.AppendChild(nodeMcCalculatedAmount1)

                Dim nodeMcTypeCode15 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TypeCode", NamespaceRam.NamespaceName)
                nodeMcTypeCode15.InnerText = "VAT"
                nodeMcApplicableTradeTax7.AppendChild(nodeMcTypeCode15)

                ' An exemption reason is only produced for a zero rate. For any other rate, the
                ' helper returns an empty string and no ExemptionReason element is written.
                ExemptionReasonText = GetExemptionReasonText(itm.TaxRate)
                If Not String.IsNullOrEmpty(ExemptionReasonText) Then
                    Dim nodeMcExemptionReason1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ExemptionReason", NamespaceRam.NamespaceName)
                    nodeMcExemptionReason1.InnerText = ExemptionReasonText
                    nodeMcApplicableTradeTax7.AppendChild(nodeMcExemptionReason1)
                End If

                Dim nodeMcBasisAmount3 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BasisAmount", NamespaceRam.NamespaceName)
                nodeMcBasisAmount3.InnerText = itm.TaxBasisAmount
                nodeMcApplicableTradeTax7.AppendChild(nodeMcBasisAmount3)

                ' The category is recomputed from this entry's rate using the same rules as for
                ' the lines, so a rate maps to the same code here as on the line items.
                CategoryCode = GetCategoryCode(itm.TaxRate)
                Dim nodeMcCategoryCode5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CategoryCode", NamespaceRam.NamespaceName)
                nodeMcCategoryCode5.InnerText = CategoryCode
                nodeMcApplicableTradeTax7.AppendChild(nodeMcCategoryCode5)

                Dim nodeMcRateApplicablePercent11 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "RateApplicablePercent", NamespaceRam.NamespaceName)
                ' As on the lines, the written percent comes from the string TaxRatePercent, while
                ' the category above came from the decimal TaxRate.
                nodeMcRateApplicablePercent11.InnerText = itm.TaxRatePercent
                nodeMcApplicableTradeTax7.AppendChild(nodeMcRateApplicablePercent11)

                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcApplicableTradeTax7)
            Next

            ' A billing period is only written when a start date exists. A missing end date
            ' repeats the start, so a start S with no end gives S in both StartDateTime and
            ' EndDateTime.
            If Not String.IsNullOrEmpty(_InvoiceHeader.BillingSpecifiedPeriodStart) Then

                Dim nodeMcBillingSpecifiedPeriod As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BillingSpecifiedPeriod", NamespaceRam.NamespaceName)
                Dim nodeMcStartDateTime As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "StartDateTime", NamespaceRam.NamespaceName)
                Dim nodeMcDateTimeString1 As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "DateTimeString", NamespaceUdt.NamespaceName)
                nodeMcDateTimeString1.SetAttribute("format", "102")
                nodeMcDateTimeString1.InnerText = _InvoiceHeader.BillingSpecifiedPeriodStart
                nodeMcStartDateTime.AppendChild(nodeMcDateTimeString1)
                nodeMcBillingSpecifiedPeriod.AppendChild(nodeMcStartDateTime)

                Dim nodeMcEndDateTime As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "EndDateTime", NamespaceRam.NamespaceName)
                Dim nodeMcDateTimeString2 As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "DateTimeString", NamespaceUdt.NamespaceName)
                nodeMcDateTimeString2.SetAttribute("format", "102")
                If Not String.IsNullOrEmpty(_InvoiceHeader.BillingSpecifiedPeriodEnd) Then
                    nodeMcDateTimeString2.InnerText = _InvoiceHeader.BillingSpecifiedPeriodEnd
                Else
                    nodeMcDateTimeString2.InnerText = _InvoiceHeader.BillingSpecifiedPeriodStart
                End If

                nodeMcEndDateTime.AppendChild(nodeMcDateTimeString2)
                nodeMcBillingSpecifiedPeriod.AppendChild(nodeMcEndDateTime)

                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcBillingSpecifiedPeriod)
            End If

            ' Each document-level allowance or charge becomes one SpecifiedTradeAllowanceCharge.
            ' It holds the indicator, optional basis amount, actual amount, optional reason and
            ' its tax category, in that order.
            If _AllowanceCharges IsNot Nothing AndAlso _AllowanceCharges.Count > 0 Then
                For Each itm As AllowanceChargeModel In _AllowanceCharges
                    Dim nodeMcSpecifiedTradeAllowanceCharge As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradeAllowanceCharge", NamespaceRam.NamespaceName)
                    Dim nodeMcChargeIndicator As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ChargeIndicator", NamespaceRam.NamespaceName)
                    Dim nodeMcIndicator As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "Indicator", NamespaceUdt.NamespaceName)
                    ' The model's value is converted to text as it stands, without the explicit
                    ' lowercase mapping used for line-level indicators, so it must already yield
                    ' the wanted text.
                    nodeMcIndicator.InnerText = itm.ChargeIndicator
                    nodeMcChargeIndicator.AppendChild(nodeMcIndicator)
                    nodeMcSpecifiedTradeAllowanceCharge.AppendChild(nodeMcChargeIndicator)

                    If Not String.IsNullOrEmpty(itm.BasisAmount) Then
                        Dim nodeMcBasisAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "BasisAmount", NamespaceRam.NamespaceName)
                        nodeMcBasisAmount.InnerText = itm.BasisAmount
                        nodeMcSpecifiedTradeAllowanceCharge.AppendChild(nodeMcBasisAmount)
                    End If

                    Dim nodeMcActualAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ActualAmount", NamespaceRam.NamespaceName)
                    ' ActualAmount is written as given and keeps any sign, unlike the line-level
                    ' allowance amount, which is stripped of hyphens.
                    nodeMcActualAmount.InnerText = itm.ActualAmount
                    nodeMcSpecifiedTradeAllowanceCharge.AppendChild(nodeMcActualAmount)

                    If Not String.IsNullOrEmpty(itm.Reason) Then
                        Dim nodeMcReason As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Reason", NamespaceRam.NamespaceName)
                        nodeMcReason.InnerText = itm.Reason
                        nodeMcSpecifiedTradeAllowanceCharge.AppendChild(nodeMcReason)
                    End If

                    Dim nodeMcCategoryTradeTax As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CategoryTradeTax", NamespaceRam.NamespaceName)
                    Dim nodeMcTypeCode11 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TypeCode", NamespaceRam.NamespaceName)
                    nodeMcTypeCode11.InnerText = "VAT"
                    nodeMcCategoryTradeTax.AppendChild(nodeMcTypeCode11)

                    Dim nodeMcCategoryCode5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "CategoryCode", NamespaceRam.NamespaceName)
                    ' Each allowance's category comes from its own TaxRate through the same rules
                    ' as the lines. The percent element is optional and taken from the
                    ' TaxRatePercent string.
                    CategoryCode = GetCategoryCode(itm.TaxRate)
                    nodeMcCategoryCode5.InnerText = CategoryCode
                    nodeMcCategoryTradeTax.AppendChild(nodeMcCategoryCode5)

                    If Not String.IsNullOrEmpty(itm.TaxRatePercent) Then
                        Dim nodeMcRateApplicablePercent5 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "RateApplicablePercent", NamespaceRam.NamespaceName)
                        nodeMcRateApplicablePercent5.InnerText = itm.TaxRatePercent
                        nodeMcCategoryTradeTax.AppendChild(nodeMcRateApplicablePercent5)
                    End If

                    nodeMcSpecifiedTradeAllowanceCharge.AppendChild(nodeMcCategoryTradeTax)
                    nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcSpecifiedTradeAllowanceCharge)
                Next
            End If

            ' ************************************************
            ' ******* "Fälligkeitsdatum"
            ' ************************************************
            If (Not String.IsNullOrEmpty(InvoiceHeader.DueDateTime)) Or (Not String.IsNullOrEmpty(InvoiceHeader.PaymentTermsDescription)) Or (Not String.IsNullOrEmpty(Buyer.DirectDebitMandateID)) Then

                ' Payment terms are only reached when at least one of description, due date or the
                ' buyer's direct-debit mandate is filled. The block then holds just the filled
                ' ones, in that order.
                Dim nodeMcSpecifiedTradePaymentTerms2 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradePaymentTerms", NamespaceRam.NamespaceName)

                If Not String.IsNullOrEmpty(InvoiceHeader.PaymentTermsDescription) Then
                    Dim nodeMcDescription2 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "Description", NamespaceRam.NamespaceName)
                    nodeMcDescription2.InnerText = InvoiceHeader.PaymentTermsDescription
                    nodeMcSpecifiedTradePaymentTerms2.AppendChild(nodeMcDescription2)
                End If

                If Not String.IsNullOrEmpty(InvoiceHeader.DueDateTime) Then
                    Dim nodeMcDueDateDateTime As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "DueDateDateTime", NamespaceRam.NamespaceName)
                    Dim nodeMcDateTimeString11 As XmlElement = xmlDocumentX.CreateElement(NamespaceUdt.Prefix, "DateTimeString", NamespaceUdt.NamespaceName)
                    nodeMcDateTimeString11.SetAttribute("format", "102")
                    nodeMcDateTimeString11.InnerText = InvoiceHeader.DueDateTime
                    nodeMcDueDateDateTime.AppendChild(nodeMcDateTimeString11)

                    nodeMcSpecifiedTradePaymentTerms2.AppendChild(nodeMcDueDateDateTime)
                End If
                ' The mandate ID comes from the buyer model, not the invoice header, although it
                ' sits inside the header payment terms.
                If Not String.IsNullOrEmpty(Buyer.DirectDebitMandateID) Then
                    Dim nodeMcDirectDebitMandateID As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "DirectDebitMandateID", NamespaceRam.NamespaceName)
                    nodeMcDirectDebitMandateID.InnerText = Buyer.DirectDebitMandateID
                    nodeMcSpecifiedTradePaymentTerms2.AppendChild(nodeMcDirectDebitMandateID)
                End If

                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcSpecifiedTradePaymentTerms2)
            End If

            ' ************************************************
            ' ***** Summendaten "Rechnung"
            ' ************************************************
            Dim nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "SpecifiedTradeSettlementHeaderMonetarySummation", NamespaceRam.NamespaceName)
            ' All six amounts are written unconditionally, as the header strings hold them. No sum
            ' is computed here or compared with the lines, tax breakdowns or allowances.
            Dim nodeMcLineTotalAmount4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "LineTotalAmount", NamespaceRam.NamespaceName)
            nodeMcLineTotalAmount4.InnerText = InvoiceHeader.LineTotalAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcLineTotalAmount4)
            Dim nodeMcChargeTotalAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "ChargeTotalAmount", NamespaceRam.NamespaceName)
            nodeMcChargeTotalAmount.InnerText = InvoiceHeader.ChargeTotalAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcChargeTotalAmount)
            Dim nodeMcAllowanceTotalAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "AllowanceTotalAmount", NamespaceRam.NamespaceName)
            nodeMcAllowanceTotalAmount.InnerText = InvoiceHeader.AllowanceTotalAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcAllowanceTotalAmount)
            Dim nodeMcTaxBasisTotalAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TaxBasisTotalAmount", NamespaceRam.NamespaceName)
            nodeMcTaxBasisTotalAmount.InnerText = InvoiceHeader.TaxBasisTotalAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcTaxBasisTotalAmount)
            Dim nodeMcTaxTotalAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "TaxTotalAmount", NamespaceRam.NamespaceName)
            ' Only TaxTotalAmount carries a currency attribute, with the same fixed currency as
            ' InvoiceCurrencyCode.
            nodeMcTaxTotalAmount.SetAttribute("currencyID", "EUR")
            nodeMcTaxTotalAmount.InnerText = InvoiceHeader.TaxTotalAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcTaxTotalAmount)
            Dim nodeMcGrandTotalAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "GrandTotalAmount", NamespaceRam.NamespaceName)
            nodeMcGrandTotalAmount.InnerText = InvoiceHeader.GrandTotalAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcGrandTotalAmount)
            Dim nodeMcDuePayableAmount As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "DuePayableAmount", NamespaceRam.NamespaceName)
            nodeMcDuePayableAmount.InnerText = InvoiceHeader.DuePayableAmount
            nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1.AppendChild(nodeMcDuePayableAmount)

            nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcSpecifiedTradeSettlementHeaderMonetarySummation1)

            ' A referenced earlier invoice is optional, and its date is only written when its
            ' number is also present.
            If Not String.IsNullOrEmpty(_InvoiceHeader.InvoiceReferencedDocumentNumber) Then
                Dim nodeMcInvoiceReferencedDocument As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "InvoiceReferencedDocument", NamespaceRam.NamespaceName)
                Dim nodeMcIssuerAssignedID4 As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "IssuerAssignedID", NamespaceRam.NamespaceName)
                nodeMcIssuerAssignedID4.InnerText = _InvoiceHeader.InvoiceReferencedDocumentNumber
                nodeMcInvoiceReferencedDocument.AppendChild(nodeMcIssuerAssignedID4)

                If Not String.IsNullOrEmpty(_InvoiceHeader.InvoiceReferencedDocumentDate) Then
                    Dim nodeMcFormattedIssueDateTime As XmlElement = xmlDocumentX.CreateElement(NamespaceRam.Prefix, "FormattedIssueDateTime", NamespaceRam.NamespaceName)
                    ' This date element uses the qdt namespace, while the other DateTimeString
                    ' elements use udt; the qdt prefix must therefore be in Namespaces.
                    Dim nodeMcDateTimeString15 As XmlElement = xmlDocumentX.CreateElement(NamespaceQdt.Prefix, "DateTimeString", NamespaceQdt.NamespaceName)
                    nodeMcDateTimeString15.SetAttribute("format", "102")
                    nodeMcDateTimeString15.InnerText = InvoiceHeader.InvoiceReferencedDocumentDate
                    nodeMcFormattedIssueDateTime.AppendChild(nodeMcDateTimeString15)
                    nodeMcInvoiceReferencedDocument.AppendChild(nodeMcFormattedIssueDateTime)
                End If

                nodeMcApplicableHeaderTradeSettlement.AppendChild(nodeMcInvoiceReferencedDocument)
            End If

            ' Settlement is the last child of SupplyChainTradeTransaction, and the transaction is
            ' the last child of the root.
            nodeMcSupplyChainTradeTransaction.AppendChild(nodeMcApplicableHeaderTradeSettlement)

            nodeMcCrossIndustryInvoice.AppendChild(nodeMcSupplyChainTradeTransaction)

            ' The tree is only attached to the document once it is complete, so an exception
            ' earlier in the build leaves nothing for Save to write.
            xmlDocumentX.AppendChild(nodeMcCrossIndustryInvoice)

            xmlDocumentX.Save(_FilenameXml)
        Catch ex As Exception
            ' Exceptions from a missing namespace, a Nothing model or the file system all end
            ' here; the caller sees only False and the message text.
            isOK = False
            _ErrorMessage = ex.Message
        End Try


        ' The result is True only if every step, the save included, ran without an exception.
        Return isOK
    End Function

    ''' <summary>
    ''' Returns the reference unchanged when it has 140 characters or fewer, otherwise its first
    ''' 140; a 150-character value loses its last 10. For Nothing, the null-conditional yields no
    ''' length, the comparison is not True, and Nothing is returned.
    ''' </summary>
    Private Function GetPaymentReferenceString(PaymentReference As String) As String
        Dim TmpPaymentReference As String = PaymentReference

        If PaymentReference?.Length > 140 Then
            TmpPaymentReference = PaymentReference.Substring(0, 140)
        End If

        Return TmpPaymentReference
    End Function

    ''' <summary>
    ''' Returns the first namespace with Sequence 0, or Nothing if there is none. When the list is
    ''' Nothing or empty, it returns a new, unfilled model instead.
    ''' </summary>
    Private Function GetNamespaceRoot() As NamespaceModel
        Dim itm As New NamespaceModel
        If _Namespaces IsNot Nothing AndAlso _Namespaces.Any Then
            itm = _Namespaces.Where(Function(ns) ns.Sequence = 0).FirstOrDefault
        End If

        Return itm
    End Function

    ''' <summary>
    ''' Finds the first namespace whose prefix matches exactly, case included. The result follows
    ''' the same rules for Nothing and empty lists as GetNamespaceRoot.
    ''' </summary>
    Private Function GetNamespaceByPrefix(Prefix As String) As NamespaceModel
        Dim itm As New NamespaceModel
        If _Namespaces IsNot Nothing AndAlso _Namespaces.Any Then
            itm = _Namespaces.Where(Function(ns) ns.Prefix = Prefix).FirstOrDefault
        End If

        Return itm
    End Function

    ''' <summary>
    ''' Chooses the seller's exemption text for a zero rate. If the buyer is in the same country, it
    ''' returns the domestic text. If the countries differ, it returns the EC text when both parties
    ''' have a VA registration or the buyer's country is in the EC list, and the outside-EC text
    ''' otherwise. Unlike GetCategoryCode, the seller's reverse-charge switch plays no part here.
    ''' Any non-zero rate returns an empty string.
    ''' </summary>
    Private Function GetExemptionReasonText(TaxRate As Decimal) As String
        Dim TextString As String = String.Empty

        If TaxRate = 0 Then

            ' Countries are compared by plain string equality, so a case or spacing difference
            ' counts as different countries.
            If _Seller.CountryID = _Buyer.CountryID Then
                TextString = _Seller.ExemptionReasonDomestic
            Else
                ' Rechnungsempfänger ist in einem anderen EU-Land 
                If Not String.IsNullOrEmpty(_Seller.SpecifiedTaxRegistrationVA) AndAlso
                               Not String.IsNullOrEmpty(Buyer.SpecifiedTaxRegistrationVA) Then
                    TextString = _Seller.ExemptionReasonEC
                ElseIf IsCountryIdFromEC(_Buyer.CountryID) Then
                    TextString = _Seller.ExemptionReasonEC
                Else
                    TextString = _Seller.ExemptionReasonOutsideEC
                End If
            End If
        End If

        Return TextString
    End Function

    ''' <summary>
    ''' Maps a rate to a category code. Non-zero rates get the default code. For a zero rate, the
    ''' same country gives the exemption code. Different countries with both VA registrations and
    ''' the seller's reverse-charge switch on give the reverse-charge code. Otherwise, a buyer
    ''' country in the EC list gives the exemption code, and any other buyer country gives the
    ''' export code.
    ''' </summary>
    Private Function GetCategoryCode(TaxRate As Decimal) As String
        Dim CodeString As String = String.Empty

        CodeString = _cCategoryCodeDefault
        If TaxRate = 0 Then

            If _Seller.CountryID = _Buyer.CountryID Then
                CodeString = _cCategoryCodeExemption
            Else
                ' Rechnungsempfänger ist in einem anderen EU-Land 
                If (Not String.IsNullOrEmpty(_Seller.SpecifiedTaxRegistrationVA) AndAlso
                               Not String.IsNullOrEmpty(Buyer.SpecifiedTaxRegistrationVA)) And
                   _Seller.WithReverseCharge Then
                    ' For example, with rate 0 and seller DE: buyer AT with both VA IDs and
                    ' WithReverseCharge True gives K. The same with WithReverseCharge False falls
                    ' through to the list check and gives E. Buyer CH without a VA ID gives G.
                    CodeString = _cCategoryCodeReverseCharge
                ElseIf IsCountryIdFromEC(_Buyer.CountryID) Then
                    CodeString = _cCategoryCodeExemption
                Else
                    CodeString = _cCategoryCodeExportOutsideEC
                End If

            End If
        End If

        Return CodeString
    End Function

    ''' <summary>
    ''' Checks membership in a fixed list of 27 two-letter country codes, rebuilt on every call. The
    ''' match is exact and case-sensitive, so "de" or a code with surrounding spaces returns False.
    ''' </summary>
    Private Function IsCountryIdFromEC(CountryId As String) As Boolean
        Dim CheckListOfEC As New List(Of String) From {"DE","AT","NL","BE","LU","FR","ES","PT","IT","MT",
                                                       "GR","EE","CY","BG","HU","SK","RO","SI","HR","CZ",
                                                       "PL","LT","LV","DK","FI","SE","IE"}

        Return CheckListOfEC.Contains(CountryId)
    End Function


End Class
