' Creates or edits one booking rule and its sub-rules. The constructor fetches the rule row from
' the logic object and binds the input controls directly to it, so edits land in the session data
' set. Sub-rules are listed in a grid and are created, edited or deleted through a second dialog;
' after each change the grid, the whole-rule text and the validation are refreshed. Closing with
' OK checks the fields, the sub-rules and the whole rule, then accepts the changes. Closing with
' Cancel deletes a new rule, or rejects pending changes and deletes the sub-rules recorded in
' _newSubRuleIDs.
Imports Ixnovia.GUI.Resources

''' <summary>
''' Callers read NewRuleID after the dialog closes; only an OK close whose field and whole-rule
''' checks both pass sets it.
''' </summary>
Friend Class dlgMandateBookingRule

    ''' <summary>
    ''' Supplies the rule row, the lookup views, value and rule validation, and the delete
    ''' operations. Its SessionDataSet holds the rule and sub-rule tables whose changes are accepted
    ''' or rejected on close.
    ''' </summary>
    Private ReadOnly _logicObject As MandateBookingRules = Nothing
    ''' <summary>
    ''' A value of -1 means a new rule. It selects the window title and, on Cancel, whether the
    ''' whole rule is deleted or its changes are rejected.
    ''' </summary>
    Private ReadOnly _ruleID As Integer = -1
    ''' <summary>
    ''' The row every field control is bound to. Its WholeRuleID keys the sub-rule view, the
    ''' whole-rule text and both the sub-rule and whole-rule checks.
    ''' </summary>
    Private ReadOnly _currentRule As DataSession.tabMandateBookingRulesRow = Nothing
    Private ReadOnly _invoiceFormatIxnoviaID As Integer = -1
    ''' <summary>
    ''' Filled by NewSubRule whenever the sub-dialog reports an ID other than -1. It is read only in
    ''' the Cancel branch for an existing rule.
    ''' </summary>
    Private ReadOnly _newSubRuleIDs As List(Of Integer) = Nothing
    Private ReadOnly _toolTip As ToolTip = Nothing

    ''' <summary>
    ''' Passed both to the per-box check and to ValidateForm, so error marks from either appear on
    ''' this one provider.
    ''' </summary>
    Private ReadOnly _errorProvider As ErrorProvider = Nothing

    ''' <summary>
    ''' Set before a Cancel close, whether from the button or from ESC. While it is true,
    ''' TxtBox_Validating returns at once.
    ''' </summary>
    Private _formClosing As Boolean = False 'Diese First wird true, wenn sich das Form im Closing-Vorgang befindet. Dies hilft uns, unnötige Mehrfach-Validierungen nach der eigentlichen Validierung im FormClosing-Event zu verhindern.


    ''' <summary>
    ''' Order matters. The rule row must be fetched before SetDatabindings binds to it. The
    ''' ErrorProvider and the tooltip must exist before SetToolTips and any Validating event use
    ''' them.
    ''' </summary>
    Friend Sub New(ByVal logicObject As MandateBookingRules, ByVal ruleID As Integer, ByVal invoiceFormatIxnoviaID As Integer)

        ' Dieser Aufruf ist fuer den Designer erforderlich.
        InitializeComponent()

        'Anpassung der Images in den ToolStrips                                
        Me.ToolStripButtonCreateSubRule.Image = Images32.[New]
        Me.ToolStripButtonEditSubRule.Image = Images32.Changes
        Me.ToolStripButtonDeleteSubRule.Image = Images32.Delete

        'Formular mittig zum übergeordneten Formular
        Me.CenterToParent()

        'GUI, Propertys, Variablen und Events FORM initialisieren
        Me.KeyPreview = True

        'Variablen setzen
        Me._ruleID = ruleID
        Me._logicObject = logicObject
        ' Both IDs feed the logic object's indexer, which yields _currentRule. For ruleID -1,
        ' Cancel later removes that row's rule through DeleteWholeRule.
        Me._invoiceFormatIxnoviaID = invoiceFormatIxnoviaID

        'Rule anlegen
        Me._currentRule = Me._logicObject(Me._ruleID, Me._invoiceFormatIxnoviaID)

        'ErrorProvider initialisieren
        Me._errorProvider = New ErrorProvider
        ' NeverBlink keeps the error icon steady while the user goes on editing.
        Me._errorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink

        'neue Ausnahmeliste initialisieren
        Me._newSubRuleIDs = New List(Of Integer)

        'toolTip erstellen
        Me._toolTip = New ToolTip

        ' Only -1 counts as a new rule. Any other ID, including 0 or another negative number, gets
        ' the edit title.
        Select Case ruleID
            Case -1
                Me.Text = "Neue Buchungsregel anlegen"

            Case Else

                Me.Text = "Buchungsregel bearbeiten"

        End Select

        'Renderer für ToolStrips anderer Farbgebung setzen
        Me.ToolStripSubRules.Renderer = FormsStandards.CreateToolStripRenderer()

        'GotFocus/LostFocus Farbwechsel
        AddHandler Me.TextBoxDescription.GotFocus, AddressOf FormsStandards.ControlGotFocus
        ' All text boxes and combo boxes that take input share the same focus-colour handlers.
        ' TextBoxWholeRule and the check boxes get none.
        AddHandler Me.TextBoxContraAccount.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxAccount.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxBookingKey.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxBookingText.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxUsedCostCenter.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxComment.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxCostUnit.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxDatev_L_L_Codes.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxMonth.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxYear.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxPriority.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.ComboBoxEuInfo.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler Me.TextBoxDescription.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxContraAccount.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxAccount.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxBookingKey.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxBookingText.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxUsedCostCenter.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxComment.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.TextBoxCostUnit.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxDatev_L_L_Codes.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxMonth.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxYear.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxPriority.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler Me.ComboBoxEuInfo.LostFocus, AddressOf FormsStandards.ControlLostFocus


        'DropDownStyle der ComboBoxes festlegen
        Me.ComboBoxDatev_L_L_Codes.DropDownStyle = ComboBoxStyle.DropDownList
        ' DropDownList allows no free text, so a value can only be picked from the view each combo
        ' is bound to.
        Me.ComboBoxEuInfo.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBoxMonth.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBoxYear.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBoxPriority.DropDownStyle = ComboBoxStyle.DropDownList

        'ComboBoxPriority alternatives Suchverhalten, um damit in die Liste einzuspringen
        Me.ComboBoxPriority.AutoCompleteSource = AutoCompleteSource.ListItems
        ' With a DropDownList, typing jumps to a matching priority entry instead of entering text.
        Me.ComboBoxPriority.AutoCompleteMode = AutoCompleteMode.SuggestAppend

        'Databinding setzen
        SetDatabindings()

        'ToolTips setzen
        SetToolTips()

    End Sub


    ''' <summary>
    ''' The tooltips list the placeholders the user may type into each field. This dialog neither
    ''' checks nor resolves them.
    ''' </summary>
    Private Sub SetToolTips()

        'ToolTips setzen
        Me._toolTip.SetToolTip(Me.TextBoxBookingText, _
             "Neben eigenem Text sind folgende Platzhalter zulässig:" & _
                                           vbNewLine & "<Kreditorname>" & _
                                           vbNewLine & "<Positionsbezeichnung>" & _
                                           vbNewLine & "<Menge>" & _
                                           vbNewLine & "<Preiseinheit>" & _
                                           vbNewLine & "<Leistungsdatum>" & _
                                           vbNewLine & "<Leistungszeitraum>" & _
                                           vbNewLine & "<LeistungszeitraumKurz>" & _
                                           vbNewLine & "<Gruppenname>" & _
                                           vbNewLine & "<LieferadresseOrt>")

        Me._toolTip.SetToolTip(Me.TextBoxUsedCostCenter, _
                                           "Neben eigenem Text sind folgende Platzhalter zulässig:" & _
                                           vbNewLine & "<Filialnummer>, <FilialnummerUmgesetzt>")

        Me._toolTip.SetToolTip(Me.TextBoxAccount, _
                               "Neben der gewünschten Nummer sind folgende Platzhalter zulässig:" & _
                              vbNewLine & "<Kreditornummer>" & _
                              vbNewLine & "<Debitornummer>" & _
                              vbNewLine & "<Filialnummer:UMSETZTABELLE>")

        Me._toolTip.SetToolTip(Me.TextBoxContraAccount, _
               "Neben der gewünschten Nummer sind folgende Platzhalter zulässig:" & _
              vbNewLine & "<Filialnummer:UMSETZTABELLE>")

    End Sub


    ''' <summary>
    ''' Each control's bindings are cleared first, so a repeated call does not stack a second
    ''' binding on the same property. The text and check bindings use the default update mode and
    ''' write to the row when the control validates. The month and year combos use
    ''' OnPropertyChanged, so the row changes as soon as the selection changes.
    ''' </summary>
    Private Sub SetDatabindings()

        With Me.TextBoxDescription
            With .DataBindings
                .Clear()
                ' The description box shows and edits WholeRuleName.
                .Add(New Binding("Text", Me._currentRule, "WholeRuleName"))
            End With
        End With

        With Me.TextBoxContraAccount
            With .DataBindings
                .Clear()
                ' The contra account box is bound to ExpenseAccountA, and the account box below is
                ' bound to ExpenseAccount2.
                .Add(New Binding("Text", Me._currentRule, "ExpenseAccountA"))
            End With
        End With

        With Me.TextBoxAccount
            With .DataBindings
                .Clear()
                .Add(New Binding("Text", Me._currentRule, "ExpenseAccount2"))
            End With
        End With

        With Me.TextBoxBookingKey
            With .DataBindings
                .Clear()
                .Add(New Binding("Text", Me._currentRule, "BookingKey"))
            End With
        End With

        With Me.TextBoxUsedCostCenter
            With .DataBindings
                .Clear()
                .Add(New Binding("Text", Me._currentRule, "CostCenter"))
            End With
        End With

        With Me.TextBoxBookingText
            With .DataBindings
                .Clear()
                .Add(New Binding("Text", Me._currentRule, "BookingText"))
            End With
        End With


        With Me.TextBoxWholeRule
            With .DataBindings
                .Clear()
                ' After every sub-rule change, code also assigns WholeRuleText to both the row and
                ' this box, so the two agree without waiting for validation.
                .Add(New Binding("Text", Me._currentRule, "WholeRuleText"))
            End With
        End With

        With Me.CheckBoxMarkInvoice
            With .DataBindings
                .Clear()
                .Add(New Binding("Checked", Me._currentRule, "MarkInvoice"))
            End With
        End With

        With Me.TextBoxComment
            With .DataBindings
                .Clear()
                .Add(New Binding("Text", Me._currentRule, "Comment"))
            End With
        End With

        With Me.TextBoxCostUnit
            With .DataBindings
                .Clear()
                .Add(New Binding("Text", Me._currentRule, "CostUnit"))
            End With
        End With

        With Me.CheckBoxSkipCostCenterInfo
            With .DataBindings
                .Clear()
                .Add(New Binding("Checked", Me._currentRule, "SkipCostCenterInfo"))
            End With
        End With

        With Me.CheckBoxSkipCostUnitInfo
            With .DataBindings
                .Clear()
                .Add(New Binding("Checked", Me._currentRule, "SkipCostUnitInfo"))
            End With
        End With

        With Me.CheckBoxIsActive
            With .DataBindings
                .Clear()
                .Add(New Binding("Checked", Me._currentRule, "IsActive"))
            End With
        End With


        'MonthView
        With Me.ComboBoxMonth
            ' DataSource is set before the SelectedValue binding, so the month stored in the row
            ' can be matched to an item of MonthView.
            .DataSource = Me._logicObject.MonthView
            .DisplayMember = "Month"
            .ValueMember = "Month"

            With .DataBindings
                .Clear()
                ' formattingEnabled set to True lets the binding convert between the row's value
                ' and the view's value type.
                .Add(New Binding("SelectedValue", Me._currentRule, "ValidFromMonth", True, DataSourceUpdateMode.OnPropertyChanged))
            End With
        End With

        'YearView
        With Me.ComboBoxYear
            .DataSource = Me._logicObject.YearView
            .DisplayMember = "Year"
            .ValueMember = "Year"

            With .DataBindings
                .Clear()
                .Add(New Binding("SelectedValue", Me._currentRule, "ValidFromYear", True, DataSourceUpdateMode.OnPropertyChanged))
            End With
        End With


        With Me.ComboBoxDatev_L_L_Codes
            .DataSource = Me._logicObject.Datev_L_L_CodesView
            .DisplayMember = "Datev_L_L_Description"
            .ValueMember = "Datev_L_L_No"

            With .DataBindings
                .Clear()
                .Add(New Binding("SelectedValue", Me._currentRule, "Datev_L_L_Code"))
            End With
        End With

        'Priorität
        With Me.ComboBoxPriority
            .DataSource = Me._logicObject.PriorityView(100, 199)
            .DisplayMember = "EnumName"
            ' The stored Priority is matched by EnumNo, while the list shows EnumName.
            .ValueMember = "EnumNo"

            With .DataBindings
                .Clear()
                .Add(New Binding("SelectedValue", Me._currentRule, "Priority"))
            End With
        End With

        'EuInfo
        With Me.ComboBoxEuInfo
            .DataSource = Me._logicObject.EuInfoView
            .DisplayMember = "EnumName"
            ' EuInfo is matched by EnumType, whereas Priority uses EnumNo.
            .ValueMember = "EnumType"

            With .DataBindings
                .Clear()
                .Add(New Binding("SelectedValue", Me._currentRule, "EuInfo"))
            End With
        End With

        'GridView anpassen
        Me.SetGridViewSubRulesBindings()

    End Sub

    ''' <summary>
    ''' Columns are built by hand with AutoGenerateColumns off, so only these two appear whatever
    ''' the sub-rule view contains. EditSubRule, DeleteSubRule and ValidateSubRules all read the
    ''' hidden SubRuleID column by name, so renaming it breaks all three.
    ''' </summary>
    Private Sub SetGridViewSubRulesBindings()

        With DirectCast(Me.DataGridViewSubRules, DataGridView)
            .AutoGenerateColumns = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' The source and the columns are cleared before the fixed columns are added.
            ' SetDataSource binds the sub-rule view later, when the form is shown.
            .DataSource = Nothing
            .Columns.Clear()
            .RowTemplate.MinimumHeight = 25

            'Damit in die erste Spalte geklickt und nachfolgend editiert werden kann.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Several rows can be selected, but edit and delete act only on CurrentRow.
            .MultiSelect = True

            'Bezeichnung
            Dim NameColumn As New DataGridViewTextBoxColumn
            With NameColumn
                .Name = "SubRuleName"
                .DataPropertyName = "SubRuleName"
                .HeaderText = "Bezeichnung"
                .ReadOnly = True
                .Width = 250
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            'SubRuleID
            Dim SubRuleIDColumn As New DataGridViewTextBoxColumn
            With SubRuleIDColumn
                .Name = "SubRuleID"
                .DataPropertyName = "SubRuleID"
                .HeaderText = "ID"
                .Width = 50
                .ReadOnly = True
                .Visible = False
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            With .Columns
                .Add(NameColumn)
                .Add(SubRuleIDColumn)
            End With

        End With


    End Sub

    'Rückgabe der neuen RuleID
    Friend Property NewRuleID As Integer

    ''' <summary>
    ''' KeyPreview is on, so keys pressed in child controls reach this handler first.
    ''' </summary>
    Private Sub DlgGlobalBookingRules_Panel1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'Events durchplappern
        e.Handled = False

        'Abbruch mit ENTER (OK)
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            e.Handled = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            ' Close runs only if DialogResult still reads OK after being set, as in
            ' OK_Button_Click.
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then Me.Close()
        End If

        'Abbruch mit ESC (Return = Cancel)
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' This is set before Close, so the Validating handler of each box skips its checks
            ' during the cancel.
            Me._formClosing = True
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs once the form is visible. It validates first, so error marks appear at once, then loads
    ''' the grid and sets the button states. The final focus on the description box overrides the
    ''' grid focus set just before.
    ''' </summary>
    Private Sub DlgGlobalBookingRulesSubRules_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        'Form validieren
        If Me.Visible Then
            Try
                ValidateForm()

                'DataSource laden
                SetDataSource()

                'Datenraster scrollen und Content anzeigen, sofern Datensaetze vorhanden sind.
                If Me.DataGridViewSubRules.RowCount > 0 Then
                    Me.DataGridViewSubRules.Visible = True
                    Me.DataGridViewSubRules.Focus()
                    ' Cell 0 is the visible name column, because the hidden ID column is added
                    ' second.
                    Me.DataGridViewSubRules.CurrentCell = Me.DataGridViewSubRules.Rows(0).Cells(0)
                End If

                'Steuerelemente anzeigen
                ShowControls()

                'Klickort in Eingabefeld
                Me.TextBoxDescription.Focus()

            Catch ex As Exception

                Converter.Messenger.Message(70).Show(ex.Message & vbNewLine & ex.StackTrace)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' A DialogResult other than OK or Cancel closes with no action. On OK, the whole-rule check
    ''' runs only after the fields pass, and changes are accepted only when both checks pass; any
    ''' failure sets e.Cancel, so the dialog stays open with the user's edits. An exception is shown
    ''' as message 70 and does not by itself cancel the close.
    ''' </summary>
    Private Sub DlgGlobalBookingRules_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            'Wir haben beim Open ein Rule mit random RuleID (=NewRuleId) angelegt, die nun entweder bestaetigt (Add-Action) oder verworfen (Cancel-Action) werden muss.            
            Select Case Me.DialogResult

                Case Windows.Forms.DialogResult.OK

                    'Validieren
                    Dim Valid = True
                    If Not ValidateForm() Then
                        Valid = False
                        e.Cancel = True

                        'Wir merken uns den Closing-Vorgang, damit das CausesValidation-Validating nicht nochmals augreift.
                        Me._formClosing = False

                        ' Message 50 is shown once for all failed fields; the individual marks sit
                        ' on the ErrorProvider.
                        Converter.Messenger.Message(50).Show()

                    End If

                    'Gesamtregel validieren
                    If Valid Then
                        ' ValidateWholeRule returns a message ID and parameters, which are shown
                        ' as they come.
                        Dim vResult = Me._logicObject.ValidateWholeRule(Me._currentRule.WholeRuleID)
                        If Not vResult.IsValid Then
                            Valid = False
                            e.Cancel = True

                            Converter.Messenger.Message(vResult.MessageID).Show(vResult.MsgParams)

                        End If
                    End If

                    'Ok is valid then add        
                    If Valid Then

                        'Neue Regel verarbeitet, Acceptchanges der neuen Regel.
                        Me._currentRule.AcceptChanges()
                        ' Accepting the sub-rule table too makes every sub-rule edit final, so
                        ' none stays pending in the session data set.
                        Me._logicObject.SessionDataSet.tabMandateBookingSubRules.AcceptChanges()

                        'Wir uebergeben die neue RuleID
                        NewRuleID = Me._currentRule.WholeRuleID

                    End If

                Case Windows.Forms.DialogResult.Cancel

                    'Lt. DialogResult abklappern
                    Select Case Me._ruleID

                        Case -1 'Neue Regel- Änderugnen verwerfen d.h. Regel+Details loeschen
                            ' The ID is taken from the row, since _ruleID is -1 in this branch.
                            Me._logicObject.DeleteWholeRule(CInt(Me._currentRule.WholeRuleID))

                        Case Else
                            'Bestehende Regel - Änderungen verwerfen d.h. rejectChanges
                            ' The bound boxes write nothing more into the row (Mono validates them after this).
                            FormsStandards.StopWritingBack(Me, Me._currentRule)
                            Me._logicObject.SessionDataSet.tabMandateBookingRules.RejectChanges()
                            ' RejectChanges reverts every pending change in both tables, not only
                            ' this rule's rows. Anything already accepted in this dialog, such as
                            ' each new sub-rule, stays in place.
                            Me._logicObject.SessionDataSet.tabMandateBookingSubRules.RejectChanges()

                            'Teilregeln sind in der DB gespeichert worden und müssen an dieser Stelle explizit gelöscht werden
                            If Me._newSubRuleIDs IsNot Nothing Then
                                If Me._newSubRuleIDs.Count > 0 Then
                                    For Each subRuleID As Integer In Me._newSubRuleIDs
                                        ' If one delete throws, the remaining IDs are left
                                        ' undeleted and the catch shows message 70.
                                        Me._logicObject.DeleteSubRule(subRuleID)

                                        'Nach jeder ausgeführten Operation müssen wir die Tabellen akzeptieren, sonst laufen wir hier in PK-Fehler
                                        Me._logicObject.SessionDataSet.tabMandateBookingRules.AcceptChanges()
                                        Me._logicObject.SessionDataSet.tabMandateBookingSubRules.AcceptChanges()

                                    Next
                                End If
                            End If

                    End Select

            End Select

        Catch ex As Exception

            Converter.Messenger.Message(70).Show(ex.Message & vbNewLine & ex.StackTrace)

        End Try

    End Sub

    'Zahlwerte müssen positiv sein, wobei 0 oder Zeichenketten zu zulassen sind.
    Private Sub TxtBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxBookingKey.Validating,
        TextBoxContraAccount.Validating, TextBoxAccount.Validating,
        TextBoxUsedCostCenter.Validating, TextBoxDescription.Validating,
        TextBoxBookingText.Validating, TextBoxComment.Validating, TextBoxCostUnit.Validating

        'Ist Formular in Closing-Phase, dann Abbruch
        If Me._formClosing Then Exit Sub

        'Standardisierte Validation für Textboxen
        If Not FormsStandards.TextBoxValidating(CType(sender, TextBox), _
                                                AddressOf Me._logicObject.ValidateValue, _
                                                Me._errorProvider, _
                                                63, Nothing, -1) Then
            ' TextBoxValidating checks the text with the logic object's ValidateValue and sets or
            ' clears the error mark. Cancelling keeps focus in the box until the value passes.
            e.Cancel = True
            Exit Sub
        End If  'Textbox-Validation

        'Kostenstelle = "" dann merken, sonst loeschen
        If sender Is TextBoxUsedCostCenter Then
            ' An empty or whitespace cost center sets the skip flag on both the check box and the
            ' row; a non-empty value clears both. Example: entering a single space and leaving the
            ' box ticks the check box, and its CheckedChanged handler then empties the box and
            ' CostCenter.
            If TextBoxUsedCostCenter.Text.Trim = "" Then
                CheckBoxSkipCostCenterInfo.Checked = True
                Me._currentRule.SkipCostCenterInfo = True
            Else
                CheckBoxSkipCostCenterInfo.Checked = False
                Me._currentRule.SkipCostCenterInfo = False
            End If

        End If

        ' The cost unit follows the same rule with its own skip check box.
        If sender Is TextBoxCostUnit Then
            If TextBoxCostUnit.Text.Trim = "" Then
                CheckBoxSkipCostUnitInfo.Checked = True
                Me._currentRule.SkipCostUnitInfo = True
            Else
                CheckBoxSkipCostUnitInfo.Checked = False
                Me._currentRule.SkipCostUnitInfo = False
            End If
        End If

    End Sub

    Private Sub CheckBoxSkipCostCenterInfo_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSkipCostCenterInfo.CheckedChanged
        ' Only ticking clears the field. Unticking leaves it empty, and a later non-empty entry
        ' unticks the box through TxtBox_Validating.
        If CheckBoxSkipCostCenterInfo.Checked Then
            TextBoxUsedCostCenter.Text = ""
            Me._currentRule.CostCenter = ""
        End If
    End Sub

    Private Sub CheckBoxSkipCostUnitInfo_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSkipCostUnitInfo.CheckedChanged
        ' Mirrors the cost center handler for CostUnit.
        If CheckBoxSkipCostUnitInfo.Checked Then
            TextBoxCostUnit.Text = ""
            Me._currentRule.CostUnit = ""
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
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' On Mono, Close checks every box (Form.WmClose calls ValidateChildren), so the flag is set first.
        Me._formClosing = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    'Events GridView
    Private Sub DataGridViewSubRules_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewSubRules.KeyDown

        'Events durchplappern
        e.Handled = False

        'Abbruch mit ENTER
        If (e.KeyCode = Keys.Return) Or (e.KeyCode = Keys.Enter) Then
            ' Enter opens the current sub-rule for editing.
            e.Handled = True

            'Teilregel bearbeiten
            EditSubRule()

        End If

        'Abbruch mit DEL
        If e.KeyCode = Keys.Delete Then
            ' Delete removes the current sub-rule at once; this dialog asks for no confirmation.
            e.Handled = True

            DeleteSubRule()

        End If

    End Sub

    Private Sub DataGridViewSubRules_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridViewSubRules.MouseDoubleClick

        ' Hit testing limits double-click editing to cells and row headers, so double-clicking a
        ' column header or an empty area does nothing.
        Dim info As DataGridView.HitTestInfo = DirectCast(sender, DataGridView).HitTest(e.X, e.Y)

        If info.Type = DataGridViewHitTestType.Cell Or info.Type = DataGridViewHitTestType.RowHeader Then

            'Teilregel bearbeiten
            EditSubRule()

        End If

    End Sub

    ''' <summary>
    ''' DataSource is reset to Nothing first, so the grid rebinds instead of keeping its old rows.
    ''' </summary>
    Private Sub SetDataSource()

        With Me.DataGridViewSubRules
            .DataSource = Nothing
            ' The view holds only the sub-rules of this rule's WholeRuleID. The fixed columns
            ' stay, because AutoGenerateColumns is off.
            .DataSource = Me._logicObject.GetBelongingSubRulesView(Me._currentRule.WholeRuleID)
        End With

    End Sub

    ''' <summary>
    ''' Edit and delete start disabled and are enabled only when the grid has a current row; the
    ''' grid is hidden while it is empty. It is called after every reload, so the buttons follow the
    ''' latest data.
    ''' </summary>
    Private Sub ShowControls()

        Me.ToolStripButtonEditSubRule.Enabled = False
        Me.ToolStripButtonDeleteSubRule.Enabled = False

        'Grid
        'Kontrollen: Zeilen vorhanden?
        If DataGridViewSubRules.RowCount > 0 Then
            Me.DataGridViewSubRules.Visible = True
        Else
            Me.DataGridViewSubRules.Visible = False
        End If

        'Wurde eine Zeile ausgewählt?
        If Me.DataGridViewSubRules.CurrentRow IsNot Nothing Then
            Me.ToolStripButtonEditSubRule.Enabled = True
            Me.ToolStripButtonDeleteSubRule.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Opens the sub-rule dialog to create a sub-rule under this rule. It then accepts only the new
    ''' row, reloads the grid, rebuilds the whole-rule text and records the new ID for a later
    ''' Cancel. NewSubRuleID is read after Dispose, so it has to stay readable on the disposed
    ''' dialog.
    ''' </summary>
    Private Sub NewSubRule()

        Try

            ' The sub-rule dialog adds its new row at this index of the sub-rule table.
            Dim newSubRuleIndex As Integer = Me._logicObject.SessionDataSet.tabMandateBookingSubRules.Rows.Count
            ' Passing -1 as the sub-rule ID is the difference from EditSubRule, which passes the
            ' selected row's ID.
            Dim MySubRule As New dlgAddAndEditSubRule(Me._logicObject, -1, Me._currentRule.WholeRuleID, Me._invoiceFormatIxnoviaID)

            ' Example: with 4 sub-rule rows before the dialog, the index remembered is 4. A count
            ' of 5 afterwards (5 > 4) accepts row 4, while an unchanged count of 4 accepts
            ' nothing.
            MySubRule.ShowDialog()
            MySubRule.Close()
            MySubRule.Dispose()

            'Neue Teilregel verarbeitet, Acceptchanges der neuen Regel.
            ' Only the new row is accepted (a cancelled one is then gone for good). Sub-rules deleted
            ' earlier in this dialog stay pending, so Cancel can still bring them back.
            If Me._logicObject.SessionDataSet.tabMandateBookingSubRules.Rows.Count > newSubRuleIndex Then Me._logicObject.SessionDataSet.tabMandateBookingSubRules.Rows(newSubRuleIndex).AcceptChanges()

            'DataSource setzen und Steuerelemente anzeigen
            SetDataSource()
            ShowControls()

            'Buchungstext ergänzen / WholeRuleText neu setzen.                
            Dim NewWholeText = Me._logicObject.WholeRuleText(Me._currentRule.WholeRuleID, False).UserText
            ' The text is written to the row and to the box separately, so the box shows it at
            ' once.
            Me._currentRule.WholeRuleText = NewWholeText
            Me.TextBoxWholeRule.Text = NewWholeText

            'Neue ID merken, damit im Fall eines Abbruchs der Edits die neue Regel wieder gelöscht werden kann.
            If MySubRule.NewSubRuleID <> -1 Then
                ' A sub-rule created here is accepted by the sub-dialog's OK, so RejectChanges on
                ' Cancel can no longer remove it. Its ID is
                ' recorded so the Cancel branch in FormClosing can delete it. An ID of -1 means no
                ' sub-rule was created.
                Me._newSubRuleIDs.Add(MySubRule.NewSubRuleID)
            End If

        Catch exRuleEditFailed As RuleEditFailedException

            ' RuleEditFailedException carries a message for the user, shown as message 120. Other
            ' errors show message 119 with the stack trace.
            Converter.Messenger.Message(120).Show(exRuleEditFailed.Message)

        Catch ex As Exception

            Converter.Messenger.Message(119).Show(ex.Message & vbNewLine & ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' Friend, so code outside this form can call it. Without a current grid row it does nothing.
    ''' Unlike NewSubRule, it records no ID and accepts no rows itself.
    ''' </summary>
    Friend Sub EditSubRule()

        'Wurde eine Zeile ausgewählt?
        Dim Valid = True
        If Me.DataGridViewSubRules.CurrentRow Is Nothing Then
            Valid = False
        End If

        If Valid = True Then

            Try
                ' The ID is read from the hidden SubRuleID column by name, so it does not matter
                ' which cell is current.
                Dim MySubRule As New dlgAddAndEditSubRule(Me._logicObject, CInt(Me.DataGridViewSubRules.CurrentRow.Cells("SubRuleID").Value), Me._currentRule.WholeRuleID, Me._invoiceFormatIxnoviaID)

                MySubRule.ShowDialog()
                MySubRule.Close()
                MySubRule.Dispose()

                'DataSource setzen und Steuerelemente anzeigen
                SetDataSource()
                ShowControls()

                'Buchungstext ergänzen / WholeRuleText neu setzen.
                Dim NewWholeText As String = ""
                Try
                    ' If building the text throws, the error is ignored and the rule text becomes
                    ' an empty string on both the row and the box.
                    NewWholeText = Me._logicObject.WholeRuleText(Me._currentRule.WholeRuleID, False).UserText
                Catch ex As Exception

                End Try

                Me._currentRule.WholeRuleText = NewWholeText
                Me.TextBoxWholeRule.Text = NewWholeText

                'Neu Validieren (z. B. wenn neue Ueberschneidungen nicht akzeptiert werden koennen)
                ValidateForm()

            Catch exRuleEditFailed As RuleEditFailedException

                Converter.Messenger.Message(120).Show(exRuleEditFailed.Message)

            Catch ex As Exception

                Converter.Messenger.Message(121).Show(ex.Message & vbNewLine & ex.StackTrace)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Deletes the sub-rule of the current grid row through the logic object without accepting
    ''' anything. It then reloads, rebuilds the whole-rule text and revalidates, so changes in
    ''' overlaps caused by the deletion show at once.
    ''' </summary>
    Private Sub DeleteSubRule()

        'Wurde eine Zeile ausgewählt?
        Dim Valid = True
        If Me.DataGridViewSubRules.CurrentRow Is Nothing Then
            Valid = False
        End If

        If Valid = True Then

            Try

                Dim CurrentRow As DataGridViewRow = Me.DataGridViewSubRules.CurrentRow

                Me._logicObject.DeleteSubRule(CInt(CurrentRow.Cells("SubRuleID").Value))

                'DataSource setzen
                SetDataSource()

                'Steuerelemente anzeigen
                ShowControls()

                'Buchungstext ergänzen / WholeRuleText neu setzen.
                Dim NewWholeText = Me._logicObject.WholeRuleText(Me._currentRule.WholeRuleID, False).UserText
                Me._currentRule.WholeRuleText = NewWholeText
                Me.TextBoxWholeRule.Text = NewWholeText

                'Neu Validieren (z. B. wenn neue Ueberschneidungen nicht akzeptiert werden koennen)
                ValidateForm()

            Catch exRuleEditFailed As RuleEditFailedException

                ' A failed deletion uses message 134, whereas creating and editing use message
                ' 120.
                Converter.Messenger.Message(134).Show(exRuleEditFailed.Message)

            Catch ex As Exception

                Converter.Messenger.Message(121).Show(ex.Message & vbNewLine & ex.StackTrace)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Checks every control in the first panel of SplitContainer1 with the logic object's
    ''' ValidateValue and marks failures on the shared ErrorProvider, then marks invalid sub-rule
    ''' rows. The return value is the result of the control check; sub-rule problems appear as row
    ''' error texts, and an exception there is shown as message 70 without changing the result.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        'Eingabefelder validieren
        Dim vResult = FormsStandards.ValidateControls(Me.SplitContainer1.Panel1.Controls, AddressOf Me._logicObject.ValidateValue, Me._errorProvider, 70, Nothing, -1)

        'Anschliessen Teilregeln validieren.
        Try
            ValidateSubRules()
        Catch ex As Exception
            Converter.Messenger.Message(70).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

        Return vResult

    End Function

    ''' <summary>
    ''' Validates the sub-rule of each grid row against this rule and invoice format, clearing the
    ''' row's old error text first so a corrected row loses its mark. Returns False if any row fails
    ''' and True for an empty grid. Example: with three rows where only the second fails, it returns
    ''' False and only row 2 carries error text.
    ''' </summary>
    Friend Function ValidateSubRules() As Boolean
        Dim HasSubRules As Boolean = True
        Dim IsValid = True

        'Sind Teilregeln vorhanden, sofern nicht --> Abbruch
        If Me.DataGridViewSubRules.Rows.Count = 0 Then
            HasSubRules = False
        End If

        'Zeilen validieren, sofern Teilregeln vorhanden
        If HasSubRules Then
            For Each row As DataGridViewRow In Me.DataGridViewSubRules.Rows
                row.ErrorText = ""
                Dim Result = Me._logicObject.ValidateSubRule(CInt(row.Cells("SubRuleID").Value), CInt(Me._currentRule.WholeRuleID), CInt(Me._invoiceFormatIxnoviaID))
                If Not Result.IsValid Then
                    IsValid = False
                    ' The message text is built from the result's ID and parameters and becomes
                    ' the row's error text in the grid.
                    row.ErrorText = Converter.Messenger.Message(Result.MessageID).Text(Result.MsgParams)
                End If
            Next
        End If

        Return IsValid

    End Function


End Class
