' Stands in for Microsoft Excel's Workbooks collection and Workbook object
' (Microsoft.Office.Interop.Excel.Workbooks, .Workbook): an .xlsx file opened, changed and saved back
' through ClosedXML.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The workbooks open in the Application.
    ''' </summary>
    Public Class Workbooks

        Private ReadOnly _Application As Application
        Private ReadOnly _Items As New List(Of Workbook)

        Friend Sub New(Application As Application)
            _Application = Application
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Items.Count
            End Get
        End Property

        ''' <summary>
        ''' Opens an .xlsx file; it becomes the active workbook. A missing or unreadable file throws.
        ''' </summary>
        Public Function Open(Filename As String) As Workbook
            Dim book As New Workbook(Path.GetFullPath(Filename))
            _Items.Add(book)
            Return book
        End Function

        Friend ReadOnly Property Active As Workbook
            Get
                Return _Items.LastOrDefault
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One open workbook. Its sheets, cells, names and tables live in the ClosedXML document until
    ''' Save writes them back to the file.
    ''' </summary>
    Public Class Workbook

        Private ReadOnly _Document As XLWorkbook
        Private ReadOnly _Sheets As New List(Of Worksheet)
        Private ReadOnly _Worksheets As Worksheets
        Private _ActiveSheet As Worksheet

        Friend Sub New(Filename As String)
            _Document = New XLWorkbook(Filename)
            ' As Excel does on opening, every formula is calculated, also where the file stores no result:
            ' here when it is read, so a formula that ClosedXML can't calculate keeps its stored result.
            For Each cell As IXLCell In _Document.Worksheets.SelectMany(Function(s) s.CellsUsed(Function(c) c.HasFormula))
                cell.InvalidateFormula()
            Next
            For Each sheet As IXLWorksheet In _Document.Worksheets
                _Sheets.Add(New Worksheet(Me, sheet))
            Next
            _ActiveSheet = If(_Sheets.FirstOrDefault(Function(s) s.Sheet.TabActive), _Sheets.First)
            _Worksheets = New Worksheets(Me)
        End Sub

        Friend ReadOnly Property Document As XLWorkbook
            Get
                Return _Document
            End Get
        End Property

        Friend ReadOnly Property Sheets As List(Of Worksheet)
            Get
                Return _Sheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Worksheets
            Get
                Return _Worksheets
            End Get
        End Property

        ''' <summary>
        ''' Typed Object as in Excel; it is always a Worksheet here.
        ''' </summary>
        Public ReadOnly Property ActiveSheet As Object
            Get
                Return _ActiveSheet
            End Get
        End Property

        Friend ReadOnly Property ActiveWorksheet As Worksheet
            Get
                Return _ActiveSheet
            End Get
        End Property

        Friend Sub Activate(Sheet As Worksheet)
            _ActiveSheet = Sheet
        End Sub

        ''' <summary>
        ''' The names whose scope is the whole workbook. Sheet-level names are in Worksheet.Names.
        ''' </summary>
        Public ReadOnly Property Names As Names
            Get
                Return New Names(Me, _Document.NamedRanges, Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Writes the workbook back to its file; the active sheet is saved as the active tab.
        ''' </summary>
        Public Sub Save()
            For Each sheet As Worksheet In _Sheets
                sheet.Sheet.TabActive = sheet Is _ActiveSheet
                sheet.Sheet.TabSelected = sheet Is _ActiveSheet
            Next
            _Document.Save()
        End Sub

        ''' <summary>
        ''' A reference as the user types it, e.g. "B3", "A1,C3:C5" or "'Blatt 1'!B3": on the named
        ''' sheet or else on the active one.
        ''' </summary>
        Friend Function RangeFromReference(Reference As String) As Range
            Dim sheet As Worksheet = _ActiveSheet
            Dim bang As Integer = Reference.LastIndexOf("!"c)
            If bang >= 0 Then
                sheet = _Worksheets(Reference.Substring(0, bang).Trim.Trim("'"c))
                Reference = Reference.Substring(bang + 1)
            End If
            Return New Range(sheet, CellArea.ParseAddress(Reference))
        End Function

    End Class

End Namespace
