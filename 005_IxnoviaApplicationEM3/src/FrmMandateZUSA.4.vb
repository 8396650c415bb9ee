' Holds the toolbar, context-menu and grid-event handlers of the invoice form, built on the
' `_mandateZUSA` object and its `Parent`, which owns the settings, invoice dataset, booking
' dataset and session log. Handlers that rebuild the data follow one pattern: clear the
' `_doGridEvents` and `_doCellFormatting` flags, set the grid's `DataSource` to Nothing, do the
' work, call `UpdateGrid`, then set both flags again, also on failure. The validation handlers
' check `_doGridEvents` and skip their work while it is False. `RowValidating` records in
' `_rowWasDirty` whether a row was checked, and `RowValidated` runs only after such a check. On
' Mono, `RowLeave` drives those two handlers in the same order.
Imports System.IO
Imports System.ComponentModel
Imports Ixnovia.GUI.Resources

Imports EM3.V2.Base

Partial Friend Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

#Region "Member Variables"

#End Region

#Region "Event Handler"

#Region "Toolbar"

    ''' <summary>
    ''' Writes the invoice protocol for the period picked in the time-period combo box as a PDF and
    ''' opens the file with its associated program. Nothing happens unless the grid is bound and has
    ''' at least one row. The wait form is shown for a fixed three seconds and closed before the
    ''' writer is called, so it is no longer visible while the file is produced.
    ''' </summary>
    Private Sub ToolStripButtonLogAsPdfFile_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonLogAsPdfFile.Click

        Dim myWait As frmStatusInfo = Nothing
        Dim checkOK As Boolean = True

        If DataGridViewZUSA.DataSource IsNot Nothing AndAlso DataGridViewZUSA.RowCount > 0 Then
            Try
                ' With no period chosen, the user is told to pick one and no file is written;
                ' `checkOK` is the only thing that stops the rest of the handler.
                If ToolStripComboBoxTimePeriod.ComboBox.SelectedValue Is Nothing Then
                    checkOK = False
                    Converter.Messenger.Message(MsgID.ChooseTimePeriod).Show()
                End If

                If checkOK = True Then
                    myWait = New frmStatusInfo("Rechnungsübersicht wird erzeugt ....")
                    myWait.Show()
                    ' DoEvents lets the newly shown wait form paint before the thread blocks in
                    ' Sleep.
                    My.Application.DoEvents()
                    Threading.Thread.Sleep(3000)
                    myWait.Close()
                    myWait.Dispose()
                    myWait = Nothing

                    ' `SelectedValue` is cast to Date, so the combo box's values must be dates;
                    ' the path returned by the writer is passed directly to `Process.Start`.
                    Process.Start(_mandateZUSA.ProtocolWriter.WriteInvoiceProtocolAsPdf(CType(ToolStripComboBoxTimePeriod.ComboBox.SelectedValue, Date)))
                End If

            Catch ex As System.Exception
                ' The wait form is only still set here if the exception came between its creation
                ' and its disposal; otherwise `myWait` is already Nothing.
                If myWait IsNot Nothing Then
                    myWait.Close()
                    myWait.Dispose()
                    myWait = Nothing
                End If
                Converter.Messenger.Message(MsgID.ProtocolAsPdfFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Works like the PDF handler, but calls the writer's text-file method and opens the resulting
    ''' text file. The same failure message ID is used as for the PDF export.
    ''' </summary>
    Private Sub ToolStripButtonLogAsTextFile_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButtonLogAsTextFile.Click

        Dim myWait As frmStatusInfo = Nothing
        Dim checkOK As Boolean = True
        If DataGridViewZUSA.DataSource IsNot Nothing AndAlso DataGridViewZUSA.RowCount > 0 Then
            Try
                If ToolStripComboBoxTimePeriod.ComboBox.SelectedValue Is Nothing Then
                    checkOK = False
                    Converter.Messenger.Message(MsgID.ChooseTimePeriod).Show()
                End If
                If checkOK = True Then
                    myWait = New frmStatusInfo("Rechnungsübersicht wird erzeugt ....")
                    myWait.Show()
                    My.Application.DoEvents()
                    Threading.Thread.Sleep(3000)
                    myWait.Close()
                    myWait.Dispose()
                    myWait = Nothing

                    Process.Start(_mandateZUSA.ProtocolWriter.WriteInvoiceProtocollAsTextFile(CType(ToolStripComboBoxTimePeriod.ComboBox.SelectedValue, Date)))
                End If

            Catch ex As System.Exception
                If myWait IsNot Nothing Then
                    myWait.Close()
                    myWait.Dispose()
                    myWait = Nothing
                End If

                Converter.Messenger.Message(MsgID.ProtocolAsPdfFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs the complete import once three checks pass in order: mandate settings, mandate import
    ''' definitions, then creditors. The first check that fails shows its message, stops the later
    ''' checks, and opens the editing form for the offending object when one is given. The session
    ''' log is written and opened afterwards whether the import succeeded, failed or never started.
    ''' </summary>
    Private Sub ToolStripButtonImport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonImport.Click
        Dim CheckStatus As Boolean = True
        Dim myCheckOK As Boolean = True

        Try

            ' A result with `IsValid` False blocks the import; `LogicObject` may be Nothing, in
            ' which case only the message is shown.
            Dim myValidateResult As ValidateResult = _mandateZUSA.Parent.MandateSettings.Validate(ValidationLevel.Import)
            If myValidateResult.IsValid = False Then
                Converter.Messenger.Message(MsgID.ImportInvalidMandSetting).Show()
                myCheckOK = False
                If myValidateResult.LogicObject IsNot Nothing Then
                    _mandateZUSA.Parent.OnShowFormForLogicObject(myValidateResult.LogicObject)
                End If
            End If


            If myCheckOK = True Then
                ' Any entry in the dictionary counts as a failure; only the first item of the
                ' first entry's list is opened for editing.
                Dim myMandateImportValidateResults As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.MandateImports.Validate(ValidationLevel.Import)
                If myMandateImportValidateResults IsNot Nothing AndAlso myMandateImportValidateResults.Count > 0 Then
                    Converter.Messenger.Message(MsgID.ImportInvalidMandImport).Show()
                    myCheckOK = False

                    If myMandateImportValidateResults.First.Value.Item(0).LogicObject IsNot Nothing Then
                        _mandateZUSA.Parent.OnShowFormForLogicObject(myMandateImportValidateResults.First.Value.Item(0).LogicObject)
                    End If
                End If
            End If

            If myCheckOK = True Then
                Dim myCreditorValidateResults As Dictionary(Of String, List(Of ValidateResult)) = _mandateZUSA.Parent.Creditors.ValidateAll
                If myCreditorValidateResults IsNot Nothing AndAlso myCreditorValidateResults.Count > 0 Then
                    Converter.Messenger.Message(MsgID.InvalidCreditors).Show()
                    myCheckOK = False
                    If myCreditorValidateResults.First.Value.Item(0).LogicObject IsNot Nothing Then
                        _mandateZUSA.Parent.OnShowFormForLogicObject(myCreditorValidateResults.First.Value.Item(0).LogicObject)
                    End If
                End If
            End If


            If myCheckOK = True Then
                'Unbind control from Dataset -> otherwise unwanted events are triggered
                _doGridEvents = False
                _doCellFormatting = False
                DataGridViewZUSA.DataSource = Nothing

                ' The grid is unbound at this point, so rows added by the import do not raise grid
                ' events while it runs.
                Dim importResults As AllImportsResult = _mandateZUSA.ExecuteAllImports()

                Dim message As String = String.Format("{0:dd.MM.yyyy} - {1:dd.MM.yyyy}", importResults.InvoiceDateFrom, importResults.InvoiceDateTo)
                ' `CheckStatus` is always True, so this compares `Success` with True: True shows
                ' `ImportOK`, False shows `ImportFailedData`. Both messages get the invoice count,
                ' the creditor count and the date range, e.g. "01.03.2024 - 31.03.2024".
                Select Case importResults.Success
                    Case CheckStatus
                        Converter.Messenger.Message(MsgID.ImportOK).Show(importResults.InvoicesImported.ToString, importResults.CreditorsImported.ToString, message)
                    Case Else
                        Converter.Messenger.Message(MsgID.ImportFailedData).Show(importResults.InvoicesImported.ToString, importResults.CreditorsImported.ToString, message)
                End Select

                ' After the import, invoices are validated, duplicate checks are run, the period
                ' list is reloaded so that new periods appear, and only then is the grid rebuilt
                ' and are events switched back on.
                _mandateZUSA.ValidateInvoices(Nothing)
                CheckDuplicate.CheckDuplicates(_mandateZUSA.Parent.InvoiceDataSet)
                LoadTimePeriodCombobox()
                UpdateGrid(_timePeriod, _currentViewFilter, -1)
                _doGridEvents = True
                _doCellFormatting = True
            End If

        Catch ex As Exception
            ' Closes any progress display the failed import left open, then reports the error and
            ' rebuilds the grid so that the form is bound again.
            _mandateZUSA.Parent.OnProgressEnd()
            Converter.Messenger.Message(MsgID.ImportFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
            UpdateGrid(_timePeriod, _currentViewFilter, -1)
            _doGridEvents = True
            _doCellFormatting = True
        End Try

        ' The log file is named `Import_` plus a timestamp in the `Log` folder below the mandate's
        ' archive path; a failure to write or open it is reported separately and does not affect
        ' the import.
        If _mandateZUSA.Parent.SessionLog.HasEntries = True Then
            Dim myFileName As String = Path.Combine(_mandateZUSA.Parent.MandateSettings.ArchivePath, "Log", "Import_" & Universal.TimeStamp & ".txt")
            Try
                _mandateZUSA.Parent.SessionLog.LogToFile("Mandanten-Protokoll", myFileName)
                Process.Start(myFileName)
            Catch ex As Exception
                Converter.Messenger.Message(MsgID.LogFileFailed).Show(Path.GetFileName(myFileName), ex.Message)
            End Try
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Every change to the text re-filters and rebuilds the grid with the current period. Focus is
    ''' then set back to the box so that typing can continue after the rebuild.
    ''' </summary>
    Private Sub ToolStripTextBoxFilter_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBoxFilter.TextChanged
        Try
            _currentViewFilter.Text = ToolStripTextBoxFilter.Text
            UpdateGrid(_timePeriod, _currentViewFilter, -1)
            ToolStripTextBoxFilter.Focus()
        Catch ex As Exception
            Converter.Messenger.Message(MsgID.FilterInvoicesFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

#Region "Contextmenu => Show Voucherfile"

    ''' <summary>
    ''' Only the first of the selected rows is used, even when several are selected.
    ''' </summary>
    Private Sub ToolStripButtonShowInvoiceVoucher_Click(sender As Object, e As EventArgs) Handles ToolStripButtonShowInvoiceVoucher.Click
        Dim mySelectedDGRows As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)
        If mySelectedDGRows.Any = True Then
            Me.ShowVoucherFile(mySelectedDGRows.First)
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when no row is selected.
    ''' </summary>
    Private Sub ToolStripButtonExportInvoiceVoucher_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExportInvoiceVoucher.Click
        ' The voucher of the first selected invoice is copied to a file the user chooses.
        Dim mySelectedDGRows As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)
        If mySelectedDGRows.Any = False Then Exit Sub
        Try
            ' The voucher path is looked up through the archive path and the invoice ID of the
            ' first selected row.
            Dim voucherPath As String = VoucherImageViewer.GetVoucherPath(_mandateZUSA.Parent.MandateSettings.ArchivePath, CType(mySelectedDGRows.First.Cells("InvoiceID").Value, Integer), _mandateZUSA.Parent.InvoiceDataSet)
            ' An empty path means the invoice has no voucher; the exception reaches the catch
            ' below and is shown to the user like any other error.
            If voucherPath = "" Then Throw New FileNotFoundException("Zur ausgewählten Rechnung gibt es keinen Beleg.")
            ' The suggested file name is the voucher's own name, and the filter is limited to its
            ' extension; an existing target file is overwritten.
            Using saveDialog As New SaveFileDialog With {.FileName = Path.GetFileName(voucherPath), .Filter = "Beleg|*" & Path.GetExtension(voucherPath)}
                If saveDialog.ShowDialog() = DialogResult.OK Then File.Copy(voucherPath, saveDialog.FileName, True)
            End Using
        Catch ex As Exception
            Converter.Messenger.Message(181).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Like the other single-row actions, this uses only the first selected row.
    ''' </summary>
    Private Sub ToolStripButtonEditUnknownInvoice_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditUnknownInvoice.Click
        Dim mySelectedDGRows As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)

        If mySelectedDGRows.Any = True Then
            Me.EditUnknownInvoice(mySelectedDGRows.First)
        End If
    End Sub
    ''' <summary>
    ''' The flag is flipped before the button is updated. The image and text then describe the other
    ''' view, which the next click will switch to, while `ShowColumns` applies the new state.
    ''' </summary>
    Private Sub ToolStripButtonShowHideAllInvoiceData_Click(sender As Object, e As EventArgs) Handles ToolStripButtonShowHideAllInvoiceData.Click
        _isVisibleStandard = Not _isVisibleStandard

        If _isVisibleStandard = True Then
            With ToolStripButtonShowHideAllInvoiceData
                .Image = Images32.UnpackData
                .ToolTipText = "Zeigt alle verfügbaren Informationen einer Rechnung"
                .Text = "Zeigt alle verfügbaren Informationen einer Rechnung"
            End With
        Else
            With ToolStripButtonShowHideAllInvoiceData
                .Image = Images32.PackData
                .ToolTipText = "Zeigt die Standard-Informationen einer Rechnung"
                .Text = "Zeigt die Standard-Informationen einer Rechnung"
            End With
        End If

        Me.ShowColumns(_isVisibleStandard)
    End Sub
#End Region

#Region "Contextmenu => Operations on datasource"

    ''' <summary>
    ''' Assigns creditors to every selected invoice and then reselects the first of them in the
    ''' rebuilt grid.
    ''' </summary>
    Private Sub ToolStripButtonAssignCreditors_Click(sender As Object, e As EventArgs) Handles ToolStripButtonAssignCreditors.Click
        Dim mySelectedDGRows As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)
        If mySelectedDGRows.Any = True Then
            Try
                _doCellFormatting = False
                _doGridEvents = False

                ' Invoice IDs are read from the cells before the grid is unbound, because
                ' unbinding removes the rows from the grid.
                Dim myInvoiceIDList As New List(Of Integer)
                For Each myDGViewRow As DataGridViewRow In mySelectedDGRows
                    myInvoiceIDList.Add(CType(myDGViewRow.Cells("InvoiceID").Value, Integer))
                Next

                'Unbind control from Dataset -> otherwise unwanted events are triggered
                DataGridViewZUSA.DataSource = Nothing

                ' Each invoice is handled separately against both datasets, with messages going to
                ' the session log. If one invoice fails, the loop stops, and the invoices before
                ' it keep their assignment.
                For Each invoiceID As Integer In myInvoiceIDList
                    CreditorAssigning.AssignCreditor(invoiceID, _mandateZUSA.Parent.InvoiceDataSet, _mandateZUSA.Parent.DataSet, _mandateZUSA.Parent.SessionLog, _mandateZUSA.Parent.MandateSettings.MandateSettingsRow)
                Next

                ' The first collected ID is passed so that this invoice is selected again after
                ' the rebuild.
                UpdateGrid(_timePeriod, _currentViewFilter, myInvoiceIDList(0))
                _doCellFormatting = True
                _doGridEvents = True
                Converter.Messenger.Message(MsgID.RebookingOK).Show()

            Catch ex As System.Exception
                ' On failure the grid is rebuilt with -1 instead of an invoice ID, and the flags
                ' are set again so that the form is not left with grid events switched off.
                Converter.Messenger.Message(MsgID.AssignCreditorsFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
                UpdateGrid(_timePeriod, _currentViewFilter, -1)
                _doCellFormatting = True
                _doGridEvents = True
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Deletes the selected invoices after two confirmations: a Yes/No question, then typing a
    ''' fixed confirmation code. An empty entry in the code prompt cancels; a wrong entry shows a
    ''' message and asks again.
    ''' </summary>
    Private Sub ToolStripButtonDeleteInvoices_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteInvoices.Click
        Dim mySelectedDGRows As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)
        If mySelectedDGRows.Any = True Then
            Dim mySelectedDGRowFirstIndex As Integer = mySelectedDGRows.First.Index
            Dim mySelectedDGRowLastIndex As Integer = mySelectedDGRows.Last.Index
            Dim mySelectionIndexAfterDelete As Integer = -1

            'Determine the InvoiceID of the cell to be selected for the new gridview displayed after deleting the entries
            ' If the last selected row is not the last one in the view or the only one, take the row below the last one
            If DataGridViewZUSA.RowCount > mySelectedDGRowLastIndex + 1 Then
                ' The value stored is an invoice ID, not a row index. Example with 10 rows: if
                ' rows 3 to 5 are selected, 10 > 6 and row 6's ID is used. If rows 8 to 9 are
                ' selected, 10 > 10 is false and row 7's ID is used. If all rows 0 to 9 are
                ' selected, first index minus 1 is -1 and the value stays -1.
                mySelectionIndexAfterDelete = CType(DataGridViewZUSA.Rows(mySelectedDGRowLastIndex + 1).Cells("InvoiceID").Value, Integer)
            Else
                'Otherwise take the one above the first selected row
                If mySelectedDGRowFirstIndex - 1 >= 0 Then mySelectionIndexAfterDelete = CType(DataGridViewZUSA.Rows(mySelectedDGRowFirstIndex - 1).Cells("InvoiceID").Value, Integer)
            End If

            Dim myAllowDelete As Boolean = True
            If myAllowDelete = True Then
                'Ask if delete should be executed
                If Converter.Messenger.Message(MsgID.DeleteInvoices).Show() <> MsgBoxResult.Yes Then myAllowDelete = False
            End If

            If myAllowDelete = True Then
                'Ask for the confirmation code
                myAllowDelete = False
                ' `myCheckOk` is set to False only on a wrong code, so the loop repeats only then.
                ' A blank or cancelled prompt leaves `myAllowDelete` False and ends the loop.
                Dim myCheckOk As Boolean = False
                Do Until myCheckOk = True
                    myCheckOk = True
                    Dim ID As String = "RECHNUNG_LOESCHEN"
                    Dim check As String = InputBox("Bitte Bestätigungscode eingeben: " & ID.ToString, "Rechnungslöschung bestätigen")
                    If check.Trim.Length > 0 Then
                        If check = ID Then
                            myAllowDelete = True
                        Else
                            Converter.Messenger.Message(MsgID.InvalidPassword).Show(ID.ToString)
                            myCheckOk = False
                        End If
                    End If
                Loop

            End If

            If myAllowDelete = True Then
                Try
                    ' The voucher viewer is given an empty path before deletion so that it does
                    ' not keep showing a voucher of an invoice being removed.
                    If _voucherForm IsNot Nothing Then _voucherForm.ShowVoucher("")

                    Dim myInvoiceIDList As New List(Of Integer)
                    For Each myDGViewRow As DataGridViewRow In mySelectedDGRows
                        ' IDs are collected without duplicates, so each invoice is deleted at most
                        ' once even if its ID occurs in more than one selected row.
                        If myInvoiceIDList.Contains(CType(myDGViewRow.Cells("InvoiceID").Value, Integer)) = False Then myInvoiceIDList.Add(CType(myDGViewRow.Cells("InvoiceID").Value, Integer))
                    Next
                    _doGridEvents = False
                    _doCellFormatting = False
                    DataGridViewZUSA.DataSource = Nothing
                    ' The progress range runs from 0 to the number of distinct IDs, and each loop
                    ' pass advances it by one step.
                    _mandateZUSA.Parent.OnProgressInit("Rechnungen löschen...", 0, myInvoiceIDList.Count, False)
                    Dim myCounter As Integer = 0
                    For Each InvoiceID As Integer In myInvoiceIDList
                        myCounter += 1
                        _mandateZUSA.Parent.OnProgressNext("Rechnungen löschen... " & "(Rechnung Nr. " & myCounter.ToString & " von " & myInvoiceIDList.Count.ToString & ")")

                        _mandateZUSA.DeleteInvoice(InvoiceID, False)
                    Next
                    ' Changes are committed only after every invoice has been deleted. If an
                    ' exception stops the loop part way, this step never runs.
                    _mandateZUSA.Parent.DataSet.tabDatevBookingSets.AcceptChanges()
                    _mandateZUSA.Parent.InvoiceDataSet.AcceptChanges()
                    _mandateZUSA.Parent.OnProgressEnd()
                    CheckDuplicate.CheckDuplicates(_mandateZUSA.Parent.InvoiceDataSet)
                    UpdateGrid(_timePeriod, _currentViewFilter, mySelectionIndexAfterDelete)
                    _doGridEvents = True
                    _doCellFormatting = True
                    Converter.Messenger.Message(MsgID.InvoiceDeleted).Show()

                Catch ex As System.Exception
                    ' The same selection target as on success is used, so the grid returns near
                    ' the deleted rows even when the deletion stopped part way.
                    _mandateZUSA.Parent.OnProgressEnd()
                    Converter.Messenger.Message(MsgID.DeleteInvoicesFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
                    UpdateGrid(_timePeriod, _currentViewFilter, mySelectionIndexAfterDelete)
                    _doGridEvents = True
                    _doCellFormatting = True

                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks the selected invoices as completed with a posting date and comment from a dialog. The
    ''' Yes/No question comes before the selection check, so it is asked even when no row is
    ''' selected.
    ''' </summary>
    Private Sub ToolStripButtonCompleteInvoicesManually_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCompleteInvoicesManually.Click
        Dim myCheckOK As Boolean

        If Converter.Messenger.Message(MsgID.CompleteInvoiceQuestion).Show() <> MsgBoxResult.Yes Then Return
        myCheckOK = True


        Dim mySelectedDGRows As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)
        If mySelectedDGRows.Any = True Then

            If myCheckOK = True Then
                myCheckOK = False
                Dim myInputDone As Boolean = False

                ' A wrong code shows a message and asks again; an empty or cancelled entry ends
                ' the loop with `myCheckOK` False, so nothing is changed.
                Do Until myInputDone = True
                    myInputDone = True
                    Dim ID As String = "RECHNUNG_VERARBEITET"
                    Dim check As String = InputBox("Bitte Bestätigungscode eingeben: " & ID, "Rechnung auf vollst. verarbeitet setzen")
                    If check.Trim.Length > 0 Then
                        If check = ID Then
                            myCheckOK = True
                        Else
                            Converter.Messenger.Message(MsgID.InvalidPassword).Show(ID)
                            myInputDone = False
                        End If
                    Else
                        myInputDone = True
                    End If

                Loop

            End If


            If myCheckOK = True Then
                Try
                    'Show the manual completion entry dialog
                    Dim setInvoicesCompleted As New dlgSetInvoicesCompleted(_mandateZUSA)

                    If setInvoicesCompleted.ShowDialog = DialogResult.OK Then


                        ' Every selected invoice gets the same date and comment from the dialog.
                        ' The grid stays bound, so a `Refresh` and `SetLabels` are enough to show
                        ' the new status, without an `UpdateGrid`.
                        For Each dgViewRow As DataGridViewRow In mySelectedDGRows
                            _mandateZUSA.SetInvoiceStatusCompleted(CType(dgViewRow.Cells("InvoiceID").Value, Integer),
                                                                   setInvoicesCompleted.FibuEntryDate,
                                                                   setInvoicesCompleted.Comment)
                        Next

                        DataGridViewZUSA.Refresh()
                        SetLabels()
                        Converter.Messenger.Message(MsgID.InvoicesCompleted).Show()
                    End If
                    setInvoicesCompleted.Dispose()


                Catch ex As System.Exception
                    Converter.Messenger.Message(MsgID.InvoicesNotCompleted).Show(ex.Message & vbNewLine & ex.StackTrace)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Booking is handed to `BookInvoices` with every selected row; nothing happens without a
    ''' selection.
    ''' </summary>
    Private Sub ToolStripButtonBookSelectedInvoices_Click(sender As Object, e As EventArgs) Handles ToolStripButtonBookSelectedInvoices.Click
        Dim mySelectedInvoices As List(Of DataGridViewRow) = Me.GetSelectedDatagridViewRows(DataGridViewZUSA)
        If mySelectedInvoices.Any = True Then
            Me.BookInvoices(mySelectedInvoices)
        End If
    End Sub
#End Region

#Region "Change table layout"

    ''' <summary>
    ''' Exports the invoice grid as displayed, and only when it is bound and has rows; errors are
    ''' shown in a plain message box, not through the messenger.
    ''' </summary>
    Private Sub ToolStripButtonExcelExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExcelExport.Click
        If DataGridViewZUSA.DataSource IsNot Nothing AndAlso DataGridViewZUSA.Rows.Count > 0 Then
            Try
                Universal.DataGridViewToExcel(DataGridViewZUSA, True)
            Catch ex As Exception
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same export for the booking-set grid.
    ''' </summary>
    Private Sub ToolStripButtonExcelExportBookings_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExcelExportBookings.Click
        If DataGridviewBookingSets.DataSource IsNot Nothing AndAlso DataGridviewBookingSets.Rows.Count > 0 Then
            Try
                Universal.DataGridViewToExcel(DataGridviewBookingSets, True)
            Catch ex As Exception
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If

    End Sub


#End Region

#Region "Handle grid events"

    ''' <summary>
    ''' Checks a single edited cell value against the data-layer rules before the grid accepts it. A
    ''' result whose `MessageID` is not -1 cancels the edit, so the cell stays in edit mode, and the
    ''' matching message is shown.
    ''' </summary>
    Private Sub DataGridviewZUSA_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridViewZUSA.CellValidating
        e.Cancel = False

        Dim myValueCheck As Boolean = True
        Try

            ' The check is skipped while grid events are off, when the cell was not edited, or
            ' when there is no current cell.
            If _doGridEvents = False Then
                myValueCheck = False
            End If

            If DataGridViewZUSA.IsCurrentCellDirty = False Then
                myValueCheck = False
            End If

            If DataGridViewZUSA.CurrentCell Is Nothing Then
                myValueCheck = False
            End If

            If myValueCheck = True Then
                _doCellFormatting = False
                _doGridEvents = False
                Try
                    ' The column's `DataPropertyName` and the edited text are passed, so
                    ' validation works on field names and the text as typed, not on the grid's
                    ' column names.
                    Dim myValidateResult As ValidateResult = _mandateZUSA.ValidateValue(DataGridViewZUSA.CurrentCell.OwningColumn.DataPropertyName, DataGridViewZUSA.CurrentCell.EditedFormattedValue.ToString())
                    If myValidateResult.MessageID <> -1 Then
                        e.Cancel = True
                        Converter.Messenger.Message(myValidateResult.MessageID).Show()
                    End If
                Finally
                    ' Both flags are set again in `Finally`, so an exception from validation
                    ' cannot leave grid events switched off.
                    _doGridEvents = True
                    _doCellFormatting = True
                End Try
            End If
        Catch ex As System.Exception
            Converter.Messenger.Message(MsgID.GridEventValidatingCellFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Does two jobs when the current row is about to be left: it validates the edited row, then
    ''' re-validates the booking sets of the current invoice when they are shown. `_rowWasDirty` is
    ''' reset on entry and set only when the row check runs, which tells `RowValidated` whether to
    ''' act.
    ''' </summary>
    Private Sub DataGridviewZUSA_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DataGridViewZUSA.RowValidating
        e.Cancel = False

        Dim myValueCheck As Boolean = True
        _rowWasDirty = False
        Try


            If _doGridEvents = False Then
                myValueCheck = False
            End If

            If DataGridViewZUSA.IsCurrentRowDirty = False Then
                myValueCheck = False
            End If

            If DataGridViewZUSA.CurrentRow Is Nothing Then
                myValueCheck = False
            End If


            If myValueCheck = True Then
                _doGridEvents = False
                _doCellFormatting = False
                _rowWasDirty = True
                Try
                    Dim myValidateResult As ValidateResult = _mandateZUSA.ValidateGridRow(DataGridViewZUSA.CurrentRow)

                    If myValidateResult.MessageID <> -1 Then

                        ' When the result names a field, the selection moves to that cell so the
                        ' user sees where the error is; `InvalidFieldName` must be a column name
                        ' in the current row.
                        If myValidateResult.InvalidFieldName <> "" Then
                            'Select the cell with the error
                            For Each c As DataGridViewCell In DataGridViewZUSA.SelectedCells
                                c.Selected = False
                            Next
                            DataGridViewZUSA.CurrentCell = DataGridViewZUSA.CurrentRow.Cells(myValidateResult.InvalidFieldName)
                            DataGridViewZUSA.CurrentCell.Selected = True
                        End If

                        Converter.Messenger.Message(myValidateResult.MessageID).Show()
                        ' Cancelling keeps the focus on the invalid row.
                        e.Cancel = True
                    End If
                Finally
                    _doGridEvents = True
                    _doCellFormatting = True
                End Try
            End If


            'Update Bookingset
            myValueCheck = True
            ' Booking sets are re-validated only when the bookings are visible, grid events are
            ' on, an invoice is current, and at least one valid booking set belongs to that
            ' invoice.
            If _bookingsVisible = False Then
                myValueCheck = False
            End If
            If _doGridEvents = False Then
                myValueCheck = False
            End If
            If myValueCheck = True AndAlso _currentInvoiceID = -1 Then
                myValueCheck = False
            End If
            ' The query is built even when an earlier condition already failed; `Any` runs it in
            ' that case too.
            Dim myCurrentBookingSets As IEnumerable(Of DataSession.tabDatevBookingSetsRow) = _mandateZUSA.Parent.DataSet.tabDatevBookingSets.Where(Function(currentRow) currentRow.IsValidRow AndAlso currentRow.InvoiceID = _currentInvoiceID)
            If myCurrentBookingSets.Any = False Then
                myValueCheck = False
            End If

            ' The booking grid is unbound while the bookings are validated and rebound in
            ' `Finally` to the same data source object, even if validation throws.
            Dim myDataSource As Object = DataGridviewBookingSets.DataSource
            DataGridviewBookingSets.DataSource = Nothing
            Try
                If myValueCheck = True Then
                    Me.ValidateBookings()
                End If

            Finally
                DataGridviewBookingSets.DataSource = myDataSource
            End Try


        Catch ex As System.Exception
            Converter.Messenger.Message(MsgID.GridEventValidatingCellFailed).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub


    Private Sub DataGridviewZUSA_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridViewZUSA.DataError
        'Supress the standard handling of data errors
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Clicking a row header calls `AcceptChanges` on the grid with cell formatting off. Any
    ''' exception is caught and dropped without a message.
    ''' </summary>
    Private Sub DataGridviewZUSA_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewZUSA.RowHeaderMouseClick
        Try
            'Back to stored data and reset ischanged
            _doCellFormatting = False
            DataGridViewZUSA.AcceptChanges()
            _doCellFormatting = True
        Catch ex As System.Exception
        End Try
    End Sub


    ''' <summary>
    ''' Runs the full row validation on the underlying table row after a row edit has passed
    ''' `RowValidating`. `_rowWasDirty` links the two handlers: without it, every row change would
    ''' revalidate unchanged rows.
    ''' </summary>
    Private Sub DataGridViewZUSA_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewZUSA.RowValidated
        Dim myValueCheck As Boolean = True
        Try


            If _doGridEvents = False Then
                myValueCheck = False
            End If

            If _rowWasDirty = False Then
                myValueCheck = False
            End If

            If DataGridViewZUSA.CurrentRow Is Nothing Then
                myValueCheck = False
            End If


            ' A row without a bound item, such as the new-row placeholder, is skipped, because the
            ' cast below needs a `DataRowView`.
            If myValueCheck = True AndAlso DataGridViewZUSA.CurrentRow.DataBoundItem Is Nothing Then
                myValueCheck = False
            End If

            If myValueCheck = True Then
                _doGridEvents = False
                _doCellFormatting = False
                Try
                    ' The bound item is unwrapped from its `DataRowView` to the typed
                    ' `tabZUSARow`.
                    Dim myZusaRow As InvoiceDataSet.tabZUSARow = CType(CType(DataGridViewZUSA.CurrentRow.DataBoundItem, DataRowView).Row, InvoiceDataSet.tabZUSARow)
                    _mandateZUSA.ValidateRow(myZusaRow)

                    ' Reset only when `ValidateRow` returns without an exception; otherwise the
                    ' flag stays True until the next `RowValidating` clears it.
                    _rowWasDirty = False

                Finally
                    _doCellFormatting = True
                    _doGridEvents = True
                End Try
            End If

        Catch ex As System.Exception
            Converter.Messenger.Message(MsgID.GridEventValidatingCellFailed).Show(ex.Message & vbNewLine & ex.StackTrace)

        End Try
    End Sub

    Private Sub DataGridViewZUSA_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewZUSA.RowLeave
        ' Mono's grid raises no RowValidating/RowValidated: the invoice left is checked here as they check it on .NET.
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        ' A cancel-args object is built from the event's column and row indexes so that the
        ' validating handler can be reused. Its `Cancel` value is then read to decide whether to
        ' go on to `RowValidated`, as the grid does on .NET. Cancelling here cannot keep the user
        ' on the row, because the row is already being left.
        Dim validating As New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex)
        DataGridviewZUSA_RowValidating(sender, validating)
        If Not validating.Cancel Then DataGridViewZUSA_RowValidated(sender, e)
    End Sub

#End Region

#End Region


End Class ' Class frmMandateZUSA
