' Base for PDF invoice parsers built on InvoiceParser. A file is read with PdfReader, then Init
' stores the file name and the parsed PDF before the inherited ConvertCurrentInvoice does the
' conversion. Subclasses supply the format test and the sender addresses taken from the stored
' PDF. Amount-changing items and account assignments come back as Nothing. The helpers split a
' postal code from a city and build one-line table termination sequences for the PDF table reader.
Imports Ixnovia.Formats
Imports EM3.V2.Base
Imports System.Text

Public MustInherit Class PdfParser
    Inherits InvoiceParser
    Implements IPdfParser

#Region "Member"

    ''' <summary>
    ''' Holds the parsed PDF of the invoice being converted. Init sets it on each conversion and
    ''' GetSenderAddresses reads it.
    ''' </summary>
    Private _CurrentInvoicePDF As PDF.Reader.PDF

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Must run before ConvertCurrentInvoice so that the base state and the stored PDF belong to
    ''' the same file. Overrides should call it to keep both set.
    ''' </summary>
    Protected Overridable Overloads Sub Init(ByVal currentFilename As String, ByVal currentPDF As PDF.Reader.PDF)
        MyBase.Init(currentFilename)
        Me.CurrentInvoicePDF = currentPDF
    End Sub

#End Region

#Region "IPdfParser"

    Protected Property CurrentInvoicePDF As PDF.Reader.PDF
        Get
            Return _CurrentInvoicePDF
        End Get
        Set(ByVal value As PDF.Reader.PDF)
            _CurrentInvoicePDF = value
        End Set
    End Property

    ''' <summary>
    ''' Hands the base hook to the subclass along with the stored PDF, so it relies on Init having
    ''' run first.
    ''' </summary>
    Protected Overloads Overrides Function GetSenderAddresses() As List(Of ParserAddress)
        Return GetPdfSenderAddresses(Me.CurrentInvoicePDF)
    End Function

    Protected MustOverride Function GetPdfSenderAddresses(currentInvoicePDF As PDF.Reader.PDF) As List(Of ParserAddress)

    Protected MustOverride Function IsInvoice(parsedPDF As PDF.Reader.PDF) As Boolean Implements IPdfParser.IsInvoice

    ''' <summary>
    ''' No amount-changing items are supplied; the result is Nothing rather than an empty list.
    ''' </summary>
    Protected Overloads Overrides Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)
        Return Nothing
    End Function

    ''' <summary>
    ''' No account assignments are supplied; the result is Nothing rather than an empty list.
    ''' </summary>
    Protected Overloads Overrides Function GetAccountAssignments() As List(Of AccountAssignment)
        Return Nothing
    End Function

    ''' <summary>
    ''' Private, so it is reached only through IPdfParser. An unreadable PDF throws with the file
    ''' name before Init changes any state.
    ''' </summary>
    Private Function ConvertInvoice(fullFileName As String) As ConversionResult Implements IPdfParser.ConvertInvoice
        Dim parser = New PdfReader
        Dim parsed As PdfReader.ReadPDFResult = parser.ReadPDF(fullFileName)
        If parsed.IsReadable = False Then
            Throw New ReadInvoiceFailedException(String.Format(My.Resources.Resources.General_PDFNotReadableMessage, fullFileName))
        End If
        Return ConvertInvoice(fullFileName, parsed.CurrentPDF)
    End Function

    ''' <summary>
    ''' Lets a PDF that was already parsed, for example to call IsInvoice, be converted without
    ''' reading the file a second time.
    ''' </summary>
    Private Function ConvertInvoice(fullFileName As String, parsedPDF As PDF.Reader.PDF) As ConversionResult Implements IPdfParser.ConvertInvoice
        Init(fullFileName, parsedPDF)
        Return ConvertCurrentInvoice()
    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' The postal code comes from items(postalcodeIndex). Every later item is appended to City
    ''' followed by a space, so City ends with a space whenever later items exist.
    ''' </summary>
    Protected Function CheckPostalCodeAndCity(items As List(Of PDF.Reader.PDFLineItem), postalcodeIndex As Integer) As CheckPostalCodeAndCityResult

        Dim result As CheckPostalCodeAndCityResult
        result.PostalCode = ""
        result.City = ""

        Dim postalCode As String = ""
        Dim CityAndMore As String = ""

        Dim pcTemp As Integer = 0
        ' An item that parses as a whole integer is taken as the postal code unchanged. Otherwise
        ' its digits are collected: "12345Berlin" gives "12345" and leaves "Berlin" at the start
        ' of City, which is then joined to the next item with no space between.
        If Integer.TryParse(items(postalcodeIndex).Text, pcTemp) = False Then
            Dim pcr = New RegularExpressions.Regex("\d")
            Dim m As RegularExpressions.MatchCollection = pcr.Matches(items(postalcodeIndex).Text)
            ' Any digit count other than five, such as four or six, throws with the item's text.
            If m.Count <> 5 Then Throw New ReadInvoiceFailedException(String.Format(My.Resources.InvoiceParser_NoPostalCodeFoundMessage, items(postalcodeIndex).Text))
            For Each mm As System.Text.RegularExpressions.Match In m
                postalCode += mm.Value
            Next

            CityAndMore = items(postalcodeIndex).Text.Replace(postalCode, "")
        Else
            postalCode = items(postalcodeIndex).Text
        End If
        For p As Integer = 0 To items.Count - 1
            If p > postalcodeIndex Then
                CityAndMore += items(p).Text + " "
            End If
        Next

        result.PostalCode = postalCode
        result.City = CityAndMore

        Return result
    End Function

    Protected Structure CheckPostalCodeAndCityResult
        Public PostalCode As String
        Public City As String
    End Structure

    ''' <summary>
    ''' Wraps the words in a single termination line. By default it uses the Part search mode and
    ''' does not keep the matching line in the table.
    ''' </summary>
    Protected Function CreateTableTerminationSequence(words() As String, Optional searchmode As PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode = PDF.Reader.PDFTable.TableSequenceLine.TableTerminationSequenceSearchMode.Part, Optional includeInTable As Boolean = False) As PDF.Reader.PDFTable.TableTerminationSequence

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

End Class
