' Stands in for Microsoft Excel's WorksheetFunction object (Microsoft.Office.Interop.Excel.WorksheetFunction):
' Excel's sheet functions called from code; only SUM is used.

Namespace Microsoft.Office.Interop.Excel

    Public Class WorksheetFunction

        ''' <summary>
        ''' Adds the numbers in the given ranges (every area) and numbers. As SUM does for ranges,
        ''' text, logical values and empty cells are left out; a date counts as its serial number.
        ''' </summary>
        Public Function Sum(ParamArray Args() As Object) As Double
            Dim total As Double
            For Each arg As Object In Args
                If TypeOf arg Is Range Then
                    For Each block As IXLRange In CType(arg, Range).Blocks(UsedPartOnly:=True)
                        For Each cell As IXLCell In block.CellsUsed()
                            Dim value As Object = Range.CellValue(cell)
                            If TypeOf value Is Double Then
                                total += CDbl(value)
                            ElseIf TypeOf value Is Date Then
                                total += CDate(value).ToOADate
                            End If
                        Next
                    Next
                Else
                    total += CDbl(arg)
                End If
            Next
            Return total
        End Function

    End Class

End Namespace
