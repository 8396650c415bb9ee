Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace Global.Ixnovia.Report.Document.Pdf

    ''' <summary>
    ''' Writes a TextDocument as an A4 PDF: on every page the title and header in a band of
    ''' PageHeaderHeightCm, then the text lines and tables (a table's header row is repeated on
    ''' each page it runs onto), and "Seite n von m" at the foot.
    ''' </summary>
    Public Class TextDocumentToPdf

        Private Const MarginCm As Double = 1.5
        Private Const PointsPerCm As Double = 72 / 2.54
        Private Const FontFamily As String = "DejaVu Sans"

        Public Shared Sub SaveAsPdf(textDocument As TextDocument, fileName As String, styleParameter As StyleParameter)
            If textDocument Is Nothing Then Throw New ArgumentNullException(NameOf(textDocument))
            If styleParameter Is Nothing Then styleParameter = New StyleParameter()
            ReportFontResolver.Register()

            Using pdf As New PdfDocument()
                pdf.Info.Title = textDocument.Title
                Dim writer As New PageWriter(pdf, textDocument, styleParameter)
                For Each block In textDocument.Blocks
                    If TypeOf block Is TextBlock Then
                        writer.WriteText(DirectCast(block, TextBlock).Text)
                    Else
                        writer.WriteTable(DirectCast(block, TableBlock))
                    End If
                Next
                writer.Finish()
                pdf.Save(fileName)
            End Using
        End Sub

        ''' <summary>Lays the blocks out page by page.</summary>
        Private Class PageWriter

            Private ReadOnly _pdf As PdfDocument
            Private ReadOnly _document As TextDocument
            Private ReadOnly _style As StyleParameter
            Private ReadOnly _font, _boldFont, _titleFont As XFont
            Private ReadOnly _lineHeight As Double
            Private _graphics As XGraphics
            Private _page As PdfPage
            Private _y As Double

            Friend Sub New(pdf As PdfDocument, document As TextDocument, style As StyleParameter)
                _pdf = pdf
                _document = document
                _style = style
                Dim size = If(style.StandardFontSizePoint > 0, style.StandardFontSizePoint, 10)
                _font = New XFont(FontFamily, size, XFontStyleEx.Regular)
                _boldFont = New XFont(FontFamily, size, XFontStyleEx.Bold)
                _titleFont = New XFont(FontFamily, size * 1.6, XFontStyleEx.Bold)
                _lineHeight = size * 1.35
            End Sub

            Private ReadOnly Property Margin As Double
                Get
                    Return MarginCm * PointsPerCm
                End Get
            End Property

            Private ReadOnly Property Width As Double
                Get
                    Return _page.Width.Point - 2 * Margin
                End Get
            End Property

            Private ReadOnly Property Bottom As Double
                Get
                    Return _page.Height.Point - Margin - _lineHeight * 1.5
                End Get
            End Property

            Private Sub NewPage()
                If _graphics IsNot Nothing Then _graphics.Dispose()
                _page = _pdf.AddPage()
                _page.Size = PageSize.A4
                _page.Orientation = If(String.Equals(If(_style.Orientation, "").Trim(), "L", StringComparison.OrdinalIgnoreCase), PageOrientation.Landscape, PageOrientation.Portrait)
                _graphics = XGraphics.FromPdfPage(_page)

                ' The band: title, then the header lines, cut off at the band's height.
                Dim bandBottom = Margin + System.Math.Max(_style.PageHeaderHeightCm, 0) * PointsPerCm
                Dim y = Margin
                _graphics.DrawString(_document.Title, _titleFont, XBrushes.Black, New XRect(Margin, y, Width, _titleFont.Size * 1.3), XStringFormats.TopLeft)
                y += _titleFont.Size * 1.4
                For Each line In If(_document.Header, "").Split({vbCrLf, vbLf}, StringSplitOptions.None)
                    If line.Trim() = "" Then Continue For
                    If y + _lineHeight > bandBottom Then Exit For
                    _graphics.DrawString(line, _font, XBrushes.Black, New XRect(Margin, y, Width, _lineHeight), XStringFormats.TopLeft)
                    y += _lineHeight
                Next
                _y = System.Math.Max(bandBottom, y)
                _graphics.DrawLine(XPens.Gray, Margin, _y, Margin + Width, _y)
                _y += _lineHeight / 2
            End Sub

            ''' <summary>Starts a page when the next line does not fit; True if it did.</summary>
            Private Function EnsureRoom() As Boolean
                If _page Is Nothing OrElse _y + _lineHeight > Bottom Then
                    NewPage()
                    Return True
                End If
                Return False
            End Function

            Friend Sub WriteText(text As String)
                For Each line In WrapLines(text)
                    EnsureRoom()
                    _graphics.DrawString(line, _font, XBrushes.Black, New XRect(Margin, _y, Width, _lineHeight), XStringFormats.TopLeft)
                    _y += _lineHeight
                Next
            End Sub

            Friend Sub WriteTable(table As TableBlock)
                EnsureRoom()
                If _y + 2 * _lineHeight > Bottom Then NewPage()
                WriteTableRow(table, table.Headers, _boldFont)
                _graphics.DrawLine(XPens.Black, Margin, _y, Margin + Width, _y)
                For Each row In table.Rows
                    If EnsureRoom() Then
                        WriteTableRow(table, table.Headers, _boldFont)
                        _graphics.DrawLine(XPens.Black, Margin, _y, Margin + Width, _y)
                    End If
                    WriteTableRow(table, row, _font)
                Next
            End Sub

            Private Sub WriteTableRow(table As TableBlock, cells As String(), font As XFont)
                Dim total = table.Widths.Sum(Function(w) System.Math.Max(w, 0))
                If total <= 0 Then total = table.Widths.Length
                Const padding As Double = 3
                Dim x = Margin
                For i = 0 To cells.Length - 1
                    Dim columnWidth = Width * If(total = table.Widths.Length AndAlso table.Widths.All(Function(w) w <= 0), 1, System.Math.Max(table.Widths(i), 0)) / total
                    Dim text = Fit(cells(i), font, columnWidth - 2 * padding)
                    Dim format As XStringFormat
                    Select Case If(table.Alignments(i), "L").Trim().ToUpperInvariant()
                        Case "R" : format = XStringFormats.TopRight
                        Case "C" : format = XStringFormats.TopCenter
                        Case Else : format = XStringFormats.TopLeft
                    End Select
                    _graphics.DrawString(text, font, XBrushes.Black, New XRect(x + padding, _y, columnWidth - 2 * padding, _lineHeight), format)
                    x += columnWidth
                Next
                _y += _lineHeight
            End Sub

            ''' <summary>Shortens a cell text with "…" so that it fits its column.</summary>
            Private Function Fit(text As String, font As XFont, available As Double) As String
                text = If(text, "").Replace(vbCr, " ").Replace(vbLf, " ")
                If available <= 0 OrElse _graphics.MeasureString(text, font).Width <= available Then Return text
                Dim shortened = text
                While shortened.Length > 0 AndAlso _graphics.MeasureString(shortened & "…", font).Width > available
                    shortened = shortened.Substring(0, shortened.Length - 1)
                End While
                Return shortened & "…"
            End Function

            ''' <summary>Splits a text at its line breaks and wraps long lines at spaces.</summary>
            Private Function WrapLines(text As String) As List(Of String)
                If _page Is Nothing Then NewPage()
                Dim result As New List(Of String)
                For Each paragraph In text.Split({vbCrLf, vbLf}, StringSplitOptions.None)
                    Dim line = ""
                    For Each word In paragraph.Split(" "c)
                        Dim candidate = If(line = "", word, line & " " & word)
                        If line <> "" AndAlso _graphics.MeasureString(candidate, _font).Width > Width Then
                            result.Add(line)
                            line = word
                        Else
                            line = candidate
                        End If
                    Next
                    result.Add(line)
                Next
                Return result
            End Function

            ''' <summary>Writes the page numbers once the page count is known.</summary>
            Friend Sub Finish()
                If _page Is Nothing Then NewPage()
                _graphics.Dispose()
                _graphics = Nothing
                For index = 0 To _pdf.PageCount - 1
                    Dim page = _pdf.Pages(index)
                    Using graphics = XGraphics.FromPdfPage(page, XGraphicsPdfPageOptions.Append)
                        graphics.DrawString($"Seite {index + 1} von {_pdf.PageCount}", _font, XBrushes.Black,
                                            New XRect(Margin, page.Height.Point - Margin - _lineHeight, page.Width.Point - 2 * Margin, _lineHeight),
                                            XStringFormats.TopRight)
                    End Using
                Next
            End Sub

        End Class

    End Class

End Namespace
