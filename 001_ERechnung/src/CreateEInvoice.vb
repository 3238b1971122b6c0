' Builds an electronic invoice from the data set on its properties, either as a bare XML file or
' as a PDF with the XML embedded. Callers fill Seller, Buyer, the header, positions, taxes,
' allowances and namespaces first; CreateXmlFile then copies all of them into a FacturX.XmlFile
' and writes the XML. CreateZugferdInvoice writes that XML into the temp directory and passes it,
' with FilenamePdfTemp, to PdfFileZugferd to produce FilenamePdfZugferd. A failure shows as a
' False result, with the reason in ErrorMessage.
Imports FacturX
Imports PdfFileZugferd

Public Class CreateEInvoice
    ''' <summary>
    ''' Set once in New from GetTempDirectory; CreateZugferdInvoice writes its intermediate XML
    ''' here.
    ''' </summary>
    Private _TempPath As String
    Private _IsXInvoice As Boolean
    Private _BuyerReference As String
    Private _Seller As TradePartyModel
    Private _Buyer As TradePartyModel
    Private _ShipTo As TradePartyModel
    Private _InvoiceHeader As FacturX.InvoiceHeaderModel
    Private _InvoiceTaxes As List(Of FacturX.InvoiceTaxModel)
    Private _InvoicePositions As List(Of FacturX.InvoicePositionModel)
    Private _AllowanceCharges As List(Of FacturX.AllowanceChargeModel)
    Private _FilenamePdfTemp As String
    Private _FilenamePdfZugferd As String
    Private _Namespaces As List(Of FacturX.NamespaceModel)
    Private _InvoiceType As Enums.enZugferdDocumentType
    Private _ErrorMessage As String

    Property IsXInvoice As Boolean
        Set(value As Boolean)
            _IsXInvoice = value
        End Set
        Get
            Return _IsXInvoice
        End Get
    End Property

    Property BuyerReference As String
        Set(value As String)
            _BuyerReference = value
        End Set
        Get
            Return _BuyerReference
        End Get
    End Property

    Property Seller As TradePartyModel
        Set(value As TradePartyModel)
            _Seller = value
        End Set
        Get
            Return _Seller
        End Get
    End Property

    Property Buyer As TradePartyModel
        Set(value As TradePartyModel)
            _Buyer = value
        End Set
        Get
            Return _Buyer
        End Get
    End Property

    Property ShipTo As TradePartyModel
        Set(value As TradePartyModel)
            _ShipTo = value
        End Set
        Get
            Return _ShipTo
        End Get
    End Property

    Property InvoiceHeader As InvoiceHeaderModel
        Set(value As InvoiceHeaderModel)
            _InvoiceHeader = value
        End Set
        Get
            Return _InvoiceHeader
        End Get
    End Property

    Property InvoiceTaxes As List(Of InvoiceTaxModel)
        Set(value As List(Of InvoiceTaxModel))
            _InvoiceTaxes = value
        End Set
        Get
            Return _InvoiceTaxes
        End Get
    End Property

    Property InvoicePositions As List(Of InvoicePositionModel)
        Set(value As List(Of InvoicePositionModel))
            _InvoicePositions = value
        End Set
        Get
            Return _InvoicePositions
        End Get
    End Property

    Property AllowanceCharges As List(Of AllowanceChargeModel)
        Set(value As List(Of AllowanceChargeModel))
            _AllowanceCharges = value
        End Set
        Get
            Return _AllowanceCharges
        End Get
    End Property

    Property FilenamePdfTemp As String
        Set(value As String)
            _FilenamePdfTemp = value
        End Set
        Get
            Return _FilenamePdfTemp
        End Get
    End Property

    Property FilenamePdfZugferd As String
        Set(value As String)
            _FilenamePdfZugferd = value
        End Set
        Get
            Return _FilenamePdfZugferd
        End Get
    End Property

    Property Namespaces As List(Of NamespaceModel)
        Set(value As List(Of NamespaceModel))
            _Namespaces = value
        End Set
        Get
            Return _Namespaces
        End Get
    End Property

    ''' <summary>
    ''' Exposed as Integer but stored as enZugferdDocumentType, so 0 means Invoice and 1 means
    ''' Credit. GetTypeCode maps any other number to an invoice.
    ''' </summary>
    Property InvoiceType As Integer
        Get
            Return _InvoiceType
        End Get
        Set(value As Integer)
            _InvoiceType = value
        End Set
    End Property

    ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    Public Sub New()
        _TempPath = GetTempDirectory()
    End Sub

    ''' <summary>
    ''' Returns True only after both the XML step and the PDF step succeed. If either step returns
    ''' False, control falls out of the Try and the function returns its default False. factur-x.xml
    ''' is then left in the temp directory, and ErrorMessage holds the failing step's message.
    ''' </summary>
    Public Function CreateZugferdInvoice() As Boolean

        Try
            Dim xmlFilename As String = IO.Path.Combine(_TempPath, "factur-x.xml")
            ' create XML - file
            If CreateXmlFile(xmlFilename, _Namespaces) Then
                ' create PDF/A-3 file
                If PreparePdfFileZugferd(xmlFilename) Then
                    ' Both temp files are passed to DeleteTempFile only on success, after the PDF
                    ' step has used them.
                    DeleteTempFile(xmlFilename)
                    DeleteTempFile(_FilenamePdfTemp)
                    Return True
                End If
            End If

        Catch ex As Exception
            CreateZugferdInvoice = False
            _ErrorMessage = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Writes only the XML, to the caller's path, with no PDF. The XML depends on IsXInvoice, which
    ''' this method does not set, so the caller must set it first. A False result carries XmlFile's
    ''' message in ErrorMessage.
    ''' </summary>
    Public Function CreateXInvoice(ByVal XmlFilename As String) As Boolean

        Try
            If CreateXmlFile(XmlFilename, _Namespaces) Then
                Return True
            End If

        Catch ex As Exception
            CreateXInvoice = False
            _ErrorMessage = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Hands the current property values to XmlFile as they are, including any left Nothing, so
    ''' every needed property must be set before either public Create method runs. Only a failed
    ''' write copies XmlFile's ErrorMessage.
    ''' </summary>
    Private Function CreateXmlFile(ByVal xmlFilename As String, namespaces As List(Of NamespaceModel)) As Boolean

        Dim clsXml As FacturX.XmlFile

        clsXml = New FacturX.XmlFile()
        clsXml.FilenameXml = xmlFilename
        clsXml.Namespaces = namespaces
        clsXml.InvoiceHeader = _InvoiceHeader
        clsXml.InvoicePositions = _InvoicePositions
        clsXml.InvoiceTaxes = _InvoiceTaxes
        clsXml.AllowanceCharges = _AllowanceCharges
        clsXml.TypeCode = GetTypeCode()
        clsXml.BuyerReferenceValue = _BuyerReference
        clsXml.IsXInvoice = _IsXInvoice
        clsXml.Buyer = _Buyer
        clsXml.Seller = _Seller
        clsXml.ShipTo = _ShipTo

        CreateXmlFile = clsXml.CreateXmlFile

        If CreateXmlFile = False Then
            _ErrorMessage = clsXml.ErrorMessage
        End If

        clsXml = Nothing
    End Function

    ''' <summary>
    ''' Example: InvoiceType = 1 matches Credit and yields "381"; 0, or an out-of-range value such
    ''' as 5, yields "380".
    ''' </summary>
    Private Function GetTypeCode() As String

        Select Case Me._InvoiceType

            Case Enums.enZugferdDocumentType.Invoice

                GetTypeCode = "380"

            Case Enums.enZugferdDocumentType.Credit

                GetTypeCode = "381"

            Case Else

                GetTypeCode = "380"

        End Select

    End Function

    ''' <summary>
    ''' Result starts True and turns False only if CreatePdfFile throws. Nothing CreatePdfFile might
    ''' return is checked, so only an exception marks failure.
    ''' </summary>
    Private Function PreparePdfFileZugferd(ByVal xmlFilename As String) As Boolean
        Dim Result As Boolean = True


        Dim clsPdfZugferd As New PdfFileZugferd.CreatePdfFileZugferd

        Try

            clsPdfZugferd.FilenamePdfTemp = _FilenamePdfTemp
            clsPdfZugferd.FilenamePdfZugferd = _FilenamePdfZugferd
            clsPdfZugferd.FilenameXml = xmlFilename

            clsPdfZugferd.CreatePdfFile()

        Catch ex As Exception
            Result = False
            _ErrorMessage = ex.Message
        End Try

        Return Result

    End Function
End Class
