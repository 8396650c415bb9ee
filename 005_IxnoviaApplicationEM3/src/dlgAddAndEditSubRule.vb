' Edits one sub-rule row of a rule in a modal dialog. The constructor fetches the row from the
' ISubRules object, builds the field-name tree and binds the row's columns to the controls; the
' closing handler either validates and saves the row or undoes its edits. The DataRow in
' _currentSubRule is the shared state: every binding method writes into it. Every position move or
' selection change rebinds all controls and recomputes visibility, because the choice lists and
' the visible controls depend on the row's Position. Tree selection events are ignored until the
' form is shown, when _doEvents is set and one selection pass runs by hand.
Imports EM3.V2.Base

Public Class dlgAddAndEditSubRule
    '
    '   Kopfregel
    Private _subRules As ISubRules = Nothing
    ''' <summary>
    ''' -1 marks a sub-rule that does not exist yet. It selects the "new" window title, and on
    ''' Cancel it makes the closing handler delete the row instead of rolling it back.
    ''' </summary>
    Private _subRuleID As Integer = -1
    Private _ruleID As Integer = -1
    Private _invoiceFormatIxnoviaID As Integer = -1
    ''' <summary>
    ''' The row being edited, fetched once in SetDataBindings. Every binding, position move and save
    ''' works on this same row, so its edits stay pending until AcceptChanges or RejectChanges in
    ''' the closing handler.
    ''' </summary>
    Private _currentSubRule As DataRow = Nothing
    Private _originalFieldValue As String = ""                  '   FieldValue speichern, da dieser Wert durch das Databinding überschrieben wird und nicht rücksetzbar ist.
    Private _originalFieldName As FieldNameTreeView.FieldNameNodeTagInfo = Nothing                  ' Dies ist der anfanglich selektierfe Feldname. Bei einem Abbruch zum Rücksetzen der Änderungen.
    Private _toolTip As ToolTip = Nothing
    Private _fieldNameTreeView As FieldNameTreeView = Nothing
    Private _formclosing As Boolean = False
    ''' <summary>
    ''' Gate for the tree's AfterSelect handler. It stays False while the constructor builds and
    ''' preselects the tree, so that preselection neither saves a field name nor rebinds.
    ''' </summary>
    Private _doEvents As Boolean = False
    '
    '
    Friend Sub New(ByVal logicObject As ISubRules, ByVal subRuleID As Integer, ByVal ruleID As Integer, ByVal invoiceFormatIxnoviaID As Integer)

        MyBase.New()
        Call InitializeComponent()
        '
        '   Buttons ändern
        ButtonPositionDown.Image = Ixnovia.GUI.Resources.Images32.DecreasePosition
        ButtonPositionUp.Image = Ixnovia.GUI.Resources.Images32.IncreasePosition

        '   Mittig zum Parent-Formular anzeigen
        Me.CenterToParent()
        '
        '   Schaltet die Erkennung der Tastatureingaben zeitig ein.
        Me.KeyPreview = True
        '
        _subRules = logicObject
        _subRuleID = subRuleID
        _ruleID = ruleID
        _invoiceFormatIxnoviaID = invoiceFormatIxnoviaID
        _toolTip = New ToolTip()

        Select Case subRuleID
            Case -1
                Me.Text = "Neue Teilregel anlegen"
            Case Else
                Me.Text = "Teilregel bearbeiten"

        End Select

        '
        '   ----------------------------------------------------------------------------
        '   Feldliste-TreeView erstellen
        _fieldNameTreeView = New FieldNameTreeView(_subRules)
        ' The tree is filled and a node preselected later, by DataBindingFieldName, which
        ' SetDataBindings calls at the end of the constructor.
        Panel1.Controls.Add(_fieldNameTreeView)
        _fieldNameTreeView.Dock = DockStyle.Fill
        _fieldNameTreeView.BorderStyle = BorderStyle.FixedSingle

        Call SetToolTips()
        '
        '   Event des Tree aktivieren
        AddHandler _fieldNameTreeView.AfterSelect, AddressOf _FieldNameTreeView_AfterSelect

        ' These two handlers are added by hand rather than with Handles, so the closing handler
        ' can remove them, together with the tree's handler, once the dialog really closes.
        AddHandler ComboBoxOpenBrackets.Leave, AddressOf ComboBoxOpenBrackets_Leave
        AddHandler ComboBoxFieldOperator.SelectionChangeCommitted, AddressOf ComboboxFieldOperator_SelectionChangeCommitted

        '
        '   ComboBoxen als DropDownList einstellen
        ComboBoxClosingBrackets.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxFieldOperator.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxForeRunnerOperator.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBoxOpenBrackets.DropDownStyle = ComboBoxStyle.DropDownList
        '
        '   SelectAll() auf Textboxen aktivieren
        AddHandler TextBoxFieldValue.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxSubRuleName.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxClosingBrackets.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxFieldOperator.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxForeRunnerOperator.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxOpenBrackets.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler TextBoxFieldValue.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxSubRuleName.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxClosingBrackets.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxFieldOperator.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxForeRunnerOperator.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxOpenBrackets.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Runs last, because it needs the tree created above. _doEvents is still False here, so
        ' the selection it makes in the tree does not pass the AfterSelect gate.
        Call SetDataBindings()

    End Sub
    Private Sub SetDataBindings()
        Try
            ' The indexer takes the sub-rule, rule and invoice format IDs, with -1 as the sub-rule
            ' ID for a new sub-rule. The returned row's SubRuleID is what saving, deleting and
            ' NewSubRuleID later read.
            _currentSubRule = _subRules(_subRuleID, _ruleID, _invoiceFormatIxnoviaID)
            _originalFieldValue = _currentSubRule.Item("FieldValue").ToString
            Call DataBindingFieldName()
            ' Must come after DataBindingFieldName, since it reads the node that call preselected.
            ' A Cancel on an existing sub-rule writes this tag back through SaveFieldName.
            _originalFieldName = GetSelectedFieldTreeTag()
            Call DataBinding()
        Catch ex As Exception
            Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub
    Private Sub SetToolTips()

        _toolTip.SetToolTip(ButtonPositionDown, "Verringert die Position der Teilregel in der Gesamtregel um 1.")
        _toolTip.SetToolTip(ButtonPositionUp, "Erhöht die Position der Teilregel in der Gesamtregel um 1.")

    End Sub
    ''' <summary>
    ''' Set only when the dialog closes with OK and validation passes, taken from the row's
    ''' SubRuleID. After Cancel or a refused OK it stays -1.
    ''' </summary>
    Friend Property NewSubRuleID As Integer = -1
    Private Sub DlgAddAndEditBookingSubRule_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If Me.Visible Then
            _doEvents = True
            Try
                ' ShowControls runs before the manual AfterSelect call so that TextBoxFieldValue
                ' is visible when DataBindingFieldValue checks it. The call with Nothing arguments
                ' then saves the preselected field name and binds the value box once.
                Call ShowControls()
                Call _FieldNameTreeView_AfterSelect(Nothing, Nothing)
            Catch ruleEx As RuleEditFailedException
                Call Converter.Messenger.Message(120).Show(ruleEx.Message)
            Catch ex As Exception
                Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        Else
            _doEvents = False
        End If

    End Sub
    Private Sub DlgAddAndEditBookingSubRule_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim valResult As ValidateResult
        Dim validTestOk As Boolean

        ' Only OK and Cancel are handled. Any other DialogResult closes without saving or rolling
        ' back, and only the handlers are removed.
        Select Case DialogResult
            Case DialogResult.OK
                validTestOk = True
                '
                '   Teste zuerst ob dialog zu schließen ist.
                Try
                    valResult = ValidateSubRule()
                    '
                    If Not valResult.IsValid Then
                        e.Cancel = True
                        _formclosing = False    '   Der Schließvorgang wurde gestoppt. Wert zurücksetzen.
                        validTestOk = False
                        ' The message ID and its parameters come from ValidateSubRule: 122 for a
                        ' missing or group-level field name, 123 for a missing forerunner
                        ' operator.
                        Call Converter.Messenger.Message(valResult.MessageID).Show(valResult.MsgParams)
                    End If
                    '
                    '   Wenn Validierung ok, dann
                    '   Feldname auf alle Fälle abspeichern, da in der databank beim Positionswechsel und dieser bei einer Neuanlage
                    '   die Datensätze zur finalen Positionsberechnung benötigt.
                    If validTestOk Then
                        Call _subRules.SaveFieldName(CInt(_currentSubRule.Item("SubRuleID")), GetSelectedFieldTreeTag())
                        ' AcceptChanges makes the row's edited values its current state, so they
                        ' are kept when the dialog is gone.
                        _currentSubRule.AcceptChanges()
                        NewSubRuleID = CInt(_currentSubRule.Item("SubRuleID"))
                    End If
                Catch ruleEx As RuleEditFailedException
                    e.Cancel = True
                    _formclosing = False    '   Der Schließvorgang wurde gestoppt. Wert zurücksetzen.
                    Call Converter.Messenger.Message(120).Show(ruleEx.Message)
                Catch ex As Exception
                    e.Cancel = True
                    _formclosing = False
                    Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
                End Try
            Case DialogResult.Cancel
                Select Case _subRuleID
                    Case -1 'Neue Teilregel. Durch Abbrechen, die noch nicht in die Datenbank gespeicherte Teilregel aus der Liste entfernen
                        Try
                            ' The not yet stored row is removed by its own SubRuleID. If that
                            ' fails, the dialog stays open and shows message 125 or 126.
                            Call _subRules.DeleteSubRule(CInt(_currentSubRule.Item("SubRuleID")))
                        Catch ruleEx As RuleEditFailedException
                            e.Cancel = True
                            _formclosing = False    '   Der Schließvorgang wurde gestoppt. Wert zurücksetzen.
                            Call Converter.Messenger.Message(125).Show(ruleEx.Message)
                        Catch ex As Exception
                            e.Cancel = True
                            _formclosing = False
                            Call Converter.Messenger.Message(126).Show(ex.Message & vbCrLf & ex.StackTrace)
                        End Try
                    Case Else
                        '   Feldname zurücksetzen, indem der ursprüngliche Wert geladen wird.
                        Call _subRules.SaveFieldName(CInt(_currentSubRule.Item("SubRuleID")), _originalFieldName)
                        ' The bound boxes write nothing more into the row (Mono validates them after this).
                        FormsStandards.StopWritingBack(Me, _currentSubRule)
                        ' RejectChanges restores the values the row had at its last AcceptChanges.
                        ' This drops the edits made through the bindings and the direct operator
                        ' write in ComboboxFieldOperator_SelectionChangeCommitted.
                        _currentSubRule.RejectChanges()
                End Select
        End Select
        '
        ' A refused close keeps the dialog open, and with it the handlers of the tree and combo boxes.
        If e.Cancel Then Exit Sub
        'Events wieder deaktivieren
        RemoveHandler _fieldNameTreeView.AfterSelect, AddressOf _FieldNameTreeView_AfterSelect
        RemoveHandler ComboBoxOpenBrackets.Leave, AddressOf ComboBoxOpenBrackets_Leave
        RemoveHandler ComboBoxFieldOperator.SelectionChangeCommitted, AddressOf ComboboxFieldOperator_SelectionChangeCommitted
    End Sub
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        _formclosing = True
        Me.DialogResult = DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If Me.DialogResult = DialogResult.OK Then Me.Close()
    End Sub
    '   Button abbrechen
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        _formclosing = True
        Me.DialogResult = DialogResult.Cancel
        ' Same pattern as the OK button: Close runs only if the result is still Cancel after the
        ' setter.
        If Me.DialogResult = DialogResult.Cancel Then Me.Close()
    End Sub
    Private Sub DlgAddAndEditBookingSubRule_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview, set in the constructor, lets the form see Return and Escape before the
        ' focused control does.
        e.Handled = False

        If e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Return Then
            e.Handled = True
            ' Validate commits the focused control's pending value into the row through its
            ' binding before the OK check runs. A key press does not move focus the way a button
            ' click does.
            Me.Validate()
            _formclosing = True
            Me.DialogResult = DialogResult.OK
            If Me.DialogResult = DialogResult.OK Then Me.Close()
        End If

        ' Escape takes the same path as the Cancel button.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            _formclosing = True
            Me.DialogResult = DialogResult.Cancel
            If Me.DialogResult = DialogResult.Cancel Then Me.Close()
        End If

    End Sub
    Private Sub ButtonPositionDown_Click(sender As Object, e As EventArgs) Handles ButtonPositionDown.Click

        Dim checkOk As Boolean = True
        '
        '   Prüfen ob Positionen verändert werden können.
        If CInt(_currentSubRule.Item("Position")) = 0 Then
            checkOk = False
        End If
        If checkOk Then
            If CInt(_currentSubRule.Item("Position")) = 1 Then
                '   Position 1 ist die kleinste Position. Dahr dannicht mehr verkleinern.
                checkOk = False
            End If
        End If
        '
        '   wenn checkOk, dann verschieben.
        If checkOk Then
            Try
                ' The target position and the row itself are passed. Afterwards all bindings are
                ' rebuilt, because the forerunner-operator list is requested for the new Position.
                ' Visibility is recomputed too, because a move to 1 hides the forerunner and
                ' closing-bracket controls.
                Call _subRules.PositionDownRule(CInt(_currentSubRule.Item("Position")) - 1, _currentSubRule)
                Call DataBinding()
                Call ShowControls()
            Catch ruleEx As RuleEditFailedException
                Call Converter.Messenger.Message(120).Show(ruleEx.Message)
            Catch ex As Exception
                Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub
    Private Sub ButtonPositionUp_Click(sender As Object, e As EventArgs) Handles ButtonPositionUp.Click

        Dim checkOk As Boolean = True
        '
        '   Prüfen ob Positionen verändert werden können.
        If CInt(_currentSubRule.Item("Position")) = 0 Then
            checkOk = False
        End If
        '
        '   wenn checkOk, dann verschieben.
        If checkOk Then
            Try
                Call _subRules.PositionUpRule(CInt(_currentSubRule.Item("Position")) + 1, _currentSubRule)
                Call DataBinding()
                Call ShowControls()
            Catch ruleEx As RuleEditFailedException
                Call Converter.Messenger.Message(120).Show(ruleEx.Message)
            Catch ex As Exception
                Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub
    Private Sub _FieldNameTreeView_AfterSelect(sender As Object, e As EventArgs)

        Dim checkOk As Boolean = True
        '
        '   Nur reagieren, wenn die Events aktiviert sind.
        If Not _doEvents Then
            checkOk = False
        End If

        '   
        If checkOk Then
            If _fieldNameTreeView.SelectedNode Is Nothing Then
                checkOk = False
            ElseIf CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NodeType <> FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.ColumName Then
                checkOk = False
            End If
        End If

        If checkOk Then
            Try
                ' The field name is written at once on every accepted selection, not only on OK.
                ' This is why Cancel on an existing sub-rule writes _originalFieldName back.
                Call _subRules.SaveFieldName(CInt(_currentSubRule.Item("SubRuleID")), GetSelectedFieldTreeTag())
                Call DataBindingFieldOperator()
                Call DataBindingFieldValue()
                Call DataBinding()
                Call ShowControls()
            Catch ex As Exception
                Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub
    Private Sub ComboBoxOpenBrackets_Leave(sender As Object, e As EventArgs)
        Try
            ' ClosingBracketsView is given the whole row, so the closing-bracket list is rebuilt
            ' from the row each time the open-bracket box is left.
            Call DataBindingClosingBrackets()
        Catch ruleEx As RuleEditFailedException
            Call Converter.Messenger.Message(120).Show(ruleEx.Message)
        Catch ex As Exception
            Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Sub
    Private Sub ComboboxFieldOperator_SelectionChangeCommitted(sender As Object, e As EventArgs)

        Dim checkOk As Boolean = True
        If ComboBoxFieldOperator.SelectedItem Is Nothing Then
            checkOk = False
        End If

        If checkOk Then
            Try
                ' The selection is written straight into the row rather than left to the
                ' SelectedValue binding. Otherwise the rebinding that follows would read the row's
                ' old operator and reset the box.
                _currentSubRule.Item("FieldOperator") = ComboBoxFieldOperator.SelectedValue.ToString
                Call DataBinding()
                Call ShowControls()
            Catch ruleEx As RuleEditFailedException
                Call Converter.Messenger.Message(120).Show(ruleEx.Message)
            Catch ex As Exception
                Call Converter.Messenger.Message(121).Show(ex.Message & vbCrLf & ex.StackTrace)
            End Try
        End If

    End Sub
    Private Sub ShowControls()

        ' The position controls are always shown. The forerunner operator and closing brackets
        ' appear only for Position above 1: for example, shown at 2 and hidden at 1 or 0.
        LabelPosition.Visible = True
        TextBoxPosition.Visible = True
        ButtonPositionDown.Visible = True
        ButtonPositionUp.Visible = True

        LabelForeRunnerOperator.Visible = False
        ComboBoxForeRunnerOperator.Visible = False

        LabelClosingBrackets.Visible = False
        ComboBoxClosingBrackets.Visible = False

        LabelSubRuleInformation.Visible = False

        If CInt(_currentSubRule.Item("Position")) > 1 Then
            LabelForeRunnerOperator.Visible = True
            ComboBoxForeRunnerOperator.Visible = True
            LabelClosingBrackets.Visible = True
            ComboBoxClosingBrackets.Visible = True
        End If

        ' The value box is made visible last, because DataBindingFieldValue binds it only while it
        ' is visible.
        TextBoxFieldValue.Visible = True
    End Sub
    '
    Private Function GetSelectedFieldTreeTag() As FieldNameTreeView.FieldNameNodeTagInfo

        '   Selektierten Node suchen
        Dim selectedNode As FieldNameTreeView.FieldNameNodeTagInfo

        ' Returns Nothing both with no selection and with a selected non-column node.
        ' SaveFieldName receives that Nothing in either case.
        If Me._fieldNameTreeView.SelectedNode Is Nothing Then
            Return Nothing
        End If

        selectedNode = CType(Me._fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo)
        If selectedNode.NodeType = FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.ColumName Then
            GetSelectedFieldTreeTag = selectedNode
        Else
            GetSelectedFieldTreeTag = Nothing
        End If

    End Function
    Private Sub DataBinding()
        '   Die ausgelagerten databindinge durchführen.
        TextBoxSubRuleName.DataBindings.Clear()
        TextBoxSubRuleName.DataBindings.Add("Text", _currentSubRule, "SubRuleName")   'TextBoxSubRuleName
        '
        ' TextBoxPosition
        TextBoxPosition.DataBindings.Clear()
        TextBoxPosition.DataBindings.Add("Text", _currentSubRule, "Position")   'TextBoxPosition
        '
        ' Liste der Labels und DataField erst einmal laden
        ComboBoxForeRunnerOperator.DataSource = _subRules.ForeRunnerView(CInt(_currentSubRule.Item("Position")))
        ComboBoxForeRunnerOperator.DisplayMember = "OperatorForUser"
        ComboBoxForeRunnerOperator.ValueMember = "OperatorForParser"
        ComboBoxForeRunnerOperator.DataBindings.Clear()
        ComboBoxForeRunnerOperator.DataBindings.Add("SelectedValue", _currentSubRule, "ForeRunnerOperator")
        '
        '   Öffnende Klammern
        ComboBoxOpenBrackets.DataSource = _subRules.OpenBracketsView
        ComboBoxOpenBrackets.DisplayMember = "Brackets"
        ComboBoxOpenBrackets.ValueMember = "Brackets"
        ComboBoxOpenBrackets.DataBindings.Clear()
        ComboBoxOpenBrackets.DataBindings.Add("SelectedValue", _currentSubRule, "OpenBrackets")
        '
        '   ComboBoxFieldOperator
        Call DataBindingFieldOperator()
        '
        '   TextBoxFieldValue
        Call DataBindingFieldValue()
        '
        ' ComboBoxClosingBrackets
        Call DataBindingClosingBrackets()

    End Sub
    Private Sub DataBindingFieldOperator()
        ' Setting DataSource to Nothing first forces the combo box to reload the list, even when
        ' the same view object is returned again.
        ComboBoxFieldOperator.DataSource = Nothing
        ComboBoxFieldOperator.DataSource = _subRules.FieldOperatorView
        ComboBoxFieldOperator.DisplayMember = "NameForUser"
        ComboBoxFieldOperator.ValueMember = "NameForFormulaParser"
        ComboBoxFieldOperator.DataBindings.Clear()
        ComboBoxFieldOperator.DataBindings.Add("SelectedValue", _currentSubRule, "FieldOperator")

        ' If the row's FieldOperator matches no item, the first operator is selected and written
        ' into the row. After this call the row therefore holds an operator that the list shows.
        If ComboBoxFieldOperator.SelectedValue Is Nothing Then
            ComboBoxFieldOperator.SelectedItem = ComboBoxFieldOperator.Items.Item(0)
            _currentSubRule.Item("FieldOperator") = ComboBoxFieldOperator.SelectedValue.ToString
        End If
    End Sub
    Private Sub DataBindingFieldName()

        ' The tree is rebuilt from the field names of the invoice format. Then the node for the
        ' row's FieldName is selected, with the top-level node "Kein" as fallback.
        Call _fieldNameTreeView.Build(_subRules.FieldNameView(_invoiceFormatIxnoviaID))
        Dim fieldName As String = CStr(_currentSubRule.Item("FieldName"))
        ' The row's FieldName must equal a RuleFieldName of EM3Mapping.All exactly. With no match,
        ' "Kein" is selected.
        Dim rule As EM3Mapping = EM3Mapping.All.Where(Function(e As EM3Mapping) e.RuleFieldName = fieldName).FirstOrDefault
        If rule Is Nothing Then
            _fieldNameTreeView.SelectedNode = _fieldNameTreeView.Nodes("Kein")
        Else
            ' The text before the dot picks the top-level node. For example, a RuleFieldName
            ' starting with "positionsebene." searches only the children of "Positionsebene"; any
            ' other prefix falls back to "Kein".
            Dim belegGruppePosition As String = rule.RuleFieldName.Before(".")
            Dim startNode As TreeNode = Nothing

            Select Case belegGruppePosition
                Case "belegebene"
                    startNode = _fieldNameTreeView.Nodes("Belegebene")
                Case "gruppenebene"
                    startNode = _fieldNameTreeView.Nodes("Gruppenebene")
                Case "positionsebene"
                    startNode = _fieldNameTreeView.Nodes("Positionsebene")
                Case "kontierposten"
                    startNode = _fieldNameTreeView.Nodes("Kontierposten")
                Case Else
                    _fieldNameTreeView.SelectedNode = _fieldNameTreeView.Nodes("Kein")
            End Select

            If startNode Is Nothing Then
                _fieldNameTreeView.SelectedNode = _fieldNameTreeView.Nodes("Kein")
            Else

                ' Only direct children of the start node are searched. If none carries the same
                ' RuleFieldName, the selection is not changed here.
                For Each node As TreeNode In startNode.Nodes
                    If DirectCast(node.Tag, FieldNameTreeView.FieldNameNodeTagInfo).EM3Mapping.RuleFieldName = rule.RuleFieldName Then
                        _fieldNameTreeView.SelectedNode = node
                        Exit For
                    End If
                Next
            End If

            If startNode Is Nothing Then
                _fieldNameTreeView.SelectedNode = _fieldNameTreeView.Nodes("Kein")
            End If
        End If

    End Sub
    Private Sub DataBindingFieldValue()
        '   Nur setzen, wenn ein Nicht-Textfeld vorliegt...
        If _fieldNameTreeView.SelectedNode IsNot Nothing Then
            If CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NodeType = FieldNameTreeView.FieldNameNodeTagInfo.NodeTypes.ColumName Then
                ' Visible reads False while the form itself is not yet shown, so calls made during
                ' construction skip this binding. The box is first bound after Shown has run
                ' ShowControls and the manual AfterSelect call.
                If TextBoxFieldValue.Visible Then
                    TextBoxFieldValue.DataBindings.Clear()
                    TextBoxFieldValue.DataBindings.Add("Text", _currentSubRule, "FieldValue")   'TextBoxFieldValue
                End If
            End If
        End If
    End Sub
    Private Sub DataBindingClosingBrackets()
        ComboBoxClosingBrackets.DataSource = Nothing
        ComboBoxClosingBrackets.DataSource = _subRules.ClosingBracketsView(_currentSubRule)
        ComboBoxClosingBrackets.DisplayMember = "Brackets"
        ComboBoxClosingBrackets.ValueMember = "Brackets"
        ComboBoxClosingBrackets.DataBindings.Clear()
        ' The ClosingBracketsView list is rebuilt from the current row before the binding is
        ' added, so SelectedValue can only match a value from that list.
        ComboBoxClosingBrackets.DataBindings.Add("SelectedValue", _currentSubRule, "ClosingBrackets")
    End Sub
    Private Function ValidateSubRule() As ValidateResult
        '   Wenn etwas nicht richtig eingegeben wurde, Meldung zeigen.

        Dim valila As Boolean = True
        ' LogicObject is set to the dialog itself. Each failed check sets a message ID and focuses
        ' the control at fault for the user to correct.
        Dim valResult As New ValidateResult With {.LogicObject = Me}

        '   treeview
        If CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NameShown = "Kein" Then
            valila = False
            valResult.IsValid = False
            valResult.MessageID = 122
            _fieldNameTreeView.Focus()
        End If

        If valila Then
            If CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NameShown.ToLower = "belegebene" OrElse CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NameShown.ToLower = "gruppenebene" OrElse CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NameShown.ToLower = "positionsebene" OrElse CType(_fieldNameTreeView.SelectedNode.Tag, FieldNameTreeView.FieldNameNodeTagInfo).NameShown.ToLower = "kontierposten" Then
                valila = False
                valResult.IsValid = False
                valResult.MessageID = 122
                _fieldNameTreeView.Focus()
            End If
        End If

        If valResult.IsValid Then
            ' From Position 2 on, a forerunner operator is required. No selection, or the value
            ' "kein" in any letter case, gives message 123.
            If CInt(_currentSubRule.Item("Position")) > 1 Then
                If ComboBoxForeRunnerOperator.SelectedValue Is Nothing Then
                    valResult.IsValid = False
                    valResult.MessageID = 123
                    ComboBoxForeRunnerOperator.Focus()
                ElseIf ComboBoxForeRunnerOperator.SelectedValue.ToString.ToLower = "kein" Then
                    valResult.IsValid = False
                    valResult.MessageID = 123
                    ComboBoxForeRunnerOperator.Focus()
                End If
            End If
        End If

        '   Ausgabe
        ValidateSubRule = valResult

    End Function
End Class
