''' <summary>
''' 005 the invoice list (FrmMandateZUSA, "Rechnungsliste") and what it starts on the selected invoices: delete and mark
''' completed behind their confirmation codes, creditors by rule and by hand, an unknown invoice completed, logical errors
''' removed (Ctrl+Enter), inline edits validated, views and filters, the voucher window, the voucher export, the invoice
''' internals, the invoice overview as text and PDF, the Excel export and the data retention clean-up. Each scenario runs
''' in the program's AppDomain (ProgramScenarios) on a new data folder with a mandate whose made-up invoices are saved and
''' archived as the import does; the form's dialogs are answered as a user would.
''' </summary>
Public Class InvoiceListTests

    Private Shared Function RunScenario(scenario As String) As String
        Using scenarios As New ProgramScenarios()
            Return scenarios.CreateRunner(Of InvoiceListScenarioRunner)().Run(scenario)
        End Using
    End Function

    <Xunit.Fact>
    Public Sub DeleteNeedsTheConfirmationCodeThenRemovesRowsAndVoucherFiles()
        Xunit.Assert.Equal("wrong code:kept;code:deleted;voucher folder:gone;other:kept", RunScenario(NameOf(InvoiceListScenarioRunner.DeleteInvoices)))
    End Sub

    <Xunit.Fact>
    Public Sub CompletedByHandAfterTheConfirmationCodeWithEntryDateAndComment()
        Xunit.Assert.Equal("wrong code:open;status=2;fibu=05.04.2024;comment=per Hand;manual;dialog disposed", RunScenario(NameOf(InvoiceListScenarioRunner.CompleteInvoices)))
    End Sub

    <Xunit.Fact>
    Public Sub CreditorsAreAssignedByVatIdAndByHandButNotOnCompletedInvoices()
        Xunit.Assert.Equal("auto=Frischdienst GmbH;hand=Getränke Nord;completed kept=-1", RunScenario(NameOf(InvoiceListScenarioRunner.AssignCreditors)))
    End Sub

    <Xunit.Fact>
    Public Sub ACreditorWhoseVatIdHasSpacesIsFoundByIt()
        Xunit.Assert.Equal("created=Lieferant R-1;same id=Lieferant R-1;typed with spaces=Backhaus Süd", RunScenario(NameOf(InvoiceListScenarioRunner.AssignByVatIdWithSpaces)))
    End Sub

    <Xunit.Fact>
    Public Sub UnknownInvoiceIsCompletedInItsDialogAndInTheImportArchive()
        Xunit.Assert.Equal("no=U-77;amount=99,90;creditor=Frischdienst GmbH;archive=U-77", RunScenario(NameOf(InvoiceListScenarioRunner.CompleteUnknownInvoice)))
    End Sub

    <Xunit.Fact>
    Public Sub UnknownInvoiceKeepsItsCreditorNameOnCancelAndBecomesKnownOnOk()
        Xunit.Assert.Equal("cancel=Lieferant scan-1,-1;ok=Frischdienst GmbH,1", RunScenario(NameOf(InvoiceListScenarioRunner.CancelThenCompleteUnknownInvoice)))
    End Sub

    <Xunit.Fact>
    Public Sub CtrlEnterRemovesTheLogicalErrorsOfTheSelectedInvoice()
        Xunit.Assert.Equal("before=3;after=1;correct", RunScenario(NameOf(InvoiceListScenarioRunner.RemoveLogicalErrors)))
    End Sub

    <Xunit.Fact>
    Public Sub ViewsFiltersAndInlineEditsWithTheirValidation()
        Xunit.Assert.Equal("month=2;all month=1;text=1;errors=1;edit:geprüft,left;row check:116,-1;cell check:190,191;columns 11>16",
                           RunScenario(NameOf(InvoiceListScenarioRunner.ViewsAndInlineEdits)))
    End Sub

    <Xunit.Fact>
    Public Sub ListChosenAgainInMainShowsItsRowsAgainAndOneSetOfSums()
        Xunit.Assert.Equal("first=2;again=2;sum labels=1", RunScenario(NameOf(InvoiceListScenarioRunner.ChosenAgain)))
    End Sub

    <Xunit.Fact>
    Public Sub AnEditedBookingSetMovesTheCheckSumAndLeavingTheInvoiceChecksItsBookings()
        Xunit.Assert.Equal("before=korrekt;ok=closed,100,00,-2;sum=100,00;cancel=closed,100,00;left=fehlerhaft", RunScenario(NameOf(InvoiceListScenarioRunner.EditBookingSet)))
    End Sub

    <Xunit.Fact>
    Public Sub VoucherWindowPagesZoomsAndExportsTheVoucher()
        Xunit.Assert.Equal("pages=2;shown=2;prev=1;count enter=2;zoom+;none:label;exported=%PDF;internal=R-1,disposed",
                           RunScenario(NameOf(InvoiceListScenarioRunner.VoucherWindow)))
    End Sub

    <Xunit.Fact>
    Public Sub InvoiceOverviewAsTextAndPdfAndTheGridAsExcelFile()
        Xunit.Assert.Equal("text:title,R-1,2,comment wrapped;pdf:title,R-1;excel:header,R-1,status 1", RunScenario(NameOf(InvoiceListScenarioRunner.Reports)))
    End Sub

    <Xunit.Fact>
    Public Sub InvoiceOverviewTextPutsStatusAndCommentUnderTheirHeadings()
        Xunit.Assert.Equal("status=under heading;comment=under heading;next line=under heading", RunScenario(NameOf(InvoiceListScenarioRunner.OverviewColumns)))
    End Sub

    <Xunit.Fact>
    Public Sub WithNothingToShowTheSumsAndTheVoucherToolbarAreOff()
        Xunit.Assert.Equal("rows=1,sums shown;rows=0,sums hidden;voucher:toolbar on;none:toolbar off", RunScenario(NameOf(InvoiceListScenarioRunner.NothingToShow)))
    End Sub

    <Xunit.Fact>
    Public Sub RetentionCleanUpDeletesOnlyOldCompletedInvoices()
        Xunit.Assert.Equal("old completed:gone;old open:kept;recent completed:kept;voucher folder:gone", RunScenario(NameOf(InvoiceListScenarioRunner.CleanUp)))
    End Sub
