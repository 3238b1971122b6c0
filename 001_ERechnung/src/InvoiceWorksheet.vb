' Reads invoice data from the workbook and sheet that were active when an instance was created,
' and exports that sheet as a PDF. GetValuesFromNamedRanges maps the sheet's named ranges onto
' RangeValueModel entries grouped by enRangeType. The address-based methods read a single cell, a
' sum, a raw value array or a vertical address block, which GetValuesFromRangeArea parses into a
' RecipientModel with regular expressions. GetConstantValueByExcelName reads workbook-level names
' through GetIndexOfNamedRange. Every method works on the three Excel references set in the
' constructor, so an instance stays on its original sheet even after the user switches sheets.
Imports System.Text.RegularExpressions

Public Class InvoiceWorksheet


    ''' <summary>
    ''' Used only to reach WorksheetFunction.Sum in GetSumValueFromRangeByAddress.
    ''' </summary>
    Private _app As Microsoft.Office.Interop.Excel.Application
    ''' <summary>
    ''' Every read, select and export runs against this sheet; those methods throw
    ''' _cErrorNoWorksheet when it is Nothing, except SelectRangeByAddress, which then does nothing.
    ''' </summary>
    Private _wsh As Microsoft.Office.Interop.Excel.Worksheet
    ''' <summary>
    ''' Source of the workbook-level names searched by GetConstantValueByExcelName and
    ''' GetIndexOfNamedRange.
    ''' </summary>
    Private _wb As Microsoft.Office.Interop.Excel.Workbook
    Private Const _cFirstCell As String = "A1"
    Private Const _cErrorNoWorksheet As String = "Es wurde kein Tabellenblatt übergeben."
    Private Const _cErrorNoWorkbook As String = "Es wurde keine Arbeitsmappe übergeben."

    ''' <summary>
    ''' Takes the active workbook and sheet once, at construction, so a new instance is needed to
    ''' work on a sheet activated later.
    ''' </summary>
    Public Sub New()
        _app = Globals.ThisAddIn.Application
        _wb = Globals.ThisAddIn.Application.ActiveWorkbook
        ' ActiveSheet is typed Object, so this assignment is a runtime conversion that needs the
        ' active sheet to be a worksheet.
        _wsh = _wb.ActiveSheet
    End Sub

    ''' <summary>
    ''' Gets the values from named ranges.
    ''' </summary>
    ''' <returns>List(Of RangeValueModel)</returns>
    Public Function GetValuesFromNamedRanges() As List(Of RangeValueModel)
        ' Holds one entry for each name that passes the reference check, in the order of the
        ' sheet's Names collection.
        Dim _rangeValueList As New List(Of RangeValueModel)
        ' Only names scoped to this sheet are visited, not the workbook-level names used by
        ' GetConstantValueByExcelName.
        For Each _name As Microsoft.Office.Interop.Excel.Name In _wsh.Names
            ' #BEZUG! is the German Excel reference error, which shows up in names that point at
            ' deleted cells; those names are skipped because RefersToRange cannot resolve them.
            If _name.RefersToLocal.Contains("#BEZUG!") = False Then

                Dim _range As Microsoft.Office.Interop.Excel.Range = _name.RefersToRange

                ' The stripped name is lower-cased before the Select Case, so a name is matched
                ' whatever its capitalisation.
                Dim _namedRange As String = GetNamedRangeNameWithoutWorksheet(_name.NameLocal)
                ' Names that match no case keep this default model and are still added to the
                ' list. The same holds for zuschlag1_basis, whose case is empty.
                Dim _rangeValueModel As RangeValueModel = New RangeValueModel

                Select Case _namedRange.ToLower
                    Case "kundennummer"
                        ' Kundennummer, Name, Lieferantenkennung and Bankbezeichnung store
                        ' Range.Value, the cell's underlying value, so a number stays a number.
                        ' Most later cases store Range.Text, the string as formatted on the sheet,
                        ' so a value such as 12.5 formatted with two decimals arrives as the
                        ' displayed text.
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "Kundennummer",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Value()
                        }
                    Case "kundennamestart"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "Name",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Value()
                        }
                    Case "lieferantenkennung"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "Lieferantenkennung",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Value()
                        }
                    Case "bankbezeichnung"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "Bankbezeichnung",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Value()
                        }
                    Case "iban"
                        ' Only the IBAN and BIC cases use Value, and they strip the label and
                        ' colon, so "IBAN: X" becomes "X". An empty cell gives an empty string.
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "IBAN",
                            .RangeAddress = _range.Address(),
                            .RangeValue = Convert.ToString(_range.Value).Replace("IBAN", String.Empty).Replace(":", String.Empty).Trim
                        }
                    Case "bic"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "BIC",
                            .RangeAddress = _range.Address(),
                            .RangeValue = Convert.ToString(_range.Value).Replace("BIC", String.Empty).Replace(":", String.Empty).Trim
                        }
                    Case "umsatzsteuerid"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "UmsatzsteuerID",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "mandatsreferenz"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.Recipient,
                            .RangeProperty = "Mandatsreferenz",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    ' Delivery recipient and delivery address go into the DeliverTo group, apart
                    ' from the Recipient entries above.
                    Case "leistungsempfänger"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.DeliverTo,
                            .RangeProperty = "Leistungsempfänger",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "lieferanschrift"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.DeliverTo,
                            .RangeProperty = "Lieferanschrift",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    ' Header fields, including dates and all amounts below, are taken as display
                    ' text, so their format depends on the cell formatting.
                    Case "bemerkung"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Bemerkung",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "rechnungsdatum"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Rechnungsdatum",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "rechnungsnummer"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Rechnungsnummer",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "bestellnummer"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Bestellnummer",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "verwendungszweck"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Verwendungszweck",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "fälligkeitsdatum"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Fälligkeitsdatum",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    ' Only the description and the amount of the first surcharge are collected,
                    ' under SurchargeDiscount.
                    Case "zuschlag1_bezeichnung"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.SurchargeDiscount,
                            .RangeProperty = "Zuschlag1_Bezeichnung",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "zuschlag1_basis"

                    Case "zuschlag1_betrag"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.SurchargeDiscount,
                            .RangeProperty = "Zuschlag1_Betrag",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    ' The net and VAT totals come in one plain variant and three numbered
                    ' variants, each kept as its own property.
                    Case "nettobetrag"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Nettobetrag",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "nettobetrag1"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Nettobetrag1",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "nettobetrag2"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Nettobetrag2",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "nettobetrag3"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Nettobetrag3",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "mehrwertsteuerbetrag"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Mehrwertsteuerbetrag",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "mehrwertsteuerbetrag1"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Mehrwertsteuerbetrag1",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "mehrwertsteuerbetrag2"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Mehrwertsteuerbetrag2",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "mehrwertsteuerbetrag3"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Mehrwertsteuerbetrag3",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "bruttobetrag"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Bruttobetrag",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    Case "zahlungskondition"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Zahlungskondition",
                            .RangeAddress = _range.Address(),
                            .RangeValue = _range.Text
                        }
                    ' Here the cell content is not read: the block's address is the only data this
                    ' entry carries.
                    Case "rechnungspositionen"
                        _rangeValueModel = New RangeValueModel With {
                            .RangeType = enRangeType.InvoiceHeader,
                            .RangeProperty = "Rechnungspositionen",
                            .RangeAddress = _range.Address(),
                            .RangeValue = Nothing
                        }
                End Select

                _rangeValueList.Add(_rangeValueModel)
            End If
        Next
        Return _rangeValueList
    End Function


    ''' <summary>
    ''' Returns the displayed text, so number formats apply, and a numeric cell too narrow for its
    ''' value gives #### instead of the number.
    ''' </summary>
    Public Function GetSingleValueFromRangeByAddress(ByVal CellAddress As String) As String
        If _wsh IsNot Nothing Then
            Return _wsh.Range(CellAddress).Text
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If

    End Function

    ''' <summary>
    ''' Excel's SUM skips text and empty cells, so a block of text-only cells sums to 0.
    ''' </summary>
    Public Function GetSumValueFromRangeByAddress(ByVal CellAddress As String) As Double
        Dim _sum As Double

        If _wsh IsNot Nothing Then
            Try
                Dim _range As Microsoft.Office.Interop.Excel.Range = _wsh.Range(CellAddress)
                ' Any failure while building or summing the range gives NaN, which the caller
                ' does not take for a total, and nothing is thrown.
                _sum = _app.WorksheetFunction.Sum(_range)
            Catch ex As Exception
                _sum = Double.NaN
            End Try
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If

        Return _sum
    End Function

    ''' <summary>
    ''' Gets the address values from range area.
    ''' </summary>
    ''' <param name="CellAddress">The cell address.</param>
    ''' <returns></returns>
    Public Function GetValuesFromRangeArea(ByVal CellAddress As String) As RecipientModel
        ' Parses a vertical address block from the bottom up: an optional country line, then
        ' postal code and city, then street, with the remaining top lines joined as the name.
        ' Example block "Muster GmbH", "Herr Max", "Hauptstr. 1", "12345 Berlin", "Deutschland":
        ' _row starts at 5 and the country sets DE. The postal line gives 12345 and Berlin, the
        ' street comes from row 3, and the name becomes "Muster GmbH Herr Max " with a trailing
        ' space.
        Dim _recipient As RecipientModel = New RecipientModel()
        Dim _row As Integer
        Dim _postalCodePos As Integer
        Dim _addressArray As Object
        ' Four or five digits only, covering both German and Austrian or Swiss postal codes.
        Dim _patternPostalCode As String = "^\d{4,5}$"
        ' The city must be a single run of word characters after one whitespace, so a two-word
        ' city fails this pattern.
        Dim _patternPostalCodeAndCity As String = "^\d{4,5}\s\w+$"
        ' Cleared when the last line is neither a known country nor a bare postal code, so that
        ' line is then tested as the postal line itself.
        Dim _pos_Address As Boolean = True
        ' Cleared when no postal line is recognised; the name is then just the first line.
        Dim _pos_City As Boolean = True

        If _wsh IsNot Nothing Then
            Dim _firstCell As Microsoft.Office.Interop.Excel.Range = _wsh.Range(CellAddress)
            ' The block runs from the given cell down to where End(xlDown) stops. Value of a
            ' multi-cell range is a 1-based two-dimensional array. With an empty cell below the
            ' given one, End(xlDown) would run on to the next filled cell, so the block is that
            ' one cell, whose Value is a single value.
            Dim _lastCell As Microsoft.Office.Interop.Excel.Range = _firstCell.End(Microsoft.Office.Interop.Excel.XlDirection.xlDown)
            If _firstCell.Item(2, 1).Value Is Nothing Then _lastCell = _firstCell
            _addressArray = _wsh.Range(_firstCell, _lastCell).Value
            ' GetLength(0) is the row count of the 1-based array; a single value that is not an
            ' array counts as one row.
            _row = If(TypeOf _addressArray Is Array, _addressArray.getlength(0), 1)
            If _row > 1 Then
                ' Defaults to Germany, which stays in place when the last line is not Austria or
                ' Switzerland.
                _recipient.Country = "Deutschland"
                _recipient.CountryID = "DE"

                Select Case _addressArray(_row, 1).ToString.ToLower
                    Case "deutschland"
                        _recipient.CountryID = "DE"
                        ' The street is taken from two rows above the country line. It is read
                        ' again from the same row below once the postal line is recognised.
                        _recipient.Street = _addressArray(_row - 2, 1)
                    Case "österreich", "austria"
                        _recipient.Country = "Österreich"
                        _recipient.CountryID = "AT"
                    Case "schweiz", "switzerland"
                        _recipient.Country = "Schweiz"
                        _recipient.CountryID = "CH"
                    ' Here the last line is not a country name. For "12345 Berlin" the bare-postal
                    ' pattern fails, so _row stays on that line and the postal-and-city branch
                    ' below reads it.
                    Case Else
                        If Regex.Match(_addressArray(_row, 1), _patternPostalCode).Success = False Then
                            _pos_Address = False
                        End If
                End Select

                ' Steps up past the country line, or past a bare postal code on the last line, to
                ' the expected postal line.
                If _pos_Address = True Then
                    _row -= 1
                End If
                ' A bare postal code leaves City unset.
                If Regex.Match(_addressArray(_row, 1), _patternPostalCode).Success = True Then
                    _recipient.PostalCode = _addressArray(_row, 1)
                ElseIf Regex.Match(_addressArray(_row, 1), _patternPostalCodeAndCity).Success = True Then
                    ' Splits at the first space: for "12345 Berlin", IndexOf gives 5, PostalCode
                    ' becomes "12345" and City becomes "Berlin".
                    _postalCodePos = _addressArray(_row, 1).IndexOf(" ")
                    _recipient.PostalCode = _addressArray(_row, 1).Substring(0, _postalCodePos)
                    _recipient.City = _addressArray(_row, 1).Substring(_postalCodePos + 1).trim
                Else
                    _pos_City = False
                End If

                If _pos_City = True Then
                    _row -= 1
                    ' A street is taken only when at least two rows remain above the postal line;
                    ' with a single row left, that row becomes the name.
                    If (_row > 1) Then
                        _recipient.Street = _addressArray(_row, 1)
                        _row -= 1
                    End If
                    ' Every remaining line from the top is appended with a following space, so the
                    ' name always ends in a space.
                    For _i = 1 To _row
                        _recipient.Name += _addressArray(_i, 1) + " "
                    Next
                Else
                    ' Without a recognised postal line, only the first line of the block is used
                    ' as the name.
                    _recipient.Name = _addressArray(1, 1)
                End If

            Else
                ' A single-cell block has no address structure; its value is used as the name and
                ' the country fields stay unset.
                _recipient.Name = _firstCell.Value
            End If
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If

        Return _recipient
    End Function

    Public Function GetValuesFromRange(ByVal RangeArea As String) As Object
        If _wsh IsNot Nothing Then
            ' Returns a single value for one cell and a 1-based two-dimensional array for a block
            ' of several cells.
            Return _wsh.Range(RangeArea).Value()
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Function

    ''' <summary>
    ''' Gets the value from the cell on the configuration sheet that has the cell address of named range as its value.
    ''' </summary>
    ''' <param name="ExcelName">Name of the config sheet cell.</param>
    ''' <returns></returns>
    Public Function GetConstantValueByExcelName(ExcelName As String) As String
        ' Stays empty when no workbook name matches.
        Dim _sValue As String = String.Empty

        If _wb IsNot Nothing Then
            Dim _index As Integer = GetIndexOfNamedRange(_wb, ExcelName)
            ' Name.Index is 1-based, so 0 means GetIndexOfNamedRange found no match.
            If _index > 0 Then
                ' ElementAtOrDefault counts from 0, hence index minus one. Name.Value returns the
                ' formula text the name refers to, such as "=Sheet1!$B$2", not the cell content.
                _sValue = _wb.Names.Cast(Of Microsoft.Office.Interop.Excel.Name).ElementAtOrDefault(_index - 1).Value
            End If
        Else
            Throw New Exception(_cErrorNoWorkbook)
        End If

        Return _sValue

    End Function

    ''' <summary>
    ''' Gets the index of a defined named range.
    ''' </summary>
    ''' <param name="wb">The workbook object.</param>
    ''' <param name="Name"> The name.</param>
    ''' <returns></returns>
    Private Function GetIndexOfNamedRange(ByRef wb As Microsoft.Office.Interop.Excel.Workbook, ByVal Name As String) As Integer
        ' Stays 0 when no name matches, which the caller treats as not found.
        Dim _index As Integer
        For Each _namedRange As Microsoft.Office.Interop.Excel.Name In wb.Names
            ' The comparison ignores case, and the first matching name wins.
            If String.Compare(_namedRange.Name, Name, True) = 0 Then
                _index = _namedRange.Index
                Exit For
            End If
        Next
        Return _index
    End Function

    ''' <summary>
    ''' Does nothing without a sheet. Excel can select a range only on the active sheet.
    ''' </summary>
    Public Sub SelectRangeByAddress(ByVal Address As String)
        If _wsh IsNot Nothing Then
            _wsh.Range(Address).Select
        End If
    End Sub

    Public Sub SaveWorksheetAsPdf(PdfFilename As String)
        If _wsh IsNot Nothing Then
            Try

                ' Print areas set on the sheet are honoured, document properties are written into
                ' the PDF, and the file is not opened afterwards.
                _wsh.ExportAsFixedFormat(
                    Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypePDF,
                    PdfFilename,
                    IncludeDocProperties:=True,
                    IgnorePrintAreas:=False,
                    OpenAfterPublish:=False)
            Catch ex As Exception
                ' Rethrows with the original stack trace, so export errors reach the caller
                ' unchanged.
                Throw
            End Try
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

End Class
