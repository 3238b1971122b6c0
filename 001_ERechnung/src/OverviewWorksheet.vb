' Finds or creates an overview sheet at the end of the active workbook, holding a table whose
' header row is a fixed list of captions, then reads, finds and writes its rows by the sheet name
' stored in the first column. The constructor captures the workbook and captions.
' DefineWorksheetOverview must run before DefineListObjectEInvoices, which writes the captions and
' builds the table on the stored sheet. Row methods look up the table by name from the sheet when
' it is not yet held. A flag marks a newly built table so callers fill its single blank row
' instead of appending.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Excel


Public Class OverviewWorksheet

    Private Const _cWorksheetName As String = "Übersicht_E_Rechnungen"
    Private Const _cListObjectName As String = "E_Rechnungen"
    Private Const _cErrorNoWorksheet As String = "Es wurde kein Tabellenblatt übergeben."
    Private Const _cErrorNoWorkbook As String = "Es wurde keine Arbeitsmappe übergeben."
    Private Const _cFirstCell As String = "A1"


    Private _excWsh As Excel.Worksheet
    Private _excWb As Excel.Workbook
    Private _loEInvoices As Excel.ListObject

    ''' <summary>
    ''' Set only by CreateNewListObject; while true, GetListRowIndexByWorksheetName returns 1
    ''' because a fresh table has exactly one blank data row.
    ''' </summary>
    Private _HasListObjectBeenCreated As Boolean
    ''' <summary>
    ''' List order is the column order; the first caption is the key column searched by
    ''' GetRowIndexByWorksheetName.
    ''' </summary>
    Private _Captions As List(Of String)


    Public Sub New()
        ' The workbook is captured once here, so later changes of the active workbook are not
        ' followed.
        _excWb = Globals.ThisAddIn.Application.ActiveWorkbook
        _Captions = GetCaptions()
    End Sub

    Public Sub DefineWorksheetOverview()
        If ExistsWorksheetOverview() Then
            _excWsh = _excWb.Worksheets(_cWorksheetName)
        Else
            ' Passing the last sheet as the After argument appends the new sheet at the end of the
            ' workbook.
            _excWsh = _excWb.Worksheets.Add(Type.Missing, _excWb.Worksheets(_excWb.Worksheets.Count), Type.Missing, Type.Missing)
            _excWsh.Name = _cWorksheetName
        End If
    End Sub

    Private Function GetCaptions() As List(Of String)
        Return New List(Of String) From {
            "Tabellenblatt",
            "Format",
            "Belegart",
            "Mandant",
            "Bankverbindung",
            "Zahlungsart",
            "Steuersatz1",
            "Steuersatz2",
            "Steuersatz3",
            "KundennameStart",
            "Kundennummer",
            "Lieferantenkennung",
            "UmsatzsteuerID",
            "Mandatsreferenz",
            "IBAN",
            "Leistungsempfänger",
            "Lieferanschrift",
            "Lieferkennung",
            "Rechnungsnummer",
            "Rechnungsdatum",
            "Bestellnummer",
            "Verwendungszweck",
            "Bemerkung",
            "Leistungsbeginn",
            "Leistungsende",
            "Fälligkeitsdatum",
            "Zahlungskondition",
            "Positionsspalten",
            "Nettobetrag",
            "Mehrwertsteuerbetrag",
            "Bruttobetrag",
            "Ursprungsnummer",
            "Ursprungsdatum",
            "Rechnungspositionen",
            "Zuschlag1_Bezeichnung",
            "Zuschlag1_Basis",
            "Zuschlag1_Betrag",
            "Zuschlag1_Steuersatz",
            "Zuschlag2_Bezeichnung",
            "Zuschlag2_Basis",
            "Zuschlag2_Betrag",
            "Zuschlag2_Steuersatz",
            "Abschlag1_Bezeichnung",
            "Abschlag1_Basis",
            "Abschlag1_Betrag",
            "Abschlag1_Steuersatz",
            "Abschlag2_Bezeichnung",
            "Abschlag2_Basis",
            "Abschlag2_Betrag",
            "Abschlag2_Steuersatz",
            "Ordner",
            "Dateiname"
        }
    End Function

    Public Sub DefineListObjectEInvoices()
        ' An existing table is reused as it is; its header row is not rewritten, so it may differ
        ' from _Captions.
        If ExistsListObjectEInvoices() = True Then
            _loEInvoices = _excWsh.ListObjects(_cListObjectName)
        Else
            ' Captions go into row 1 first, so that xlYes in CreateNewListObject takes that row as
            ' the table header.
            WriteCaptions(_Captions)
            CreateNewListObject(GetRangeListObject())
        End If
    End Sub

    Public Function ExistsListObjectEInvoices()
        Dim exists As Boolean
        Try
            ' If DefineWorksheetOverview has not run, the sheet is fetched by name; any error is
            ' rethrown as a plain Exception carrying only its message.
            If _excWsh Is Nothing Then _excWsh = _excWb.Worksheets(_cWorksheetName)
            For Each lo As Excel.ListObject In _excWsh.ListObjects
                If String.Compare(lo.Name, _cListObjectName, True) = 0 Then
                    exists = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
        Return exists
    End Function

    Private Function GetRangeListObject() As Excel.Range
        ' With 52 captions the range is A1:AZ2, one header row plus one empty data row.
        Dim lastCellRow As Integer = 2 ' At least 2 (caption + 1) 
        Dim lastCellColumn As Integer = _Captions.Count
        Return _excWsh.Range(_excWsh.Cells(1, 1), _excWsh.Cells(lastCellRow, lastCellColumn))
    End Function

    Private Sub CreateNewListObject(ByRef rng As Excel.Range)
        Try
            _loEInvoices = _excWsh.ListObjects.Add(Excel.XlListObjectSourceType.xlSrcRange, rng, Type.Missing, Excel.XlYesNoGuess.xlYes, Type.Missing)
            _loEInvoices.Name = _cListObjectName
            _HasListObjectBeenCreated = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Names are compared ignoring case; with no match the function falls through and returns
    ''' False.
    ''' </summary>
    Public Function ExistsWorksheetOverview() As Boolean
        If _excWb IsNot Nothing Then
            For Each ws As Excel.Worksheet In _excWb.Worksheets
                If String.Compare(ws.Name, _cWorksheetName, True) = 0 Then
                    Return True
                End If
            Next
        Else
            Throw New Exception(_cErrorNoWorkbook)
        End If
    End Function

    Public Sub WriteCaptions(ByVal Captions As List(Of String))
        If _excWsh IsNot Nothing Then
            ' Resize keeps one row and widens to Captions.Count columns; the one-dimensional array
            ' then fills that row from left to right.
            _excWsh.Range(_cFirstCell).Resize(Type.Missing, Captions.Count).Value = Captions.ToArray
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If


    End Sub

    Public Function GetHeaderRowValues()
        If _loEInvoices Is Nothing Then _loEInvoices = _excWsh.ListObjects(_cListObjectName)
        ' Excel returns a two-dimensional, 1-based array of one row by the column count.
        Return _loEInvoices.HeaderRowRange.Value
    End Function

    Public Function GetListRowByWorksheetName(WorksheetName As String)
        Dim listIndex As Integer
        Dim result = Nothing
        ' An index of 0 means no row matched.
        listIndex = GetRowIndexByWorksheetName(WorksheetName)
        If listIndex > 0 Then
            ' ListRows are numbered like cells of the DataBodyRange, so the found index maps
            ' straight to the row; the result is a two-dimensional array, or Nothing when nothing
            ' matched.
            result = _loEInvoices.ListRows(listIndex).Range.Value
        End If
        Return result
    End Function

    Public Function GetListRowIndexByWorksheetName(WorksheetName As String) As Integer
        Dim result As Integer
        ' A fresh table's blank first row is the one to fill, so no search is made.
        If _HasListObjectBeenCreated Then
            result = 1
        Else
            result = GetRowIndexByWorksheetName(WorksheetName)
        End If
        Return result
    End Function

    Public Function GetRowIndexByWorksheetName(WorksheetName As String) As Integer
        Dim result As Integer
        If _loEInvoices Is Nothing Then _loEInvoices = _excWsh.ListObjects(_cListObjectName)
        Dim rng As Excel.Range = _loEInvoices.ListColumns(1).DataBodyRange
        ' Only the first matching cell counts; later duplicates are ignored and the result stays 0
        ' when none match.
        For i As Integer = 1 To rng.Cells.Count
            If String.Compare(rng.Cells(i).Value, WorksheetName, True) = 0 Then
                result = i
                Exit For
            End If
        Next
        Return result
    End Function

    Public Sub UpdateListRowByIndex(RowIndex As Integer, values As Object)
        Try
            If _loEInvoices Is Nothing Then _loEInvoices = _excWsh.ListObjects(_cListObjectName)
            ' values should have the row's shape, one row by the table's column count.
            _loEInvoices.ListRows(RowIndex).Range.Value = values
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub AddListRow(values As Object)
        Try
            If _loEInvoices Is Nothing Then _loEInvoices = _excWsh.ListObjects(_cListObjectName)
            ' ListRows.Add without a position appends at the table's end, extending the table by
            ' one row before it is filled.
            _loEInvoices.ListRows.Add.Range.Value = values
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Class
