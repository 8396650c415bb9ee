' Base for PDF invoice formats that build an Invoice object themselves rather than inheriting
' InvoiceParser. ConvertInvoice reads the file with PdfReader and turns the tabConfiguration rows
' of InvoiceData into a key/value dictionary. The subclass's ConvertParsedPdf then builds the
' Invoice, which is saved into InvoiceData through InvoiceDatasetConverter, and the new id and
' counts are reported. ConvertPdfFile does the same read and conversion with a configuration
' supplied by the caller and returns the Invoice without saving it. The search helpers find the
' first or last line whose item texts hold a word sequence.
Imports Ixnovia.Formats
Imports EM3.V2.Base
Imports System.IO
Imports System.Linq
Imports System.Collections.Generic
Imports ixnovia.Math
Imports EM3.V2.Base.PdfReader

Public MustInherit Class PdfParser2
    Implements IPdfParser

#Region "Props"

    ''' <summary>
    ''' Must be set before ConvertInvoice, because it supplies the configuration and receives the
    ''' saved invoice.
    ''' </summary>
    Public Property InvoiceData As InvoiceDataSet Implements IPdfParser.InvoiceData

    Public MustOverride ReadOnly Property InvoiceTypeId As Integer Implements IPdfParser.InvoiceTypeId

    Public MustOverride ReadOnly Property InvoiceTypeName As String Implements IPdfParser.InvoiceTypeName

    Protected MustOverride ReadOnly Property Mappings As List(Of EM3MappingType) Implements IPdfParser.Mappings

    ''' <summary>
    ''' Date.MinValue offers the format from any date unless a subclass overrides this.
    ''' </summary>
    Protected Overridable ReadOnly Property ValidFrom As Date Implements IPdfParser.ValidFrom
        Get
            Return Date.MinValue
        End Get
    End Property

#End Region

#Region "Methods"

    Public MustOverride Function IsInvoice(parsedPDF As PDF.Reader.PDF) As Boolean Implements IPdfParser.IsInvoice

    ''' <summary>
    ''' Subclasses build the whole Invoice from the parsed pages. The configuration holds either the
    ''' tabConfiguration pairs or the caller's dictionary.
    ''' </summary>
    Protected MustOverride Function ConvertParsedPdf(parsedPDF As PDF.Reader.PDF, configuration As Dictionary(Of String, String)) As Invoice

    ''' <summary>
    ''' Converts without saving. VoucherImageFilename keeps only the file name, so "C:\in\a.pdf"
    ''' gives "a.pdf".
    ''' </summary>
    Public Function ConvertPdfFile(fullFileName As String, configuration As Dictionary(Of String, String)) As Invoice
        Dim parser = New PdfReader()
        Dim parsed As ReadPDFResult = parser.ReadPDF(fullFileName)
        If parsed.IsReadable = False Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.General_PDFNotReadableMessage, fullFileName))
        End If

        Dim invoice As Invoice = ConvertParsedPdf(parsed.CurrentPDF, configuration)

        invoice.VoucherImageFilename = Path.GetFileName(fullFileName)

        Return invoice
    End Function

    ''' <summary>
    ''' Public entry that reads the file first; an unreadable PDF throws with the file name.
    ''' </summary>
    Public Function ConvertInvoice(fullFileName As String) As ConversionResult Implements IPdfParser.ConvertInvoice
        Dim parser = New PdfReader
        Dim parsed As ReadPDFResult = parser.ReadPDF(fullFileName)
        If parsed.IsReadable = False Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.General_PDFNotReadableMessage, fullFileName))
        End If
        Return ConvertInvoice(fullFileName, parsed.CurrentPDF)
    End Function

    Private Function ConvertInvoice(fullFileName As String, parsedPDF As PDF.Reader.PDF) As ConversionResult Implements IPdfParser.ConvertInvoice

        ' Without InvoiceData there is no configuration to read, so the result is empty.
        ' ToDictionary throws if two configuration rows share a key.
        If Me.InvoiceData Is Nothing Then Return ConversionResult.Empty
        Dim config = (From x In Me.InvoiceData.tabConfiguration Select Key = x.Key, Value = x.Value).ToDictionary(Function(x) x.Key, Function(y) y.Value)

        Dim invoice As Invoice = ConvertParsedPdf(parsedPDF, config)
        invoice.VoucherImageFilename = Path.GetFileName(fullFileName)
        Dim result As ConversionResult
        If Me.InvoiceData IsNot Nothing Then
            ' SaveNewInvoice returns the id of the new row. The result reports one invoice, its
            ' item count, and TotalAmount as TotalAmountEUR.
            Dim id = InvoiceDatasetConverter.SaveNewInvoice(Me.InvoiceData, invoice, Path.GetFileName(fullFileName))
            result = New ConversionResult With {
                .Ids = New List(Of Integer)({id}),
                .CountInvoices = 1,
                .CountItems = invoice.Items.Count,
                .TotalAmountEUR = invoice.TotalAmount
            }
        Else
            result = ConversionResult.Empty
        End If
        Return result

    End Function

