' Runs an export of invoice (ZUSA) rows to a document package and manages the per-export settings
' row stored in the session's tabDatevDocumentPackageExport table. GetRow looks up the settings
' row for an export ID. Validate runs every column of that row through ValidateValue.
' GetExportInfo formats the same row as tab-aligned German text. Export writes bookings and then
' creditor master data to the stored export path, checks the booked sum against the invoice total
' and marks each passed invoice row as exported. The default indexer differs from GetRow: it adds
' an empty settings row when none exists, while GetRow throws.
Imports ixnovia.Strings
Imports Ixnovia.Company.Datev.Rewe.Model.V1
Imports EM3.V2.Base
Imports ixnoviaUniversal
Imports ixnoviaUniversal.Validators
Imports Ixnovia.Company.Datev.Rewe.Writer.V1


Public Class DatevDocumentPackageExport
    Implements IMandateExport

    ''' <summary>
    ''' Supplies the dataset, the two writers, progress reporting and the parent used for metrics;
    ''' every method here depends on it.
    ''' </summary>
    Private _session As Session
    Private _exportPathValidator As PathValidator = Nothing
    Private _billingAddressValidator As StringValidator = Nothing

    Friend Sub New(session As Session)
        _session = session

        ' Both validators are built once per instance. The path may not be empty. The single
        ' billing-address validator serves all four address columns, and the per-field wording
        ' comes from MsgParams in ValidateValue.
        _exportPathValidator = New PathValidator("Exportpfad") With {.GeneralMessage = MsgID.exportpathIsInvalid, .EmptyAllowed = False}
        _billingAddressValidator = New StringValidator("Rechnungsadresse") With {.GeneralMessage = MsgID.invalidBillingaddress}
    End Sub

    ''' <summary>
    ''' Fixed at construction; the interface exposes it read-only and nothing in this class changes
    ''' it.
    ''' </summary>
    Private _ExportType As MandateExportTypes = MandateExportTypes.Datev_Unternehmen_Online
    Public ReadOnly Property ExportType As MandateExportTypes Implements IMandateExport.ExportType
        Get
            Return _ExportType
        End Get
    End Property


    ''' <summary>
    ''' Exposed to callers through the interface; this class does not use it itself.
    ''' </summary>
    Private _MaxVoucherNoLength As Integer = 12
    Public ReadOnly Property MaxVoucherNoLength As Integer Implements IMandateExport.MaxVoucherNoLength
        Get
            Return _MaxVoucherNoLength
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string if GetRow throws, because the exception is swallowed and the text is
    ''' only assigned after every field has been read.
    ''' </summary>
    Public Function GetExportInfo(exportId As Integer) As String Implements IMandateExport.GetExportInfo
        Dim strExportInfo As String = ""

        Dim strUseDeliveryDate As String = ""
        Dim strAdjustDeliveryDate As String = ""

        Dim datevDocumentPackageExportsRow As DataSession.tabDatevDocumentPackageExportRow
        Try
            datevDocumentPackageExportsRow = GetRow(exportId)

            ' The two flags are shown as "Ja" or "Nein" rather than True or False.
            strUseDeliveryDate = If(datevDocumentPackageExportsRow.UseDeliveryDate, "Ja", "Nein")
            strAdjustDeliveryDate = If(datevDocumentPackageExportsRow.AdjustDeliveryDate, "Ja", "Nein")

            strExportInfo &= vbTab & "Exportverzeichnis:" & vbTab & vbTab & vbTab & datevDocumentPackageExportsRow.ExportPath & vbNewLine & vbNewLine & _
                 vbTab & "Name der Rechnungsadresse:" & vbTab & vbTab & datevDocumentPackageExportsRow.AddressName & vbNewLine & vbNewLine &
                 vbTab & "Anschrift der Rechnungsadresse:" & vbTab & datevDocumentPackageExportsRow.Address & vbNewLine & vbNewLine &
                 vbTab & "PLZ der Rechnungsadresse:" & vbTab & vbTab & datevDocumentPackageExportsRow.PostalCode & vbNewLine & vbNewLine &
                 vbTab & "Ort der Rechnungsadresse:" & vbTab & vbTab & datevDocumentPackageExportsRow.City & vbNewLine & vbNewLine &
                 vbTab & "Leistungsdatum berücksichtigen:" & vbTab & strUseDeliveryDate & vbNewLine & vbNewLine &
                 vbTab & "Leistungsdatum autom. anpassen:" & vbTab & strAdjustDeliveryDate

        Catch ex As Exception

        End Try

        Return strExportInfo
    End Function

    ''' <summary>
    ''' Throws through GetRow when no valid row exists for the ID. Otherwise it returns only the
    ''' failed results, so an empty list means the row passed.
    ''' </summary>
    Public Function Validate(exportId As Integer) As List(Of ValidateResult) Implements IMandateExport.Validate
        Dim datevDocumentPackageExportsRow = GetRow(exportId)
        Return ValidateRow(datevDocumentPackageExportsRow)
    End Function

#Region "DataSession"
    ''' <summary>
    ''' Unlike GetRow, this never fails on a missing row. It adds a new row with empty strings for
    ''' the text columns, and AcceptChanges marks that row Unchanged so it is not treated as a
    ''' pending insert.
    ''' </summary>
    Default Friend ReadOnly Property DatevDocumentPackageExportRow(exportID As Integer) As DataSession.tabDatevDocumentPackageExportRow
        Get
            Dim DatevDocumentPackageExportRows = (From currentRow In _session.DataSet.tabDatevDocumentPackageExport
                                                  Where currentRow.IsValidRow AndAlso
                                                  currentRow.ExportID = exportID).ToList
            Dim resultRow As DataSession.tabDatevDocumentPackageExportRow = Nothing
            If DatevDocumentPackageExportRows Is Nothing OrElse DatevDocumentPackageExportRows.Count = 0 Then
                resultRow = _session.DataSet.tabDatevDocumentPackageExport.NewtabDatevDocumentPackageExportRow
                resultRow.ExportID = exportID
                resultRow.ExportPath = ""
                resultRow.AddressName = ""
                resultRow.Address = ""
                resultRow.PostalCode = ""
                resultRow.City = ""
                _session.DataSet.tabDatevDocumentPackageExport.AddtabDatevDocumentPackageExportRow(resultRow)
                resultRow.AcceptChanges()
            Else
                resultRow = DatevDocumentPackageExportRows(0)
            End If
            Return resultRow
        End Get
    End Property
