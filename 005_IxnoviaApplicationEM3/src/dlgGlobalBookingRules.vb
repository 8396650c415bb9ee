' Edits one global booking rule in a modal dialog. The constructor fetches the rule row from the
' logic object and binds text boxes, check boxes and combo boxes to it, while a grid lists the
' rule's sub-rules. Sub-rules are created and edited through a child dialog and deleted through
' the logic object. After each sub-rule change the combined rule text is rebuilt and the form is
' revalidated. Closing with OK checks the controls and the whole rule, then accepts the dataset
' changes and exposes the rule ID; cancelling either deletes a new rule or rejects pending changes
' and removes the sub-rules added in this session.
Imports System.ComponentModel
Imports Ixnovia.GUI.Resources

''' <summary>
''' Closing is steered by DialogResult: the FormClosing handler picks between accepting and undoing
''' from it, so every close path sets it before calling Close.
''' </summary>
Friend Class dlgGlobalBookingRules
 Private ReadOnly _logicObject As GlobalBookingRules = Nothing
 ''' <summary>
 ''' -1 marks a new rule; it picks the window title and, on cancel, whether the rule is deleted or
 ''' its changes are rejected.
 ''' </summary>
 Private ReadOnly _ruleID As Integer = -1
 ''' <summary>
 ''' The single row every binding writes into; all accept and undo steps in FormClosing act on this
 ''' row or on its tables.
 ''' </summary>
 Private ReadOnly _currentRule As DataBase.tabGlobalBookingRulesRow = Nothing
 Private ReadOnly _invoiceFormatIxnoviaID As Integer = -1
 ''' <summary>
 ''' IDs of sub-rules added while the dialog is open. NewSubRule accepts those rows at once, so a
 ''' later RejectChanges cannot remove them, and the cancel path deletes them from this list
 ''' instead.
 ''' </summary>
 Private ReadOnly _newSubRuleIDs As List(Of Integer) = Nothing
 Private ReadOnly _toolTip As ToolTip = Nothing
 Private ReadOnly _errorProvider As ErrorProvider = Nothing
 ''' <summary>
 ''' True while a cancel close runs, so TxtBox_Validating skips its checks and an invalid box cannot
 ''' block the cancel. It is reset to False when an OK close is refused.
 ''' </summary>
 Private _formClosing As Boolean = False
    Friend Sub New(logicObject As GlobalBookingRules, ruleID As Integer, invoiceFormatIxnoviaID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ToolStripButtonCreateSubRule.Image = Images32.[New]
        ToolStripButtonEditSubRule.Image = Images32.Changes
        ToolStripButtonDeleteSubRule.Image = Images32.Delete
        Me.CenterToParent()
        ' KeyPreview lets the form's KeyDown handler see Enter and Escape before the focused
        ' control does.
        Me.KeyPreview = True
        _ruleID = ruleID
        _logicObject = logicObject
        _invoiceFormatIxnoviaID = invoiceFormatIxnoviaID
        ' The rule row must be fetched before SetDatabindings runs, since every binding points at
        ' _currentRule.
        _currentRule = _logicObject(_ruleID, _invoiceFormatIxnoviaID)
        _errorProvider = New ErrorProvider With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}
        _newSubRuleIDs = New List(Of Integer)
        _toolTip = New ToolTip

        Select Case ruleID
            Case -1
                MyBase.Text = "Neue Buchungsregel anlegen"
            Case Else
                MyBase.Text = "Buchungsregel bearbeiten"
        End Select

        ToolStripSubRules.Renderer = FormsStandards.CreateToolStripRenderer

        ' Alle Events der Textboxen überwachen
        AddHandler TextBoxDescription.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxContraAccount.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxAccount.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxBookingKey.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxBookingText.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxUsedCostCenter.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxComment.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxCostUnit.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxDatev_L_L_Codes.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxMonth.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxYear.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxPriority.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxEuInfo.GotFocus, AddressOf FormsStandards.ControlGotFocus

        ' The same thirteen controls get the matching LostFocus handler; TextBoxWholeRule is in
        ' neither list and is not validated by TxtBox_Validating, as it only shows text rebuilt
        ' from the sub-rules.
        AddHandler TextBoxDescription.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxContraAccount.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxAccount.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxBookingKey.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxBookingText.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxUsedCostCenter.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxComment.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxCostUnit.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxDatev_L_L_Codes.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxMonth.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxYear.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxPriority.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxEuInfo.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' DropDownList confines each box to its list items, so SelectedValue can only take values
        ' that exist in the bound views.
        ComboBoxDatev_L_L_Codes.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxEuInfo.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxMonth.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxYear.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxPriority.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxPriority.AutoCompleteSource = AutoCompleteSource.ListItems
        ComboBoxPriority.AutoCompleteMode = AutoCompleteMode.SuggestAppend

        SetDatabindings()
        SetToolTips()
    End Sub
    ''' <summary>
    ''' The placeholder names are help text only; nothing in this class checks or replaces them.
    ''' </summary>
    Private Sub SetToolTips()
        _toolTip.SetToolTip(TextBoxBookingText, ("Neben eigenem Text sind folgende Platzhalter zulässig:" & vbCrLf &
                                                           "<Kreditorname>" & vbCrLf &
                                                           "<Positionsbezeichnung>" & vbCrLf &
                                                           "<Menge>" & vbCrLf &
                                                           "<Preiseinheit>" & vbCrLf &
                                                           "<Leistungsdatum>" & vbCrLf &
                                                           "<Leistungszeitraum>" & vbCrLf &
                                                           "<LeistungszeitraumKurz>" & vbCrLf &
                                                           "<Gruppenname>" & vbCrLf &
                                                           "<LieferadresseOrt>"))

        _toolTip.SetToolTip(TextBoxUsedCostCenter, ("Neben eigenem Text sind folgende Platzhalter zulässig:" & vbCrLf &
                                                           "<Filialnummer>, <FilialnummerUmgesetzt>"))

        _toolTip.SetToolTip(TextBoxAccount, ("Neben der gewünschten Nummer sind folgende Platzhalter zulässig:" & vbCrLf &
                                                           "<Kreditornummer>" & vbCrLf &
                                                           "<Debitornummer>" & vbCrLf &
                                                           "<Filialnummer:UMSETZTABELLE>"))

        _toolTip.SetToolTip(TextBoxContraAccount, ("Neben der gewünschten Nummer sind folgende Platzhalter zulässig:" & vbCrLf &
                                                           "<Filialnummer:UMSETZTABELLE>"))
    End Sub
    ''' <summary>
    ''' Each Clear drops any earlier binding so the property is bound only once. The text and check
    ''' box bindings use the default update mode, which writes back to the row when that control
    ''' validates.
    ''' </summary>
    Private Sub SetDatabindings()
        ' For good form's sake set these to empty:'
        With Me.TextBoxDescription.DataBindings
            .Clear()
            .Add("Text", _currentRule, "WholeRuleName")
        End With

        With Me.TextBoxContraAccount.DataBindings
            .Clear()
            .Add("Text", _currentRule, "ExpenseAccountA")
        End With

        With Me.TextBoxAccount.DataBindings
            .Clear()
            .Add("Text", _currentRule, "ExpenseAccount2")
        End With

        With Me.TextBoxBookingKey.DataBindings
            .Clear()
            .Add("Text", _currentRule, "BookingKey")
        End With

        With Me.TextBoxUsedCostCenter.DataBindings
            .Clear()
            .Add("Text", _currentRule, "CostCenter")
        End With

        With Me.TextBoxBookingText.DataBindings
            .Clear()
            .Add("Text", _currentRule, "BookingText")
        End With
        With Me.TextBoxWholeRule.DataBindings
            .Clear()
            .Add("Text", _currentRule, "WholeRuleText")
        End With

        With Me.CheckBoxMarkInvoice.DataBindings
            .Clear()
            .Add("Checked", _currentRule, "MarkInvoice")
        End With

        With Me.TextBoxComment.DataBindings
            .Clear()
            .Add("Text", _currentRule, "Comment")
        End With

        With Me.TextBoxCostUnit.DataBindings
            .Clear()
            .Add("Text", _currentRule, "CostUnit")
        End With

        With Me.CheckBoxSkipCostCenterInfo.DataBindings
            .Clear()
            .Add("Checked", _currentRule, "SkipCostCenterInfo")
        End With

        With Me.CheckBoxSkipCostUnitInfo.DataBindings
            .Clear()
            .Add("Checked", _currentRule, "SkipCostUnitInfo")
        End With

        With Me.CheckBoxIsActive.DataBindings
            .Clear()
            .Add("Checked", _currentRule, "IsActive")
        End With


        ' Month and year bindings enable formatting and use OnPropertyChanged, so a new selection
        ' reaches the row at once instead of on validation.
        With Me.ComboBoxMonth
            .DataSource = _logicObject.MonthView
            .DisplayMember = "Month"
            .ValueMember = "Month"
        End With
        With Me.ComboBoxMonth.DataBindings
            .Clear()
            .Add("SelectedValue", _currentRule, "ValidFromMonth", True, DataSourceUpdateMode.OnPropertyChanged)
        End With
        With Me.ComboBoxYear
            .DataSource = _logicObject.YearView
            .DisplayMember = "Year"
            .ValueMember = "Year"
        End With
        With Me.ComboBoxYear.DataBindings
            .Clear()
            .Add("SelectedValue", _currentRule, "ValidFromYear", True, DataSourceUpdateMode.OnPropertyChanged)
        End With

        ' DataSource, DisplayMember and ValueMember are set before the SelectedValue binding, so
        ' the row's value is matched against the list by ValueMember.
        With Me.ComboBoxDatev_L_L_Codes
            .DataSource = _logicObject.Datev_L_L_CodesView
            .DisplayMember = "Datev_L_L_Description"
            .ValueMember = "Datev_L_L_No"
        End With
        With Me.ComboBoxDatev_L_L_Codes.DataBindings
            .Clear()
            .Add("SelectedValue", _currentRule, "Datev_L_L_Code")
        End With
        With Me.ComboBoxPriority
            ' The priority list comes from PriorityView called with 0 and 99; the row's Priority
            ' is matched against EnumNo.
            .DataSource = _logicObject.PriorityView(0, 99)
            .DisplayMember = "EnumName"
            .ValueMember = "EnumNo"
        End With
        With Me.ComboBoxPriority.DataBindings
            .Clear()
            .Add("SelectedValue", _currentRule, "Priority")
        End With
        With Me.ComboBoxEuInfo
            .DataSource = _logicObject.EuInfoView
            .DisplayMember = "EnumName"
            .ValueMember = "EnumType"
        End With
        With Me.ComboBoxEuInfo.DataBindings
            .Clear()
            .Add("SelectedValue", _currentRule, "EuInfo")
        End With

        ' The grid gets its columns here but no rows; rows arrive in SetDataSource once the form
        ' is shown.
        SetGridViewSubRulesBindings()
    End Sub
    ''' <summary>
    ''' Settings and databindings of the subrule grid
    ''' </summary>
    Private Sub SetGridViewSubRulesBindings()
        ' With AutoGenerateColumns off, only the two columns built below appear, whatever the
        ' bound view holds.
        With DataGridViewSubRules
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The data source is cleared before Columns.Clear, so no bound rows exist while the
            ' columns are rebuilt.
            .DataSource = Nothing
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True

            Dim col1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            col1.Name = "SubRuleName"
            col1.DataPropertyName = "SubRuleName"
            col1.HeaderText = "Bezeichnung"
            col1.ReadOnly = True
            col1.Width = 250
            col1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


            Dim col2 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            ' The hidden ID column is read by this name in EditSubRule, DeleteSubRule and
            ' ValidateSubRules, so renaming it breaks all three.
            col2.Name = "SubRuleID"
            col2.DataPropertyName = "SubRuleID"
            col2.HeaderText = "ID"
            col2.Width = 50
            col2.ReadOnly = True
            col2.Visible = False
            col2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            With .Columns
                .Add(col1)
                .Add(col2)
            End With

        End With
    End Sub

    ''' <summary>
    ''' Written only after an accepted OK close; otherwise it keeps the Integer default of 0, so the
    ''' value means something only when the dialog returned OK.
    ''' </summary>
    Friend Property NewRuleID() As Integer
        Get
            Return _NewRuleID
        End Get
        Set(value As Integer)
            _NewRuleID = value
        End Set
    End Property