#End Region

#Region "Tables"

    ''' <summary>
    ''' Same as the PdfParser helper except that every argument is required.
    ''' </summary>
    Protected Function CreateTableTerminationSequence(words() As String, searchmode As PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode, includeInTable As Boolean) As PDF.Reader.PDFTable.TableTerminationSequence

        Return New PDF.Reader.PDFTable.TableTerminationSequence(
                          New List(Of PDF.Reader.PDFTable.TableSequenceLine)({
                          New PDF.Reader.PDFTable.TableSequenceLine(
                                words.ToList,
                                searchmode
                                )
                          }),
                               includeInTable
                               )
    End Function

#End Region

#Region "Search"

    ''' <summary>
    ''' The words are joined with "#" and matched as a substring of the line's item texts joined the
    ''' same way, so they must sit in consecutive items. For example, {"Total","EUR"} matches the
    ''' items "Net#Total#EUR#12,00". It also matches "SubTotal#EUR", because the first and last
    ''' words may match only part of an item.
    ''' </summary>
    Protected Function SearchWords(parsedPDF As PDF.Reader.PDF, words() As String, fromPageIndex As Integer) As PDF.Reader.PDFLine
        If words Is Nothing Then Return Nothing
        If words.Any = False Then Return Nothing
        ' A word list that is Nothing, empty or starts with a blank word returns Nothing without
        ' searching, and so does a start page past the end.
        If String.IsNullOrWhiteSpace(words.First()) Then Return Nothing
        If fromPageIndex >= parsedPDF.Pages.Count Then Return Nothing

        Dim numberToCheck = words.Count
        Dim stringToSearch = String.Join("#", words)
        For p As Integer = fromPageIndex To parsedPDF.Pages.Count - 1
            Dim page = parsedPDF.Pages(p)
            For i As Integer = 0 To page.Lines.Count - 1
                Dim l = page.Lines(i)
                ' Lines with fewer items than there are words are skipped.
                If l.Items.Count >= numberToCheck Then
                    Dim foundString = String.Join("#", l.Items.Select(Function(e) e.Text).ToArray())
                    ' The first hit in page order, then line order, is returned. Pages before
                    ' fromPageIndex are never read.
                    If foundString.Contains(stringToSearch) Then
                        Return l
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Matches the same way as SearchWords, but walks from the last line of the last page back to
    ''' the first line of toPageIndex. It returns the last occurrence at or after that page.
    ''' </summary>
    Protected Function SearchWordsBackwards(parsedPDF As PDF.Reader.PDF, words() As String, toPageIndex As Integer) As PDF.Reader.PDFLine
        If words Is Nothing Then Return Nothing
        If words.Any = False Then Return Nothing
        If String.IsNullOrWhiteSpace(words.First()) Then Return Nothing
        If toPageIndex >= parsedPDF.Pages.Count Then Return Nothing

        Dim numberToCheck = words.Count
        Dim stringToSearch = String.Join("#", words)
        For p As Integer = parsedPDF.Pages.Count - 1 To toPageIndex Step -1
            Dim page = parsedPDF.Pages(p)
            For i As Integer = page.Lines.Count - 1 To 0 Step -1
                Dim l = page.Lines(i)
                If l.Items.Count >= numberToCheck Then
                    Dim foundString = String.Join("#", l.Items.Select(Function(e) e.Text).ToArray())
                    If foundString.Contains(stringToSearch) Then
                        Return l
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Any exception from GetNextPDFLineItemsRight becomes an empty list, so callers check Count
    ''' instead of catching.
    ''' </summary>
    Protected Function GetItemsRight(page As PDF.Reader.PDFPage, firstWord As String, Optional searchDirection As PDF.Reader.PDFReader.SearchDirection = Nothing) As List(Of PDF.Reader.PDFLineItem)
        Dim items As List(Of PDF.Reader.PDFLineItem)
        Try
            items = page.GetNextPDFLineItemsRight(firstWord)
        Catch ex As Exception
            items = New List(Of PDF.Reader.PDFLineItem)
        End Try
        Return items
    End Function


#End Region
End Class
