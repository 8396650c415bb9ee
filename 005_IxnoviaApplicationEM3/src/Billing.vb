Option Strict On
Option Explicit On
Imports Ixnovia.Application.EM3.Converter
''' <summary>
''' Diese Klasse bildet Eigenschaften und Verhalten der Abrechnung mit ixnovia ab.
''' </summary>
''' <remarks></remarks>
Friend Class Billing
    ''' <summary>
    ''' Session this instance belongs to; it supplies the licensing server connection, progress
    ''' reporting and the dataset holding the export log.
    ''' </summary>
    Private _session As Session = Nothing
    ''' <summary>
    ''' Creates a new Billing instance assigned to a Managed-control session 
    ''' </summary>
    ''' <param name="parent">The "parent" is the Managed-control session in we create the Billing instance</param>
    Friend Sub New(ByVal parent As Session)
        Me._session = parent
    End Sub
    ''' <summary>
    ''' Liest die Abrechnungsinformationen für einen Mandanten in einem gewünschten Monat aus dem Webserver von ixnovia aus. 
    ''' </summary>
    ''' <param name="mandateID">ID des Mandanten, dessen Informationen abgerufen werden sollen</param>
    ''' <param name="dataObjectID">Datenart von ixnovia, deren Abrechnungsdaten gefragt sind</param>
    ''' <param name="year">Jahr, für das die Daten abgefragt werden sollen</param>
    ''' <param name="month">Monat, für das die Daten abgefragt werden sollen</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GetBillingData(ByVal mandateID As Integer, ByVal dataObjectID As BillingInfo.PayableDataType, ByVal year As Integer, ByVal month As Integer) As List(Of BillingInfo)
        Dim result As New List(Of BillingInfo)
        Try
            ' Any failure in this call or in building the results below is rethrown as
            ' BillingDataTransferException.
            Dim items As List(Of ixnoviaUniversal.Web.BillingInfo) = _session.Parent.Licencer.WebServices(False).GetBillingInfo(year, month, mandateID, dataObjectID)
            If Not (items Is Nothing) AndAlso items.Count > 0 Then
                For Each item As ixnoviaUniversal.Web.BillingInfo In items
                    ' CType does not check the server's SourceObjectID against the enum, so
                    ' unknown IDs pass through as unnamed values. A negative MandateID makes the
                    ' BillingInfo constructor throw, which is then wrapped as well.
                    result.Add(New BillingInfo(item.MandateID, CType(item.SourceObjectID, BillingInfo.PayableDataType), item.BookingDate, item.BillingBookings))
                Next
            End If
        Catch ex As Exception
            ' Only the cause's message text goes into the new exception; the cause itself is not
            ' attached as inner exception.
            Throw New BillingDataTransferException(Messenger.Message(231).Text(ex.Message))
        End Try
        ' An empty list, never Nothing, when the server returns no items or Nothing.
        Return result
    End Function
    ''' <summary>
    ''' Schreibt die übergebenen Abrechnungsinformationen im gewünschten Monat auf den Webserver von ixnovia. 
    ''' </summary>
    ''' <param name="year">Jahr, für das die Daten abgefragt werden sollen</param>
    ''' <param name="month">Monat, für das die Daten abgefragt werden sollen</param>
    ''' <param name="billingInfos">Liste der Abrechnungsinformationen der Mandanten</param>
    ''' <remarks></remarks>
    Friend Sub WriteBillingData(ByVal year As Integer, ByVal month As Integer, ByVal billingInfos As List(Of BillingInfo))
        Dim itemList As New List(Of ixnoviaUniversal.Web.BillingInfo)
        Try
            If Not (billingInfos Is Nothing) AndAlso billingInfos.Count > 0 Then
                Dim progActionValue As Integer = 0
                For Each info As BillingInfo In billingInfos
                    progActionValue += 1
                    ' Items are numbered from 1 in the progress text.
                    Me._session.OnProgressCurrent($"Buchungen exportieren...Abrechnungsinformation Nr. {progActionValue.ToString()} an ixnovia senden.")
                    ' The period sent is always the first day of the given year and month; the
                    ' BookingDate of each info is not used here.
                    itemList.Add(New ixnoviaUniversal.Web.BillingInfo(info.MandateID, info.PayableDataTypeProp, year, month, New DateTime(year, month, 1), 0, info.PayableData))
                Next
            End If
            ' With a null or empty input list the server is not called at all.
            If itemList.Count > 0 Then
                _session.Parent.Licencer.WebServices(False).WriteBillingInfo(itemList)
            End If
        Catch ex As Exception
            ' An invalid year or month makes the DateTime constructor above throw, and that
            ' failure also arrives here as a transfer exception.
            Throw New BillingDataTransferException(Messenger.Message(232).Text(ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Schreibt die Informationen zum Export und zur Abrechnung in das LogDB-Log
    ''' </summary>
    ''' <param name="billingInfos">abrechenbare Informationen</param>
    ''' <remarks></remarks>
    Friend Sub WriteBillingDataToTable(customerNo As Integer, exportInfo As ExportResult, billingInfos As List(Of BillingInfo), storeCount As Integer)
        Dim user As String = My.User.Name
        Dim computer As String = My.Computer.Name
        Dim logTimeStamp As Date = DateTime.Now
        ' Only the first entry per data type is used; further entries of the same type are
        ' ignored. A missing type yields 0 in the period fields below.
        Dim bookingInfo As BillingInfo = billingInfos.Where(Function(bi) bi.PayableDataTypeProp = BillingInfo.PayableDataType.Bookings).Select(Function(bi) bi).FirstOrDefault
        Dim invoiceInfo As BillingInfo = billingInfos.Where(Function(bi) bi.PayableDataTypeProp = BillingInfo.PayableDataType.Invoices).Select(Function(bi) bi).FirstOrDefault
        Dim storeInfo As BillingInfo = billingInfos.Where(Function(bi) bi.PayableDataTypeProp = BillingInfo.PayableDataType.Stores).Select(Function(bi) bi).FirstOrDefault
        Dim text As String = ""
        Dim exportLogEntry As New BillingLogEntry With
           {.CustomerNo = customerNo,
            .ExportedInvoices = exportInfo.ExportedInvoiceCount,
            .ExportedBookings = exportInfo.ExportedBookingSetCount,
            .ExportedMergedBookings = exportInfo.ExportedMergedBookingSetCount,
            .PayableInvoices = exportInfo.PayableInvoiceCount,
            .PayableBookings = exportInfo.PayableBookingSetCount,
            .PayableStores = storeCount,
            .InvoicingPeriodMonth = billingInfos.First.BookingDate.Month,
            .InvoicingPeriodYear = billingInfos.First.BookingDate.Year,
            .PayableInvoicesInPeriod = If(invoiceInfo Is Nothing, 0, invoiceInfo.PayableData),
            .PayableBookingsInPeriod = If(bookingInfo Is Nothing, 0, bookingInfo.PayableData),
            .PayableStoresInPeriod = If(storeInfo Is Nothing, 0, storeInfo.PayableData)
           }
        ' The text is encrypted, so LogEntry can only be read back through
        ' BillingLogEntry.Deserialize.
        text = exportLogEntry.Serialize
        Dim billingLogRow As DataSession.tabExportLogRow = Me._session.DataSet.tabExportLog.NewtabExportLogRow
        billingLogRow.LogDate = DateTime.Now
        billingLogRow.LogUser = My.User.Name
        billingLogRow.LogComputer = My.Computer.Name
        billingLogRow.LogEntry = text
        Me._session.DataSet.tabExportLog.Rows.Add(billingLogRow)
        ' AcceptChanges sets the row state to Unchanged, so DataSet change tracking no longer
        ' reports this row as added.
        billingLogRow.AcceptChanges()
    End Sub


    ''' <summary>
    ''' Signals failures while reading from or writing to the licensing server.
    ''' </summary>
    Friend Class BillingDataTransferException

        Inherits ApplicationException
        Friend Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class
    ''' <summary>
    ''' Totals what the local export log records for one customer in one month. With no matching
    ''' entries the result is zero for all three counts.
    ''' </summary>
    Friend Function ReadBillingDataFromTable(customerNo As Integer, year As Integer, month As Integer) As BillingSummary


        'Abgleich des Stores -- nur die Daten sind wichtig, die aktuell vorhanden sind.

        Dim summary As BillingSummary
        ' Rows are selected by the month of LogDate, when the entry was written, not by the
        ' invoicing period stored inside the entry.
        Dim logInfos As List(Of DataSession.tabExportLogRow) = _session.DataSet.tabExportLog.Where(Function(row) row.IsValidRow And row.LogDate.Year = year And row.LogDate.Month = month).Select(Function(row) row).ToList
        If Not logInfos.Any Then
            'Die kleinstmögliche Abrechnungseinheit ist ein Monat - ist im Log-Eintrag kein Datum vorhanden, sind es falsche
            'Informationen oder keine, die für den aktuell ausgewählten Abrechnungszeitraum Information liefern

            summary = New BillingSummary(0, 0, 0)


        Else
            Dim invoiceSent As New List(Of BillingLogEntry)
            ' Every row of the month is decrypted before filtering by customer. One unreadable
            ' entry therefore makes the call fail for every customer.
            invoiceSent.AddRange(logInfos.Select(Function(r) BillingLogEntry.Deserialize(r.LogEntry)))
            ' Entries stored without a customer number deserialize with CustomerNo 0 and only
            ' match customerNo 0.
            invoiceSent.RemoveAll(Function(e) e.CustomerNo <> customerNo)

            If Not invoiceSent.Any Then
                'Die kleinstmögliche Abrechnungseinheit ist ein Monat - ist im Log-Eintrag kein Datum vorhanden, sind es falsche
                'Informationen oder keine, die für den aktuell ausgewählten Abrechnungszeitraum Information liefern
                summary = New BillingSummary(0, 0, 0)
            Else
                ' Bookings and invoices add up over all exports, but stores take the maximum,
                ' because the store count is a current level. Example: exports with bookings 10
                ' and 4 and stores 3 and 5 give 14 bookings and 5 stores. Sum throws
                ' OverflowException if the Integer total overflows.
                Dim billingSentBookCount As Integer = invoiceSent.Sum(Function(e As BillingLogEntry) e.PayableBookings)
                Dim billingSentInvoiceCount As Integer = invoiceSent.Sum(Function(e As BillingLogEntry) e.PayableInvoices)
                Dim billingSentStoreNumber As Integer = invoiceSent.Max(Function(e) e.PayableStores)
                summary = New BillingSummary(billingSentBookCount, billingSentInvoiceCount, billingSentStoreNumber)
            End If

        End If


        Return summary

    End Function

    ''' <summary>
    ''' Liest die Billing-Information der Datenarten aus dem Webserver von ixnovia und liefert sie in Form der Monats-Info gesammelt zurück
    ''' </summary>
    ''' <param name="mandateID">ID des Mandanten, für den die Daten abgerufen werden sollen</param>
    ''' <param name="year">Jahr der Abrechnung</param>
    ''' <param name="month">Monat der Abrechnung</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ReadBillingDataFromServer(mandateID As Integer, year As Integer, month As Integer) As BillingSummary
        ' Three separate server requests. The argument order must match the BillingSummary
        ' constructor: bookings, invoices, stores. A failure in any one aborts the whole call.
        Dim summary As BillingSummary = New BillingSummary(ReadBillingDataFromServer(mandateID, year, month, BillingInfo.PayableDataType.Bookings),
                                                            ReadBillingDataFromServer(mandateID, year, month, BillingInfo.PayableDataType.Invoices),
                                                            ReadBillingDataFromServer(mandateID, year, month, BillingInfo.PayableDataType.Stores))
        Return summary
    End Function

    ''' <summary>
    ''' Liest den exakten Eintrag der Billing-Tabelle für Mandant, Jahr, Monat und Datenart aus, wenn genau ein Eintrag vorhanden ist.
    ''' </summary>
    ''' <param name="mandateID">ID des Mandanten für den Abruf</param>
    ''' <param name="year">Jahr der Abrechnung</param>
    ''' <param name="month">Monat der Abrechnung</param>
    ''' <param name="dataType">Datenart</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadBillingDataFromServer(mandateID As Integer, year As Integer, month As Integer, dataType As BillingInfo.PayableDataType) As Integer
        ' Rule: no entry gives 0 and exactly one gives its value. More than one throws a plain
        ' ApplicationException, not a BillingDataTransferException.
        Dim result As Integer
        Dim infos As List(Of Ixnovia.Application.EM3.BillingInfo) = GetBillingData(mandateID, dataType, year, month)
        If infos.Count = 0 Then
            result = 0
        ElseIf infos.Count = 1 Then
            result = infos.Item(0).PayableData
        Else
            Throw New System.ApplicationException("Zum Mandanten mit der ID " & mandateID.ToString() & " wurden im Abrechnungszeitraum " & month.ToString() & "/" & year.ToString() & " mehrere Einträge zur Datenart " & Format(dataType) & " gefunden.")
        End If
        Return result
    End Function


    ''' <summary>
    ''' Constructor order is bookings, invoices, stores.
    ''' </summary>
    Friend Class BillingSummary
        Public Property Bookings As Integer
        Public Property Invoices As Integer
        Public Property Stores As Integer

        Friend Sub New(ByVal bookings As Integer, invoices As Integer, stores As Integer)
            Me.Bookings = bookings
            Me.Invoices = invoices
            Me.Stores = stores
        End Sub

    End Class
End Class
