Public Class ControlWorksheet

    Private _excWsh As Microsoft.Office.Interop.Excel.Worksheet
    Private _excApp As Microsoft.Office.Interop.Excel.Application
    Private _excWb As Microsoft.Office.Interop.Excel.Workbook

    Private Const _cFirstCell As String = "A1"
    Private Const _cSecondCaptionCell As String = "B1"
    Private Const _cErrorNoWorksheet As String = "Es wurde kein Tabellenblatt übergeben."
    Private Const _cErrorNoWorkbook As String = "Es wurde keine Arbeitsmappe übergeben."

#Region "Konstruktor"

    ''' <summary>
    ''' Takes the workbook that is active now. Activating another workbook later does not change the
    ''' target.
    ''' </summary>
    Public Sub New()
        _excApp = Globals.ThisAddIn.Application
        _excWb = Globals.ThisAddIn.Application.ActiveWorkbook
    End Sub

#End Region

#Region "Funktionen"

    Public Sub AddWorksheet(ByVal WorksheetName As String)
        Try
            ' Passing the last sheet as After appends the new sheet at the end. A duplicate or
            ' invalid name throws after the sheet has already been added.
            _excWsh = _excWb.Worksheets.Add(Reflection.Missing.Value, _excWb.Worksheets(_excWb.Worksheets.Count), Reflection.Missing.Value, Reflection.Missing.Value)
            _excWsh.Name = WorksheetName
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Unterprgramme"
    ''' <summary>
    ''' Setzt das zu bearbeitende Tabellenbaltt
    ''' </summary>
    ''' <param name="WorksheetName">Der Name des Tabellenbaltt</param>
    Public Sub SetWorksheet(ByVal WorksheetName As String)
        Try
            ' An unknown name makes the Worksheets lookup throw. The previous target sheet stays
            ' set in that case.
            _excWsh = _excWb.Worksheets(WorksheetName)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Löscht die Tabelle, die als Parameter übergeben wird.
    ''' </summary>
    ''' <param name="Worksheetname"></param>
    Public Sub ClearWorksheet(ByVal Worksheetname As String)
        ' This also makes the named sheet the current target. Clear removes both values and
        ' formats.
        If _excWb IsNot Nothing Then
            _excWsh = _excWb.Worksheets(Worksheetname)
            _excWsh.Cells.Clear()
        Else
            Throw New Exception(_cErrorNoWorkbook)
        End If
    End Sub

    ''' <summary>
    ''' Schreibt die Spaltenüberschriften
    ''' </summary>
    ''' <param name="Captions">Die Spaltenüberschriften in einer generischen Liste.  
    ''' List(Of String)
    ''' </param>
    Public Sub WriteCaptions(ByVal Captions As List(Of String))
        If _excWsh IsNot Nothing Then
            ' A one-dimensional array fills a single row from A1, for example three captions go to
            ' A1:C1.
            _excWsh.Range(_cFirstCell, Reflection.Missing.Value).Resize(Reflection.Missing.Value, Captions.Count).Value = Captions.ToArray
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

    Public Sub FormatCaptionsBold()
        If _excWsh IsNot Nothing Then
            If _excWsh.Range(_cSecondCaptionCell, Reflection.Missing.Value).Value IsNot Nothing Then
                ' End(xlToRight) stops before the first empty cell, so only the contiguous
                ' captions are bolded. With a single caption in A1, End would run to the last
                ' column of the row, so only A1 is bolded instead.
                _excWsh.Range(_excWsh.Range(_cFirstCell, Reflection.Missing.Value), _excWsh.Range(_cFirstCell, Reflection.Missing.Value).End(Microsoft.Office.Interop.Excel.XlDirection.xlToRight)).Font.Bold = True
            Else
                _excWsh.Range(_cFirstCell, Reflection.Missing.Value).Font.Bold = True
            End If
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

    ''' <summary>
    ''' Schreibt Daten in Tabellenzellen.
    ''' CountRows und CountColumns sind bewusst als Int vergeben können deshalb nicht  leer sein
    ''' </summary>
    ''' <param name="Values">Ein zweidimensionals Array mit Daten z.B. Bestelldaten</param>
    ''' <param name="FirstDataCell">Die erste Zelle</param>
    ''' <param name="CountRows">Anzahl der Zeilen</param>
    ''' <param name="CountColumns">Anzahl der Spalten</param>
    Public Sub WriteValues(ByVal Values As Object, ByVal FirstDataCell As String, ByVal CountRows As Integer, ByVal CountColumns As Integer)
        If _excWsh IsNot Nothing Then
            ' Values should be a two-dimensional array matching the size. For example, "B2" with 3
            ' rows and 4 columns fills B2:E4.
            _excWsh.Range(FirstDataCell, Reflection.Missing.Value).Resize(CountRows, CountColumns).Value = Values
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

    Public Sub WriteValuesAtRowColumn(ByVal Values As Object, ByVal FirstRow As Integer, ByVal FirstColumn As Integer, ByVal CountRows As Integer, ByVal CountColumns As Integer)
        If _excWsh IsNot Nothing Then
            ' Row and column are 1-based, so Cells(2, 3) is C2.
            _excWsh.Cells(FirstRow, FirstColumn).Resize(CountRows, CountColumns).Value = Values
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

    Public Sub AutofitColumns()
        If _excWsh IsNot Nothing Then
            _excWsh.UsedRange.Columns.AutoFit()
        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

    ''' <summary>
    ''' Prüft ob ein Tabellenblatt/WorkSheet in der geöffneten Arbeitsmappe vorhanden ist.
    ''' </summary>
    ''' <param name="WorksheetName"></param>
    ''' <returns>True wenn vorhanden, ansonsten false</returns>
    Public Function ExistsWorksheet(ByVal WorksheetName As String) As Boolean
        If _excWb IsNot Nothing Then
            For Each Wsh As Microsoft.Office.Interop.Excel.Worksheet In _excWb.Worksheets
                ' The comparison ignores case, because Excel does not allow sheet names that
                ' differ only in case.
                If String.Compare(Wsh.Name, WorksheetName, True) = 0 Then
                    Return True
                End If
            Next
        Else
            Throw New Exception(_cErrorNoWorkbook)
        End If
        Return False
    End Function

    Public Sub FormatCurrencyValues(ByVal RowNumbers As List(Of Integer), ByVal ColumnLetter As String)
        If _excWsh IsNot Nothing Then
            For Each RowNumber As Integer In RowNumbers
                ' The cell address is the column letter plus the row, for example "D" and 7 give
                ' D7. NumberFormat uses English separators, and Excel displays them in the local
                ' format.
                _excWsh.Range(ColumnLetter & RowNumber, Reflection.Missing.Value).NumberFormat = "#,##0.00 €"
            Next

        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub
    Public Sub FormatPercentValues(ByVal RowNumbers As List(Of Integer), ByVal ColumnLetter As String)
        If _excWsh IsNot Nothing Then
            For Each RowNumber As Integer In RowNumbers
                ' The percent format multiplies the shown value by 100, so 0.19 appears as 19.00%.
                _excWsh.Range(ColumnLetter & RowNumber, Reflection.Missing.Value).NumberFormat = "0.00%"
            Next

        Else
            Throw New Exception(_cErrorNoWorksheet)
        End If
    End Sub

#End Region

End Class
