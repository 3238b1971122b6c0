Imports FacturX

Public Class XmlFileTests
    ''' <summary>
    ''' The namespace fields serve two purposes: they build the prefix list and they query the
    ''' written document. Writer and assertions therefore rely on the same URIs.
    ''' </summary>
    Private Shared ReadOnly Rsm As XNamespace = "urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100"
    Private Shared ReadOnly Ram As XNamespace = "urn:un:unece:uncefact:data:standard:ReusableAggregateBusinessInformationEntity:100"

    ''' <summary>
    ''' Friend Shared, so other test classes in the assembly can reuse the list. The rsm and ram
    ''' entries take their URIs from the fields above. Sequence numbers the four entries 0 to 3 in
    ''' list order.
    ''' </summary>
    Friend Shared Function CrossIndustryNamespaces() As List(Of NamespaceModel)
        Return New List(Of NamespaceModel) From {
            New NamespaceModel With {.Prefix = "rsm", .NamespaceName = Rsm.NamespaceName, .Sequence = 0},
            New NamespaceModel With {.Prefix = "qdt", .NamespaceName = "urn:un:unece:uncefact:data:standard:QualifiedDataType:100", .Sequence = 1},
            New NamespaceModel With {.Prefix = "ram", .NamespaceName = Ram.NamespaceName, .Sequence = 2},
            New NamespaceModel With {.Prefix = "udt", .NamespaceName = "urn:un:unece:uncefact:data:standard:UnqualifiedDataType:100", .Sequence = 3}}
    End Function

    ''' <summary>
    ''' Quantity is fixed at 2.0000, so callers pass a total of twice the price, for example 2 ×
    ''' 100.00 = 200.00. The percent string uses the invariant culture, so 19D always becomes
    ''' "19.00" and never a comma form like "19,00".
    ''' </summary>
    Private Shared Function Position(id As String, text As String, price As String, rate As Decimal, total As String) As InvoicePositionModel
        Return New InvoicePositionModel With {.PositionId = id, .PositionText = text, .NetProductTradePrice = price,
            .BilledQuantity = "2.0000", .UnitCode = "C62", .TaxRate = rate, .TaxRatePercent = rate.ToString("0.00", Globalization.CultureInfo.InvariantCulture), .TotalAmount = total}
    End Function

    <Fact>
    Public Sub InvoiceWithTwoTaxRatesHoldsPartiesPositionsTaxesAndTotals()
        ' A GUID file name in the temp folder keeps parallel or repeated runs from sharing a file.
        Dim xmlPath = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        Dim xml As New XmlFile With {
            .FilenameXml = xmlPath,
            .Namespaces = CrossIndustryNamespaces(),
            .TypeCode = "380",
            .Seller = New TradePartyModel With {.TradePartyName = "Muster GmbH", .PostcodeCode = "10115", .CityName = "Berlin", .CountryID = "DE", .SpecifiedTaxRegistrationVA = "DE123456789"},
            .Buyer = New TradePartyModel With {.TradePartyName = "Kunde AG", .PostcodeCode = "80331", .CityName = "München", .CountryID = "DE"},
            .ShipTo = New TradePartyModel,
            .InvoiceHeader = New InvoiceHeaderModel With {.InvoiceNumber = "R-2026-001", .InvoiceDate = "20261215", .LineTotalAmount = "300.00",
                .ChargeTotalAmount = "0.00", .AllowanceTotalAmount = "0.00", .TaxBasisTotalAmount = "300.00", .TaxTotalAmount = "33.00",
                .GrandTotalAmount = "333.00", .DuePayableAmount = "333.00"},
            .InvoicePositions = New List(Of InvoicePositionModel) From {
                Position("1", "Beratung", "100.00", 19D, "200.00"), Position("2", "Buch", "50.00", 7D, "100.00")},
            .InvoiceTaxes = New List(Of InvoiceTaxModel) From {
                New InvoiceTaxModel With {.TaxBasisAmount = "200.00", .TaxCalculatedAmount = "38.00", .TaxRate = 19D, .TaxRatePercent = "19.00"},
                New InvoiceTaxModel With {.TaxBasisAmount = "100.00", .TaxCalculatedAmount = "7.00", .TaxRate = 7D, .TaxRatePercent = "7.00"}}}

        ' CreateXmlFile returns a Boolean, and on False its ErrorMessage becomes the assertion
        ' message.
        Assert.True(xml.CreateXmlFile(), xml.ErrorMessage)

        Dim doc = XDocument.Load(xmlPath)
        ' XDocument.Load has already read the file into memory, so it can be deleted before the
        ' checks.
        File.Delete(xmlPath)
        Assert.Equal(Rsm + "CrossIndustryInvoice", doc.Root.Name)
        ' Single() throws on zero or several matches, so this requires exactly one direct Name
        ' child under the seller party.
        Assert.Equal("Muster GmbH", doc.Descendants(Ram + "SellerTradeParty").Elements(Ram + "Name").Single().Value)
        Assert.Equal("Kunde AG", doc.Descendants(Ram + "BuyerTradeParty").Elements(Ram + "Name").Single().Value)
        ' The sequence comparison is ordered, so the products must appear in the order of
        ' InvoicePositions.
        Assert.Equal({"Beratung", "Buch"}, doc.Descendants(Ram + "SpecifiedTradeProduct").Select(Function(p) p.Element(Ram + "Name").Value))
        ' Elements limits the result to direct children of the header settlement. Any
        ' ApplicableTradeTax nested deeper is not counted.
        Dim taxes = doc.Descendants(Ram + "ApplicableHeaderTradeSettlement").Elements(Ram + "ApplicableTradeTax").ToList()
        ' 200.00 × 19% = 38.00 and 100.00 × 7% = 7.00, in the order of InvoiceTaxes.
        Assert.Equal({"38.00", "7.00"}, taxes.Select(Function(t) t.Element(Ram + "CalculatedAmount").Value))
        ' Neither tax model sets a category, yet "S" is expected for both rates.
        Assert.Equal({"S", "S"}, taxes.Select(Function(t) t.Element(Ram + "CategoryCode").Value))
        Assert.Equal("333.00", doc.Descendants(Ram + "GrandTotalAmount").Single().Value)
        ' The ID element carries the ram namespace even though its parent ExchangedDocument is in
        ' rsm.
        Assert.Equal("R-2026-001", doc.Root.Element(Rsm + "ExchangedDocument").Element(Ram + "ID").Value)
    End Sub
End Class
