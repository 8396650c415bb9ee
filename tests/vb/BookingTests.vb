''' <summary>
''' 005 booking invoices by rules (MandateZusa.BookInvoices → InvoicesWithoutAccountingBooking → RuleEngine, rule classes,
''' BookingSetWriter) on a mandate with a global default rule and two mandate rules over the tax rate of a group sum and the
''' supplier name; the booking sets' accounts, amounts, tax keys and texts; a split booking, undo booking and
''' a booking run cancelled from the progress window; the counts of a booking run, the sum check over a lowercase
''' debit/credit flag and over a foreign-currency invoice with a cent of difference, and the booking compressor's additional
''' information. Each scenario runs in the program's AppDomain
''' (ProgramScenarios) on a new data folder.
''' </summary>
Public Class BookingTests

    Private Shared Function RunScenario(scenario As String) As String
        Using scenarios As New ProgramScenarios()
            Return scenarios.CreateRunner(Of BookingScenarioRunner)().Run(scenario)
        End Using
    End Function

    <Xunit.Fact>
    Public Sub InvoiceWithTwoTaxRatesAndCreditNoteAreBookedByTheirRules()
        Xunit.Assert.Equal(
            "G-1 status=1:" &
              "H 214,00 ust7 3300/70002 key8 Getränke Nord 7 % <Wareneinkauf 7 %>|" &
              "H 238,00 ust19 3400/70002 key9 Getränke Nord 19 % <Wareneinkauf 19 %>;" &
            "F-1 status=1:" &
              "S 59,50 ust19 3200/70001 key0 Gutschrift Frischdienst GmbH <Standard>;" &
            "log=0",
            RunScenario(NameOf(BookingScenarioRunner.BookTwoInvoices)))
    End Sub

    <Xunit.Fact>
    Public Sub TheInvoiceListShowsTheWholeCheckSumOfTheBookings()
        Xunit.Assert.Equal("452,00 whole", RunScenario(NameOf(BookingScenarioRunner.CheckSumInTheInvoiceList)))
    End Sub

    <Xunit.Fact>
    Public Sub WithoutMatchingRuleTheInvoiceIsBookedAsFaulty()
        Xunit.Assert.Equal("status=3;sets=0;error=keine Regeln", RunScenario(NameOf(BookingScenarioRunner.NoRuleMatches)))
    End Sub

    <Xunit.Fact>
    Public Sub SplitBookingReplacesTheSetAndUndoRemovesAllSets()
        Xunit.Assert.Equal("rest=38,00|0,00;rows=3;refused=222,277;back in row 1;taken 0;asked=279;split=2:H 200,00 3400 key9|H 38,00 3410 key9;sum=452,00;undo:sets=0,status=1",
                           RunScenario(NameOf(BookingScenarioRunner.SplitAndUndo)))
    End Sub

    <Xunit.Fact>
    Public Sub CancelInTheProgressWindowStopsAfterTheCurrentInvoice()
        Xunit.Assert.Equal("booked=1;first=status 1;second=status 0,sets=0;progress ended", RunScenario(NameOf(BookingScenarioRunner.CancelBooking)))
    End Sub

    <Xunit.Fact>
    Public Sub InvoicesLeftOutOfTheBookingAreCountedOnlyAsNotBooked()
        Xunit.Assert.Equal("booked=1;not booked=2;with error=0", RunScenario(NameOf(BookingScenarioRunner.CountBookedAndNotBooked)))
    End Sub

    <Xunit.Fact>
    Public Sub ALowercaseDebitCreditFlagCountsInTheBookingSum()
        Xunit.Assert.Equal("valid=True", RunScenario(NameOf(BookingScenarioRunner.LowercaseDebitCredit)))
    End Sub

    <Xunit.Fact>
    Public Sub AForeignCurrencyDifferenceIsSpreadOntoTheForeignAmount()
        Xunit.Assert.Equal("status=1;H 119,01 CHF;valid=True", RunScenario(NameOf(BookingScenarioRunner.ForeignCurrencyDifference)))
    End Sub

    <Xunit.Fact>
    Public Sub CompressedBookingsKeepALongAmountListInTheAdditionalInformation()
        Xunit.Assert.Equal("Verdichtete Positionen|Verdichtete Posten|Enthaltene Beträge:1.234,50;1.234,50;1.234,50;1.234,50;1.234,50",
                           RunScenario(NameOf(BookingScenarioRunner.CompressManyAmounts)))
    End Sub
End Class

''' <summary>The booking scenarios, run in the program's AppDomain. Each returns a short text of what it saw.</summary>
Public Class BookingScenarioRunner
    Inherits MarshalByRefObject

    Private Const TypeId As Integer = 106
    Private _converter As EM3App.Converter
    Private _session As EM3App.Session

    Public Function Run(scenario As String) As String
        Dim dataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "em3-booking-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dataFolder)
        Dim oldDataPath As Object = ProgramScenarioRunner.SetDataPath(dataFolder)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            OpenMandate(dataFolder)
            Return CStr(Me.GetType().GetMethod(scenario).Invoke(Me, Nothing))
        Catch ex As Exception
            Return ex.ToString()
        Finally
            If _converter IsNot Nothing Then _converter.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ProgramScenarioRunner.SetDataPath(oldDataPath)
        End Try
    End Function

#Region "Set-up: mandate, creditors, export, rules and made-up invoices"

    Private Sub OpenMandate(dataFolder As String)
        _converter = ProgramScenarioRunner.OpenNewMandate(dataFolder)
        _session = _converter.Session
        _session.MandateSettings.MandateSettingsRow.CreditorAccountFrom = 70000
        _session.MandateSettings.MandateSettingsRow.CreditorAccountTo = 99999
        Dim ds = _session.DataSet
        ds.tabCreditors.AddtabCreditorsRow("Frischdienst GmbH", 70001, "DE111111111", 0, "")
        ds.tabCreditors.AddtabCreditorsRow("Getränke Nord", 70002, "DE222222222", 0, "")
        Dim export = ds.tabMandateExports.AddtabMandateExportsRow("ELO", EM3App.MandateExportTypes.ELO_Archiv, "", True)
        ds.tabEloExport.AddtabEloExportRow(export, IO.Path.Combine(_session.MandateSettings.MandateSettingsRow.BasePath, "Export"), "EM3")
        _converter.DataSet.tabInvoiceFormats.Single(Function(f) f.InvoiceFormatIxnoviaID = TypeId).IsActive = True
        ds.tabInvoiceFormats.Single(Function(f) f.InvoiceFormatIxnoviaID = TypeId).IsActive = True

        ' Global: the default rule of the format (no sub-rules), lowest priority.
        _converter.DataSet.tabGlobalBookingRules.AddtabGlobalBookingRulesRow("Standard", 0, 0, "", "Gutschrift <Kreditorname>", "", False, TypeId, 1, 2024,
                                                                            0, Date.Today, "", 1, "", True, True, -1, True, "<Kreditornummer>", "3200")
        ' Mandate: one rule per tax rate of a group sum, for one supplier only.
        AddMandateRule("Wareneinkauf 19 %", "19", "3400", 9)
        AddMandateRule("Wareneinkauf 7 %", "7", "3300", 8)
        _converter.DataSet.AcceptChanges()
        ds.AcceptChanges()
    End Sub

    Private Sub AddMandateRule(name As String, taxRate As String, account As String, bookingKey As Integer)
        Dim ds = _session.DataSet
        Dim ruleText = $"gruppenebene.steuersatz der summe = '{taxRate}' und belegebene.lieferantenname enthaelt 'Getränke'"
        Dim rule = ds.tabMandateBookingRules.AddtabMandateBookingRulesRow(name, 0, bookingKey, "", "<Kreditorname> " & taxRate & " %", ruleText, False, TypeId, 1, 2024,
                                                                          0, Date.Today, "", 2, "", True, True, -1, True, "<Kreditornummer>", account)
        ds.tabMandateBookingSubRules.AddtabMandateBookingSubRulesRow(rule, "Satz", 1, "Kein", "Keine", "=", taxRate, "Keine", "gruppenebene.steuersatz der summe")
        ds.tabMandateBookingSubRules.AddtabMandateBookingSubRulesRow(rule, "Lieferant", 2, "und", "Keine", "enthaelt", "Getränke", "Keine", "belegebene.lieferantenname")
    End Sub

    Private Shared Function Sum(level As Global.EM3.V2.Base.EM3Invoice.SumAmountLevels, gross As Decimal, taxRate As Decimal,
                                Optional total As Boolean = False) As Global.EM3.V2.Base.SumAmount
        Return New Global.EM3.V2.Base.SumAmount With {
            .Gross = gross, .TaxRate = If(total, -1D, taxRate), .Net = If(total, 0D, System.Math.Round(gross / (1D + taxRate / 100D), 2)),
            .Name = If(total, "Gesamtsumme", taxRate & " %"), .Level = level,
            .ItemType = If(total, Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.SumAmountIncludingChangingItems, Global.EM3.V2.Base.EM3Invoice.SumAmountChangingItemTypes.None),
            .VatType = If(total, Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.AmountInternal, Global.EM3.V2.Base.EM3Invoice.SumAmountVATTypes.Normal)}
    End Function

    ''' <summary>Saves a made-up invoice of the supplier with one group sum and one document sum per tax rate and the
    ''' document total, as a parser delivers it; assigns the creditor; returns its id.</summary>
    Private Function AddInvoice(no As String, supplier As String, voucherType As Global.EM3.V2.Base.VoucherTypeEnum, ParamArray grossByRate As Decimal()) As Integer
        Dim sums As New List(Of Global.EM3.V2.Base.SumAmount)
        Dim total As Decimal = 0D
        For i = 0 To grossByRate.Length - 1 Step 2
            sums.Add(Sum(Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Group, grossByRate(i + 1), grossByRate(i)))
            sums.Add(Sum(Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document, grossByRate(i + 1), grossByRate(i)))
            total += grossByRate(i + 1)
        Next
        sums.Add(Sum(Global.EM3.V2.Base.EM3Invoice.SumAmountLevels.Document, total, 0D, True))
        Dim inv As New Global.EM3.V2.Base.Invoice With {
            .No = no, .Date = New Date(2024, 3, 5), .StoreNo = "4711", .InvoiceTypeId = TypeId, .Currency = "EUR",
            .VoucherType = voucherType, .TotalAmount = total, .VoucherImageFilename = no & ".pdf",
            .SenderAddress = New Global.EM3.V2.Base.Address With {.Name = supplier},
            .SumAmounts = sums, .Items = New List(Of Global.EM3.V2.Base.InvoiceItem),
            .AmountChangingItems = New List(Of Global.EM3.V2.Base.AmountChangingItem),
            .AccountAssignments = New List(Of Global.EM3.V2.Base.AccountAssignment)}
        Dim id As Integer = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(_session.InvoiceDataSet, inv, no & ".pdf")
        Dim row = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(id)
        row.MandateID = _session.MandateID
        row.CreditorID = _session.DataSet.tabCreditors.Single(Function(c) c.CreditorName = supplier).CreditorID
        row.Status = 1
        _session.InvoiceDataSet.AcceptChanges()
        Return id
    End Function

    Private Function Sets(invoiceID As Integer) As List(Of EM3App.DataSession.tabDatevBookingSetsRow)
        Return _session.DataSet.tabDatevBookingSets.Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.InvoiceID = invoiceID).
            OrderBy(Function(r) r.TaxRate).ThenBy(Function(r) r.BookingSetID).ToList()
    End Function

    Private Shared Function Describe(s As EM3App.DataSession.tabDatevBookingSetsRow) As String
        Return $"{s.DebitCredit} {s.BookingSetAmountEUR:N2} ust{s.TaxRate:0} {s.ContraAccount}/{s.Account} key{s.BookingKey} {s.BookingText} <{s.BookingRuleName}>"
    End Function

    Private Function Status(invoiceID As Integer) As Integer
        Return _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID).Status
    End Function

