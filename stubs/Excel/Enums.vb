' Stands in for the enumerations of Microsoft Excel's object model (Microsoft.Office.Interop.Excel) that
' the add-in passes; only the members it uses, with Excel's numbers.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' The direction of Range.End (Ctrl+arrow).
    ''' </summary>
    Public Enum XlDirection
        xlDown = -4121
        xlToRight = -4161
    End Enum

    ''' <summary>
    ''' The file type of Worksheet.ExportAsFixedFormat.
    ''' </summary>
    Public Enum XlFixedFormatType
        xlTypePDF = 0
    End Enum

    ''' <summary>
    ''' Where the data of ListObjects.Add comes from.
    ''' </summary>
    Public Enum XlListObjectSourceType
        xlSrcRange = 1
    End Enum

    ''' <summary>
    ''' Whether the first row of a new table holds the column names.
    ''' </summary>
    Public Enum XlYesNoGuess
        xlYes = 1
    End Enum

End Namespace
