' Shows imported archives in three linked grids: archives, then the elements inside the selected
' archive, then the vouchers of the selected element. Selecting a row in one grid reloads the grid
' below it through the injected logic object. A text filter narrows the voucher view, and the
' export button extracts the selected element to a folder the user picks. Data is loaded each time
' the form becomes visible and the archive grid is unbound when it is hidden. The _doGridEvents
' flag keeps the selection handlers quiet while the grids are not meant to react.
Imports System.ComponentModel
Imports System.Text

Public Class frmImportArchives

    Dim _importArchivesLogic As ImportArchivesLogic = Nothing
    ''' <summary>
    ''' Name value of the selected archive row; it is kept here because the element grid only knows
    ''' the element ID, and the voucher lookup needs both.
    ''' </summary>
    Dim _currentArchiveFolder As String = ""
    ''' <summary>
    ''' View currently bound to the voucher grid; the filter handler sets its RowFilter and does
    ''' nothing while it is Nothing.
    ''' </summary>
    Dim _currentVouchersView As DataView = Nothing

    ''' <summary>
    ''' Gates both SelectionChanged handlers; false until the form is first shown and while it is
    ''' hidden, so binding or filtering does not cascade reloads.
    ''' </summary>
    Dim _doGridEvents As Boolean = False

    Dim _hasShown As Boolean = False

    ''' <summary>
    ''' Starts True so the first time the form becomes visible triggers a load; it is set again on
    ''' every hide so the next show reloads.
    ''' </summary>
    Dim _hasBeenInvisible As Boolean = True

    Dim _doValidateEvents As Boolean = False

    Friend Sub New(logicObject As ImportArchivesLogic)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ToolStripButtonExport.Image = GUI.Resources.Images32.ExportB
        ToolStripButtonDeleteFilter.Image = GUI.Resources.Images32.RemoveFilter
        ' On Mono a ToolStripTextBox lays out at no width; its text box keeps the designer's width this way.
        ToolStripTextBoxFilter.TextBox.MinimumSize = New Size(100, 0)

        FormsStandards.FormatGrid(DataGridViewArchives)
        FormsStandards.FormatGrid(DataGridViewElements)
        FormsStandards.FormatGrid(DataGridViewVouchers)

        FormsStandards.SetFormDefaults(Me)

        ' Every grid's data comes from this object, so it must be set before the form is shown.
        _importArchivesLogic = logicObject


        ' Each tool strip gets its own renderer from the factory rather than a shared instance.
        ToolStripArchives.Renderer = FormsStandards.CreateToolStripRenderer()
        ToolStripElements.Renderer = FormsStandards.CreateToolStripRenderer()
        ToolStripVouchers.Renderer = FormsStandards.CreateToolStripRenderer()

        ' Columns are built by hand with AutoGenerateColumns off, so only the columns defined
        ' below appear even if the views hold more fields.
        FormatArchivesDataGrid()
        FormatElementsDataGrid()
        FormatVouchersDataGrid()

    End Sub

    Private Sub FormatArchivesDataGrid()

        With DataGridViewArchives

            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .DataSource = Nothing
            ' Clearing the columns first makes the method repeatable without duplicating columns.
            .Columns.Clear()

            .RowTemplate.MinimumHeight = 35


            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            Dim oColumnStyle As DataGridViewTextBoxColumn
            oColumnStyle = New DataGridViewTextBoxColumn

            ' The column Name is what Cells("Name") looks up in the selection and export handlers,
            ' so renaming it breaks those lookups.
            oColumnStyle.Name = "Name"
            oColumnStyle.DataPropertyName = "Name"
            oColumnStyle.HeaderText = "Import-Zeitraum"
            oColumnStyle.MinimumWidth = 80
            oColumnStyle.ReadOnly = True

            'Details zu Zellformat 
            'https://www.pcwebexperten.de/tutorials/zellformatierungen-in-excel-mit-vba/
            'https://www.visual-basic-vbnet.de/5148.aspx

            With oColumnStyle.DefaultCellStyle

                .Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            DataGridViewArchives.Columns.Add(oColumnStyle)
 
        End With

    End Sub

    Private Sub FormatElementsDataGrid()

        With DataGridViewElements

            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .DataSource = Nothing
            .Columns.Clear()

            .RowTemplate.MinimumHeight = 35


            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            Dim oColumnStyle As DataGridViewTextBoxColumn
            oColumnStyle = New DataGridViewTextBoxColumn

            oColumnStyle.Name = "ArchiveDate"
            oColumnStyle.DataPropertyName = "ArchiveDate"
            oColumnStyle.HeaderText = "Importdatum"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 150

            'Details zu Zellformat 
            'https://www.pcwebexperten.de/tutorials/zellformatierungen-in-excel-mit-vba/
            'https://www.visual-basic-vbnet.de/5148.aspx


            With oColumnStyle.DefaultCellStyle

                .Alignment = DataGridViewContentAlignment.MiddleLeft
                ' "G" shows general date plus time, so several imports on the same day can still
                ' be told apart.
                .Format = "G"

            End With

            DataGridViewElements.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            ' Read back through Cells("ElementId") to pick the vouchers and the element to export.
            oColumnStyle.Name = "ElementId"
            oColumnStyle.DataPropertyName = "ElementId"
            oColumnStyle.HeaderText = "Element-ID"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 250
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridViewElements.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "VoucherCount"
            oColumnStyle.DataPropertyName = "VoucherCount"
            ' vbCrLf splits the header over two lines so the narrow column does not need to be
            ' wider than its values.
            oColumnStyle.HeaderText = "Anzahl" & vbCrLf & "Belege"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 100
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewElements.Columns.Add(oColumnStyle)


            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "VoucherDateFrom"
            oColumnStyle.DataPropertyName = "VoucherDateFrom"
            oColumnStyle.HeaderText = "Belegdatum" & vbCrLf & "von"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 100

            'Details zu Zellformat 
            'https://www.pcwebexperten.de/tutorials/zellformatierungen-in-excel-mit-vba/
            'https://www.visual-basic-vbnet.de/5148.aspx

            With oColumnStyle.DefaultCellStyle

                .Alignment = DataGridViewContentAlignment.MiddleLeft
                ' "d" is the culture's short date, so both voucher date columns show the date
                ' without time.
                .Format = "d"

            End With

            DataGridViewElements.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "VoucherDateTo"
            oColumnStyle.DataPropertyName = "VoucherDateTo"
            oColumnStyle.HeaderText = "Belegdatum" & vbCrLf & "bis"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 100

            'Details zu Zellformat 
            'https://www.pcwebexperten.de/tutorials/zellformatierungen-in-excel-mit-vba/
            'https://www.visual-basic-vbnet.de/5148.aspx

            With oColumnStyle.DefaultCellStyle

                .Alignment = DataGridViewContentAlignment.MiddleLeft
                .Format = "d"

            End With

            DataGridViewElements.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "Comment"
            oColumnStyle.DataPropertyName = "Comment"
            oColumnStyle.HeaderText = "Bemerkung"

            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 300
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridViewElements.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "FileName"
            oColumnStyle.DataPropertyName = "FileName"
            oColumnStyle.HeaderText = "Dateiname"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 300
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridViewElements.Columns.Add(oColumnStyle)

            Dim oColumnStyleCheckBox As DataGridViewCheckBoxColumn
            oColumnStyleCheckBox = New DataGridViewCheckBoxColumn
            ' Read through Cells("IsFolder") at export time and passed on to the extraction call.
            oColumnStyleCheckBox.Name = "IsFolder"
            oColumnStyleCheckBox.DataPropertyName = "IsFolder"
            oColumnStyleCheckBox.HeaderText = "Verzeichnis"
            oColumnStyleCheckBox.ReadOnly = True
            oColumnStyleCheckBox.Width = 100

            With oColumnStyleCheckBox

                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Set explicitly because check box columns do not sort on header click by default.
                .SortMode = DataGridViewColumnSortMode.Automatic

            End With

            DataGridViewElements.Columns.Add(oColumnStyleCheckBox)


        End With

    End Sub

    Private Sub FormatVouchersDataGrid()

        With DataGridViewVouchers

            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .DataSource = Nothing
            .Columns.Clear()

            .RowTemplate.MinimumHeight = 35


            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            Dim oColumnStyle As DataGridViewTextBoxColumn
            oColumnStyle = New DataGridViewTextBoxColumn
            ' Voucher columns use the same field names that the filter expression refers to in
            ' Convert(...) calls, except Id, which the filter does not search.
            oColumnStyle.Name = "Id"
            oColumnStyle.DataPropertyName = "Id"
            oColumnStyle.HeaderText = "Beleg-ID"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 150
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewVouchers.Columns.Add(oColumnStyle)


            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "No"
            oColumnStyle.DataPropertyName = "No"
            oColumnStyle.HeaderText = "Belegnummer"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 100
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridViewVouchers.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "InvoiceDate"
            oColumnStyle.DataPropertyName = "InvoiceDate"
            oColumnStyle.HeaderText = "Belegdatum"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 100

            'Details zu Zellformat 
            'https://www.pcwebexperten.de/tutorials/zellformatierungen-in-excel-mit-vba/
            'https://www.visual-basic-vbnet.de/5148.aspx

            With oColumnStyle.DefaultCellStyle

                .Alignment = DataGridViewContentAlignment.MiddleLeft
                .Format = "d"

            End With

            DataGridViewVouchers.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "TotalAmount"
            oColumnStyle.DataPropertyName = "TotalAmount"
            oColumnStyle.HeaderText = "Belegsumme"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 100

            'Details zu Zellformat 
            'https://www.pcwebexperten.de/tutorials/zellformatierungen-in-excel-mit-vba/
            'https://www.visual-basic-vbnet.de/5148.aspx

            With oColumnStyle.DefaultCellStyle

                .Alignment = DataGridViewContentAlignment.MiddleRight
                ' "F2" fixes two decimals, e.g. 1234.5 shows as 1234.50 with the culture's decimal
                ' separator.
                .Format = "F2"

            End With

            DataGridViewVouchers.Columns.Add(oColumnStyle)

            oColumnStyle = New DataGridViewTextBoxColumn
            oColumnStyle.Name = "CreditorName"
            oColumnStyle.DataPropertyName = "CreditorName"
            oColumnStyle.HeaderText = "Kreditor"
            oColumnStyle.ReadOnly = True
            oColumnStyle.Width = 200
            oColumnStyle.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DataGridViewVouchers.Columns.Add(oColumnStyle)

        End With

    End Sub

    ''' <summary>
    ''' Handles both Shown and VisibleChanged, so one routine covers the first display and every
    ''' later show or hide of a reused form instance.
    ''' </summary>
    Private Sub FrmImportArchives_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown, Me.VisibleChanged

        ' Enters on the first display, or whenever the form is visible; the inner
        ' _hasBeenInvisible check then lets only the first event of each visible period load data,
        ' so a Shown following a VisibleChanged does not reload.
        If (_hasShown = False OrElse Me.Visible) Then


            Try


                If _hasBeenInvisible Then

                    _hasBeenInvisible = False

                    ' Enabled before binding so that selecting the first archive row below
                    ' cascades into the element and voucher grids.
                    _doGridEvents = True
                    _doValidateEvents = True

                    _hasShown = True

                    SetDataSource()

                    If Me.DataGridViewArchives.RowCount > 0 Then
                        Me.DataGridViewArchives.Visible = True
                        Me.DataGridViewArchives.Focus()
                        ' Setting the current cell raises SelectionChanged, which loads the
                        ' elements of the first archive and, through that grid's own selection,
                        ' its vouchers.
                        Me.DataGridViewArchives.CurrentCell = DataGridViewArchives.Rows(0).Cells(0)
                    End If

                    ShowControls()

                End If


            Catch ex As Exception

                ' Errors while loading are reported to the user instead of ending the event
                ' handler with an exception.
                Converter.Messenger.Message(167).Show(ex.Message & vbCrLf & ex.StackTrace)

            End Try

        End If

        ' On hide the handlers are switched off before unbinding, so clearing the data source does
        ' not run the selection handlers against an empty grid.
        If Not Me.Visible AndAlso _hasShown Then

            _hasBeenInvisible = True

            _doGridEvents = False
            _doValidateEvents = False

            ' Unbinding here is what forces SetDataSource to fetch fresh archive data on the next
            ' show.
            DataGridViewArchives.DataSource = Nothing

        End If

    End Sub

    Private Sub DataGridViewArchives_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewArchives.SelectionChanged

        If _doGridEvents Then

            If DataGridViewArchives.CurrentRow IsNot Nothing Then

                ' The archive name from the bound row is both remembered for the voucher lookup
                ' and passed straight to the element load.
                Dim archiveFolder As String = CStr(DataGridViewArchives.CurrentRow.Cells("Name").Value)
                _currentArchiveFolder = archiveFolder

                SetDataSourceElements(archiveFolder)

            Else

                ' With no archive row there is nothing to look up, so the stored folder is cleared
                ' and the element grid hidden.
                _currentArchiveFolder = ""
                DataGridViewElements.Visible = False

            End If

        End If

    End Sub

    Private Sub DataGridViewElements_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridViewElements.SelectionChanged

        If _doGridEvents Then

            If DataGridViewElements.CurrentRow IsNot Nothing Then

                ' Despite the variable name, this holds the element ID; the archive comes from
                ' _currentArchiveFolder.
                Dim archiveFolder As String = CStr(DataGridViewElements.CurrentRow.Cells("ElementId").Value)

                SetDataSourceVouchers(_currentArchiveFolder, archiveFolder)

            Else
                ' With no element selected the voucher grid is hidden, but its view and filter
                ' stay as they were.
                DataGridViewVouchers.Visible = False

            End If

        End If

    End Sub

    Private Sub ShowControls()


    End Sub


    Private Sub SetDataSource()
        With DataGridViewArchives
            .DataSource = Nothing
            ' ArchivesView is fetched anew on every call, so each show reflects the current
            ' archive list.
            .DataSource = _importArchivesLogic.ArchivesView()
        End With
    End Sub

    Private Sub SetDataSourceElements(archiveFolder As String)
        With DataGridViewElements
            .DataSource = Nothing
            .DataSource = _importArchivesLogic.ArchiveElementsView(archiveFolder)

            ' The element grid is shown and focused only after it has data, so it stays hidden
            ' until an archive is selected.
            DataGridViewElements.Visible = True
            DataGridViewElements.Focus()

        End With
    End Sub

    Private Sub SetDataSourceVouchers(archiveFolder As String, elementId As String)

        DataGridViewVouchers.DataSource = Nothing
        ' The view is kept in the field before binding so the filter can be applied to it.
        _currentVouchersView = _importArchivesLogic.ArchiveElementView(archiveFolder, elementId)
        DataGridViewVouchers.DataSource = _currentVouchersView
        ' Calling the filter handler directly reapplies the text already in the filter box to the
        ' newly loaded vouchers.
        ToolStripTextBoxFilter_TextChanged(ToolStripTextBoxFilter, EventArgs.Empty)

        DataGridViewVouchers.Visible = True
        DataGridViewVouchers.Focus()
    End Sub


    Private Sub ToolStripTextBoxFilter_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBoxFilter.TextChanged

        ' Typing before any element has been selected has no view to filter, so the text just
        ' waits until vouchers load.
        If _currentVouchersView Is Nothing Then Return
        ' The selection handlers are switched off while the row filter changes the visible rows,
        ' and switched on again at the end.
        _doGridEvents = False
        Dim filterText As String = Me.ToolStripTextBoxFilter.Text

        ' An empty box removes the filter so all vouchers of the element show again.
        If filterText = "" Then
            _currentVouchersView.RowFilter = ""
        Else
            Dim filterValue As String = EscapeFilterValue(filterText)
            Dim filter As New StringBuilder()

            ' Each column is converted to text so one substring search matches numbers and dates
            ' too; e.g. input 12 becomes LIKE '%12%' on number, date, amount and creditor, joined
            ' with Or.
            filter.Append("Convert(No, 'System.String') LIKE '%" & filterValue & "%' Or ")
            filter.Append("Convert(InvoiceDate, 'System.String') LIKE '%" & filterValue & "%' Or ")
            filter.Append("Convert(TotalAmount, 'System.String') LIKE '%" & filterValue & "%' Or ")
            filter.Append("Convert(CreditorName, 'System.String') LIKE '%" & filterValue & "%'")

            ''Details zu numerischen Format:
            ''https://www.codeproject.com/Answers/66485/Datagridview-filter-not-display-correct-data   


            _currentVouchersView.RowFilter = filter.ToString

        End If

        _doGridEvents = True

    End Sub

    ''' <summary>
    ''' Makes user text literal inside a RowFilter LIKE pattern: a quote is doubled and each
    ''' wildcard or bracket is wrapped in brackets, e.g. O'Neil becomes O''Neil and 50% becomes
    ''' 50[%].
    ''' </summary>
    Private Shared Function EscapeFilterValue(value As String) As String

        Dim result As New StringBuilder()

        For Each ch As Char In value
            Select Case ch
                Case "'"c
                    result.Append("''")
                ' Bracketing these characters keeps LIKE from treating them as wildcards or an
                ' open character set.
                Case "["c, "]"c, "*"c, "%"c
                    result.Append("[").Append(ch).Append("]")
                Case Else
                    result.Append(ch)
            End Select
        Next

        Return result.ToString()

    End Function

    Private Sub ToolStripButtonDeleteFilter_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteFilter.Click

        ' Clearing the text raises TextChanged, which removes the row filter.
        Me.ToolStripTextBoxFilter.Text = ""

    End Sub

    ''' <summary>
    ''' Exports only when both an archive row and an element row are selected; otherwise the click
    ''' does nothing.
    ''' </summary>
    Private Sub ToolStripButtonExport_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExport.Click

        If DataGridViewArchives.CurrentRow IsNot Nothing Then

            Dim archiveFolder As String = CStr(DataGridViewArchives.CurrentRow.Cells("Name").Value)

            If DataGridViewElements.CurrentRow IsNot Nothing Then

                Dim elementId As String = CStr(DataGridViewElements.CurrentRow.Cells("ElementId").Value)
                ' The folder flag from the element row is handed to the extraction so it can
                ' handle folder elements differently from single files.
                Dim isFolder As Boolean = CBool(DataGridViewElements.CurrentRow.Cells("IsFolder").Value)

                Using fbd As New FolderBrowserDialog()
                    ' Show the FolderBrowserDialog.
                    Dim result As DialogResult = fbd.ShowDialog

                    ' Cancelling the dialog skips the extraction entirely.
                    If result = DialogResult.OK Then

                        Try
                            ' The grids are not reloaded after extracting; any failure is caught
                            ' and reported with its stack trace.
                            _importArchivesLogic.ExtractElementToFolder(archiveFolder, elementId, isFolder, fbd.SelectedPath)
                        Catch ex As Exception
                            Converter.Messenger.Message(303).Show(ex.Message & vbCrLf & ex.StackTrace)
                        End Try


                    End If
                End Using

            End If

        End If

    End Sub
End Class
