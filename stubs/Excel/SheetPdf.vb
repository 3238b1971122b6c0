' Part of the stand-in for Microsoft Excel (Microsoft.Office.Interop.Excel): what Excel's "save as PDF"
' (Worksheet.ExportAsFixedFormat) does, kept plain: the shown text of the cells on A4 pages, written
' with PDFsharp.

Namespace Microsoft.Office.Interop.Excel

    Friend NotInheritable Class SheetPdf

        Private Const _cFontFamily As String = "DejaVu Sans"
        ' A column width counts characters of about 7 pixels, a pixel is 0.75 points.
        Private Const _cPointsPerCharacter As Double = 5.25
        Private Const _cMargin As Double = 40

        ''' <summary>
        ''' Lays the block out row by row in the sheet's column widths and row heights (shrunk to the
        ''' page width when wider), numbers and dates to the right as Excel shows them, and starts a
        ''' new page when a row no longer fits.
        ''' </summary>
        Friend Shared Sub Write(Sheet As Worksheet, Area As CellArea, Filename As String, IncludeDocProperties As Boolean)
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then
                PdfSharp.Fonts.GlobalFontSettings.FontResolver = New DejaVuFontResolver
            End If

            Using document As New PdfSharp.Pdf.PdfDocument
                If IncludeDocProperties Then
                    document.Info.Title = If(Sheet.Workbook.Document.Properties.Title, String.Empty)
                    document.Info.Author = If(Sheet.Workbook.Document.Properties.Author, String.Empty)
                End If

                Dim widths As New List(Of Double)
                For column As Integer = Area.FirstColumn To Area.LastColumn
                    widths.Add(Sheet.Sheet.Column(column).Width * _cPointsPerCharacter)
                Next
                Dim pageWidth As Double = PdfSharp.Drawing.XUnit.FromMillimeter(210).Point
                Dim pageHeight As Double = PdfSharp.Drawing.XUnit.FromMillimeter(297).Point
                Dim scale As Double = Math.Min(1, (pageWidth - 2 * _cMargin) / widths.Sum)

                Dim graphics As PdfSharp.Drawing.XGraphics = Nothing
                Dim top As Double = pageHeight
                Try
                    For row As Integer = Area.FirstRow To Area.LastRow
                        Dim height As Double = Sheet.Sheet.Row(row).Height * scale
                        If graphics Is Nothing OrElse top + height > pageHeight - _cMargin Then
                            If graphics IsNot Nothing Then graphics.Dispose()
                            Dim page As PdfSharp.Pdf.PdfPage = document.AddPage
                            page.Width = PdfSharp.Drawing.XUnit.FromPoint(pageWidth)
                            page.Height = PdfSharp.Drawing.XUnit.FromPoint(pageHeight)
                            graphics = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                            top = _cMargin
                        End If

                        Dim left As Double = _cMargin
                        For column As Integer = Area.FirstColumn To Area.LastColumn
                            Dim width As Double = widths(column - Area.FirstColumn) * scale
                            Dim cell As New Range(Sheet, New CellArea(row, column, row, column))
                            Dim text As String = CStr(cell.Text)
                            If text.Length > 0 Then
                                Dim cellFont As IXLFont = Sheet.Sheet.Cell(row, column).Style.Font
                                Dim font As New PdfSharp.Drawing.XFont(_cFontFamily, cellFont.FontSize * scale, If(cellFont.Bold, PdfSharp.Drawing.XFontStyleEx.Bold, PdfSharp.Drawing.XFontStyleEx.Regular))
                                Dim value As Object = cell.Value
                                Dim alignment As PdfSharp.Drawing.XStringFormat = If(TypeOf value Is Double OrElse TypeOf value Is Date, PdfSharp.Drawing.XStringFormats.CenterRight, PdfSharp.Drawing.XStringFormats.CenterLeft)
                                Dim box As New PdfSharp.Drawing.XRect(left + 2, top, Math.Max(width - 4, 1), height)
                                ' As in Excel, text runs on into the next cell only while that one is empty.
                                Dim clipped As Boolean = column < Area.LastColumn AndAlso Not Sheet.Sheet.Cell(row, column + 1).IsEmpty(XLCellsUsedOptions.Contents)
                                If clipped Then
                                    graphics.Save()
                                    graphics.IntersectClip(box)
                                End If
                                graphics.DrawString(text, font, PdfSharp.Drawing.XBrushes.Black, box, alignment)
                                If clipped Then graphics.Restore()
                            End If
                            left += width
                        Next
                        top += height
                    Next
                Finally
                    If graphics IsNot Nothing Then graphics.Dispose()
                End Try

                document.Save(Filename)
            End Using
        End Sub

    End Class

    ''' <summary>
    ''' Gives PDFsharp the DejaVu Sans font files that Debian's fonts-dejavu-core installs; PDFsharp
    ''' finds no fonts of its own outside Windows.
    ''' </summary>
    Friend Class DejaVuFontResolver
        Implements PdfSharp.Fonts.IFontResolver

        Private Const _cFontFolder As String = "/usr/share/fonts/truetype/dejavu"

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
            Return New PdfSharp.Fonts.FontResolverInfo(If(bold, "DejaVuSans-Bold", "DejaVuSans"))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
            Return File.ReadAllBytes(Path.Combine(_cFontFolder, faceName & ".ttf"))
        End Function

    End Class

End Namespace
