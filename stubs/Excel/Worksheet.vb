' Stands in for Microsoft Excel's Worksheet object (Microsoft.Office.Interop.Excel.Worksheet): one sheet
' of a workbook with its name, cells, sheet-level names and tables, and its export to PDF.

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Private ReadOnly _Workbook As Workbook
        Private ReadOnly _Sheet As IXLWorksheet
        Private _Selection As Range

        Friend Sub New(Workbook As Workbook, Sheet As IXLWorksheet)
            _Workbook = Workbook
            _Sheet = Sheet
            ' The selection starts at the active cell saved in the file, else at A1.
            Dim active As IXLCell = Sheet.ActiveCell
            Dim row As Integer = If(active Is Nothing, 1, active.Address.RowNumber)
            Dim column As Integer = If(active Is Nothing, 1, active.Address.ColumnNumber)
            _Selection = New Range(Me, New CellArea(row, column, row, column))
        End Sub

        Friend ReadOnly Property Sheet As IXLWorksheet
            Get
                Return _Sheet
            End Get
        End Property

        Friend ReadOnly Property Workbook As Workbook
            Get
                Return _Workbook
            End Get
        End Property

        ''' <summary>
        ''' The cells selected on this sheet; Range.Select changes them.
        ''' </summary>
        Friend Property Selection As Range
            Get
                Return _Selection
            End Get
            Set(value As Range)
                _Selection = value
            End Set
        End Property

        ''' <summary>
        ''' Setting a name another sheet has already throws.
        ''' </summary>
        Public Property Name As String
            Get
                Return _Sheet.Name
            End Get
            Set(value As String)
                _Sheet.Name = value
            End Set
        End Property

        ''' <summary>
        ''' Makes this sheet the active sheet of its workbook.
        ''' </summary>
        Public Sub Activate()
            _Workbook.Activate(Me)
        End Sub

        ''' <summary>
        ''' The sheet name as a reference writes it: quoted when it holds anything but letters,
        ''' digits, "_" and ".".
        ''' </summary>
        Friend ReadOnly Property ReferenceName As String
            Get
                If Regex.IsMatch(_Sheet.Name, "^[\p{L}_][\p{L}\p{N}_.]*$") Then Return _Sheet.Name
                Return "'" & _Sheet.Name.Replace("'", "''") & "'"
            End Get
        End Property

        ''' <summary>
        ''' The names that belong to this sheet only (sheet-level names).
        ''' </summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(_Workbook, _Sheet.NamedRanges, Me)
            End Get
        End Property

        ''' <summary>
        ''' Cell1 is an address ("B3", "A1:C4", "A1,C3:C5"; ";" also separates areas) or a Range.
        ''' With Cell2 (an address or a Range) the result is the block that spans both.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim first As List(Of CellArea) = AreasOf(Cell1)
                If Cell2 Is Nothing OrElse TypeOf Cell2 Is System.Reflection.Missing Then Return New Range(Me, first)
                Dim both As List(Of CellArea) = first.Concat(AreasOf(Cell2)).ToList
                Return New Range(Me, New CellArea(both.Min(Function(a) a.FirstRow), both.Min(Function(a) a.FirstColumn), both.Max(Function(a) a.LastRow), both.Max(Function(a) a.LastColumn)))
            End Get
        End Property

        Private Shared Function AreasOf(Cell As Object) As List(Of CellArea)
            If TypeOf Cell Is Range Then Return CType(Cell, Range).Areas
            Return CellArea.ParseAddress(CStr(Cell))
        End Function

        ''' <summary>
        ''' All cells of the sheet; Cells(row, column) is one of them.
        ''' </summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, New CellArea(1, 1, CellArea.MaxRow, CellArea.MaxColumn))
            End Get
        End Property

        ''' <summary>
        ''' The block from the first to the last cell that holds a value or a format; "$A$1" on an
        ''' empty sheet, as in Excel.
        ''' </summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Dim used As IXLRange = _Sheet.RangeUsed(XLCellsUsedOptions.All)
                If used Is Nothing Then Return New Range(Me, New CellArea(1, 1, 1, 1))
                Return New Range(Me, CellArea.Of(used))
            End Get
        End Property

        Public ReadOnly Property ListObjects As ListObjects
            Get
                Return New ListObjects(Me)
            End Get
        End Property

        ''' <summary>
        ''' Writes the sheet as a plain PDF: the displayed text of the used cells (or of the print
        ''' area, unless IgnorePrintAreas is True) in a grid of the sheet's column widths, bold
        ''' where the cell is bold. IncludeDocProperties puts the workbook's title and author into
        ''' the PDF; OpenAfterPublish opens the file afterwards.
        ''' </summary>
        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Filename As Object, Optional IncludeDocProperties As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing, Optional OpenAfterPublish As Object = Nothing)
            Dim area As CellArea = UsedRange.Areas(0)
            If Not CBool(If(IgnorePrintAreas, False)) AndAlso _Sheet.PageSetup.PrintAreas.Any Then
                area = CellArea.Of(_Sheet.PageSetup.PrintAreas.First)
            End If
            SheetPdf.Write(Me, area, CStr(Filename), CBool(If(IncludeDocProperties, False)))
            If CBool(If(OpenAfterPublish, False)) Then System.Diagnostics.Process.Start(CStr(Filename))
        End Sub

    End Class

End Namespace
