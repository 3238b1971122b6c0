' Stands in for Microsoft Excel's tables (Microsoft.Office.Interop.Excel.ListObjects, .ListObject,
' .ListRows, .ListRow, .ListColumns, .ListColumn): the tables of a sheet as ClosedXML keeps them, with a
' header row and data rows.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The tables of one sheet.
    ''' </summary>
    Public Class ListObjects
        Implements IEnumerable

        Private ReadOnly _Worksheet As Worksheet

        Friend Sub New(Worksheet As Worksheet)
            _Worksheet = Worksheet
        End Sub

        ''' <summary>
        ''' A table by name (case ignored) or by 1-based number; an unknown one throws.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As ListObject
            Get
                If TypeOf Index Is String Then
                    Dim found As IXLTable = _Worksheet.Sheet.Tables.FirstOrDefault(Function(t) String.Compare(t.Name, CStr(Index), True) = 0)
                    If found Is Nothing Then Throw New ArgumentException($"Die Tabelle '{Index}' gibt es nicht.")
                    Return New ListObject(_Worksheet, found)
                End If
                Return New ListObject(_Worksheet, _Worksheet.Sheet.Tables.Table(CInt(Index) - 1))
            End Get
        End Property

        ''' <summary>
        ''' Makes a table of the cells of Source (a Range; the only source type, xlSrcRange). With
        ''' xlYes (the only choice) the first row holds the column names and the rows below are the
        ''' data. LinkSource and Destination are not looked at (the add-in passes Missing).
        ''' </summary>
        Public Function Add(Optional SourceType As XlListObjectSourceType = XlListObjectSourceType.xlSrcRange, Optional Source As Object = Nothing, Optional LinkSource As Object = Nothing, Optional XlListObjectHasHeaders As XlYesNoGuess = XlYesNoGuess.xlYes, Optional Destination As Object = Nothing) As ListObject
            Dim area As CellArea = CType(Source, Range).Areas(0)
            Dim table As IXLTable = _Worksheet.Sheet.Range(area.FirstRow, area.FirstColumn, area.LastRow, area.LastColumn).CreateTable()
            Return New ListObject(_Worksheet, table)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Worksheet.Sheet.Tables.Select(Function(t) New ListObject(_Worksheet, t)).ToList.GetEnumerator
        End Function

    End Class

    ''' <summary>
    ''' One table.
    ''' </summary>
    Public Class ListObject

        Private ReadOnly _Worksheet As Worksheet
        Private ReadOnly _Table As IXLTable

        Friend Sub New(Worksheet As Worksheet, Table As IXLTable)
            _Worksheet = Worksheet
            _Table = Table
        End Sub

        Friend ReadOnly Property Table As IXLTable
            Get
                Return _Table
            End Get
        End Property

        Friend ReadOnly Property Worksheet As Worksheet
            Get
                Return _Worksheet
            End Get
        End Property

        Public Property Name As String
            Get
                Return _Table.Name
            End Get
            Set(value As String)
                _Table.Name = value
            End Set
        End Property

        Public ReadOnly Property HeaderRowRange As Range
            Get
                Return New Range(_Worksheet, CellArea.Of(_Table.HeadersRow()))
            End Get
        End Property

        ''' <summary>
        ''' The data rows without the header row.
        ''' </summary>
        Public ReadOnly Property DataBodyRange As Range
            Get
                Return New Range(_Worksheet, CellArea.Of(_Table.DataRange))
            End Get
        End Property

        Public ReadOnly Property ListRows As ListRows
            Get
                Return New ListRows(Me)
            End Get
        End Property

        Public ReadOnly Property ListColumns As ListColumns
            Get
                Return New ListColumns(Me)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The data rows of a table, numbered from 1 below the header row.
    ''' </summary>
    Public Class ListRows

        Private ReadOnly _ListObject As ListObject

        Friend Sub New(ListObject As ListObject)
            _ListObject = ListObject
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As ListRow
            Get
                Dim body As CellArea = CellArea.Of(_ListObject.Table.DataRange)
                If Index < 1 OrElse Index > body.RowCount Then Throw New IndexOutOfRangeException($"Die Tabellenzeile {Index} gibt es nicht.")
                Return New ListRow(New Range(_ListObject.Worksheet, New CellArea(body.FirstRow + Index - 1, body.FirstColumn, body.FirstRow + Index - 1, body.LastColumn)))
            End Get
        End Property

        ''' <summary>
        ''' Adds an empty row at the end of the table; the cells below it move down.
        ''' </summary>
        Public Function Add() As ListRow
            _ListObject.Table.DataRange.InsertRowsBelow(1)
            Return Item(CellArea.Of(_ListObject.Table.DataRange).RowCount)
        End Function

    End Class

    Public Class ListRow

        Private ReadOnly _Range As Range

        Friend Sub New(Range As Range)
            _Range = Range
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return _Range
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The columns of a table, numbered from 1.
    ''' </summary>
    Public Class ListColumns

        Private ReadOnly _ListObject As ListObject

        Friend Sub New(ListObject As ListObject)
            _ListObject = ListObject
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As ListColumn
            Get
                Dim body As CellArea = CellArea.Of(_ListObject.Table.DataRange)
                If Index < 1 OrElse Index > body.ColumnCount Then Throw New IndexOutOfRangeException($"Die Tabellenspalte {Index} gibt es nicht.")
                Return New ListColumn(New Range(_ListObject.Worksheet, New CellArea(body.FirstRow, body.FirstColumn + Index - 1, body.LastRow, body.FirstColumn + Index - 1)))
            End Get
        End Property

    End Class

    Public Class ListColumn

        Private ReadOnly _DataBodyRange As Range

        Friend Sub New(DataBodyRange As Range)
            _DataBodyRange = DataBodyRange
        End Sub

        ''' <summary>
        ''' The column's cells in the data rows.
        ''' </summary>
        Public ReadOnly Property DataBodyRange As Range
            Get
                Return _DataBodyRange
            End Get
        End Property

    End Class

End Namespace