#End Region

#Region "Validate"
    ''' <summary>
    ''' Checks one column value by name. The returned result counts as valid unless a case below
    ''' sets IsValid to False.
    ''' </summary>
    Friend Function ValidateValue(value As String, dataColumnName As String, Optional dummyId As Integer = -1) As ValidateResult
        Dim ValidateResult = New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName

            ' These columns are accepted without any check. Any column name not listed in this
            ' Select reaches Case Else and throws, so a column added to the table also needs a
            ' case here, or ValidateRow fails.
            Case "DatevDocumentPackageExportID", "ExportID", "UseDeliveryDate", "AdjustDeliveryDate"

            Case "ExportPath"
                If Not _exportPathValidator.Validate(value) Then
                    ValidateResult.IsValid = False
                    ValidateResult.MessageID = _exportPathValidator.GeneralMessage
                    ValidateResult.InvalidFieldName = "ExportPath"
                End If

            Case "AddressName"
                If Not _billingAddressValidator.Validate(value) Then
                    With ValidateResult
                        .IsValid = False
                        .MessageID = _billingAddressValidator.GeneralMessage
                        ' The subject phrase is inserted into the shared billing-address message,
                        ' so the four address fields share one message ID but read differently.
                        .MsgParams = {"Der Adressname"}
                        .InvalidFieldName = "AddressName"
                    End With
                End If

            Case "Address"
                If Not _billingAddressValidator.Validate(value) Then
                    With ValidateResult
                        .IsValid = False
                        .MessageID = _billingAddressValidator.GeneralMessage
                        .MsgParams = {"Die Anschrift"}
                        .InvalidFieldName = "Address"
                    End With
                End If

            Case "PostalCode"
                If Not _billingAddressValidator.Validate(value) Then
                    With ValidateResult
                        .IsValid = False
                        .MessageID = _billingAddressValidator.GeneralMessage
                        .MsgParams = {"Die PLZ"}
                        .InvalidFieldName = "PostalCode"
                    End With
                End If

            Case "City"
                If Not _billingAddressValidator.Validate(value) Then
                    With ValidateResult
                        .IsValid = False
                        .MessageID = _billingAddressValidator.GeneralMessage
                        .MsgParams = {"Der Ort"}
                        .InvalidFieldName = "City"
                    End With
                End If

            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung MandateExports.")
        End Select
        Return ValidateResult
    End Function
#End Region

