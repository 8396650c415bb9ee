' Builds a per-month summary of the session's invoice rows for display. PeriodsView groups valid
' tabZUSA rows by the first day of their invoice month, counts vouchers per status and sums
' amounts. It then writes one row per month into a new DataTable and returns that table's default
' view. The session passed to the constructor supplies the data set.
Imports System.Globalization

Public Class PeriodZusaLogic

  Private _Parent As Session
  ''' <summary>
  ''' PeriodsView reads Parent.InvoiceDataSet, so the session given here must be set before that
  ''' call.
  ''' </summary>
  Friend Sub New(parent As Session)
    _Parent = parent
  End Sub

  Friend ReadOnly Property Parent() As Session
    Get
      Return _Parent
    End Get
  End Property

  ''' <summary>
  ''' Die Liste der Monate
  ''' </summary>
  Friend Function PeriodsView() As DataView
    ' A new table is built on each call, so edits in the returned view never reach tabZUSA.
    Dim dummyTable As DataTable = New DataTable("tabPeriods")
    dummyTable.Columns.Add("TimePeriod", GetType(System.String))
    dummyTable.Columns.Add("TimePeriodDate", GetType(System.DateTime))
    dummyTable.Columns.Add("VoucherCount", GetType(System.Int32))
    dummyTable.Columns.Add("Status", GetType(System.Int32))
    dummyTable.Columns.Add("StatusWorking", GetType(System.Int32))
    dummyTable.Columns.Add("StatusComplete", GetType(System.Int32))
    dummyTable.Columns.Add("StatusError", GetType(System.Int32))
    dummyTable.Columns.Add("LastImport", GetType(System.DateTime))
    dummyTable.Columns.Add("FullExport", GetType(System.DateTime))
    dummyTable.Columns.Add("Total", GetType(Decimal))
    dummyTable.Columns.Add("TotalExported", GetType(Decimal))

    ' An invoice on day 17 of month 3 lands in the group keyed day 1 of month 3. TotalExported
    ' adds only rows whose ExportDate is set and later than Date.MinValue.
    Dim data = From row In Parent.InvoiceDataSet.tabZUSA Where row.IsValidRow()
               Group row By FirstDayOfPeriod = New Date(row.InvoiceDate.Year, row.InvoiceDate.Month, 1) Into Period = Group, VoucherCount = Count(),
                 StatusUnknown = Sum(If(row.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Unknown, 1, 0)),
                 StatusWorking = Sum(If(row.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Working, 1, 0)),
                 StatusComplete = Sum(If(row.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Complete, 1, 0)),
                 StatusError = Sum(If(row.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Error, 1, 0)),
                 LastImport = Max(row.ImportDate),
                 LastExport = Max(row.ExportDate),
                 Total = Sum(row.TotalInvoiceAmount),
                 TotalExported = Sum(If(row.IsExportDateNull = False AndAlso row.ExportDate > Date.MinValue, row.TotalInvoiceAmount, 0.0D))
               Order By FirstDayOfPeriod

    For Each row In data.ToList()
      Dim newRow As DataRow = dummyTable.NewRow
      ' Year 1 comes from an InvoiceDate in year 1, such as Date.MinValue. Order By sorts that
      ' group first.
      If row.FirstDayOfPeriod.Year = 1 Then
        newRow.Item("TimePeriod") = "unbekannt"
      Else
        ' The invariant culture keeps the slash literal, so month 3 of year 2024 becomes "03/24".
        newRow.Item("TimePeriod") = row.FirstDayOfPeriod.ToString("MM/yy", CultureInfo.InvariantCulture)
      End If
      newRow.Item("TimePeriodDate") = row.FirstDayOfPeriod

      newRow.Item("VoucherCount") = row.VoucherCount
      ' Any error outranks working or unknown. Only months where every row is complete get
      ' Complete and a real FullExport.
      If row.StatusError > 0 Then
        newRow.Item("Status") = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Error
        newRow.Item("FullExport") = Date.MinValue
      ElseIf row.StatusWorking > 0 Or row.StatusUnknown > 0 Then
        newRow.Item("Status") = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Working
        newRow.Item("FullExport") = Date.MinValue
      Else
        newRow.Item("Status") = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Complete
        newRow.Item("FullExport") = row.LastExport
      End If
      ' Unknown rows are counted as working, matching the status choice above.
      newRow.Item("StatusWorking") = row.StatusWorking + row.StatusUnknown
      newRow.Item("StatusComplete") = row.StatusComplete
      newRow.Item("StatusError") = row.StatusError
      newRow.Item("LastImport") = row.LastImport

      newRow.Item("Total") = row.Total
      newRow.Item("TotalExported") = row.TotalExported

      dummyTable.Rows.Add(newRow)
    Next

    ' Marks the added rows as unchanged, so the view starts with no pending additions.
    dummyTable.AcceptChanges()
    Return dummyTable.DefaultView
  End Function


End Class
