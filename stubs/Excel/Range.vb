' Stands in for Microsoft Excel's Range object and a range's Font (Microsoft.Office.Interop.Excel.Range,
' .Font): a cell or a block of cells (or several blocks) of a worksheet, read and written through
' ClosedXML.

Namespace Microsoft.Office.Interop.Excel

    Public Class Range

        Private ReadOnly _Worksheet As Worksheet
        Private ReadOnly _Areas As List(Of CellArea)
        Private ReadOnly _IsColumns As Boolean

        Friend Sub New(Worksheet As Worksheet, Area As CellArea)
            Me.New(Worksheet, New List(Of CellArea) From {Area})
        End Sub

        Friend Sub New(Worksheet As Worksheet, Areas As List(Of CellArea), Optional IsColumns As Boolean = False)
            _Worksheet = Worksheet
            _Areas = Areas
            _IsColumns = IsColumns
        End Sub

        Friend ReadOnly Property Areas As List(Of CellArea)
            Get
                Return _Areas
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return _Worksheet
            End Get
        End Property

        Private ReadOnly Property Sheet As IXLWorksheet
            Get
                Return _Worksheet.Sheet
            End Get
        End Property

        Private ReadOnly Property FirstCell As IXLCell
            Get
                Return Sheet.Cell(_Areas(0).FirstRow, _Areas(0).FirstColumn)
            End Get
        End Property

        ''' <summary>
        ''' One cell gives its value: Nothing when empty, else a String, Double, Boolean or Date (a
        ''' formula gives its result). More cells give Excel's 1-based two-dimensional Object array
        ''' (rows, columns) of the first area. Setting takes one value for every cell, a
        ''' one-dimensional array for each row, or a two-dimensional array laid from the top-left
        ''' cell; cells beyond the array are left as they are. Text that reads as a number or date
        ''' is stored as one, as when typed into Excel.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim area As CellArea = _Areas(0)
                If area.RowCount = 1 AndAlso area.ColumnCount = 1 Then Return CellValue(FirstCell)
                Dim values As Array = Array.CreateInstance(GetType(Object), {area.RowCount, area.ColumnCount}, {1, 1})
                For row As Integer = 1 To area.RowCount
                    For column As Integer = 1 To area.ColumnCount
                        values.SetValue(CellValue(Sheet.Cell(area.FirstRow + row - 1, area.FirstColumn + column - 1)), row, column)
                    Next
                Next
                Return values
            End Get
            Set(value As Object)
                For Each area As CellArea In _Areas
                    If TypeOf value Is Array Then
                        WriteArray(area, DirectCast(value, Array))
                    Else
                        For row As Integer = area.FirstRow To area.LastRow
                            For column As Integer = area.FirstColumn To area.LastColumn
                                WriteCell(Sheet.Cell(row, column), value)
                            Next
                        Next
                    End If
                Next
            End Set
        End Property

        Private Sub WriteArray(Area As CellArea, Values As Array)
            For row As Integer = 0 To Area.RowCount - 1
                For column As Integer = 0 To Area.ColumnCount - 1
                    If Values.Rank = 1 Then
                        If column < Values.Length Then WriteCell(Sheet.Cell(Area.FirstRow + row, Area.FirstColumn + column), Values.GetValue(Values.GetLowerBound(0) + column))
                    ElseIf row < Values.GetLength(0) AndAlso column < Values.GetLength(1) Then
                        WriteCell(Sheet.Cell(Area.FirstRow + row, Area.FirstColumn + column), Values.GetValue(Values.GetLowerBound(0) + row, Values.GetLowerBound(1) + column))
                    End If
                Next
            Next
        End Sub

        Private Shared Sub WriteCell(Cell As IXLCell, Value As Object)
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then
                Cell.Clear(XLClearOptions.Contents)
            Else
                Cell.Value = Value
            End If
        End Sub

        Friend Shared Function CellValue(Cell As IXLCell) As Object
            Dim value As Object
            If Cell.HasFormula Then
                Try
                    value = Cell.Value
                Catch ex As Exception
                    value = Cell.CachedValue
                End Try
            Else
                value = Cell.Value
            End If
            If TypeOf value Is String AndAlso CStr(value).Length = 0 Then Return Nothing
            Return value
        End Function

        ''' <summary>
        ''' The text the first cell shows: its value in its number format, in the current culture
        ''' (a German Excel shows 1234.5 in "#,##0.00 €" as "1.234,50 €" and True as "WAHR").
        ''' </summary>
        Public ReadOnly Property Text As Object
            Get
                Dim value As Object = CellValue(FirstCell)
                If value Is Nothing Then Return String.Empty
                If TypeOf value Is String Then Return value
                If TypeOf value Is Boolean Then Return If(CBool(value), "WAHR", "FALSCH")
                Return New ExcelNumberFormat.NumberFormat(FormatCode(FirstCell)).Format(value, Globalization.CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>
        ''' The cell's number format; a built-in format (stored by number only) as its format code.
        ''' </summary>
        Private Shared Function FormatCode(Cell As IXLCell) As String
            Dim format As IXLNumberFormat = Cell.Style.NumberFormat
            If Not String.IsNullOrEmpty(format.Format) Then Return format.Format
            Select Case format.NumberFormatId
                Case 1 : Return "0"
                Case 2 : Return "0.00"
                Case 3 : Return "#,##0"
                Case 4 : Return "#,##0.00"
                Case 9 : Return "0%"
                Case 10 : Return "0.00%"
                Case 14 : Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern.ToLowerInvariant
                Case 49 : Return "@"
                Case Else : Return "General"
            End Select
        End Function

        ''' <summary>
        ''' "$A$1", "$A$1:$B$3", areas joined by ","; Address(False, False) leaves out the "$".
        ''' ReferenceStyle, External and RelativeTo are not looked at (the add-in leaves them out).
        ''' </summary>
        Public ReadOnly Property Address(Optional RowAbsolute As Object = True, Optional ColumnAbsolute As Object = True, Optional ReferenceStyle As Object = Nothing, Optional External As Object = Nothing, Optional RelativeTo As Object = Nothing) As String
            Get
                Dim rowFixed As Boolean = CBool(If(RowAbsolute, True))
                Dim columnFixed As Boolean = CBool(If(ColumnAbsolute, True))
                Return String.Join(",", _Areas.Select(Function(a) a.ToAddress(rowFixed, columnFixed)))
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return _Areas(0).FirstRow
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return _Areas(0).FirstColumn
            End Get
        End Property

        ''' <summary>
        ''' The block of RowSize rows and ColumnSize columns from the first cell; a size left out
        ''' (Missing) keeps that of the first area.
        ''' </summary>
        Public ReadOnly Property Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Get
                Dim area As CellArea = _Areas(0)
                Dim rows As Integer = If(RowSize Is Nothing OrElse TypeOf RowSize Is System.Reflection.Missing, area.RowCount, CInt(RowSize))
                Dim columns As Integer = If(ColumnSize Is Nothing OrElse TypeOf ColumnSize Is System.Reflection.Missing, area.ColumnCount, CInt(ColumnSize))
                Return New Range(_Worksheet, New CellArea(area.FirstRow, area.FirstColumn, area.FirstRow + rows - 1, area.FirstColumn + columns - 1))
            End Get
        End Property

        ''' <summary>
        ''' The cell Ctrl+arrow reaches from the first cell: from a filled cell with a filled
        ''' neighbour, the last filled cell of that run; otherwise the next filled cell, or the edge of
        ''' the sheet when none follows.
        ''' </summary>
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim rowStep As Integer = If(Direction = XlDirection.xlDown, 1, 0)
                Dim columnStep As Integer = If(Direction = XlDirection.xlToRight, 1, 0)
                Dim used As IXLRange = Sheet.RangeUsed()
                Dim lastRow As Integer = If(used Is Nothing, 0, used.RangeAddress.LastAddress.RowNumber)
                Dim lastColumn As Integer = If(used Is Nothing, 0, used.RangeAddress.LastAddress.ColumnNumber)
                Dim row As Integer = _Areas(0).FirstRow
                Dim column As Integer = _Areas(0).FirstColumn
                Dim filled = Function(r As Integer, c As Integer) Not Sheet.Cell(r, c).IsEmpty(XLCellsUsedOptions.Contents)
                Dim inside = Function(r As Integer, c As Integer) r <= CellArea.MaxRow AndAlso c <= CellArea.MaxColumn

                If inside(row + rowStep, column + columnStep) Then
                    If filled(row, column) AndAlso filled(row + rowStep, column + columnStep) Then
                        Do While inside(row + rowStep, column + columnStep) AndAlso filled(row + rowStep, column + columnStep)
                            row += rowStep
                            column += columnStep
                        Loop
                    Else
                        row += rowStep
                        column += columnStep
                        Do Until filled(row, column)
                            If row > lastRow OrElse column > lastColumn Then
                                ' Nothing filled follows: the run ends at the edge of the sheet.
                                If rowStep = 1 Then row = CellArea.MaxRow Else column = CellArea.MaxColumn
                                Exit Do
                            End If
                            row += rowStep
                            column += columnStep
                        Loop
                    End If
                End If
                Return New Range(_Worksheet, New CellArea(row, column, row, column))
            End Get
        End Property

        ''' <summary>
        ''' Item(row, column) is the cell at that 1-based position from the first cell; Item(n) counts
        ''' the cells row by row.
        ''' </summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim area As CellArea = _Areas(0)
                Dim row, column As Integer
                If ColumnIndex Is Nothing OrElse TypeOf ColumnIndex Is System.Reflection.Missing Then
                    Dim index As Integer = CInt(RowIndex) - 1
                    row = area.FirstRow + index \ area.ColumnCount
                    column = area.FirstColumn + index Mod area.ColumnCount
                Else
                    row = area.FirstRow + CInt(RowIndex) - 1
                    column = area.FirstColumn + CInt(ColumnIndex) - 1
                End If
                Return New Range(_Worksheet, New CellArea(row, column, row, column))
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' The same cells taken as columns, for AutoFit.
        ''' </summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(_Worksheet, _Areas, IsColumns:=True)
            End Get
        End Property

        ''' <summary>
        ''' The number of cells; more than Integer holds (the whole sheet) throws, as in Excel.
        ''' </summary>
        Public ReadOnly Property Count As Integer
            Get
                Return CInt(_Areas.Sum(Function(a) CLng(a.RowCount) * a.ColumnCount))
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>
        ''' The format code, e.g. "#,##0.00 €" or "0.00%", of the first cell; setting applies to
        ''' every cell.
        ''' </summary>
        Public Property NumberFormat As Object
            Get
                Return FormatCode(FirstCell)
            End Get
            Set(value As Object)
                For Each block As IXLRange In Blocks()
                    block.Style.NumberFormat.Format = CStr(value)
                Next
            End Set
        End Property

        ''' <summary>
        ''' The ClosedXML ranges of the areas, cut to the used part of the sheet where an area is
        ''' larger, so that whole-sheet ranges stay cheap.
        ''' </summary>
        Friend Function Blocks(Optional UsedPartOnly As Boolean = False) As List(Of IXLRange)
            Dim result As New List(Of IXLRange)
            Dim used As CellArea = _Worksheet.UsedRange.Areas(0)
            For Each area As CellArea In _Areas
                If UsedPartOnly Then
                    area = New CellArea(area.FirstRow, area.FirstColumn, Math.Min(area.LastRow, Math.Max(used.LastRow, area.FirstRow)), Math.Min(area.LastColumn, Math.Max(used.LastColumn, area.FirstColumn)))
                End If
                result.Add(Sheet.Range(area.FirstRow, area.FirstColumn, area.LastRow, area.LastColumn))
            Next
            Return result
        End Function

        ''' <summary>
        ''' Makes these cells the selection of their sheet. As in Excel this fails unless the sheet
        ''' is the active one.
        ''' </summary>
        Public Sub [Select]()
            If _Worksheet.Workbook.ActiveWorksheet IsNot _Worksheet Then
                Throw New InvalidOperationException("Die Select-Methode des Range-Objekts konnte nicht ausgeführt werden.")
            End If
            _Worksheet.Selection = Me
        End Sub

        ''' <summary>
        ''' Fits the width of each column to the widest text of its cells in this range. As in Excel
        ''' it needs whole columns (Range.Columns).
        ''' </summary>
        Public Sub AutoFit()
            If Not _IsColumns Then
                Throw New InvalidOperationException("Die AutoFit-Methode des Range-Objekts konnte nicht ausgeführt werden.")
            End If
            For Each area As CellArea In _Areas
                For column As Integer = area.FirstColumn To area.LastColumn
                    Sheet.Column(column).AdjustToContents(area.FirstRow, area.LastRow)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Removes values and formats.
        ''' </summary>
        Public Sub Clear()
            For Each block As IXLRange In Blocks(UsedPartOnly:=True)
                block.Clear(XLClearOptions.All)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' The font of a range's cells; only Bold is used.
    ''' </summary>
    Public Class Font

        Private ReadOnly _Range As Range

        Friend Sub New(Range As Range)
            _Range = Range
        End Sub

        ''' <summary>
        ''' Reads the first cell; setting makes every cell of the range bold or not.
        ''' </summary>
        Public Property Bold As Object
            Get
                Return _Range.Blocks.First.FirstCell.Style.Font.Bold
            End Get
            Set(value As Object)
                For Each block As IXLRange In _Range.Blocks
                    block.Style.Font.Bold = CBool(value)
                Next
            End Set
        End Property

    End Class

End Namespace
