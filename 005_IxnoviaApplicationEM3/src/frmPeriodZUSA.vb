' Shows a grid of invoice periods from the logic object, one row each with voucher counts by
' status, import and export times and totals. The constructor applies the shared grid defaults and
' then builds this form's own columns. Data is bound when the form becomes visible and unbound
' when it is hidden; flags track which state it is in. Cell formatting turns the hidden status
' value into a coloured dot and blanks zero counts and unset export dates. Double-clicking a row
' turns its period text into a month and hands that month to the logic's parent.
Imports EM3.V2.Base.EM3Invoice

Public Class frmPeriodZUSA
    Private _logic As PeriodZusaLogic = Nothing
    Private _doGridEvents As Boolean = False
    ''' <summary>
    ''' Set once the grid has been bound; until then the visibility handler runs even while the form
    ''' is not visible.
    ''' </summary>
    Private _hasShown As Boolean = False
    ''' <summary>
    ''' Starts True so the first showing binds the data, and is set again on hiding so the next
    ''' showing binds afresh.
    ''' </summary>
    Private _hasBeenInvisible As Boolean = True
    Private _doValidateEvents As Boolean = False

    Friend Sub New(logicObject As PeriodZusaLogic)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        FormsStandards.SetFormDefaults(Me)


        ' The shared defaults come first; Me.FormatGrid below then clears the columns and
        ' overrides the selection settings, so swapping these two calls would lose this form's
        ' setup.
        Call FormsStandards.FormatGrid(Me.DataGridViewPeriods)

        _logic = logicObject

        Me.ToolStripPeriods.Renderer = CreateToolStripRenderer()
        Call Me.FormatGrid()
    End Sub

    Private Sub FormatGrid()

        With Me.DataGridViewPeriods

            ' Only the columns built below appear, each bound by its DataPropertyName to a field
            ' of the view from PeriodsView.
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            .DataSource = Nothing
            .Columns.Clear()

            .RowTemplate.MinimumHeight = 35

            ' Full-row, single selection gives a double-click exactly one current row to read the
            ' period from.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False

            Dim columnTimePeriod As New DataGridViewTextBoxColumn
            With columnTimePeriod

                .Name = "TimePeriod"
                .DataPropertyName = "TimePeriod"
                .HeaderText = "Zeitraum"

                .MinimumWidth = 80
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleCenter
                End With

                .Visible = True

            End With

            Dim columnStatusImage As New DataGridViewImageColumn
            With columnStatusImage

                .Name = "StatusImage"
                .DataPropertyName = "StatusImage"
                .HeaderText = "Status"
                .MinimumWidth = 50
                .ReadOnly = True


                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleCenter
                End With

                .Visible = True

            End With

            Dim columnStatus As New DataGridViewTextBoxColumn
            With columnStatus

                .Name = "Status"
                .DataPropertyName = "Status"
                .HeaderText = "Status"
                .MinimumWidth = 80
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleCenter
                End With

                ' Hidden, but CellFormatting reads this cell's value to pick the dot shown in
                ' StatusImage, so it must stay in the grid.
                .Visible = False

            End With


            Dim columnVoucherCount As New DataGridViewTextBoxColumn
            With columnVoucherCount

                .Name = "VoucherCount"
                .DataPropertyName = "VoucherCount"
                .HeaderText = "Anzahl Belege"
                .Width = 100
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With

                .Visible = True

            End With

            Dim columnStatusComplete As New DataGridViewTextBoxColumn
            With columnStatusComplete

                .Name = "StatusComplete"
                .DataPropertyName = "StatusComplete"
                .HeaderText = "Fertige Belege"
                .MinimumWidth = 80
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With

                .Visible = True

            End With

            Dim columnStatusWorking As New DataGridViewTextBoxColumn
            With columnStatusWorking

                .Name = "StatusWorking"
                .DataPropertyName = "StatusWorking"
                .HeaderText = "Belege in Arbeit"
                .MinimumWidth = 80
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With

                .Visible = True

            End With

            Dim columnStatusError As New DataGridViewTextBoxColumn
            With columnStatusError

                .Name = "StatusError"
                .DataPropertyName = "StatusError"
                .HeaderText = "Belege mit Fehler"
                .MinimumWidth = 80
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With


                .Visible = True

            End With

            Dim columnLastImport As New DataGridViewTextBoxColumn
            With columnLastImport

                .Name = "LastImport"
                .DataPropertyName = "LastImport"
                .HeaderText = "Zuletzt importiert"
                With .CellTemplate
                    ' The format applies only when the bound value is a date; a text value is
                    ' shown unchanged.
                    .Style.Format = "dd.MM.yyyy HH:mm:ss"
                End With
                .Width = 120
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With


                .Visible = True

            End With

            Dim columnFullExport As New DataGridViewTextBoxColumn
            With columnFullExport

                .Name = "FullExport"
                .DataPropertyName = "FullExport"
                .HeaderText = "Vollständig exportiert"
                With .CellTemplate
                    .Style.Format = "dd.MM.yyyy HH:mm:ss"
                End With
                .Width = 120
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With


                .Visible = True

            End With


            Dim columnTotal As New DataGridViewTextBoxColumn
            With columnTotal

                .Name = "Total"
                .DataPropertyName = "Total"
                .HeaderText = "Gesamtbetrag"
                With .CellTemplate
                    ' The group and decimal separators follow the current culture, e.g. 1234567.5
                    ' shows as 1.234.567,50 under German settings.
                    .Style.Format = "###,###,##0.00"
                End With
                .Width = 100
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With


                .Visible = True

            End With

            Dim columnTotalExported As New DataGridViewTextBoxColumn
            With columnTotalExported

                .Name = "TotalExported"
                .DataPropertyName = "TotalExported"
                .HeaderText = "Gesamtbetrag exportiert"
                With .CellTemplate
                    .Style.Format = "###,###,##0.00"
                End With
                .Width = 100
                .ReadOnly = True

                With .DefaultCellStyle
                    .Alignment = DataGridViewContentAlignment.MiddleRight
                End With


                .Visible = True

            End With

            ' The order of adding sets the display order: the dot first, the hidden status next,
            ' then the period, whatever order the columns were created in.
            With Me.DataGridViewPeriods.Columns
                .Add(columnStatusImage)
                .Add(columnStatus)
                .Add(columnTimePeriod)
                .Add(columnVoucherCount)
                .Add(columnStatusComplete)
                .Add(columnStatusWorking)
                .Add(columnStatusError)
                .Add(columnLastImport)
                .Add(columnFullExport)
                .Add(columnTotal)
                .Add(columnTotalExported)
            End With

        End With

    End Sub

    ''' <summary>
    ''' Handles both Shown and VisibleChanged. On first showing, VisibleChanged (visible) binds the
    ''' data and the later Shown finds _hasBeenInvisible False and does nothing. Hiding skips the
    ''' first block and unbinds in the second; showing again binds afresh.
    ''' </summary>
    Private Sub FrmPeriodZUSA_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.VisibleChanged


        If Not _hasShown OrElse Me.Visible Then


            Try

                ' Keeps the data from being bound twice when both events fire while the form stays
                ' visible.
                If _hasBeenInvisible Then
                    _hasBeenInvisible = False

                    _doGridEvents = True

                    _doValidateEvents = True

                    _hasShown = True


                    Call SetDataSource()


                    With Me.DataGridViewPeriods
                        If .RowCount > 0 Then

                            Me.DataGridViewPeriods.Visible = True

                            Me.DataGridViewPeriods.Focus()

                            ' Makes the first row current, so the grid starts with a row chosen.
                            Me.DataGridViewPeriods.CurrentCell = Me.DataGridViewPeriods.Rows(0).Cells(0)

                        End If
                    End With



                    Call ShowControls()

                End If

            Catch ex As Exception
                ' Errors are reported through message 167 with the stack trace rather than
                ' escaping the event handler.
                Converter.Messenger.Message(167).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If

        If Not Me.Visible AndAlso _hasShown Then
            _hasBeenInvisible = True
            _doGridEvents = False
            _doValidateEvents = False

            ' While hidden the grid holds no data; the next showing asks PeriodsView for a fresh
            ' view.
            Me.DataGridViewPeriods.DataSource = Nothing
        End If

    End Sub

    Private Sub DataGridViewPeriods_DoubleClick(sender As Object, e As EventArgs) Handles DataGridViewPeriods.DoubleClick

        With Me.DataGridViewPeriods

            ' RowIndex -1 means no data row is current, so there is no period to open.
            If .CurrentCell IsNot Nothing AndAlso .CurrentCell.RowIndex <> -1 Then

                Try

                    ' This start value is always replaced, because both branches below assign the
                    ' month.
                    Dim currentMonth As Date = Date.MaxValue
                    Dim displayedTimePeriod = .CurrentRow.Cells("TimePeriod").Value.ToString

                    ' The period text "unbekannt" is matched without regard to case and maps to
                    ' Date.MinValue.
                    If displayedTimePeriod.ToLower = "unbekannt" Then
                        currentMonth = Date.MinValue

                    Else

                        ' Reads the period as month/two-digit year: "03/24" gives 1 March 2024.
                        ' Text that is not numeric throws and is reported by the handler below.
                        currentMonth = New Date(2000 + CInt(displayedTimePeriod.After("/")), CInt(displayedTimePeriod.Before("/")), 1)

                    End If


                    ' The first day of the chosen month, or Date.MinValue for an unknown period,
                    ' goes to the parent's OnShowZusa.
                    _logic.Parent.OnShowZusa(currentMonth)

                Catch ex As Exception
                    Converter.Messenger.Message(167).Show(ex.Message & vbCrLf & ex.StackTrace)


                End Try


            End If
        End With

    End Sub

    Private Sub DataGridViewPeriods_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridViewPeriods.CellFormatting
        Dim cellImage As Image = Nothing
        Dim cellCurrent As DataGridViewCell = Nothing

        ' Column index -1 is the row header, which gets no special formatting.
        If e.ColumnIndex <> -1 Then
            Try
                ' If the cell cannot be found, cellCurrent stays Nothing and the cell keeps its
                ' default formatting.
                cellCurrent = Me.DataGridViewPeriods.Rows(e.RowIndex).Cells(e.ColumnIndex)
            Catch ex As Exception
            End Try

            If cellCurrent IsNot Nothing Then

                Select Case cellCurrent.OwningColumn.Name
                    Case "StatusImage"
                        ' When the hidden status is empty, the image cell is left as it is.
                        If cellCurrent.OwningRow.Cells("Status").Value IsNot Nothing Then

                            ' Erfasst and Pruefbeleg show a yellow dot, Fertig a green dot, and
                            ' any other status a red dot.
                            Select Case CType(cellCurrent.OwningRow.Cells("Status").Value, InvoiceStatus)

                                Case InvoiceStatus.Erfasst, InvoiceStatus.Pruefbeleg
                                    cellImage = Ixnovia.GUI.Resources.Images16.YellowDot

                                Case InvoiceStatus.Fertig
                                    cellImage = Ixnovia.GUI.Resources.Images16.GreenDot

                                Case Else
                                    cellImage = Ixnovia.GUI.Resources.Images16.RedDot

                            End Select

                            e.Value = cellImage
                            e.FormattingApplied = True

                        End If

                    Case "StatusComplete"
                        ' The background colour is always set, and only the text is blanked, so a
                        ' column with a zero count still shows its status colour.
                        e.CellStyle.BackColor = Color.LightGreen

                        ' A count of 0 shows as an empty cell, e.g. a period with 5 finished
                        ' vouchers and none in error leaves the error cell empty.
                        If CInt(e.Value) = 0 Then
                            e.Value = ""
                            e.FormattingApplied = True
                        End If

                    Case "StatusWorking"
                        e.CellStyle.BackColor = Color.LightYellow
                        If CInt(e.Value) = 0 Then
                            e.Value = ""
                            e.FormattingApplied = True
                        End If

                    Case "StatusError"
                        e.CellStyle.BackColor = Color.LightPink
                        If CInt(e.Value) = 0 Then
                            e.Value = ""
                            e.FormattingApplied = True
                        End If


                    Case "FullExport"
                        ' An export time that is missing, not a date, or Date.MinValue counts as
                        ' not exported and shows empty; LastImport has no such rule.
                        If e.Value Is Nothing OrElse Not (IsDate(e.Value) AndAlso CDate(e.Value) > Date.MinValue) Then
                            e.Value = ""
                            e.FormattingApplied = True
                        End If

                End Select

            End If
        End If
    End Sub

    Private Sub ShowControls()

    End Sub

    ''' <summary>
    ''' Setting Nothing first makes the grid bind again even if PeriodsView returns the same object.
    ''' </summary>
    Private Sub SetDataSource()
        With Me.DataGridViewPeriods
            .DataSource = Nothing
            .DataSource = _logic.PeriodsView()
        End With
    End Sub

End Class
