' Stands in for Microsoft Excel's Worksheets collection (Microsoft.Office.Interop.Excel.Worksheets):
' the sheets of a workbook in tab order, looked up by 1-based index or by name, and new sheets added.

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheets
        Implements IEnumerable

        Private ReadOnly _Workbook As Workbook

        Friend Sub New(Workbook As Workbook)
            _Workbook = Workbook
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _Workbook.Sheets.Count
            End Get
        End Property

        ''' <summary>
        ''' A number is the 1-based tab position, a text the sheet name (case ignored, as Excel
        ''' allows no two names that differ only in case). An unknown index or name throws.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim found As Worksheet = _Workbook.Sheets.FirstOrDefault(Function(s) String.Compare(s.Name, CStr(Index), True) = 0)
                    If found Is Nothing Then Throw New ArgumentException($"Das Tabellenblatt '{Index}' gibt es nicht.")
                    Return found
                End If
                Dim position As Integer = CInt(Index)
                If position < 1 OrElse position > _Workbook.Sheets.Count Then Throw New IndexOutOfRangeException($"Das Tabellenblatt Nummer {position} gibt es nicht.")
                Return _Workbook.Sheets(position - 1)
            End Get
        End Property

        ''' <summary>
        ''' Adds one sheet after the sheet given as After, else before the sheet given as Before,
        ''' else before the active sheet; Count and Type are not looked at (the add-in passes Missing).
        ''' As in Excel the new sheet is named "Tabelle" and the next free number, and becomes the
        ''' active sheet.
        ''' </summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            Dim position As Integer
            If TypeOf After Is Worksheet Then
                position = _Workbook.Sheets.IndexOf(After) + 1
            ElseIf TypeOf Before Is Worksheet Then
                position = _Workbook.Sheets.IndexOf(Before)
            Else
                position = _Workbook.Sheets.IndexOf(_Workbook.ActiveWorksheet)
            End If

            Dim number As Integer = _Workbook.Sheets.Count + 1
            Do While _Workbook.Sheets.Any(Function(s) String.Compare(s.Name, "Tabelle" & number, True) = 0)
                number += 1
            Loop

            Dim sheet As New Worksheet(_Workbook, _Workbook.Document.Worksheets.Add("Tabelle" & number, position + 1))
            _Workbook.Sheets.Insert(position, sheet)
            _Workbook.Activate(sheet)
            Return sheet
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _Workbook.Sheets.ToList.GetEnumerator
        End Function

    End Class

End Namespace
