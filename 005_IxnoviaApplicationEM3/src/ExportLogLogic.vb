''' <summary>
''' Turns the stored export log into a flat table for display: each valid log row is deserialized
''' into a billing entry and copied into one row of a new DataTable. ExportsView rebuilds that table
''' on every call from the session data set reached through Parent, newest entries first, and
''' returns its default view.
''' </summary>
Public Class ExportLogLogic
    Private _Parent As Session

    Friend Sub New(parent As Session)
        _Parent = parent
    End Sub

    Friend ReadOnly Property Parent As Session
        Get
            Return _Parent
        End Get
    End Property

    Friend Function ExportsView() As DataView
        ' Keeps only valid rows, ordered by LogDate descending, so the newest export comes first.
        Dim sortedExports = (From row In Parent.DataSet.tabExportLog
                             Where row.IsValidRow
                             Select row
                             Order By row.LogDate Descending).ToList

        ' A detached table created per call, so edits made through the view do not reach
        ' tabExportLog.
        Dim expTable = New DataTable("tabExports")
        expTable.Columns.Add("LogDate", GetType(DateTime))
        expTable.Columns.Add("InvoicingPeriod", GetType(String))
        expTable.Columns.Add("CustomerNo", GetType(String))
        expTable.Columns.Add("LogUser", GetType(String))
        expTable.Columns.Add("LogComputer", GetType(String))
        expTable.Columns.Add("ExportedInvoices", GetType(Integer))
        expTable.Columns.Add("ExportedBookings", GetType(Integer))
        expTable.Columns.Add("ExportedMergedBookings", GetType(Integer))
        expTable.Columns.Add("PayableInvoices", GetType(Integer))
        expTable.Columns.Add("PayableBookings", GetType(Integer))
        expTable.Columns.Add("PayableStores", GetType(Integer))
        expTable.Columns.Add("PayableInvoicesInPeriod", GetType(Integer))
        expTable.Columns.Add("PayableBookingsInPeriod", GetType(Integer))
        expTable.Columns.Add("PayableStoresInPeriod", GetType(Integer))

        For Each exp In sortedExports
            ' The counts and the period come from the serialized entry, while date, user and
            ' computer come from the log row itself.
            Dim logEntry = BillingLogEntry.Deserialize(exp.LogEntry)
            Dim newRow = expTable.NewRow
            newRow("LogDate") = exp.LogDate
            ' Year and zero-padded month, so month 3 appears as 03 after the slash.
            newRow("InvoicingPeriod") = $"{logEntry.InvoicingPeriodYear}/{logEntry.InvoicingPeriodMonth:D2}"
            ' The # format prints the number without grouping or decimal places, and a zero
            ' customer number becomes an empty string.
            newRow("CustomerNo") = logEntry.CustomerNo.ToString("#")
            newRow("LogUser") = exp.LogUser
            newRow("LogComputer") = exp.LogComputer
            newRow("ExportedInvoices") = logEntry.ExportedInvoices
            newRow("ExportedBookings") = logEntry.ExportedBookings
            newRow("ExportedMergedBookings") = logEntry.ExportedMergedBookings
            newRow("PayableInvoices") = logEntry.PayableInvoices
            newRow("PayableBookings") = logEntry.PayableBookings
            newRow("PayableStores") = logEntry.PayableStores
            newRow("PayableInvoicesInPeriod") = logEntry.PayableInvoicesInPeriod
            newRow("PayableBookingsInPeriod") = logEntry.PayableBookingsInPeriod
            newRow("PayableStoresInPeriod") = logEntry.PayableStoresInPeriod

            expTable.Rows.Add(newRow)
        Next
        ' Marks all rows as unchanged so the view holds no pending additions.
        expTable.AcceptChanges()

        Return expTable.DefaultView
    End Function

End Class
