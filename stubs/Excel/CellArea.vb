' Part of the stand-in for Microsoft Excel (Microsoft.Office.Interop.Excel): one rectangular block of
' cells in A1 notation, as Excel's ranges and addresses are made of.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' A rectangle of cells, 1-based like Excel. A range with several areas, such as "A1,C3:C5",
    ''' holds one CellArea per area.
    ''' </summary>
    Friend Structure CellArea
        Friend Const MaxRow As Integer = 1048576
        Friend Const MaxColumn As Integer = 16384

        Friend FirstRow As Integer
        Friend FirstColumn As Integer
        Friend LastRow As Integer
        Friend LastColumn As Integer

        Friend Sub New(FirstRow As Integer, FirstColumn As Integer, LastRow As Integer, LastColumn As Integer)
            Me.FirstRow = Math.Min(FirstRow, LastRow)
            Me.FirstColumn = Math.Min(FirstColumn, LastColumn)
            Me.LastRow = Math.Max(FirstRow, LastRow)
            Me.LastColumn = Math.Max(FirstColumn, LastColumn)
        End Sub

        ''' <summary>
        ''' The block a ClosedXML range covers.
        ''' </summary>
        Friend Shared Function [Of](Block As IXLRangeBase) As CellArea
            Dim address As IXLRangeAddress = Block.RangeAddress
            Return New CellArea(address.FirstAddress.RowNumber, address.FirstAddress.ColumnNumber, address.LastAddress.RowNumber, address.LastAddress.ColumnNumber)
        End Function

        Friend ReadOnly Property RowCount As Integer
            Get
                Return LastRow - FirstRow + 1
            End Get
        End Property

        Friend ReadOnly Property ColumnCount As Integer
            Get
                Return LastColumn - FirstColumn + 1
            End Get
        End Property

        ''' <summary>
        ''' "$A$1" for one cell, "$A$1:$B$3" for a block; each part absolute or relative as asked.
        ''' </summary>
        Friend Function ToAddress(RowAbsolute As Boolean, ColumnAbsolute As Boolean) As String
            Dim first As String = CellName(FirstRow, FirstColumn, RowAbsolute, ColumnAbsolute)
            If RowCount = 1 AndAlso ColumnCount = 1 Then Return first
            Return first & ":" & CellName(LastRow, LastColumn, RowAbsolute, ColumnAbsolute)
        End Function

        Private Shared Function CellName(Row As Integer, Column As Integer, RowAbsolute As Boolean, ColumnAbsolute As Boolean) As String
            Return If(ColumnAbsolute, "$", "") & ColumnLetters(Column) & If(RowAbsolute, "$", "") & Row
        End Function

        Friend Shared Function ColumnLetters(Column As Integer) As String
            Dim letters As String = String.Empty
            Do While Column > 0
                Dim remainder As Integer = (Column - 1) Mod 26
                letters = ChrW(AscW("A"c) + remainder) & letters
                Column = (Column - 1) \ 26
            Loop
            Return letters
        End Function

        ''' <summary>
        ''' Reads an address such as "B3", "$A$1:$C$4" or "A1,C3:C5". Like a German Excel it takes
        ''' ";" as well as "," between areas. Anything else throws, as Excel does for a bad reference.
        ''' </summary>
        Friend Shared Function ParseAddress(Address As String) As List(Of CellArea)
            Dim areas As New List(Of CellArea)
            For Each part As String In Address.Replace("$", String.Empty).Split(","c, ";"c)
                Dim corners() As String = part.Trim.Split(":"c)
                If corners.Length > 2 Then Throw New ArgumentException($"Ungültiger Bezug: {Address}")
                Dim first = ParseCell(corners(0), Address)
                Dim last = If(corners.Length = 2, ParseCell(corners(1), Address), first)
                areas.Add(New CellArea(first.Item1, first.Item2, last.Item1, last.Item2))
            Next
            Return areas
        End Function

        Private Shared Function ParseCell(Cell As String, Address As String) As Tuple(Of Integer, Integer)
            Dim found As Match = Regex.Match(Cell.Trim, "^([A-Za-z]{1,3})([0-9]{1,7})$")
            If Not found.Success Then Throw New ArgumentException($"Ungültiger Bezug: {Address}")
            Dim column As Integer
            For Each letter As Char In found.Groups(1).Value.ToUpperInvariant
                column = column * 26 + (AscW(letter) - AscW("A"c) + 1)
            Next
            Dim row As Integer = Integer.Parse(found.Groups(2).Value)
            If row < 1 OrElse row > MaxRow OrElse column > MaxColumn Then Throw New ArgumentException($"Ungültiger Bezug: {Address}")
            Return Tuple.Create(row, column)
        End Function

    End Structure

End Namespace