#Region "Form Events"
    Private _NewRuleID As Integer
    ''' <summary>
    ''' Enter acts like the OK button and Escape like the Cancel button, with the same order of
    ''' steps, anywhere on the form because KeyPreview is on.
    ''' </summary>
    Private Sub DlgGlobalBookingRules_Panel1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' Button_OK
        e.Handled = False
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            Me.DialogResult = DialogResult.OK
            ' Close only if DialogResult is still OK, for the same reason as in OK_Button_Click.
            If Me.DialogResult = DialogResult.OK Then Me.Close()
        End If

        ' Button_Cancel
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Set before Close so that box validation during closing is skipped, as in
            ' Cancel_Button_Click.
            _formClosing = True
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Validation runs first so error icons show on opening; then the grid is filled, its first
    ''' cell made current, ShowControls sets the buttons, and focus ends on the description box.
    ''' </summary>
    Private Sub DlgGlobalBookingRulesSubRules_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.Visible = True Then
            Try
                ValidateForm()
                SetDataSource()
                If DataGridViewSubRules.RowCount > 0 Then
                    DataGridViewSubRules.Visible = True
                    DataGridViewSubRules.Focus()
                    ' Making the first cell current gives the grid a CurrentRow, which
                    ' ShowControls needs to enable the Edit and Delete buttons.
                    Me.DataGridViewSubRules.CurrentCell = Me.DataGridViewSubRules.Rows(0).Cells(0)
                End If
                ShowControls()
                TextBoxDescription.Focus()
            Catch ex As Exception
                Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' OK runs the control checks, then the logic object's whole-rule check, then acceptance; any
    ''' failure sets e.Cancel so the dialog stays open with its edits. Cancel undoes the session,
    ''' and the undo differs for a new and an existing rule.
    ''' </summary>
    Private Sub DlgGlobalBookingRules_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Select Case Me.DialogResult
                Case DialogResult.OK
                    Dim accept As Boolean = True
                    If Not ValidateForm() Then
                        accept = False
                        e.Cancel = True
                        ' Reset so that box validation works again while the dialog stays open.
                        _formClosing = False
                        Converter.Messenger.Message(50).Show()
                    End If
                    If accept Then
                        ' Only reached when every control passed; MessageID and MsgParams of the
                        ' result pick and fill the message shown.
                        Dim valResult As ValidateResult = _logicObject.ValidateWholeRule(_currentRule.WholeRuleID)
                        If Not valResult.IsValid Then
                            accept = False
                            e.Cancel = True
                            Converter.Messenger.Message(valResult.MessageID).Show(valResult.MsgParams)
                        End If
                    End If


                    If accept Then
                        ' Accepting the row and the sub-rule table makes these edits the new
                        ' baseline, so later RejectChanges calls cannot undo them; NewRuleID is
                        ' set only here.
                        _currentRule.AcceptChanges()
                        _logicObject.BaseDataSet.tabBookingSubRules.AcceptChanges()
                        NewRuleID = _currentRule.WholeRuleID
                    End If

                Case DialogResult.Cancel
                    Select Case _ruleID
                        Case -1 ' Neuanlage: Regel kann gelöscht werden
                            ' For a new rule, cancelling removes the whole rule by its ID instead
                            ' of rejecting changes.
                            _logicObject.DeleteWholeRule(_currentRule.WholeRuleID)
                        Case Else ' Änderung:
                            ' The bound boxes write nothing more into the row (Mono validates them after this).
                            FormsStandards.StopWritingBack(Me, _currentRule)
                            ' RejectChanges works on the whole tables, not only this rule, rolling
                            ' back every pending change in them.
                            _logicObject.BaseDataSet.tabGlobalBookingRules.RejectChanges()
                            _logicObject.BaseDataSet.tabBookingSubRules.RejectChanges()

                            ' Rows added by NewSubRule were already accepted, so RejectChanges
                            ' left them in place; each is deleted explicitly, and the tables are
                            ' accepted after each deletion so the removal itself is committed in
                            ' the dataset.
                            If _newSubRuleIDs IsNot Nothing AndAlso _newSubRuleIDs.Count > 0 Then
                                For Each id As Integer In _newSubRuleIDs
                                    _logicObject.DeleteSubRule(id)
                                    _logicObject.BaseDataSet.tabGlobalBookingRules.AcceptChanges()
                                    _logicObject.BaseDataSet.tabBookingSubRules.AcceptChanges()
                                Next
                            End If

                    End Select

            End Select
        Catch ex As Exception
            Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Checks one box through the logic object's ValidateValue; a failure cancels the event, which
    ''' keeps focus in that box. After a pass, an empty cost center or cost unit turns its skip box
    ''' on and a filled one turns it off. Example: a cost center of three spaces trims to empty, so
    ''' the skip box is checked and its CheckedChanged handler clears the text and the row's
    ''' CostCenter.
    ''' </summary>
    Private Sub TxtBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxDescription.Validating, TextBoxContraAccount.Validating, TextBoxAccount.Validating, TextBoxBookingKey.Validating, TextBoxBookingText.Validating, TextBoxUsedCostCenter.Validating, TextBoxComment.Validating, TextBoxCostUnit.Validating
        If Not _formClosing Then
            Dim validationOK As Boolean = FormsStandards.TextBoxValidating(CType(sender, TextBox), AddressOf _logicObject.ValidateValue, _errorProvider, 63, Nothing, -1)

            If Not validationOK Then
                e.Cancel = True
                Exit Sub
            End If

            'Actions after validation ok
            If sender Is TextBoxUsedCostCenter Then
                If TextBoxUsedCostCenter.Text.Trim = "" Then
                    CheckBoxSkipCostCenterInfo.Checked = True
                    ' The row is set directly because the check box binding writes back only when
                    ' the check box itself validates, which need not happen here.
                    _currentRule.SkipCostCenterInfo = True
                Else
                    CheckBoxSkipCostCenterInfo.Checked = False
                    _currentRule.SkipCostCenterInfo = False
                End If
            End If
            ' The same rule applies to the cost unit and its skip box.
            If sender Is TextBoxCostUnit Then
                If TextBoxCostUnit.Text.Trim = "" Then
                    CheckBoxSkipCostUnitInfo.Checked = True
                    _currentRule.SkipCostUnitInfo = True
                Else
                    CheckBoxSkipCostUnitInfo.Checked = False
                    _currentRule.SkipCostUnitInfo = False
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Checking the box clears the cost center in both the text box and the row; unchecking leaves
    ''' both as they are. The handler also runs when the binding sets Checked, not only on clicks.
    ''' </summary>
    Private Sub CheckBoxSkipCostCenterInfo_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSkipCostCenterInfo.CheckedChanged
        If CheckBoxSkipCostCenterInfo.Checked = True Then
            TextBoxUsedCostCenter.Text = ""
            _currentRule.CostCenter = ""
        End If
    End Sub
    ''' <summary>
    ''' Checking clears the cost unit in box and row; unchecking restores nothing.
    ''' </summary>
    Private Sub CheckBoxSkipCostUnitInfo_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSkipCostUnitInfo.CheckedChanged
        If CheckBoxSkipCostUnitInfo.Checked = True Then
            TextBoxCostUnit.Text = ""
            _currentRule.CostUnit = ""
        End If
    End Sub
    Private Sub ToolStripButtonCreateSubRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonCreateSubRule.Click
        NewSubRule()
    End Sub
    Private Sub ToolStripButtonEditSubRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonEditSubRule.Click
        EditSubRule()
    End Sub
    Private Sub ToolStripButtonDeleteSubRule_Click(sender As Object, e As EventArgs) Handles ToolStripButtonDeleteSubRule.Click
        DeleteSubRule()
    End Sub
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If Me.DialogResult = DialogResult.OK Then Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' On Mono, Close checks every box (Form.WmClose calls ValidateChildren), so the flag is set first.
        _formClosing = True
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


#Region "Subrule Grid"
    ''' <summary>
    ''' Enter edits and Delete removes the current sub-rule; this handler asks for no confirmation
    ''' before deleting.
    ''' </summary>
    Private Sub DataGridViewSubRules_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewSubRules.KeyDown
        e.Handled = False
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            EditSubRule()
        End If
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            DeleteSubRule()
        End If
    End Sub
    ''' <summary>
    ''' Only double clicks on a cell or a row header open the editor; clicks on column headers or
    ''' empty space do nothing.
    ''' </summary>
    Private Sub DataGridViewSubRules_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DataGridViewSubRules.MouseDoubleClick
        Dim hti As DataGridView.HitTestInfo = CType(sender, DataGridView).HitTest(e.X, e.Y)
        If hti.Type = DataGridViewHitTestType.Cell Or hti.Type = DataGridViewHitTestType.RowHeader Then
            EditSubRule()
        End If
    End Sub
#End Region
    ' Gridview der Teilregeln wieder aktualisieren
    Private Sub SetDataSource()
        ' Setting DataSource to Nothing first makes the grid drop its old rows before binding the
        ' freshly fetched view of this rule's sub-rules.
        With DataGridViewSubRules
            .DataSource = Nothing
            .DataSource = _logicObject.GetBelongingSubRulesView(_currentRule.WholeRuleID)
        End With
    End Sub
    ''' <summary>
    ''' Edit and Delete start disabled and are enabled only when the grid has a current row; an
    ''' empty grid is hidden.
    ''' </summary>
    Private Sub ShowControls()
        ToolStripButtonEditSubRule.Enabled = False
        ToolStripButtonDeleteSubRule.Enabled = False
        If DataGridViewSubRules.RowCount > 0 Then
            DataGridViewSubRules.Visible = True
        Else
            DataGridViewSubRules.Visible = False
        End If

        If DataGridViewSubRules.CurrentRow IsNot Nothing Then
            ToolStripButtonEditSubRule.Enabled = True
            ToolStripButtonDeleteSubRule.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Opens the sub-rule dialog with -1 as sub-rule ID, then accepts the sub-rule table, refreshes
    ''' grid and buttons and rebuilds the combined rule text. Because of that AcceptChanges, the new
    ''' ID is kept in _newSubRuleIDs for the cancel path.
    ''' </summary>
    Private Sub NewSubRule()
        Try

            Dim dlgAddAndEditSubRule As New dlgAddAndEditSubRule(_logicObject, -1, _currentRule.WholeRuleID, _invoiceFormatIxnoviaID)
            dlgAddAndEditSubRule.ShowDialog()
            dlgAddAndEditSubRule.Close()
            dlgAddAndEditSubRule.Dispose()

            ' Neue Teilregel: accept changes
            _logicObject.BaseDataSet.tabBookingSubRules.AcceptChanges()

            SetDataSource()
            ShowControls()
            Dim userText As String = _logicObject.WholeRuleText(_currentRule.WholeRuleID, False).UserText

            ' The rebuilt text is written to both the row and the text box so both show it at
            ' once.
            _currentRule.WholeRuleText = userText
            TextBoxWholeRule.Text = userText

            ' When the child dialog reports -1, no ID is recorded.
            If dlgAddAndEditSubRule.NewSubRuleID <> -1 Then
                _newSubRuleIDs.Add(dlgAddAndEditSubRule.NewSubRuleID)
            End If
        Catch ex As RuleEditFailedException
            Converter.Messenger.Message(120).Show(ex.Message)
        Catch ex As Exception
            Converter.Messenger.Message(119).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike NewSubRule it accepts no changes, so edits to an existing sub-rule stay pending and
    ''' the cancel path's RejectChanges can undo them. With no current row it does nothing.
    ''' </summary>
    Friend Sub EditSubRule()
        Dim validated As Boolean = True

        If DataGridViewSubRules.CurrentRow Is Nothing Then
            validated = False
        End If


        If validated Then

            Try
                Dim dlgAddAndEditSubRule As New dlgAddAndEditSubRule(_logicObject, CInt(DataGridViewSubRules.CurrentRow.Cells("SubRuleID").Value), _currentRule.WholeRuleID, _invoiceFormatIxnoviaID)
                dlgAddAndEditSubRule.ShowDialog()
                dlgAddAndEditSubRule.Close()
                dlgAddAndEditSubRule.Dispose()
                SetDataSource()
                ShowControls()
                Dim userText As String = ""
                ' If the combined text cannot be built, it falls back to empty and the edit flow
                ' goes on.
                Try
                    userText = _logicObject.WholeRuleText(_currentRule.WholeRuleID, False).UserText
                Catch ex As Exception

                End Try
                _currentRule.WholeRuleText = userText
                TextBoxWholeRule.Text = userText
                ' Revalidating refreshes the error marks on controls and grid rows after the
                ' change.
                ValidateForm()

            Catch ex As RuleEditFailedException
                Converter.Messenger.Message(120).Show(ex.Message)
            Catch ex As Exception
                Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Deletes the current row's sub-rule through the logic object by its hidden ID, then refreshes
    ''' the grid, the buttons, the combined text and the error marks; with no current row it does
    ''' nothing.
    ''' </summary>
    Private Sub DeleteSubRule()
        Dim validated As Boolean = True


        If DataGridViewSubRules.CurrentRow Is Nothing Then
            validated = False
        End If


        If validated Then
            Try
                Dim dr As DataGridViewRow = DataGridViewSubRules.CurrentRow()
                _logicObject.DeleteSubRule(CInt(dr.Cells("SubRuleID").Value))
                SetDataSource()
                ShowControls()
                Dim userText As String = _logicObject.WholeRuleText(_currentRule.WholeRuleID, False).UserText
                _currentRule.WholeRuleText = userText
                TextBoxWholeRule.Text = userText
                ValidateForm()
            Catch ex As RuleEditFailedException
                Converter.Messenger.Message(134).Show(ex.Message)
            Catch ex As Exception
                Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Checks only the controls in SplitContainer1.Panel1 and returns that result. ValidateSubRules
    ''' only marks grid rows here; its result is not part of the return value, and its errors are
    ''' shown rather than thrown.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        Dim valControlsOK As Boolean = FormsStandards.ValidateControls(SplitContainer1.Panel1.Controls, AddressOf _logicObject.ValidateValue, _errorProvider, 70, Nothing, -1)
        Try
            ValidateSubRules()
        Catch ex As Exception
            Converter.Messenger.Message(70).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        Return valControlsOK
    End Function

    ''' <summary>
    ''' Asks the logic object about each listed sub-rule and puts the message text in that row's
    ''' ErrorText, clearing old text first. The result is False only when some row fails; an empty
    ''' grid skips the loop and gives True.
    ''' </summary>
    Friend Function ValidateSubRules() As Boolean
        Dim retVal As Boolean = True
        Dim validSubRules As Boolean = True
        If DataGridViewSubRules.Rows.Count = 0 Then
            retVal = False
        End If

        If retVal = True Then
            For Each gridRow As DataGridViewRow In DataGridViewSubRules.Rows
                gridRow.ErrorText = ""
                Dim valMsg As ValidateResult = _logicObject.ValidateSubRule(CInt(gridRow.Cells("SubRuleID").Value), _currentRule.WholeRuleID, _invoiceFormatIxnoviaID)
                If Not valMsg.IsValid Then
                    validSubRules = False
                    gridRow.ErrorText = Converter.Messenger.Message(valMsg.MessageID).Text(valMsg.MsgParams)
                End If
            Next
        End If
        Return validSubRules
    End Function
#End Region
End Class