#End Region

#Region "Scenarios"

    Public Function BookTwoInvoices() As String
        Dim drinks = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 7D, 214D, 19D, 238D)
        Dim credit = AddInvoice("F-1", "Frischdienst GmbH", Global.EM3.V2.Base.VoucherTypeEnum.Gutschrift, 19D, -59.5D)

        Dim result = _session.MandateZusa.BookInvoices(New List(Of Integer) From {drinks, credit})
        _session.MandateZusa.ValidateInvoiceBookings(result.BookedInvoices)

        Return String.Join(";", {drinks, credit}.Select(Function(id) $"{_session.InvoiceDataSet.tabZUSA.FindByInvoiceID(id).InvoiceNo} status={Status(id)}:" &
                                                        String.Join("|", Sets(id).Select(AddressOf Describe)))) &
               $";log={If(_session.SessionLog.HasEntries, 1, 0)}"
    End Function

    ''' <summary>The invoice list's detail view shows the check sum of the booked invoice's sets in full.</summary>
    Public Function CheckSumInTheInvoiceList() As String
        Dim drinks = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 7D, 214D, 19D, 238D)
        _session.MandateZusa.BookInvoices(New List(Of Integer) From {drinks})
        Using form As New EM3App.FrmMandateZUSA(_session.MandateZusa) With {.ExternalTimePeriod = New Date(2024, 3, 1), .Width = 1200, .Height = 800}
            form.Show()
            form.ToolStripButtonSplitView.PerformClick()
            form.DataGridViewZUSA.CurrentCell = form.DataGridViewZUSA.Rows(0).Cells("InvoiceNo")
            ScreensScenarioRunner.Pump()
            Dim label = form.ToolStripStatusTextControlSum
            Return label.Text & If(label.Width >= Windows.Forms.TextRenderer.MeasureText(label.Text, label.Font).Width, " whole", " cut at " & label.Width)
        End Using
    End Function

    Public Function NoRuleMatches() As String
        _converter.DataSet.tabGlobalBookingRules.Single().IsActive = False
        Dim credit = AddInvoice("F-1", "Frischdienst GmbH", Global.EM3.V2.Base.VoucherTypeEnum.Gutschrift, 19D, -59.5D)

        _session.MandateZusa.BookInvoices(New List(Of Integer) From {credit})

        Dim row = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(credit)
        Return $"status={row.Status};sets={Sets(credit).Count};error={If(row.RowError.Contains("keine Regeln"), "keine Regeln", row.RowError)}"
    End Function

    ''' <summary>Books G-1 and splits its 19 % set on two contra accounts in the split dialog as a user does on Mono: the
    ''' first amount typed at once (the cursor is in the new row's amount on opening), the rest shown after each amount; a
    ''' click into the new row begins one row with the rest; its contra account "-5" is refused by the cell check (222),
    ''' left at 0 when the row is left (277, back in the row) and at OK (277, nothing taken over); with its contra account,
    ''' leaving the row at rest 0 asks whether to take the split over (279, closed); OK; the splits go on as the invoice list
    ''' hands them on; then the booking is undone.</summary>
    Public Function SplitAndUndo() As String
        Dim drinks = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 7D, 214D, 19D, 238D)
        _session.MandateZusa.BookInvoices(New List(Of Integer) From {drinks})
        Dim toSplit = Sets(drinks).Single(Function(s) s.TaxRate = 19D).BookingSetID

        Dim closer As New Threading.Thread(AddressOf ProgramScenarioRunner.CloseMessageBoxes) With {.IsBackground = True}
        closer.Start()
        Dim dialog As New EM3App.dlgSplitBooking(_session.MandateBookings, toSplit, "Gegenkonto")
        dialog.Show()
        ScreensScenarioRunner.Pump()
        Dim grid = dialog.DataGridViewSplitBookings
        Dim rests As New List(Of String)
        grid.EditingControl.Text = "200,00"
        TypeInto(grid, 0, "SplitAccount", "3400")
        rests.Add(dialog.LabelRest.Text)
        TypeInto(grid, 0, "BookingKey", "9")
        ClickCell(grid, grid.Rows.Count - 1, "SplitAmount")
        Dim parts As New List(Of String) From {$"rows={grid.Rows.Count}"}
        TypeInto(grid, 1, "SplitAccount", "-5")
        ClickCell(grid, 0, "SplitAmount")
        grid.EditingControl.Text = "0"
        ClickCell(grid, 0, "SplitAmount")
        dialog.OK_Button.PerformClick()
        ScreensScenarioRunner.Pump()
        parts.Add($"refused={Messages()};back in row {grid.CurrentCell.RowIndex};taken {dialog.SplittedBookings.Count}")
        TypeInto(grid, 1, "SplitAccount", "3410")
        rests.Add(dialog.LabelRest.Text)
        TypeInto(grid, 1, "BookingKey", "9")
        ClickCell(grid, 0, "SplitAmount")
        parts.Add("asked=" & Messages())
        dialog.OK_Button.PerformClick()
        closer.Abort()
        Dim transfer = _session.MandateBookings.TransferSplittedBookings(dialog.SplittedBookings, toSplit, "Gegenkonto")

        parts.Insert(0, "rest=" & String.Join("|", rests))
        parts.Add($"split={transfer.TransferredSplittingBookings}:" & String.Join("|", Sets(drinks).Where(Function(s) s.TaxRate = 19D).
                  Select(Function(s) $"{s.DebitCredit} {s.BookingSetAmountEUR:N2} {s.ContraAccount} key{s.BookingKey}")))
        parts.Add($"sum={Sets(drinks).Sum(Function(s) s.BookingSetAmountEUR):N2}")

        _session.MandateZusa.SetInvoiceStatusToNotBooked(drinks)
        parts.Add($"undo:sets={Sets(drinks).Count},status={Status(drinks)}")
        Return String.Join(";", parts)
    End Function

    ''' <summary>The user cancels in the progress window while the first of two invoices is booked (Main then sets
    ''' Session.ProcessCancelled): that invoice is finished, the second is left alone.</summary>
    Public Function CancelBooking() As String
        Dim first = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 19D, 119D)
        Dim second = AddInvoice("G-2", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 19D, 238D)
        _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(second).Status = 0
        Dim ended As Boolean = False
        AddHandler _session.ProgressNext, Sub(sender, e) _session.ProcessCancelled = True
        AddHandler _session.ProgressEnd, Sub() ended = True

        Dim result = _session.MandateZusa.BookInvoices(New List(Of Integer) From {first, second})

        Return $"booked={result.BookedInvoices.Count};first=status {Status(first)};second=status {Status(second)},sets={Sets(second).Count}" &
               If(ended, ";progress ended", "")
    End Function

    ''' <summary>A booking run over a booked invoice, one without creditor and one with a total of 0: the two left out count
    ''' only as not booked.</summary>
    Public Function CountBookedAndNotBooked() As String
        Dim drinks = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 19D, 119D)
        Dim noCreditor = AddInvoice("G-2", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 19D, 238D)
        Dim zero = AddInvoice("G-3", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 19D, 0D)
        _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(noCreditor).CreditorID = -1

        Dim result = _session.MandateZusa.BookInvoices(New List(Of Integer) From {drinks, noCreditor, zero})

        Return $"booked={result.InvoicesBooked};not booked={result.InvoicesNotBooked};with error={result.InvoicesBookedWithError}"
    End Function

    ''' <summary>The user changes a set's debit/credit flag to "h", which the field check takes: the sum check still counts the
    ''' set (no difference to spread, reworkBookingSets as after an edit).</summary>
    Public Function LowercaseDebitCredit() As String
        Dim drinks = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 7D, 214D, 19D, 238D)
        _session.MandateZusa.BookInvoices(New List(Of Integer) From {drinks})
        Sets(drinks)(0).DebitCredit = "h"

        Return $"valid={_session.MandateBookings.ValidateInvoice(drinks, False, True)}"
    End Function

    ''' <summary>A CHF invoice whose total is one cent above its group sum: the booking run spreads the cent onto the foreign
    ''' amount that the sum check counts, so the check after the user enters the exchange rate finds no sum error.</summary>
    Public Function ForeignCurrencyDifference() As String
        Dim drinks = AddInvoice("G-1", "Getränke Nord", Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, 19D, 119D)
        Dim row = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(drinks)
        row.CurrencyID = Global.EM3.V2.Base.Currency.IDByCode("CHF")
        row.TotalInvoiceAmount = 119.01D
        _session.InvoiceDataSet.AcceptChanges()
        _session.MandateZusa.BookInvoices(New List(Of Integer) From {drinks})

        Dim s = Sets(drinks).Single()
        s.CurrencyExchangeRate = 1.08D
        Return $"status={Status(drinks)};{s.DebitCredit} {s.ForeignCurrencyAmount:N2} {s.Currency};valid={_session.MandateBookings.ValidateInvoice(drinks, True, True)}"
    End Function

    ''' <summary>Five compressed bookings of 1.234,50 each: their amount list is too long for the booking text and goes into the
    ''' additional information.</summary>
    Public Function CompressManyAmounts() As String
        Dim compressed As New List(Of EM3App.CompressedBooking)
        For i = 1 To 5
            Dim line = _session.DataSet.tabDatevBookingSets.NewtabDatevBookingSetsRow()
            line.BookingSetAmountEUR = 1234.5D
            line.BookingText = "Ware"
            compressed.Add(New EM3App.CompressedBooking With {.Account = 3400, .SumAmount = "1234,50", .BookingSetLines = {line}})
        Next
        Dim info = EM3App.BookingCompressor.CompressAllBookings(compressed)(0).accounting_info
        Return $"{info.booking_text}|{info.accounting_additional_info(0).type}|{info.accounting_additional_info(0).content}"
    End Function

    ''' <summary>The numbers of the messages closed since the last call, e.g. "222,277".</summary>
    Private Shared Function Messages() As String
        Threading.Thread.Sleep(400)
        SyncLock ProgramScenarioRunner.ClosedMessages
            Dim ids = ProgramScenarioRunner.ClosedMessages.Select(Function(caption) caption.Substring(caption.LastIndexOf("("c) + 1).TrimEnd(")"c)).Distinct().ToList()
            ProgramScenarioRunner.ClosedMessages.Clear()
            Return String.Join(",", ids)
        End SyncLock
    End Function

    ''' <summary>Clicks into a cell of the grid as the user does (the grid's own mouse handling).</summary>
    Private Shared Sub ClickCell(grid As Windows.Forms.DataGridView, row As Integer, column As String)
        Dim cell = grid.GetCellDisplayRectangle(grid.Columns(column).Index, row, False)
        Dim click As New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        For Each handler In {"OnMouseDown", "OnMouseUp"}
            GetType(Windows.Forms.DataGridView).GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {click})
        Next
        ScreensScenarioRunner.Pump()
    End Sub

    ''' <summary>Clicks into the cell and types the text; the grid takes it when the next cell is clicked or OK ends the edit.</summary>
    Private Shared Sub TypeInto(grid As Windows.Forms.DataGridView, row As Integer, column As String, text As String)
        ClickCell(grid, row, column)
        If Not grid.IsCurrentCellInEditMode Then grid.BeginEdit(True)
        grid.EditingControl.Text = text
        grid.NotifyCurrentCellDirty(True)
    End Sub

#End Region

End Class
