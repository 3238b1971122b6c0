Namespace Global.PdfFileZugferd

    ''' <summary>
    ''' Turns the temporary PDF of an invoice sheet into a ZUGFeRD/Factur-X PDF/A-3b: the pages of
    ''' FilenamePdfTemp are copied, FilenameXml is embedded as the associated file factur-x.xml and
    ''' the XMP metadata declares PDF/A-3b with the Factur-X extension schema. Set the three file
    ''' names, then call CreatePdfFile; every failure is thrown.
    ''' </summary>
    Public Class CreatePdfFileZugferd

        ''' <summary>
        ''' Factur-X fixes the name of the embedded file; the XMP metadata repeats it.
        ''' </summary>
        Private Const _cAttachmentName As String = "factur-x.xml"
        Private Const _cAttachmentDescription As String = "E-Rechnung im Format ZUGFeRD / Factur-X"
        Private Const _cDocumentType As String = "INVOICE"
        Private Const _cVersion As String = "1.0"
        ''' <summary>
        ''' FacturX.XmlFile writes the guideline ID urn:cen.eu:en16931:2017 into the XML of a
        ''' ZUGFeRD PDF, which is the profile EN 16931.
        ''' </summary>
        Private Const _cConformanceLevel As String = "EN 16931"
        ''' <summary>
        ''' PDFsharp carries the sRGB profile it uses for its own PDF/A output intent as this resource.
        ''' </summary>
        Private Const _cIccProfileResource As String = "PdfSharp.Resources.sRGB2014.icc"
        Private Const _cIccProfileName As String = "sRGB IEC61966-2.1"

        Private Const _cErrorNoIccProfile As String = "Das sRGB-Farbprofil für PDF/A wurde in PDFsharp nicht gefunden."
        Private Const _cErrorNoTrailer As String = "Die PDF-Datei hat keinen lesbaren Trailer."

        Public Property FilenamePdfTemp As String
        Public Property FilenamePdfZugferd As String
        Public Property FilenameXml As String

        ''' <summary>
        ''' Writes FilenamePdfZugferd only at the very end, so a failure leaves no file from this call.
        ''' </summary>
        Public Sub CreatePdfFile()

            Dim pdfBytes As Byte()

            Using document As New PdfSharp.Pdf.PdfDocument()
                Using source As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(FilenamePdfTemp, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    For Each page As PdfSharp.Pdf.PdfPage In source.Pages
                        document.AddPage(page)
                    Next
                End Using

                AddOutputIntent(document)
                AddInvoiceXml(document)

                Using stream As New IO.MemoryStream()
                    document.Save(stream, False)
                    pdfBytes = stream.ToArray()
                End Using

                pdfBytes = AppendMetadataUpdate(document, pdfBytes)
            End Using

            IO.File.WriteAllBytes(FilenamePdfZugferd, pdfBytes)
        End Sub

        ''' <summary>
        ''' PDF/A needs an output intent for the device colours of the copied pages: sRGB, the colour
        ''' space of screen and office documents.
        ''' </summary>
        Private Sub AddOutputIntent(document As PdfSharp.Pdf.PdfDocument)

            Dim profileBytes As Byte()

            Using profile As IO.Stream = GetType(PdfSharp.Pdf.PdfDocument).Assembly.GetManifestResourceStream(_cIccProfileResource)
                If profile Is Nothing Then
                    Throw New Exception(_cErrorNoIccProfile)
                End If
                Using memory As New IO.MemoryStream()
                    profile.CopyTo(memory)
                    profileBytes = memory.ToArray()
                End Using
            End Using

            Dim iccProfile As New PdfSharp.Pdf.PdfDictionary(document)
            iccProfile.Elements.SetInteger("/N", 3)
            iccProfile.CreateStream(profileBytes)
            document.Internals.AddObject(iccProfile)

            Dim outputIntent As New PdfSharp.Pdf.PdfDictionary(document)
            outputIntent.Elements.SetName("/Type", "/OutputIntent")
            outputIntent.Elements.SetName("/S", "/GTS_PDFA1")
            outputIntent.Elements.SetString("/OutputConditionIdentifier", _cIccProfileName)
            outputIntent.Elements.SetString("/Info", _cIccProfileName)
            outputIntent.Elements.SetString("/RegistryName", "http://www.color.org")
            outputIntent.Elements.SetReference("/DestOutputProfile", iccProfile)

            document.Internals.Catalog.Elements.Add("/OutputIntents", New PdfSharp.Pdf.PdfArray(document, outputIntent))
        End Sub

        ''' <summary>
        ''' PDFsharp builds the file specification (/F, /UF), the embedded file stream with its
        ''' /Params and the entry in the catalog's /EmbeddedFiles name tree; the keys PDF/A-3 adds
        ''' for an associated file are set on them here, and the file is listed in the catalog's /AF.
        ''' </summary>
        Private Sub AddInvoiceXml(document As PdfSharp.Pdf.PdfDocument)

            ' The bytes are read here because PDFsharp's AddEmbeddedFile(name, path) leaves its file
            ' stream open, and the caller deletes the XML file afterwards.
            document.AddEmbeddedFile(_cAttachmentName, New IO.MemoryStream(IO.File.ReadAllBytes(FilenameXml)))

            ' The new document holds no other embedded file: the name tree is (factur-x.xml) ref.
            Dim embeddedFiles As PdfSharp.Pdf.PdfDictionary = document.Internals.Catalog.Elements.GetDictionary("/Names").Elements.GetDictionary("/EmbeddedFiles")
            Dim fileSpecification As PdfSharp.Pdf.PdfDictionary = embeddedFiles.Elements.GetArray("/Names").Elements.GetDictionary(1)
            fileSpecification.Elements.SetName("/AFRelationship", "/Data")
            fileSpecification.Elements.SetString("/Desc", _cAttachmentDescription)
            ' PDFsharp writes the slash inside the name as #2F: /text#2Fxml.
            fileSpecification.Elements.GetDictionary("/EF").Elements.GetDictionary("/F").Elements.SetName("/Subtype", "/text/xml")

            document.Internals.Catalog.Elements.Add("/AF", New PdfSharp.Pdf.PdfArray(document, fileSpecification.Reference))
        End Sub

        ''' <summary>
        ''' PDFsharp 6.2.4 sets the catalog's /Metadata to XMP of its own on every save, without the
        ''' PDF/A-3 and Factur-X entries (SetPdfA would declare PDF/A-1a and tag the document for
        ''' accessibility). So the saved file gets an incremental update that redefines that metadata
        ''' object with the XMP from CreateXmp; the earlier revision stays in the file unused.
        ''' </summary>
        Private Function AppendMetadataUpdate(document As PdfSharp.Pdf.PdfDocument, pdfBytes As Byte()) As Byte()

            Dim metadataNumber As Integer = document.Internals.Catalog.Elements.GetReference("/Metadata").ObjectNumber
            Dim xmpBytes As Byte() = Text.Encoding.UTF8.GetBytes(CreateXmp(document.Info))

            ' The update's trailer repeats the last one (/Size, /Root, /Info, /ID) and points to the
            ' cross-reference table it follows. Trailer and startxref are ASCII; the text of the
            ' binary parts in between is never used.
            Dim pdfText As String = Text.Encoding.ASCII.GetString(pdfBytes)
            Dim startxrefIndex As Integer = pdfText.LastIndexOf("startxref")
            Dim trailerIndex As Integer = If(startxrefIndex < 0, -1, pdfText.LastIndexOf("trailer", startxrefIndex))
            If trailerIndex < 0 Then
                Throw New Exception(_cErrorNoTrailer)
            End If
            Dim trailerStart As Integer = pdfText.IndexOf("<<", trailerIndex)
            Dim trailerEnd As Integer = pdfText.LastIndexOf(">>", startxrefIndex)
            Dim previousXref As Long = CLng(pdfText.Substring(startxrefIndex + "startxref".Length).Trim().Split(Chr(10), Chr(13))(0))
            Dim trailer As String = pdfText.Substring(trailerStart, trailerEnd - trailerStart) & "/Prev " & previousXref & ">>"

            Using stream As New IO.MemoryStream()
                stream.Write(pdfBytes, 0, pdfBytes.Length)
                WriteAscii(stream, vbLf)

                Dim metadataOffset As Long = stream.Position
                WriteAscii(stream, metadataNumber & " 0 obj" & vbLf & "<</Type/Metadata/Subtype/XML/Length " & xmpBytes.Length & ">>" & vbLf & "stream" & vbLf)
                stream.Write(xmpBytes, 0, xmpBytes.Length)
                WriteAscii(stream, vbLf & "endstream" & vbLf & "endobj" & vbLf)

                Dim xrefOffset As Long = stream.Position
                WriteAscii(stream, "xref" & vbLf & metadataNumber & " 1" & vbLf & metadataOffset.ToString("D10") & " 00000 n" & vbCrLf)
                WriteAscii(stream, "trailer" & vbLf & trailer & vbLf & "startxref" & vbLf & xrefOffset & vbLf & "%%EOF" & vbLf)

                Return stream.ToArray()
            End Using
        End Function

        Private Sub WriteAscii(stream As IO.Stream, value As String)
            Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(value)
            stream.Write(bytes, 0, bytes.Length)
        End Sub

        ''' <summary>
        ''' XMP for PDF/A-3b with the Factur-X extension schema and its values. Producer, creator tool
        ''' and creation date repeat the document information dictionary, as PDF/A requires.
        ''' </summary>
        Private Function CreateXmp(info As PdfSharp.Pdf.PdfDocumentInformation) As String

            Dim createDate As String = info.CreationDate.ToString("yyyy-MM-dd'T'HH:mm:sszzz", Globalization.CultureInfo.InvariantCulture)

            Dim xmpMeta = <x:xmpmeta xmlns:x="adobe:ns:meta/">
                              <rdf:RDF xmlns:rdf="http://www.w3.org/1999/02/22-rdf-syntax-ns#">
                                  <rdf:Description rdf:about="" xmlns:pdfaid="http://www.aiim.org/pdfa/ns/id/">
                                      <pdfaid:part>3</pdfaid:part>
                                      <pdfaid:conformance>B</pdfaid:conformance>
                                  </rdf:Description>
                                  <rdf:Description rdf:about="" xmlns:pdf="http://ns.adobe.com/pdf/1.3/">
                                      <pdf:Producer><%= info.Producer %></pdf:Producer>
                                  </rdf:Description>
                                  <rdf:Description rdf:about="" xmlns:xmp="http://ns.adobe.com/xap/1.0/">
                                      <xmp:CreatorTool><%= info.Creator %></xmp:CreatorTool>
                                      <xmp:CreateDate><%= createDate %></xmp:CreateDate>
                                  </rdf:Description>
                                  <rdf:Description rdf:about=""
                                      xmlns:pdfaExtension="http://www.aiim.org/pdfa/ns/extension/"
                                      xmlns:pdfaSchema="http://www.aiim.org/pdfa/ns/schema#"
                                      xmlns:pdfaProperty="http://www.aiim.org/pdfa/ns/property#">
                                      <pdfaExtension:schemas>
                                          <rdf:Bag>
                                              <rdf:li rdf:parseType="Resource">
                                                  <pdfaSchema:schema>Factur-X PDFA Extension Schema</pdfaSchema:schema>
                                                  <pdfaSchema:namespaceURI>urn:factur-x:pdfa:CrossIndustryDocument:invoice:1p0#</pdfaSchema:namespaceURI>
                                                  <pdfaSchema:prefix>fx</pdfaSchema:prefix>
                                                  <pdfaSchema:property>
                                                      <rdf:Seq>
                                                          <rdf:li rdf:parseType="Resource">
                                                              <pdfaProperty:name>DocumentFileName</pdfaProperty:name>
                                                              <pdfaProperty:valueType>Text</pdfaProperty:valueType>
                                                              <pdfaProperty:category>external</pdfaProperty:category>
                                                              <pdfaProperty:description>The name of the embedded XML document</pdfaProperty:description>
                                                          </rdf:li>
                                                          <rdf:li rdf:parseType="Resource">
                                                              <pdfaProperty:name>DocumentType</pdfaProperty:name>
                                                              <pdfaProperty:valueType>Text</pdfaProperty:valueType>
                                                              <pdfaProperty:category>external</pdfaProperty:category>
                                                              <pdfaProperty:description>The type of the hybrid document in capital letters, e.g. INVOICE or ORDER</pdfaProperty:description>
                                                          </rdf:li>
                                                          <rdf:li rdf:parseType="Resource">
                                                              <pdfaProperty:name>Version</pdfaProperty:name>
                                                              <pdfaProperty:valueType>Text</pdfaProperty:valueType>
                                                              <pdfaProperty:category>external</pdfaProperty:category>
                                                              <pdfaProperty:description>The actual version of the standard applying to the embedded XML document</pdfaProperty:description>
                                                          </rdf:li>
                                                          <rdf:li rdf:parseType="Resource">
                                                              <pdfaProperty:name>ConformanceLevel</pdfaProperty:name>
                                                              <pdfaProperty:valueType>Text</pdfaProperty:valueType>
                                                              <pdfaProperty:category>external</pdfaProperty:category>
                                                              <pdfaProperty:description>The conformance level of the embedded XML document</pdfaProperty:description>
                                                          </rdf:li>
                                                      </rdf:Seq>
                                                  </pdfaSchema:property>
                                              </rdf:li>
                                          </rdf:Bag>
                                      </pdfaExtension:schemas>
                                  </rdf:Description>
                                  <rdf:Description rdf:about="" xmlns:fx="urn:factur-x:pdfa:CrossIndustryDocument:invoice:1p0#">
                                      <fx:DocumentFileName><%= _cAttachmentName %></fx:DocumentFileName>
                                      <fx:DocumentType><%= _cDocumentType %></fx:DocumentType>
                                      <fx:Version><%= _cVersion %></fx:Version>
                                      <fx:ConformanceLevel><%= _cConformanceLevel %></fx:ConformanceLevel>
                                  </rdf:Description>
                              </rdf:RDF>
                          </x:xmpmeta>

            ' The packet header's begin attribute holds the byte order mark (U+FEFF).
            Return "<?xpacket begin=""" & ChrW(&HFEFF) & """ id=""W5M0MpCehiHzreSzNTczkc9d""?>" & vbLf &
                xmpMeta.ToString() & vbLf &
                "<?xpacket end=""w""?>"
        End Function

    End Class

End Namespace