#Region "Export"
    ''' <summary>
    ''' Writes bookings first, stops early on cancel, and then writes creditor master data. Progress
    ''' is reported before each of the two writer calls.
    ''' </summary>
    Friend Function Export(exportId As Integer, zusaRows As List(Of Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow), sumAmount As Decimal) As ExportResult
        Dim result = New ExportResult

        Dim datevDocumentPackageExportRow = GetRow(exportId)

        _session.OnProgressNext("Buchungen exportieren...Datev-Dateien erstellen")
        Dim exportResult As ExportResult = _session.DatevDocumentPackageWriter.WriteDatevBookings(datevDocumentPackageExportRow.ExportPath, zusaRows)

        ' Any difference fails, even one cent. For example, sumAmount 100.00 against a booked sum
        ' of 99.99 gives a difference of 0.01, which is greater than 0, so the export throws. A
        ' cancelled export skips this check.
        If System.Math.Abs(sumAmount - exportResult.ExportedBookingSetSum) > 0 AndAlso Not exportResult.Cancel Then
            Throw New ApplicationException("Der Gesamtbetrag der Rechnungsliste (" & Format(sumAmount, "#,##0.00") & ") 
                      weicht von der Summe der Beträge der Buchungssätze ab (" & Format(exportResult.ExportedBookingSetSum, "#,##0.00") & ").")
        End If

        ' A cancelled export returns the writer's own result, so no creditor data is written and
        ' no invoice status is changed.
        If exportResult.Cancel Then
            Return exportResult
        End If

        System.Threading.Thread.Sleep(5)
        _session.OnProgressNext("Kreditorenstammdaten exportieren...Datev-Dateien erstellen")
        ' Rows whose BookingPeriod is DateTime.MinValue are ignored. If no row remains, Min on an
        ' empty sequence of Date throws InvalidOperationException.
        Dim firstBookingPeriod As Date = zusaRows.Where(Function(inv) inv.BookingPeriod > DateTime.MinValue).Min(Function(inv) inv.BookingPeriod)
        Dim creditorMasterDataFiles As List(Of String) =
            _session.DatevCreditorMasterDataWriter.Write_DatevRewePro(firstBookingPeriod,
                                                                      datevDocumentPackageExportRow.ExportPath)
        ' The counters are copied from the booking writer's result. FirstBookingPeriod also comes
        ' from that result, not from the local value computed above.
        result.ExportedInvoiceIDs = exportResult.ExportedInvoiceIDs
        result.ExportedInvoiceCount = exportResult.ExportedInvoiceCount
        result.PayableInvoiceCount = exportResult.PayableInvoiceCount
        result.ExportedBookingSetCount = exportResult.ExportedBookingSetCount
        result.ExportedMergedBookingSetCount = exportResult.ExportedMergedBookingSetCount
        result.PayableBookingSetCount = exportResult.PayableBookingSetCount
        result.ExportedBookingSetSum = exportResult.ExportedBookingSetSum
        result.ExportedVoucherFileCount = exportResult.ExportedVoucherFileCount
        result.ExportedFiles = exportResult.ExportedFiles
        result.FirstBookingPeriod = exportResult.FirstBookingPeriod
        result.LastBookingPeriod = exportResult.LastBookingPeriod
        ' A Nothing list from the master-data writer counts as zero files.
        result.ExportedCreditorMasterDataFiles = If(creditorMasterDataFiles Is Nothing, 0, creditorMasterDataFiles.Count)

        ' Every row passed in is marked exported, whatever the writer reported in
        ' ExportedInvoiceIDs. The status text records that the invoice is not yet imported into
        ' the FIBU, and AcceptChanges commits the change so it is not left pending.
        For Each zusaRow In zusaRows
            With zusaRow
                .Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.exportiert
                MandateZusa.SetStatusInfo(zusaRow, "Die " & 
                                      GetVoucherNameByID(zusaRow.VoucherTypeID) & " wurde exportiert." & vbNewLine &
                                      "Die " & GetVoucherNameByID(zusaRow.VoucherTypeID) & " wurde noch nicht in die FIBU eingespielt.")
                .ExportDate = Now
                .AcceptChanges()
            End With
        Next

        ' Reports the payable booking set count together with a fixed format label.
        _session.Parent.SendExportFormatMetric(result.PayableBookingSetCount, "Datev Unternehmen Online (XML 3.0)")

        Return result

    End Function

    ''' <summary>
    ''' Uses the first valid row for the ID and throws a German ApplicationException when none
    ''' exists; it never creates a row.
    ''' </summary>
    Private Function GetRow(exportId As Integer) As DataSession.tabDatevDocumentPackageExportRow
        Dim rows = (From currentRow In _session.DataSet.tabDatevDocumentPackageExport
                   Where currentRow.IsValidRow AndAlso
                               currentRow.ExportID = exportId).ToList

        If rows IsNot Nothing AndAlso rows.Any Then
            Return rows(0)
        Else
            Throw New ApplicationException(String.Format("Kein Datev-Unternehmen-Online-Export gefunden zu ExportID {0}", exportId))
        End If
    End Function

#End Region

#Region "Local Validate"

    ''' <summary>
    ''' Errors from a previous run are cleared first, so the row's column errors reflect only this
    ''' pass.
    ''' </summary>
    Private Function ValidateRow(datevDocumentPackageExportsRow As DataSession.tabDatevDocumentPackageExportRow) As List(Of ValidateResult)
        Dim result = New List(Of ValidateResult)
        datevDocumentPackageExportsRow.ClearErrors()
        For i As Integer = 0 To _session.DataSet.tabDatevDocumentPackageExport.Columns.Count - 1
            Dim column = _session.DataSet.tabDatevDocumentPackageExport.Columns(i)
            ' Values are passed as strings; an empty or DBNull value is validated as its string
            ' form.
            Dim validateResult = ValidateValue(datevDocumentPackageExportsRow(column).ToString, column.ColumnName)
            If Not validateResult.IsValid Then
                ' The error text is looked up from the message ID, so bound controls can show it
                ' next to the field, while the result is also returned to the caller.
                datevDocumentPackageExportsRow.SetColumnError(column.ColumnName, Converter.Messenger.Message(validateResult.MessageID).Text)
                result.Add(validateResult)
            End If
        Next
        Return result
    End Function

#End Region
End Class