End Class

''' <summary>The invoice list scenarios, run in the program's AppDomain. Each returns a short text of what it saw.</summary>
Public Class InvoiceListScenarioRunner
    Inherits MarshalByRefObject

    Private _converter As EM3App.Converter
    Private _session As EM3App.Session
    Private _form As EM3App.FrmMandateZUSA
    ''' <summary>What the answering thread types into input boxes, one entry per box, in order.</summary>
    Private ReadOnly _inputs As New Queue(Of String)
    ''' <summary>The dialogs the user answers, by form type name, with what is done there.</summary>
    Private ReadOnly _dialogs As New Dictionary(Of String, Action(Of Windows.Forms.Form))
    Private _answering As Threading.Thread
    ''' <summary>The texts of the message boxes answered.</summary>
    Private ReadOnly _messages As New List(Of String)

    Public Function Run(scenario As String) As String
        Dim dataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "em3-list-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dataFolder)
        Dim oldDataPath As Object = ProgramScenarioRunner.SetDataPath(dataFolder)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            StartAnswering()
            OpenMandate(dataFolder)
            Return CStr(Me.GetType().GetMethod(scenario).Invoke(Me, Nothing))
        Catch ex As Exception
            Return ex.ToString()
        Finally
            If _answering IsNot Nothing Then _answering.Abort()
            If _form IsNot Nothing Then _form.Dispose()
            If _converter IsNot Nothing Then
                _converter.Save(False, False)
                _converter.Dispose()
            End If
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ProgramScenarioRunner.SetDataPath(oldDataPath)
        End Try
    End Function

#Region "Set-up: a mandate, its creditors and made-up invoices"

    Private Sub OpenMandate(dataFolder As String)
        _converter = ProgramScenarioRunner.OpenNewMandate(dataFolder)
        _session = _converter.Session
        _session.DataSet.tabCreditors.AddtabCreditorsRow("Frischdienst GmbH", 70001, "DE111111111", 0, "")
        _session.DataSet.tabCreditors.AddtabCreditorsRow("Getränke Nord", 70002, "DE222222222", 0, "")
        _session.DataSet.AcceptChanges()
    End Sub

    Private Function CreditorID(name As String) As Integer
        Return _session.DataSet.tabCreditors.Single(Function(c) c.RowState <> DataRowState.Deleted AndAlso c.CreditorName = name).CreditorID
    End Function

    ''' <summary>Saves a made-up invoice (typeId 0: a format no parser knew) with a PDF voucher of the given pages, archives
    ''' it and assigns its creditor as the import does; returns its id.</summary>
    Private Function AddInvoice(no As String, invoiceDate As Date, amount As Decimal, Optional typeId As Integer = 106,
                                Optional vatId As String = "DE111111111", Optional pages As Integer = 1) As Integer
        Dim pageLines = Enumerable.Range(1, pages).Select(Function(p) {PdfTestHelper.Line(60, 80, "Rechnung " & no & " Seite " & p)}).ToArray()
        Dim pdf As String = PdfTestHelper.WritePdf(no & ".pdf", pageLines)
        Dim inv As New Global.EM3.V2.Base.Invoice With {
            .No = no, .Date = invoiceDate, .StoreNo = "4711", .InvoiceTypeId = typeId, .Currency = "EUR",
            .VoucherType = Global.EM3.V2.Base.VoucherTypeEnum.Rechnung, .TotalAmount = amount, .VoucherImageFilename = no & ".pdf",
            .SenderAddress = New Global.EM3.V2.Base.Address With {.Name = "Lieferant " & no, .VatId = vatId}}
        Dim id As Integer = Global.EM3.V2.Base.InvoiceDatasetConverter.SaveNewInvoice(_session.InvoiceDataSet, inv, no & ".pdf")
        Dim ids As New List(Of Integer) From {id}
        Dim archivePath As String = _session.MandateSettings.ArchivePath
        EM3App.ImportArchive.ArchiveVouchers(archivePath, pdf, ids, _session.InvoiceDataSet)
        _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(id).MandateID = _session.MandateID
        EM3App.CreditorAssigning.AssignCreditor(id, _session.InvoiceDataSet, _session.DataSet, _session.SessionLog, _session.MandateSettings.MandateSettingsRow)
        EM3App.ImportArchive.ArchiveImport(archivePath, IO.Path.GetDirectoryName(pdf), Date.Now, _session.MandateSettings.MandateSettingsRow.MandateNo.ToString, ids, _session.InvoiceDataSet)
        _session.InvoiceDataSet.AcceptChanges()
        Return id
    End Function

    Private Function Row(id As Integer) As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow
        Return _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(id)
    End Function

    Private Function VoucherFolder(id As Integer) As String
        Return IO.Path.Combine(_session.MandateSettings.ArchivePath, "Vouchers", Row(id).VoucherPath)
    End Function

