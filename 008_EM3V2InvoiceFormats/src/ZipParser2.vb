' Base for invoice formats where one file can yield several invoices. A subclass turns the file
' into a list of Invoice objects, and ConvertInvoice saves each of them into InvoiceData and sums
' the counts. When InvoiceData is Nothing the conversion still runs, but nothing is saved and an
' empty result comes back.
Imports EM3.V2.Base
Imports System.IO
Imports System.Collections.Generic
Imports System.Linq

Public MustInherit Class ZipParser2
    Implements IZipParser

#Region "Props"

    Public Property InvoiceData As InvoiceDataSet Implements IZipParser.InvoiceData

    Public MustOverride ReadOnly Property InvoiceTypeId As Integer Implements IZipParser.InvoiceTypeId

    Public MustOverride ReadOnly Property InvoiceTypeName As String Implements IZipParser.InvoiceTypeName

    Protected MustOverride ReadOnly Property Mappings As List(Of EM3MappingType) Implements IZipParser.Mappings

    Protected Overridable ReadOnly Property ValidFrom As Date Implements IZipParser.ValidFrom
        Get
            Return Date.MinValue
        End Get
    End Property

#End Region

#Region "Methods"

    Public MustOverride Function IsInvoice(fullFileName As String) As Boolean Implements IZipParser.IsInvoice

    ''' <summary>
    ''' May return several invoices, and each one is saved under the same source file name.
    ''' </summary>
    Public MustOverride Function ConvertZipFile(fullFileName As String) As List(Of Invoice)

    Public Function ConvertInvoice(fullFileName As String) As ConversionResult Implements IZipParser.ConvertInvoice

        Dim invoices = ConvertZipFile(fullFileName)
        Dim result As ConversionResult
        If Me.InvoiceData IsNot Nothing Then
            Dim ids = New List(Of Integer)
            For Each invoice In invoices
                ids.Add(InvoiceDatasetConverter.SaveNewInvoice(Me.InvoiceData, invoice, Path.GetFileName(fullFileName)))
            Next
            ' CountItems and TotalAmountEUR sum over all invoices. An empty list gives zero counts
            ' and an empty id list.
            result = New ConversionResult With {
                .Ids = ids,
                .CountInvoices = invoices.Count,
                .CountItems = invoices.Sum(Function(e) e.Items.Count),
                .TotalAmountEUR = invoices.Sum(Function(e) e.TotalAmount)
            }
        Else
            result = ConversionResult.Empty
        End If
        Return result

    End Function

#End Region

End Class
