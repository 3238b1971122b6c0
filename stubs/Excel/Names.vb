' Stands in for Microsoft Excel's Names collection and Name object (Microsoft.Office.Interop.Excel.Names,
' .Name): the defined names of a workbook or of one sheet, as ClosedXML reads them from the file.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The names of one scope, in the order of the file.
    ''' </summary>
    Public Class Names
        Implements IEnumerable

        Private ReadOnly _Items As New List(Of Name)

        ''' <summary>
        ''' Owner is the sheet of sheet-level names, Nothing for the workbook's names.
        ''' </summary>
        Friend Sub New(Workbook As Workbook, Definitions As IXLNamedRanges, Owner As Worksheet)
            For Each definition As IXLNamedRange In Definitions
                _Items.Add(New Name(Workbook, definition, _Items.Count + 1, Owner))
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Items.GetEnumerator
        End Function

    End Class

    ''' <summary>
    ''' One defined name. A sheet-level name is called "Sheet!Name" (Name and NameLocal), a
    ''' workbook-level name just "Name".
    ''' </summary>
    Public Class Name

        Private ReadOnly _Workbook As Workbook
        Private ReadOnly _Definition As IXLNamedRange
        Private ReadOnly _Index As Integer
        Private ReadOnly _Owner As Worksheet

        Friend Sub New(Workbook As Workbook, Definition As IXLNamedRange, Index As Integer, Owner As Worksheet)
            _Workbook = Workbook
            _Definition = Definition
            _Index = Index
            _Owner = Owner
        End Sub

        Public ReadOnly Property Name As String
            Get
                If _Owner Is Nothing Then Return _Definition.Name
                Return _Owner.ReferenceName & "!" & _Definition.Name
            End Get
        End Property

        Public ReadOnly Property NameLocal As String
            Get
                Return Name
            End Get
        End Property

        ''' <summary>
        ''' The 1-based position in the collection the name was taken from.
        ''' </summary>
        Public ReadOnly Property Index As Integer
            Get
                Return _Index
            End Get
        End Property

        ''' <summary>
        ''' What the name refers to as a formula, e.g. "=Rechnung!$B$3" or "=19%"; a broken
        ''' reference shows "#REF!".
        ''' </summary>
        Public ReadOnly Property Value As String
            Get
                Return "=" & Reference(",")
            End Get
        End Property

        ''' <summary>
        ''' Value as a German Excel shows it: areas separated by ";", a broken reference as "#BEZUG!".
        ''' </summary>
        Public ReadOnly Property RefersToLocal As String
            Get
                Return "=" & Reference(";").Replace("#REF!", "#BEZUG!")
            End Get
        End Property

        Private Function Reference(Separator As String) As String
            If Not _Definition.IsValid OrElse Not _Definition.Ranges.Any Then Return _Definition.RefersTo
            Return String.Join(Separator, _Definition.Ranges.Select(Function(r) SheetOf(r).ReferenceName & "!" & CellArea.Of(r).ToAddress(True, True)))
        End Function

        Private Function SheetOf(Block As IXLRange) As Worksheet
            Return _Workbook.Sheets.First(Function(s) s.Sheet Is Block.Worksheet)
        End Function

        ''' <summary>
        ''' The cells the name refers to. A name that is no reference to cells (a constant, or a
        ''' broken reference) throws, as in Excel.
        ''' </summary>
        Public ReadOnly Property RefersToRange As Range
            Get
                If Not _Definition.IsValid OrElse Not _Definition.Ranges.Any Then
                    Throw New InvalidOperationException($"Der Name '{Name}' verweist auf keinen Zellbereich.")
                End If
                Dim blocks As List(Of IXLRange) = _Definition.Ranges.ToList
                Return New Range(SheetOf(blocks.First), blocks.Select(Function(b) CellArea.Of(b)).ToList)
            End Get
        End Property

    End Class

End Namespace
