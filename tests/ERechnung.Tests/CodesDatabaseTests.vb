''' <summary>
''' The codes database E_Rechnung_Codes.accdb that ships beside the add-in's assembly, read as the
''' add-in reads it.
''' </summary>
Public Class CodesDatabaseTests

    ''' <summary>
    ''' The unit codes that the check form offers for the invoice positions.
    ''' </summary>
    <Fact>
    Public Sub UnitCodesAreReadFromTheShippedCodesDatabase()
        Dim UnitCodes = New ZugferdUnitCodeRepository().GetAllZugferdUnitCodes()

        Assert.Equal("Stück", UnitCodes.Single(Function(UnitCode) UnitCode.Code = "C62").Name)
        Assert.Equal("Stunde", UnitCodes.Single(Function(UnitCode) UnitCode.Code = "HUR").Name)
    End Sub

    ''' <summary>
    ''' As PrepareEInvoice reads them for the invoice XML: only the mandatory namespaces, the root
    ''' namespace (sequence 0) first.
    ''' </summary>
    <Fact>
    Public Sub MandatoryNamespacesComeInTheirOrderWithTheRootFirst()
        Dim Namespaces = New FacturX.NamespaceRepositoryAccess(Functions.GetConnectionStringAccessZugferdCodes).GetAllMandatoryNamespaces()

        Assert.Equal({"rsm", "qdt", "ram", "udt"}, Namespaces.Select(Function(Item) Item.Prefix))
        Assert.Equal("urn:un:unece:uncefact:data:standard:CrossIndustryInvoice:100", Namespaces(0).NamespaceName)
    End Sub

End Class