#End Region

#Region "The form, as the user has it"

    ''' <summary>Shows the invoice list on the month of the given date, as the mandate tree does.</summary>
    Private Sub ShowList(month As Date)
        _form = New EM3App.FrmMandateZUSA(_session.MandateZusa) With {.ExternalTimePeriod = New Date(month.Year, month.Month, 1)}
        _form.Show()
        Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Selects the grid rows of the given invoices, the first one current.</summary>
    Private Sub SelectInvoices(ParamArray ids As Integer())
        Dim grid = _form.DataGridViewZUSA
        grid.ClearSelection()
        grid.CurrentCell = RowOf(ids(0)).Cells("InvoiceNo")
        For Each id In ids
            RowOf(id).Cells("InvoiceNo").Selected = True
        Next
    End Sub

    Private Function RowOf(invoiceID As Integer) As Windows.Forms.DataGridViewRow
        Return _form.DataGridViewZUSA.Rows.Cast(Of Windows.Forms.DataGridViewRow).First(Function(r) CInt(r.Cells("InvoiceID").Value) = invoiceID)
    End Function

    ''' <summary>Answers the dialogs the program opens as a user: message boxes with Yes/OK, input boxes with the next of
    ''' _inputs, other dialogs through _dialogs (so nothing waits for a user who is not there).</summary>
    Private Sub StartAnswering()
        _answering = New Threading.Thread(
            Sub()
                Do
                    Threading.Thread.Sleep(200)
                    Dim forms As List(Of Windows.Forms.Form)
                    Try
                        forms = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                    Catch ex As InvalidOperationException
                        Continue Do
                    End Try
                    For Each form In forms
                        Dim f = form
                        If Not f.Visible Then Continue For
                        If f.GetType().Name.Contains("MessageBox") Then
                            SyncLock _messages
                                _messages.Add(String.Join(" ", f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                    Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                            End SyncLock
                            f.BeginInvoke(New Windows.Forms.MethodInvoker(Sub() ClickButton(f, "Yes", "Ja", "OK")))
                        ElseIf f.GetType() Is GetType(Windows.Forms.Form) AndAlso f.Controls.OfType(Of Windows.Forms.TextBox).Any Then
                            f.BeginInvoke(New Windows.Forms.MethodInvoker(
                                Sub()
                                    If Not f.Visible Then Return
                                    f.Controls.OfType(Of Windows.Forms.TextBox).First.Text = If(_inputs.Count > 0, _inputs.Dequeue(), "")
                                    ClickButton(f, "OK")
                                End Sub))
                        ElseIf _dialogs.ContainsKey(f.GetType().Name) Then
                            f.BeginInvoke(New Windows.Forms.MethodInvoker(Sub() If f.Visible Then _dialogs(f.GetType().Name)(f)))
                        Else
                            Continue For
                        End If
                        Threading.Thread.Sleep(400)
                    Next
                Loop
            End Sub) With {.IsBackground = True}
        _answering.Start()
    End Sub

    Friend Shared Sub ClickButton(form As Windows.Forms.Control, ParamArray texts As String())
        If Not form.Visible Then Return
        Dim button = AllControls(form).OfType(Of Windows.Forms.Button).FirstOrDefault(Function(b) texts.Contains(b.Text.Replace("&", "")))
        If button IsNot Nothing Then button.PerformClick()
    End Sub

    Private Shared Function AllControls(parent As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        Return parent.Controls.Cast(Of Windows.Forms.Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>Clicks a menu item of the form's toolbar as the user does.</summary>
    Private Sub Click(item As Windows.Forms.ToolStripItem)
        item.PerformClick()
        Windows.Forms.Application.DoEvents()
    End Sub

    Private Shared Sub RaiseKeyDown(target As Object, keys As Windows.Forms.Keys)
        target.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {New Windows.Forms.KeyEventArgs(keys)})
    End Sub

#End Region

#Region "Scenarios"

    Public Function DeleteInvoices() As String
        Dim parts As New List(Of String)
        Dim gone = AddInvoice("R-1", New Date(2024, 3, 5), 100D)
        Dim other = AddInvoice("R-2", New Date(2024, 3, 6), 50D)
        Dim folder = VoucherFolder(gone)
        ShowList(New Date(2024, 3, 1))
        SelectInvoices(gone)
        _inputs.Enqueue("RECHNUNG_LOSCHEN")
        _inputs.Enqueue("")
        Click(_form.ToolStripButtonDeleteInvoices)
        parts.Add("wrong code:" & If(Row(gone) IsNot Nothing AndAlso IO.File.Exists(IO.Path.Combine(folder, "R-1.pdf")), "kept", "deleted"))
        SelectInvoices(gone)
        _inputs.Enqueue("RECHNUNG_LOESCHEN")
        Click(_form.ToolStripButtonDeleteInvoices)
        parts.Add("code:" & If(Row(gone) Is Nothing AndAlso Not _session.InvoiceDataSet.tabVoucherFiles.Any(Function(v) v.InvoiceID = gone), "deleted", "kept"))
        parts.Add("voucher folder:" & If(IO.Directory.Exists(folder), "there", "gone"))
        parts.Add("other:" & If(Row(other) IsNot Nothing AndAlso IO.Directory.Exists(VoucherFolder(other)), "kept", "deleted"))
        Return String.Join(";", parts)
    End Function

    Public Function CompleteInvoices() As String
        Dim parts As New List(Of String)
        Dim id = AddInvoice("R-1", New Date(2024, 3, 5), 100D)
        ShowList(New Date(2024, 3, 1))
        SelectInvoices(id)
        Dim dialog As EM3App.dlgSetInvoicesCompleted = Nothing
        _dialogs(NameOf(EM3App.dlgSetInvoicesCompleted)) =
            Sub(f)
                dialog = DirectCast(f, EM3App.dlgSetInvoicesCompleted)
                dialog.TextBoxFibuEntryDate.Text = "05.04.2024"
                dialog.TextBoxComment.Text = "per Hand"
                dialog.OK_Button.PerformClick()
            End Sub
        _inputs.Enqueue("falsch")
        _inputs.Enqueue("")
        Click(_form.ToolStripButtonCompleteInvoicesManually)
        parts.Add("wrong code:" & If(Row(id).Status = 2, "completed", "open"))
        _inputs.Enqueue("RECHNUNG_VERARBEITET")
        Click(_form.ToolStripButtonCompleteInvoicesManually)
        parts.Add("status=" & Row(id).Status)
        parts.Add("fibu=" & Row(id).FibuEntryDate.ToString("dd.MM.yyyy"))
        parts.Add("comment=" & Row(id).Comment)
        If Row(id).StatusInfo.Contains("Manuell gesetzt am") Then parts.Add("manual")
        ' A dialog left to the garbage collector fails in its Dispose on Mono (an error box when the program ends).
        If dialog.IsDisposed Then parts.Add("dialog disposed")
        Return String.Join(";", parts)
    End Function

    Public Function AssignCreditors() As String
        Dim parts As New List(Of String)
        Dim auto = AddInvoice("R-1", New Date(2024, 3, 5), 100D, vatId:="")
        Dim hand = AddInvoice("R-2", New Date(2024, 3, 6), 50D, vatId:="DE999999999")
        Dim completed = AddInvoice("R-3", New Date(2024, 3, 7), 70D, vatId:="DE999999999")
        _session.MandateZusa.SetInvoiceStatusCompleted(completed, "", "fertig")
        ' The creditor's VAT id is known only now: the automatic assignment finds it.
        _session.InvoiceDataSet.tabAddresses.Single(Function(a) a.InvoiceID = auto AndAlso a.AddressTypeID = Global.EM3.V2.Base.AddressType.SenderAddress.ID).VATID = "DE111111111"
        ShowList(New Date(2024, 3, 1))
        SelectInvoices(auto)
        Click(_form.ToolStripButtonAssignCreditors)
        parts.Add("auto=" & Row(auto).CreditorName)
        Dim wanted = CreditorID("Getränke Nord")
        _dialogs(NameOf(EM3App.dlgChooseCreditor)) =
            Sub(f)
                Dim dialog = DirectCast(f, EM3App.dlgChooseCreditor)
                dialog.DataGridViewCreditors.CurrentCell = dialog.DataGridViewCreditors.Rows.Cast(Of Windows.Forms.DataGridViewRow).
                    First(Function(r) CInt(r.Cells("CreditorID").Value) = wanted).Cells(0)
                dialog.OK_Button.PerformClick()
            End Sub
        SelectInvoices(hand, completed)
        Click(_form.ToolStripButtonSelectCreditor)
        parts.Add("hand=" & Row(hand).CreditorName)
        parts.Add("completed kept=" & Row(completed).CreditorID)
        Return String.Join(";", parts)
    End Function

    ''' <summary>A creditor made by the assignment from an invoice whose VAT id is printed with spaces, and one whose VAT id
    ''' was typed with spaces, are found by the VAT id of a later invoice that names the supplier otherwise.</summary>
    Public Function AssignByVatIdWithSpaces() As String
        With _session.MandateSettings.MandateSettingsRow
            .SetCreditorAccountAutomatically = True
            .CreditorAccountAutomaticallyFrom = 79000
            .CreditorAccountAutomaticallyTo = 79999
        End With
        _session.DataSet.tabCreditors.AddtabCreditorsRow("Backhaus Süd", 70003, "DE 333 333 333", 0, "")
        Dim created = AddInvoice("R-1", New Date(2024, 3, 5), 100D, vatId:="DE 444 444 444")
        Dim sameId = AddInvoice("R-2", New Date(2024, 3, 6), 50D, vatId:="DE444444444")
        Dim typed = AddInvoice("R-3", New Date(2024, 3, 7), 70D, vatId:="DE333333333")
        Return "created=" & Row(created).CreditorName & ";same id=" & Row(sameId).CreditorName & ";typed with spaces=" & Row(typed).CreditorName
    End Function

    ''' <summary>Completes an unknown invoice in its dialog: the given number, 99,90, 06.03.2024 and Frischdienst GmbH, then OK.</summary>
    Private Function CompleteInItsDialog(invoiceNo As String) As Action(Of Windows.Forms.Form)
        Return Sub(f)
                   Dim dialog = DirectCast(f, EM3App.dlgInvoiceInformation)
                   dialog.TextBoxInvoiceNo.Text = invoiceNo
                   dialog.TextBoxTotalInvoiceAmount.Text = "99,90"
                   dialog.TextBoxInvoiceDate.Text = "06.03.2024"
                   dialog.ComboBoxCreditor.SelectedValue = CreditorID("Frischdienst GmbH")
                   dialog.ValidateChildren()
                   dialog.OK_Button.PerformClick()
               End Sub
    End Function

    Public Function CompleteUnknownInvoice() As String
        Dim id = AddInvoice("scan-1", New Date(2024, 3, 5), 0D, typeId:=0)
        ShowList(New Date(2024, 3, 1))
        SelectInvoices(id)
        _dialogs(NameOf(EM3App.dlgInvoiceInformation)) = CompleteInItsDialog("U-77")
        Click(_form.ToolStripButtonEditUnknownInvoice)
        Dim zusa = Row(id)
        Dim importFolder As String = IO.Path.Combine(_session.MandateSettings.ArchivePath, "Imports", zusa.ArchivePath.Split(":"c)(0))
        Dim archived As Boolean = IO.Directory.GetFiles(importFolder, "*", IO.SearchOption.AllDirectories).Any(Function(f) IO.File.ReadAllText(f).Contains("U-77"))
        Return "no=" & zusa.InvoiceNo & ";amount=" & zusa.TotalInvoiceAmount.ToString("0.00") & ";creditor=" & zusa.CreditorName &
               ";archive=" & If(archived, "U-77", "old")
    End Function

    ''' <summary>An unknown invoice: another creditor chosen in its dialog and cancelled, then completed with OK.</summary>
    Public Function CancelThenCompleteUnknownInvoice() As String
        Dim id = AddInvoice("scan-1", New Date(2024, 3, 5), 0D, typeId:=0)
        Row(id).CreditorName = "Lieferant scan-1"
        Row(id).AcceptChanges()
        ShowList(New Date(2024, 3, 1))
        SelectInvoices(id)
        _dialogs(NameOf(EM3App.dlgInvoiceInformation)) =
            Sub(f)
                Dim dialog = DirectCast(f, EM3App.dlgInvoiceInformation)
                dialog.ComboBoxCreditor.SelectedValue = CreditorID("Frischdienst GmbH")
                dialog.Cancel_Button.PerformClick()
            End Sub
        Click(_form.ToolStripButtonEditUnknownInvoice)
        Dim cancelled As String = "cancel=" & Row(id).CreditorName & "," & Row(id).CreditorID
        _dialogs(NameOf(EM3App.dlgInvoiceInformation)) = CompleteInItsDialog("U-78")
        Click(_form.ToolStripButtonEditUnknownInvoice)
        Return cancelled & ";ok=" & Row(id).CreditorName & "," & Row(id).InvoiceTypeIxnoviaID
    End Function

    Public Function RemoveLogicalErrors() As String
        Dim id = AddInvoice("R-1", New Date(2024, 3, 5), 100D)
        ' The invoice was marked faulty; its error is accepted by the user.
        _session.MandateBookings.SetInvoiceToBookedWithError(id)
        Dim before = Row(id).Status
        ShowList(New Date(2024, 3, 1))
        SelectInvoices(id)
        RaiseKeyDown(_form.DataGridViewZUSA, Windows.Forms.Keys.Control Or Windows.Forms.Keys.Enter)
        Return "before=" & before & ";after=" & Row(id).Status &
               If(Row(id).StatusInfo.Contains("wurde korrekt verbucht."), ";correct", ";" & Row(id).StatusInfo)
    End Function

    Public Function ViewsAndInlineEdits() As String
        Dim parts As New List(Of String)
        Dim first = AddInvoice("R-1", New Date(2024, 3, 5), 100D)
        Dim second = AddInvoice("X-2", New Date(2024, 3, 6), 50D, vatId:="DE999999999")
        AddInvoice("R-3", New Date(2024, 4, 6), 70D)
        Row(second).MarkInvoice = True
        Dim zusa = _session.MandateZusa
        parts.Add("month=" & zusa.GetZusaView(New Date(2024, 3, 1), New EM3App.MandateZusaFilter).Count)
        parts.Add("all month=" & zusa.GetZusaView(New Date(2024, 4, 1), New EM3App.MandateZusaFilter).Count)
        parts.Add("text=" & zusa.GetZusaView(New Date(2024, 3, 1), New EM3App.MandateZusaFilter With {.Text = "x-"}).Count)
        parts.Add("errors=" & zusa.GetZusaView(New Date(2024, 3, 1), New EM3App.MandateZusaFilter With {.ErrorsOnly = True}).Count)
        ' Inline edits in the grid: a comment typed into the row is kept; the row check the grid runs when a changed row is
        ' left refuses a row without creditor (116), the cell check an invoice date that does not exist (190).
        ShowList(New Date(2024, 3, 1))
        parts.Add("edit:" & EditComment(first, "geprüft", second))
        Dim grid = _form.DataGridViewZUSA
        parts.Add("row check:" & zusa.ValidateGridRow(RowOf(second)).MessageID & "," & zusa.ValidateGridRow(RowOf(first)).MessageID &
                  ";cell check:" & zusa.ValidateValue("InvoiceDate", "31.02.2024").MessageID & "," & zusa.ValidateValue("InvoiceNo", "").MessageID)
        Dim standard = grid.Columns.Cast(Of Windows.Forms.DataGridViewColumn).Count(Function(c) c.Visible)
        _form.ToolStripButtonShowHideAllInvoiceData.PerformClick()
        parts.Add("columns " & standard & ">" & grid.Columns.Cast(Of Windows.Forms.DataGridViewColumn).Count(Function(c) c.Visible))
        Return String.Join(";", parts)
    End Function

    ''' <summary>The list in Main's panel, chosen again after the month overview, shows its rows again and its sums once.</summary>
    Public Function ChosenAgain() As String
        AddInvoice("R-1", New Date(2024, 3, 5), 100D)
        AddInvoice("R-2", New Date(2024, 3, 6), 50D)
        _form = New EM3App.FrmMandateZUSA(_session.MandateZusa)
        Using host As New Windows.Forms.Form With {.Width = 1400, .Height = 900}, main = ScreensScenarioRunner.MainPanel(host),
              months As New EM3App.frmPeriodZUSA(New EM3App.PeriodZusaLogic(_session))
            ScreensScenarioRunner.LoadPanel(main, _form)
            Dim first As Integer = _form.DataGridViewZUSA.Rows.Count
            ScreensScenarioRunner.LoadPanel(main, months)
            ScreensScenarioRunner.LoadPanel(main, _form)
            ' Its windows hold one set of sum labels (Mono, making them anew, had left those of the first visit).
            Dim tree = Process.Start(New ProcessStartInfo("xwininfo", "-tree -id " & _form.Handle.ToInt64()) With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
            Return "first=" & first & ";again=" & _form.DataGridViewZUSA.Rows.Count & ";sum labels=" & Text.RegularExpressions.Regex.Matches(tree, """Kontrollsumme \[alle\]:""").Count
        End Using
    End Function

    ''' <summary>In the detail view the user opens the booking set of an invoice booked right (as its double-click does),
    ''' types another amount and clicks OK; the check sum shows the new amount; choosing the next invoice checks the bookings of the one left.
    ''' Its 13b code "wie eingestellt" (-2, from a rule), which the dialog's list leaves out, stays; Cancel after another edit closes at once.</summary>
    Public Function EditBookingSet() As String
        Dim export = _session.DataSet.tabMandateExports.AddtabMandateExportsRow("ELO", EM3App.MandateExportTypes.ELO_Archiv, "", True)
        _session.DataSet.tabEloExport.AddtabEloExportRow(export, _session.MandateSettings.ArchivePath, "EM3")
        Dim ids = {AddInvoice("LV-3001", New Date(2024, 3, 5), 119D), AddInvoice("LV-3002", New Date(2024, 3, 6), 50D)}
        For Each id In ids
            With _session.MandateBookings.CreateBookingSet(id)
                .Account = 70001 : .ContraAccount = 3200 : .TaxRate = 19 : .Datev_L_L_Code = -2
            End With
            If _session.MandateBookings.ValidateInvoice(id, True, True) Then _session.MandateBookings.SetInvoiceToBooked(id)
        Next
        _session.DataSet.AcceptChanges()
        Dim before = If(Row(ids(0)).StatusInfo.Contains("wurde korrekt verbucht."), "korrekt", Row(ids(0)).StatusInfo)
        ShowList(New Date(2024, 3, 1))
        _form.ToolStripButtonSplitView.PerformClick()
        SelectInvoices(ids(0))
        ScreensScenarioRunner.Pump()
        Click(_form.ToolStripButtonEditBookingSet)
        ScreensScenarioRunner.Pump()
        Dim dialog = Windows.Forms.Application.OpenForms.OfType(Of EM3App.dlgBookingSet).Single()
        ScreensScenarioRunner.Enter(dialog.TextBoxAmountEUR, "100,00")
        dialog.OK_Button.PerformClick()
        ScreensScenarioRunner.Pump()
        Dim booking = _session.DataSet.tabDatevBookingSets.First(Function(b) b.InvoiceID = ids(0))
        Dim closed = Function(form As Windows.Forms.Form) If(form.Visible, "open", "closed")
        Dim ok = $"{closed(dialog)},{booking.BookingSetAmountEUR:#,##0.00},{booking.Datev_L_L_Code}"
        Dim sum = _form.ToolStripStatusTextControlSum.Text
        Click(_form.ToolStripButtonEditBookingSet)
        ScreensScenarioRunner.Pump()
        dialog = Windows.Forms.Application.OpenForms.OfType(Of EM3App.dlgBookingSet).Last()
        ScreensScenarioRunner.Enter(dialog.TextBoxAmountEUR, "80,00")
        dialog.Cancel_Button.PerformClick()
        ScreensScenarioRunner.Pump()
        Dim cancel = $"{closed(dialog)},{booking.BookingSetAmountEUR:#,##0.00}"
        _form.DataGridViewZUSA.CurrentCell = RowOf(ids(1)).Cells("InvoiceNo")
        ScreensScenarioRunner.Pump()
        Return $"before={before};ok={ok};sum={sum};cancel={cancel};left=" & If(Row(ids(0)).StatusInfo.Contains("ist aber fehlerhaft"), "fehlerhaft", Row(ids(0)).StatusInfo)
    End Function

    ''' <summary>Types a comment into the invoice's row and moves on to the row of another invoice, as the user does;
    ''' returns the comment then in the data, whether the grid left the row, and the messages shown.</summary>
    Private Function EditComment(invoiceID As Integer, comment As String, nextInvoiceID As Integer) As String
        Dim grid = _form.DataGridViewZUSA
        SelectInvoices(invoiceID)
        grid.CurrentCell = grid.CurrentRow.Cells("Comment")
        grid.BeginEdit(True)
        grid.EditingControl.Text = comment
        grid.NotifyCurrentCellDirty(True)
        SyncLock _messages
            _messages.Clear()
        End SyncLock
        Try
            grid.CurrentCell = RowOf(nextInvoiceID).Cells("InvoiceNo")
        Catch ex As InvalidOperationException
        End Try
        Windows.Forms.Application.DoEvents()
        SyncLock _messages
            Return Row(invoiceID).Comment & "," & If(CInt(grid.CurrentRow.Cells("InvoiceID").Value) = invoiceID, "stays", "left") &
                   String.Concat(_messages.Select(Function(m) "," & m))
        End SyncLock
    End Function

    Public Function VoucherWindow() As String
        Dim parts As New List(Of String)
        Dim id = AddInvoice("R-1", New Date(2024, 3, 5), 100D, pages:=2)
        Dim voucher As New EM3App.frmVoucher(False)
        voucher.Show()
        voucher.ShowVoucher(EM3App.VoucherImageViewer.GetVoucherPath(_session.MandateSettings.ArchivePath, id, _session.InvoiceDataSet))
        parts.Add("pages=" & voucher.ToolStripTextBoxPageCount.Text)
        parts.Add("shown=" & voucher.ToolStripTextBoxCurrentPageNo.Text)
        voucher.ToolStripButtonPreviousPage.PerformClick()
        parts.Add("prev=" & voucher.ToolStripTextBoxCurrentPageNo.Text)
        RaiseKeyDown(voucher.ToolStripTextBoxPageCount, Windows.Forms.Keys.Return)
        parts.Add("count enter=" & voucher.ToolStripTextBoxCurrentPageNo.Text)
        Dim viewer = voucher.Panel1.Controls.OfType(Of GdPicture14.GdViewer).Single()
        Dim zoom = viewer.Zoom
        voucher.ToolStripButtonZoomIn.PerformClick()
        parts.Add(If(viewer.Zoom > zoom, "zoom+", "zoom=" & viewer.Zoom))
        voucher.ShowVoucher("")
        parts.Add("none:" & If(voucher.LabelGdViewer.Visible AndAlso Not viewer.Visible, "label", "viewer"))
        voucher.Close()

        ShowList(New Date(2024, 3, 1))
        SelectInvoices(id)
        Dim target As String = IO.Path.Combine(IO.Path.GetTempPath(), "em3-export-" & Guid.NewGuid().ToString("N") & ".pdf")
        _dialogs("DialogForm") = Sub(f) SaveAs(f, target)
        Click(_form.ToolStripButtonExportInvoiceVoucher)
        parts.Add("exported=" & If(IO.File.Exists(target), Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(target), 0, 4), "none"))

        Dim internalText As String = ""
        Dim internal As Windows.Forms.Form = Nothing
        _dialogs(NameOf(EM3App.frmInvoiceInternal)) =
            Sub(f)
                internal = f
                internalText = DirectCast(f, EM3App.frmInvoiceInternal).TextBoxJson.Text
                f.Close()
            End Sub
        _form.GetType().GetMethod("ShowInvoiceInternal", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(_form, {_form.DataGridViewZUSA.CurrentRow})
        parts.Add("internal=" & If(internalText.Contains("""R-1"""), "R-1", internalText) & If(internal.IsDisposed, ",disposed", ",not disposed"))
        Return String.Join(";", parts)
    End Function

    ''' <summary>Types the full path into the file dialog's name field and saves.</summary>
    Private Shared Sub SaveAs(dialog As Windows.Forms.Form, fileName As String)
        Dim nameBox = AllControls(dialog).OfType(Of Windows.Forms.ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown)
        nameBox.Text = fileName
        ClickButton(dialog, "Save", "Speichern", "OK")
    End Sub

    Public Function Reports() As String
        Dim parts As New List(Of String)
        Row(AddInvoice("R-1", New Date(2024, 3, 5), 1234.5D)).Comment = "Lieferung ohne Lieferschein"
        AddInvoice("R-2", New Date(2024, 3, 6), 50D)
        Dim writer = _session.MandateZusa.ProtocolWriter
        Dim text As String = IO.File.ReadAllText(writer.WriteInvoiceProtocollAsTextFile(New Date(2024, 3, 1)))
        parts.Add("text:" & If(text.Contains("EM3 - Rechnungsübersicht für den Zeitraum März 2024"), "title", "no title") &
                  If(text.Contains("R-1") AndAlso text.Contains("1.234,50"), ",R-1", ",no row") & "," & System.Text.RegularExpressions.Regex.Match(text, "Anzahl Rechnungen:\s+(\d+)").Groups(1).Value &
                  If(System.Text.RegularExpressions.Regex.IsMatch(text, "Lieferung ohne *\r?\n {100,}Lieferschein *\r?\n"), ",comment wrapped", ",comment " & text))
        Using pdf = UglyToad.PdfPig.PdfDocument.Open(writer.WriteInvoiceProtocolAsPdf(New Date(2024, 3, 1)))
            Dim words = String.Join(" ", pdf.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
            parts.Add("pdf:" & If(words.Contains("Rechnungsübersicht für den Zeitraum März 2024"), "title", "no title " & words) &
                      If(words.Contains("R-1 05.03.2024 1.234,50"), ",R-1", ",no row " & words))
        End Using
        ShowList(New Date(2024, 3, 1))
        Dim csv As String = IO.File.ReadAllText(EM3App.Universal.DataGridViewToExcel(_form.DataGridViewZUSA, False))
        parts.Add("excel:" & If(csv.TrimStart(ChrW(&HFEFF)).StartsWith("Status;Status-Info"), "header", "no header " & csv.Split(ChrW(10))(0)) &
                  If(csv.Split(ChrW(10)).Any(Function(l) l.Contains(";R-1;") AndAlso l.Contains("1.234,50")), ",R-1", ",no row") &
                  ",status " & System.Text.RegularExpressions.Regex.Match(csv, "(?m)^([^;\r\n]*);""Die Rechnung").Groups(1).Value)
        Return String.Join(";", parts)
    End Function

    ''' <summary>The text overview: the status and comment of a row, and the comment's next line, start where their
    ''' headings start.</summary>
    Public Function OverviewColumns() As String
        Row(AddInvoice("R-1", New Date(2024, 3, 5), 1234.5D)).Comment = "Lieferung ohne Lieferschein"
        Dim lines = IO.File.ReadAllLines(_session.MandateZusa.ProtocolWriter.WriteInvoiceProtocollAsTextFile(New Date(2024, 3, 1)))
        Dim header = lines.First(Function(l) l.Contains("Kreditor-Nr."))
        Dim invoiceLine = lines.First(Function(l) l.Contains("R-1"))
        Dim nextLine = lines.First(Function(l) l.Trim() = "Lieferschein")
        Dim status = header.IndexOf("Status")
        Dim comment = header.IndexOf("Bemerkung")
        Return "status=" & If(invoiceLine(status - 1) = " "c AndAlso invoiceLine(status) <> " "c, "under heading", invoiceLine) &
               ";comment=" & If(invoiceLine.IndexOf("Lieferung") = comment, "under heading", invoiceLine) &
               ";next line=" & If(nextLine.IndexOf("Lieferschein") = comment, "under heading", nextLine)
    End Function

    ''' <summary>A filter that leaves no row hides the counts and sums below the list; the voucher window without a voucher
    ''' has its page and zoom buttons off.</summary>
    Public Function NothingToShow() As String
        Dim parts As New List(Of String)
        Dim id = AddInvoice("R-1", New Date(2024, 3, 5), 100D)
        ShowList(New Date(2024, 3, 1))
        Dim sums = Function() String.Join(",", {_form.LabelAllInvoices, _form.LabelShownInvoices, _form.LabelControlSumAll, _form.LabelControlSumOK, _form.ButtonStatus}.
                                               Select(Function(c) If(c.Visible, "shown", "hidden")).Distinct())
        parts.Add("rows=" & _form.DataGridViewZUSA.RowCount & ",sums " & sums())
        _form.ToolStripTextBoxFilter.Text = "keine solche Rechnung"
        Windows.Forms.Application.DoEvents()
        parts.Add("rows=" & _form.DataGridViewZUSA.RowCount & ",sums " & sums())

        Dim voucher As New EM3App.frmVoucher(False)
        voucher.Show()
        Dim toolbar = Function() String.Join(",", {voucher.ToolStripButtonNextPage, voucher.ToolStripButtonPreviousPage, voucher.ToolStripButtonZoomIn,
                                                   voucher.ToolStripButtonZoomOut, voucher.ToolStripButtonPrintPDF, voucher.ToolStripTextBoxCurrentPageNo}.
                                                 Select(Function(item) If(item.Enabled, "on", "off")).Distinct())
        voucher.ShowVoucher(EM3App.VoucherImageViewer.GetVoucherPath(_session.MandateSettings.ArchivePath, id, _session.InvoiceDataSet))
        parts.Add("voucher:toolbar " & toolbar())
        voucher.ShowVoucher("")
        parts.Add("none:toolbar " & toolbar())
        voucher.Close()
        Return String.Join(";", parts)
    End Function

    Public Function CleanUp() As String
        Dim parts As New List(Of String)
        Dim oldCompleted = AddInvoice("A-1", New Date(2023, 1, 10), 10D)
        Dim oldOpen = AddInvoice("A-2", New Date(2023, 1, 11), 20D)
        Dim recentCompleted = AddInvoice("B-1", Date.Today, 30D)
        Dim folder = VoucherFolder(oldCompleted)
        _session.MandateZusa.SetInvoiceStatusCompleted(oldCompleted, "", "")
        _session.MandateZusa.SetInvoiceStatusCompleted(recentCompleted, "", "")
        ' As the program does when the mandate opens, with a retention of 12 months.
        _session.MandateZusa.CleanUpOldInvoices(New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(-12).AddDays(-1))
        parts.Add("old completed:" & If(Row(oldCompleted) Is Nothing, "gone", "kept"))
        parts.Add("old open:" & If(Row(oldOpen) Is Nothing, "gone", "kept"))
        parts.Add("recent completed:" & If(Row(recentCompleted) Is Nothing, "gone", "kept"))
        parts.Add("voucher folder:" & If(IO.Directory.Exists(folder), "there", "gone"))
        Return String.Join(";", parts)
    End Function

#End Region
End Class
