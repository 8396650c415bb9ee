' Produces a placeholder conversion result for an input file: ConvertInvoice stores the file path
' and status text, initializes the base parser with the file, then returns ConvertCurrentInvoice's
' result. The overrides give no mappings, Nothing for every list section and a zero gross amount.
' The head carries type Unknown, status ParsingError and the stored status text, and the voucher
' files list the input file.
Imports EM3.V2.Base

Public Class Unknown
    Inherits InvoiceParser

    Implements IUnknownParser

    ''' <summary>
    ''' Set by ConvertInvoice and copied into the head's AdditionalStatusInfo.
    ''' </summary>
    Private _additionalInfo As String = ""
    ''' <summary>
    ''' Kept as the full path; GetVoucherFiles uses only its file name part.
    ''' </summary>
    Private _originalFileName As String = ""
    Private _InvoiceTypeId As Integer = 0
    Private _InvoiceTypeName As String = "Unbekannt"

    Protected Overrides ReadOnly Property InvoiceTypeId As Integer
        Get
            Return _InvoiceTypeId
        End Get
    End Property

    Protected Overrides ReadOnly Property InvoiceTypeName As String
        Get
            Return _InvoiceTypeName
        End Get
    End Property

    Protected Overrides ReadOnly Property Mappings As List(Of EM3MappingType)
        Get
            Return New List(Of EM3MappingType)
        End Get
    End Property

    Public Function ConvertInvoice(ByVal fullFileName As String, ByVal additionalStatusInfo As String) As ConversionResult Implements IUnknownParser.ConvertInvoice
        ' These fields are read by the overrides below, so they are assigned before Init and the
        ' conversion run.
        _additionalInfo = additionalStatusInfo
        _originalFileName = fullFileName
        MyBase.Init(fullFileName)
        Return ConvertCurrentInvoice()
    End Function

    Protected Overrides Function GetAccountAssignments() As List(Of AccountAssignment)
        Return Nothing
    End Function

    Protected Overrides Function GetBillingAddresses() As List(Of ParserAddress)
        Return Nothing
    End Function

    Protected Overrides Function GetDeliveryAddresses() As List(Of ParserAddress)
        Return Nothing
    End Function

    Protected Overrides Function GetHeadInformation() As HeadInformation
        ' Status is ParsingError for every input, whatever the file holds.
        Return New HeadInformation("", Nothing, Nothing, VoucherTypeEnum.Unknown) With {.AdditionalStatusInfo = _additionalInfo, .Status = EM3Invoice.InvoiceStatus.ParsingError}
    End Function

    Protected Overrides Function GetInvoiceAmountChangingItems() As List(Of ParserAmountChangingItem)
        Return Nothing
    End Function

    Protected Overrides Function GetInvoiceItems() As List(Of ParserInvoiceItem)
        Return Nothing
    End Function

    Protected Overrides Function GetPerformancePeriod() As List(Of PerformancePeriod)
        Return Nothing
    End Function

    Protected Overrides Function GetSenderAddresses() As List(Of ParserAddress)
        Return Nothing
    End Function

    Protected Overrides Function GetSumAmounts() As List(Of ParserSumAmount)
        Return Nothing
    End Function

    Protected Overrides Function GetTotalGrossAmount() As Decimal
        Return Decimal.Zero
    End Function

    Protected Overrides Function GetVoucherFiles() As List(Of VoucherFile)
        ' Both entries get the same name, e.g. "C:\in\a.pdf" yields "a.pdf" for the document and
        ' the converted entry.
        Return New List(Of VoucherFile) From
        {
            New VoucherFile(EM3Invoice.VoucherFileTypes.Document, IO.Path.GetFileName(_originalFileName)),
            New VoucherFile(EM3Invoice.VoucherFileTypes.ConvertedEM3Invoice, IO.Path.GetFileName(_originalFileName))
        }
    End Function

End Class
