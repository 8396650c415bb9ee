' Holds the settings for one DATEV document-package export (format 5.0) as rows of the session
' dataset's tabDatevDocumentPackage5Export table, keyed by export ID, and uses them to validate,
' describe and run that export. The default indexer is the only code here that adds a row: it
' creates a blank one when none is found. GetRow, used by Validate, GetExportInfo and Export,
' throws instead, so a row must already exist before those calls work. Validation runs from
' Validate to ValidateRow to ValidateValue, once per table column. Export hands the ZUSA invoice
' rows to the session's booking writer, checks the gross sum, writes creditor master data and then
' marks every passed row as exported.
Imports ixnoviaUniversal.Converter
Imports ixnoviaUniversal.Validators
Imports EM3.V2.Base.InvoiceDataSet
Imports Ixnovia.Application.EM3.DataSession
Imports System.Linq

Public Class DatevDocumentPackage5Export
    Implements IMandateExport

    Dim _session As Session
    Dim _exportPathValidator As PathValidator = Nothing
    Dim _billingAddressValidator As StringValidator = Nothing
    Dim _ExportType As MandateExportTypes = MandateExportTypes.Datev_Unternehmen_Online_5
    ''' <summary>
    ''' Fixed at 36 and only returned through MaxVoucherNoLength; nothing in this class enforces it.
    ''' </summary>
    Dim _MaxVoucherNoLength As Integer = 36
    Friend Sub New(session As Session)
        _session = session

        ' An empty export path fails validation. The single billing-address validator is shared by
        ' four address columns, which differ only in the message parameter and field name set in
        ' ValidateValue.
        _exportPathValidator = New PathValidator("Exportpfad") With {.GeneralMessage = MsgID.exportpathIsInvalid, .EmptyAllowed = False}
        _billingAddressValidator = New StringValidator("Rechnungsadresse") With {.GeneralMessage = MsgID.invalidBillingaddress}
    End Sub

    Public ReadOnly Property ExportType As MandateExportTypes Implements IMandateExport.ExportType
        Get
            Return _ExportType
        End Get
    End Property

    Public ReadOnly Property MaxVoucherNoLength As Integer Implements IMandateExport.MaxVoucherNoLength
        Get
            Return _MaxVoucherNoLength
        End Get
    End Property

    ''' <summary>
    ''' Builds tab-aligned German label/value lines, with the two delivery-date flags shown as "Ja"
    ''' or "Nein". Any exception, including GetRow's for an unknown ID, is swallowed, so the caller
    ''' gets an empty string rather than an error.
    ''' </summary>
    Public Function GetExportInfo(exportId As Integer) As String Implements IMandateExport.GetExportInfo
        Dim row As tabDatevDocumentPackage5ExportRow = Nothing, value As String = ""
        Dim useDeliveryDateStr As String = "", adjustDeliveryDateStr As String = ""
        Try
            row = GetRow(exportId)
            useDeliveryDateStr = If(row.UseDeliveryDate, "Ja", "Nein")
            adjustDeliveryDateStr = If(row.AdjustDeliveryDate, "Ja", "Nein")
            value = vbTab & "Exportverzeichnis:" & vbTab & vbTab & vbTab & row.ExportPath &
                    vbNewLine & vbNewLine & vbTab & "Name der Rechnungsadresse:" & vbTab & vbTab & row.AddressName &
                    vbNewLine & vbNewLine & vbTab & "Anschrift der Rechnungsadresse:" & vbTab & row.Address &
                    vbNewLine & vbNewLine & vbTab & "PLZ der Rechnungsadresse:" & vbTab & vbTab & row.PostalCode &
                    vbNewLine & vbNewLine & vbTab & "Ort der Rechnungsadresse:" & vbTab & vbTab & row.City &
                    vbNewLine & vbNewLine & vbTab & "Leistungsdatum berücksichtigen:" & vbTab & useDeliveryDateStr &
                    vbNewLine & vbNewLine & vbTab & "Leistungsdatum autom. anpassen:" & vbTab & adjustDeliveryDateStr
        Catch ex As Exception
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Throws through GetRow when no valid row exists for the ID. Otherwise an empty list means
    ''' every column passed.
    ''' </summary>
    Public Function Validate(exportId As Integer) As List(Of ValidateResult) Implements IMandateExport.Validate
        Return ValidateRow(GetRow(exportId))
    End Function

    ''' <summary>
    ''' Returns the first valid row for the ID. If none exists, it creates one with ExportID set and
    ''' all five text columns empty. For example, index 7 with no row yields a new row whose empty
    ''' ExportPath will then fail validation.
    ''' </summary>
    Default Friend ReadOnly Property DatevDocumentPackage5ExportRow(ByVal exportID As Integer) As tabDatevDocumentPackage5ExportRow
        Get
            Dim rows As List(Of tabDatevDocumentPackage5ExportRow) =
                (From currentRow As tabDatevDocumentPackage5ExportRow In _session.DataSet.tabDatevDocumentPackage5Export
                Where currentRow.IsValidRow AndAlso
                    currentRow.ExportID = exportID).
                    ToList
            Dim Export As tabDatevDocumentPackage5ExportRow = Nothing
            If rows Is Nothing OrElse rows.Count = 0 Then
                Dim newRow As tabDatevDocumentPackage5ExportRow = _session.DataSet.tabDatevDocumentPackage5Export.NewtabDatevDocumentPackage5ExportRow
                newRow.ExportID = exportID
                newRow.ExportPath = ""
                newRow.AddressName = ""
                newRow.Address = ""
                newRow.PostalCode = ""
                newRow.City = ""
                _session.DataSet.tabDatevDocumentPackage5Export.AddtabDatevDocumentPackage5ExportRow(newRow)
                ' Accepting the changes leaves the new row Unchanged, so the dataset's change
                ' tracking does not report it as a pending insert.
                newRow.AcceptChanges()
                Export = newRow
            Else
                Export = rows(0)
            End If
            Return Export
        End Get
    End Property

    ''' <summary>
    ''' The column name selects the check. The validated value is the column's string form, so
    ''' DBNull arrives as an empty string.
    ''' </summary>
    Friend Function ValidateValue(ByVal value As String, ByVal dataColumnName As String, Optional dummyId As Integer = -1) As ValidateResult
        Dim result As ValidateResult = New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName
            ' These columns are accepted without any check.
            Case "DatevDocumentPackage5ExportID", "ExportID", "UseDeliveryDate", "AdjustDeliveryDate"
            Case "ExportPath"
                If Not _exportPathValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = CInt(_exportPathValidator.GeneralMessage)
                    result.InvalidFieldName = "ExportPath"
                End If
            Case "AddressName"
                If Not _billingAddressValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = CInt(_billingAddressValidator.GeneralMessage)
                        .MsgParams = {"Der Adressname"}
                        .InvalidFieldName = "AddressName"
                    End With
                End If
            Case "Address"
                If Not _billingAddressValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = CInt(_billingAddressValidator.GeneralMessage)
                        .MsgParams = {"Die Anschrift"}
                        .InvalidFieldName = "Address"
                    End With
                End If
            Case "PostalCode"
                If Not _billingAddressValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = CInt(_billingAddressValidator.GeneralMessage)
                        .MsgParams = {"Die PLZ"}
                        .InvalidFieldName = "PostalCode"
                    End With
                End If
            Case "City"
                If Not _billingAddressValidator.Validate(value) Then
                    With result
                        .IsValid = False
                        .MessageID = CInt(_billingAddressValidator.GeneralMessage)
                        .MsgParams = {"Der Ort"}
                        .InvalidFieldName = "City"
                    End With
                End If
            ' Every column of the table must be covered by a Case. A new column without one makes
            ' ValidateRow throw here rather than report a validation result.
            Case Else
                Throw New ApplicationException(String.Format(My.Resources.UnknownFieldInValidationMessage, dataColumnName))
        End Select
        Return result
    End Function

    ''' <summary>
    ''' The order is fixed: write bookings, compare sums, write creditor master data, then update
    ''' invoice statuses. If the writer reports a cancel, the later steps are skipped and its own
    ''' result is returned.
    ''' </summary>
    Friend Function Export(exportId As Integer, zusaRows As List(Of tabZUSARow), sumAmount As Decimal) As ExportResult
        Dim totalExportResult As New ExportResult
        Dim exportInfo As tabDatevDocumentPackage5ExportRow = GetRow(exportId)

        _session.OnProgressNext("Buchungen exportieren...Datev-Dateien erstellen")
        ' The writer's result carries the exported gross sum and the cancel flag used below.
        Dim exportResult As ExportResult = _session.DatevDocumentPackage5Writer.WriteDatevBookings(exportInfo.ExportPath, zusaRows)

        'Wenn der Exportbetrag nicht mit der Summe der Rechnungen aus EM3 übereinstimmt, eine Exception werfen, außer wenn abgebrochen wurde
        If System.Math.Abs(sumAmount - exportResult.ExportedBookingSetSum) > 0 AndAlso Not exportResult.Cancel Then
            ' Any nonzero difference fails the export. For example, 1,000.00 expected against
            ' 999.99 exported gives a difference of 0.01, which is greater than 0, so the
            ' exception is thrown with both sums formatted to two decimals. A cancel suppresses
            ' this check.
            Throw New ApplicationException(String.Format(My.Resources.TotalGrossSumMessage,
                Format(sumAmount, "#,##0.00"), Format(exportResult.ExportedBookingSetSum, "#,##0.00")))
        End If

        ' On cancel, no creditor data is written and no invoice status changes.
        If exportResult.Cancel Then
            Return exportResult
        End If

        Threading.Thread.Sleep(5)
        _session.OnProgressNext("Kreditorenstammdaten exportieren...Datev-Dateien erstellen")

        ' Uses the earliest booking period later than Date.MinValue. If no row has such a period,
        ' Min over the empty sequence throws InvalidOperationException.
        Dim firstBP As Date = (From inv In zusaRows Where inv.BookingPeriod > Date.MinValue Select inv.BookingPeriod).Min()
        Dim creditorMasterDataFiles As List(Of String) = _session.DatevCreditorMasterDataWriter.Write_DatevRewePro(firstBP, exportInfo.ExportPath)
        ' Every counter is copied from the booking result. Only the creditor master-data file
        ' count is new, and it is 0 when the writer returns Nothing.
        totalExportResult.ExportedInvoiceIDs = exportResult.ExportedInvoiceIDs
        totalExportResult.ExportedInvoiceCount = exportResult.ExportedInvoiceCount
        totalExportResult.PayableInvoiceCount = exportResult.PayableInvoiceCount
        totalExportResult.ExportedBookingSetCount = exportResult.ExportedBookingSetCount
        totalExportResult.ExportedMergedBookingSetCount = exportResult.ExportedMergedBookingSetCount
        totalExportResult.PayableBookingSetCount = exportResult.PayableBookingSetCount
        totalExportResult.ExportedBookingSetSum = exportResult.ExportedBookingSetSum
        totalExportResult.ExportedVoucherFileCount = exportResult.ExportedVoucherFileCount
        totalExportResult.ExportedFiles = exportResult.ExportedFiles
        totalExportResult.FirstBookingPeriod = exportResult.FirstBookingPeriod
        totalExportResult.LastBookingPeriod = exportResult.LastBookingPeriod
        totalExportResult.ExportedCreditorMasterDataFiles = If(creditorMasterDataFiles Is Nothing, 0, creditorMasterDataFiles.Count)

        'Status setzen und Exportdatum
        For Each row In zusaRows
            ' Each row gets the exported status, a two-line status text naming its voucher type,
            ' and the current time. The row's changes are then accepted, so they no longer show as
            ' pending in the dataset.
            With row
                .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.bookingvoucherExported
                MandateZusa.SetStatusInfo(row, "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde exportiert." & vbNewLine &
                          "Die " & GetVoucherNameByID(row.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")
                .ExportDate = Now
                .AcceptChanges()
            End With
        Next
        ' Reports the payable booking-set count under this format's display name.
        _session.Parent.SendExportFormatMetric(totalExportResult.PayableBookingSetCount, "Datev Unternehmen Online (XML 5.0)")
        Return totalExportResult
    End Function

    ''' <summary>
    ''' Unlike the default indexer, this never creates a row. A missing or invalid row raises an
    ''' ApplicationException naming the ID.
    ''' </summary>
    Private Function GetRow(exportId As Integer) As tabDatevDocumentPackage5ExportRow
        Dim rows = (From row As tabDatevDocumentPackage5ExportRow In _session.DataSet.tabDatevDocumentPackage5Export
                    Where row.IsValidRow AndAlso row.ExportID = exportId).ToList
        If rows IsNot Nothing AndAlso rows.Any Then
            Return rows(0)
        Else
            Throw New ApplicationException(String.Format(My.Resources.NoExport5FoundMessage, exportId))
        End If
    End Function

    ''' <summary>
    ''' Collects one result per failing column and also attaches that message text to the row as a
    ''' column error. An empty list means the row is valid.
    ''' </summary>
    Private Function ValidateRow(datevDocumentPackage5ExportsRow As tabDatevDocumentPackage5ExportRow) As List(Of ValidateResult)
        Dim invalidList As New List(Of ValidateResult)

        ' Clears errors left by an earlier run, so only the current failures remain on the row.
        datevDocumentPackage5ExportsRow.ClearErrors()

        For index = 0 To _session.DataSet.tabDatevDocumentPackage5Export.Columns.Count - 1
            Dim column As DataColumn = _session.DataSet.tabDatevDocumentPackage5Export.Columns(index)
            Dim result As ValidateResult = ValidateValue(datevDocumentPackage5ExportsRow(column).ToString, column.ColumnName)

            If Not result.IsValid Then
                datevDocumentPackage5ExportsRow.SetColumnError(column.ColumnName, Messenger.Message(result.MessageID).Text())
                invalidList.Add(result)
            End If
        Next

        Return invalidList
    End Function
End Class
