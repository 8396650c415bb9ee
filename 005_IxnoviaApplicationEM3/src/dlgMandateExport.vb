' Dialog that creates a mandate export (ID -1) or edits an existing one. It binds the export's
' description, comment, kind and active flag to a row of the session data set, and hosts a
' settings form for the chosen kind in the second panel of SplitContainer1. Each committed kind
' change disposes the hosted form and deletes the settings row of the previous kind, keeping its
' export path. It then opens the form of the new kind and hands it that path. The Shown handler
' runs this change once to load the first settings form and only then turns on the Validating
' checks. OK checks the dialog and the hosted form and commits both rows; Cancel drops a new row,
' or rejects the edits and brings the stored settings row back.
Imports System.ComponentModel


Public Class dlgMandateExport

    Private _logicObject As MandateExports = Nothing
    ''' <summary>
    ''' -1 marks a new export; the constructor's title and the Cancel path both branch on this
    ''' value.
    ''' </summary>
    Private _exportID As Integer = -1
    ''' <summary>
    ''' The export row all boxes are bound to; for a new export the Cancel path removes it from
    ''' tabMandateExports again.
    ''' </summary>
    Private _currentExportRow As DataSession.tabMandateExportsRow = Nothing
    ''' <summary>
    ''' Settings row of the hosted form, replaced on each kind change; it is deleted by the next
    ''' change, committed on OK and rejected on Cancel.
    ''' </summary>
    Private _currentExportSettingsRow As DataRow = Nothing
    ''' <summary>
    ''' Set once, at the first kind change that finds a settings row, so Cancel can restore the
    ''' settings the export had when the dialog opened.
    ''' </summary>
    Private _originalExportSettingsRow As DataRow = Nothing
    Private _originalExportSettings As Object() = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _exportPath As String = Nothing

    ''' <summary>
    ''' Stays False until the Shown handler has loaded the first settings form, so Validating checks
    ''' do not run during setup.
    ''' </summary>
    Private _doValidateEvents As Boolean = False
    ''' <summary>
    ''' Set by OK, Cancel, Enter and Escape so that TextBox_Validating skips its check while the
    ''' dialog closes; a refused OK sets it back.
    ''' </summary>
    Private _formClosing As Boolean = False

    Friend Sub New(logicObject As MandateExports, exportID As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.CenterToParent()
        ' Lets the form's KeyDown see Enter and Escape before the focused control handles them.
        Me.KeyPreview = True

        _logicObject = logicObject
        _exportID = exportID

        ' One error provider is shared by the Validating handler and ValidateForm, so both mark
        ' errors on the same icons.
        _errorProvider = New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}

        Select Case exportID
            Case -1
                Me.Text = "Neuen Export anlegen"
            Case Else
                Me.Text = "Export bearbeiten"
        End Select

        AddHandler TextBoxComment.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxDescription.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxExportType.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxComment.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxDescription.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxExportType.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Bindings need the controls from InitializeComponent, so they are set last.
        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()

        'Zeile
        _currentExportRow = _logicObject(_exportID)

        With TextBoxDescription.DataBindings
            .Clear()
            .Add("Text", _currentExportRow, "Description")
        End With

        With TextBoxComment.DataBindings
            .Clear()
            .Add("Text", _currentExportRow, "Comment")
        End With

        With ComboBoxExportType
            ' Data source and members are set before the SelectedValue binding, so the bound
            ' ExportType value can be matched to an ExportTypeEnum item.
            .DataSource = _logicObject.ExportTypeView
            .DisplayMember = "ExportType"
            .ValueMember = "ExportTypeEnum"
        End With

        With ComboBoxExportType.DataBindings
            .Clear()
            .Add("SelectedValue", _currentExportRow, "ExportType")
        End With

        With CheckBoxIsActive.DataBindings
            .Clear()
            .Add("Checked", _currentExportRow, "IsActive")
        End With


    End Sub

    Friend ReadOnly Property ExportID As Integer
        Get
            ' Read from the row, not from _exportID, so for a new export the caller gets the row's
            ' own ID rather than -1.
            Return _currentExportRow.ExportID
        End Get
    End Property

    Private Sub DlgMandateExport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown can arrive while the form is hidden; then the Validating checks stay off and the
        ' handler is taken off.
        If Me.Visible Then
            Try
                ' Runs while the panel is still empty, so only the dialog's own boxes are checked
                ' and marked here.
                ValidateForm()

                AddHandler ComboBoxExportType.SelectionChangeCommitted, AddressOf _ComboBoxExportType_SelectionChangeCommitted
                ' A direct call with no sender builds the settings form for the row's current
                ' kind. On this first call no settings row exists yet, so nothing is deleted and
                ' no path is handed on.
                _ComboBoxExportType_SelectionChangeCommitted(Nothing, Nothing)

                TextBoxDescription.Focus()

                ' Enabled last, so focus moves and the form loading above trigger no Validating
                ' checks.
                _doValidateEvents = True

            Catch ex As Exception
                ' Any failure during setup is shown with its message and stack trace and the
                ' dialog stays open.
                Converter.Messenger.Message(153).Show(ex.Message & vbNewLine & ex.StackTrace)
            End Try
        Else
            _doValidateEvents = False
            RemoveHandler ComboBoxExportType.SelectionChangeCommitted, AddressOf _ComboBoxExportType_SelectionChangeCommitted
        End If
    End Sub


    Private Sub DlgMandateExport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any result other than OK or Cancel leaves the rows as they are.
            Select Case DialogResult
                Case DialogResult.OK

                    Dim isValid As Boolean = True

                    If Not ValidateForm() Then
                        isValid = False
                        ' Cancelling the close keeps the dialog open; _formClosing is reset so the
                        ' boxes are checked again while the user corrects them.
                        e.Cancel = True
                        _formClosing = False

                        Converter.Messenger.Message(146).Show()
                    End If

                    If isValid Then
                        ' On Mono a box of the dialog left for a box of the settings form is validated
                        ' only by the Close after this: its binding would write its text after the accept.
                        Me.ValidateChildren()
                        ' Committed only after ValidateChildren, so values written by the last
                        ' validated box are part of the commit.
                        _currentExportRow.AcceptChanges()
                        If _currentExportSettingsRow IsNot Nothing Then
                            _currentExportSettingsRow.AcceptChanges()
                        End If
                        ' Taken off after the commit, so no further kind change can delete or
                        ' replace the committed settings row.
                        RemoveHandler ComboBoxExportType.SelectionChangeCommitted, AddressOf _ComboBoxExportType_SelectionChangeCommitted
                    End If

                Case System.Windows.Forms.DialogResult.Cancel

                    Select Case _exportID
                        Case -1
                            'es wurde die neue Zeile erstellt, wenn abgebrochen wird, wird diese wieder gelöscht
                            _logicObject.SessionDataSet.tabMandateExports.Rows.Remove(_currentExportRow)
                            ' Its settings row, deleted with it, is committed alone, so other pending changes in
                            ' the session data set stay pending.
                            If Not _currentExportSettingsRow Is Nothing Then _currentExportSettingsRow.AcceptChanges()
                        Case Else
                            ' The bound boxes, also those of the settings form, write nothing more into the rows (Mono validates
                            ' them after this).
                            FormsStandards.StopWritingBack(Me, _currentExportRow)
                            ' Every form hosted in the panel stops writing into the settings row,
                            ' not only the first one found.
                            For Each settingsForm As Form In SplitContainer1.Panel2.Controls.OfType(Of Form)
                                FormsStandards.StopWritingBack(settingsForm, _currentExportSettingsRow)
                            Next
                            _currentExportRow.RejectChanges()
                            If _currentExportSettingsRow IsNot Nothing Then
                                _currentExportSettingsRow.RejectChanges()
                            End If
                            ' A change of the kind took the export's settings row out of its table: the row of the new kind
                            ' goes, and the settings as stored come back.
                            FormsStandards.RestoreStoredRow(_originalExportSettingsRow, _originalExportSettings, _currentExportSettingsRow)
                    End Select

                    ' Taken off on both Cancel branches, so the panel is not rebuilt while the
                    ' dialog closes.
                    RemoveHandler ComboBoxExportType.SelectionChangeCommitted, AddressOf _ComboBoxExportType_SelectionChangeCommitted
            End Select

        Catch ex As Exception
            Converter.Messenger.Message(153).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' Set before DialogResult, because on Mono the setter already raises FormClosing, and the
        ' Validating checks must be off by then.
        _formClosing = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' On Mono the setter already raises FormClosing, and a refused check sets it back to None:
        ' Close would then close without a check.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        _formClosing = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' Cancel runs no check: with _formClosing set, a box holding an invalid value cannot keep
        ' the dialog open.
        Me.Close()
    End Sub

    Private Sub DlgMandateExport_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Wurde die Enter-Taste gedrückt?
        e.Handled = False

        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            ' Ctrl+Enter is left unhandled and does not close the dialog; Enter and Return are the
            ' same key code.
            If Not e.Control Then
                e.Handled = True

                ' Validate runs while _formClosing is still False, so the focused box is checked
                ' and its binding writes its value before OK is set.
                Me.Validate()

                _formClosing = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                ' Same check as in OK_Button_Click: Close only runs if FormClosing did not set the
                ' result back to None.
                If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then Me.Close()
            End If

        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True

            _formClosing = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            ' Escape takes the same path as the Cancel button.
            Me.Close()
        End If

    End Sub

#Region "TextBox_Validating"

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxDescription.Validating, TextBoxComment.Validating

        If Not _formClosing Then
            If _doValidateEvents Then
                'ValidateValue via Delegate
                If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1) Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

#End Region

#Region "ComboBoxExportType_SelectionChangeCommitted"

    Private Sub _ComboBoxExportType_SelectionChangeCommitted(sender As Object, e As EventArgs)
        ' This value is used only if the cast below throws, and then the catch ends the method.
        Dim selectedExportType As MandateExportTypes = MandateExportTypes.Datev_Format_2015

        Try
            ' The chosen kind comes from the combo box, while the row still holds the previous
            ' kind until the binding is written at the end.
            selectedExportType = CType(CInt(ComboBoxExportType.SelectedValue), MandateExportTypes)

            'Ziel der ExportPath ermitteln: Kommt aus dem oberen Forms
            UnloadPanel()

            ' The export's own settings row and its values as stored, so Cancel can bring them back.
            If _originalExportSettingsRow Is Nothing AndAlso _currentExportSettingsRow IsNot Nothing Then
                _originalExportSettingsRow = _currentExportSettingsRow
                _originalExportSettings = FormsStandards.StoredValues(_currentExportSettingsRow)
            End If

            ' The row's ExportType is still the previous kind, so this selects the table of the
            ' settings row that is about to be deleted.
            Select Case CType(_currentExportRow.ExportType, MandateExportTypes)
                Case MandateExportTypes.Datev_Format_2015
                    ' A settings row of another kind, or none at all, is neither read nor deleted
                    ' here.
                    If TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevFormat2015ExportRow Then
                        If _currentExportSettingsRow IsNot Nothing Then
                            Dim row As EM3.DataSession.tabDatevFormat2015ExportRow = DirectCast(_currentExportSettingsRow, EM3.DataSession.tabDatevFormat2015ExportRow)
                            ' An empty or missing path is kept as "", which marks that the
                            ' previous kind had a settings row.
                            If String.IsNullOrEmpty(row.ExportPath) Then
                                _exportPath = ""
                            Else
                                _exportPath = row.ExportPath
                            End If
                        End If

                        ' The old kind's settings row goes; only its path is carried over to the
                        ' new kind's form. Example: changing 2015 to 2018 with path "D:\out"
                        ' stores "D:\out", deletes the 2015 row, and fills the empty path box of
                        ' the 2018 form.
                        _logicObject.DeleteDatevFormat2015Row(_currentExportSettingsRow)
                    End If
                Case MandateExportTypes.Datev_Format_2018
                    If TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevFormat2018ExportRow Then
                        If _currentExportSettingsRow IsNot Nothing AndAlso TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevFormat2018ExportRow Then
                            Dim row As EM3.DataSession.tabDatevFormat2018ExportRow = DirectCast(_currentExportSettingsRow, EM3.DataSession.tabDatevFormat2018ExportRow)
                            If String.IsNullOrEmpty(row.ExportPath) Then
                                _exportPath = ""
                            Else
                                _exportPath = row.ExportPath
                            End If
                        End If

                        _logicObject.DeleteDatevFormat2018Row(_currentExportSettingsRow)
                    End If
                Case MandateExportTypes.Datev_Unternehmen_Online
                    If TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevDocumentPackageExportRow Then
                        If _currentExportSettingsRow IsNot Nothing AndAlso TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevDocumentPackageExportRow Then
                            Dim row As EM3.DataSession.tabDatevDocumentPackageExportRow = DirectCast(_currentExportSettingsRow, EM3.DataSession.tabDatevDocumentPackageExportRow)
                            If String.IsNullOrEmpty(row.ExportPath) Then
                                _exportPath = ""
                            Else
                                _exportPath = row.ExportPath
                            End If
                        End If

                        _logicObject.DeleteDatevDocumentPackageRow(_currentExportSettingsRow)
                    End If
                Case MandateExportTypes.Datev_Unternehmen_Online_5
                    If TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevDocumentPackage5ExportRow Then
                        If _currentExportSettingsRow IsNot Nothing AndAlso TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabDatevDocumentPackage5ExportRow Then
                            Dim row As EM3.DataSession.tabDatevDocumentPackage5ExportRow = DirectCast(_currentExportSettingsRow, EM3.DataSession.tabDatevDocumentPackage5ExportRow)
                            If String.IsNullOrEmpty(row.ExportPath) Then
                                _exportPath = ""
                            Else
                                _exportPath = row.ExportPath
                            End If
                        End If

                        _logicObject.DeleteDatevDocumentPackage5Row(_currentExportSettingsRow)
                    End If
                Case MandateExportTypes.ELO_Archiv
                    If TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabEloExportRow Then
                        If _currentExportSettingsRow IsNot Nothing AndAlso TypeOf (_currentExportSettingsRow) Is EM3.DataSession.tabEloExportRow Then
                            Dim row As EM3.DataSession.tabEloExportRow = DirectCast(_currentExportSettingsRow, EM3.DataSession.tabEloExportRow)
                            If String.IsNullOrEmpty(row.ExportPath) Then
                                _exportPath = ""
                            Else
                                _exportPath = row.ExportPath
                            End If
                        End If

                        _logicObject.DeleteEloExportRow(_currentExportSettingsRow)
                    End If
            End Select

            Select Case selectedExportType
                Case MandateExportTypes.Datev_Format_2015
                    ' The new form gets the export's ID, the same ID for whatever kind is chosen.
                    Dim frm As New frmDatevFormat2015(_logicObject.DatevFormat2015Export, _currentExportRow.ExportID)
                    SplitContainer1.Panel2.Controls.Add(frm)
                    frm.Show()

                    ' _exportPath is Nothing until a previous settings row was read, so the first
                    ' load copies no path.
                    If Not Nothing Is _exportPath Then
                        ' A path the new form already shows is kept; only an empty box takes the
                        ' carried path.
                        If frm.TextBoxExportPath.Text = "" Then
                            frm.TextBoxExportPath.Text = _exportPath
                            ' The path goes into the row as well as the box, so the row holds it
                            ' even if the box is never validated.
                            frm.DatevFormat2015Row("ExportPath") = _exportPath
                        End If
                    End If

                    ' This row is what the next kind change deletes, what OK commits and what
                    ' Cancel rejects.
                    _currentExportSettingsRow = frm.DatevFormat2015Row
                Case MandateExportTypes.Datev_Format_2018
                    Dim frm As New frmDatevFormat2018(_logicObject.DatevFormat2018Export, _currentExportRow.ExportID)
                    SplitContainer1.Panel2.Controls.Add(frm)
                    frm.Show()

                    If Not Nothing Is _exportPath Then
                        If frm.TextBoxExportPath.Text = "" Then
                            frm.TextBoxExportPath.Text = _exportPath
                            frm.DatevFormat2018Row("ExportPath") = _exportPath
                        End If
                    End If

                    ' Same path hand-over as for the first kind; the new form's row becomes the
                    ' current settings row.
                    _currentExportSettingsRow = frm.DatevFormat2018Row
                Case MandateExportTypes.Datev_Unternehmen_Online
                    Dim frm As New frmDatevDocumentPackage(_logicObject.DatevDocumentPackageExport, _currentExportRow.ExportID)
                    SplitContainer1.Panel2.Controls.Add(frm)
                    frm.Show()

                    If Not Nothing Is _exportPath Then
                        If frm.TextBoxExportPath.Text = "" Then
                            frm.TextBoxExportPath.Text = _exportPath
                            frm.DatevDocumentPackageRow("ExportPath") = _exportPath
                        End If
                    End If

                    ' Same path hand-over as for the first kind; the new form's row becomes the
                    ' current settings row.
                    _currentExportSettingsRow = frm.DatevDocumentPackageRow
                Case MandateExportTypes.Datev_Unternehmen_Online_5
                    Dim frm As New frmDatevDocumentPackage5(_logicObject.DatevDocumentPackage5Export, _currentExportRow.ExportID)
                    SplitContainer1.Panel2.Controls.Add(frm)
                    frm.Show()

                    If Not Nothing Is _exportPath Then
                        If frm.TextBoxExportPath.Text = "" Then
                            frm.TextBoxExportPath.Text = _exportPath
                            frm.DatevDocumentPackage5Row("ExportPath") = _exportPath
                        End If
                    End If

                    ' Same path hand-over as for the first kind; the new form's row becomes the
                    ' current settings row.
                    _currentExportSettingsRow = frm.DatevDocumentPackage5Row
                Case MandateExportTypes.ELO_Archiv
                    Dim frm As New frmEloArchive(_logicObject.EloExport, _currentExportRow.ExportID)
                    SplitContainer1.Panel2.Controls.Add(frm)
                    frm.Show()

                    If Not Nothing Is _exportPath Then
                        If frm.TextBoxExportPath.Text = "" Then
                            frm.TextBoxExportPath.Text = _exportPath
                            frm.EloExportRow("ExportPath") = _exportPath
                        End If
                    End If

                    ' Same path hand-over as for the first kind; the new form's row becomes the
                    ' current settings row.
                    _currentExportSettingsRow = frm.EloExportRow
            End Select

            ' The chosen type goes into the row now, so the next change reads it as the old type.
            ComboBoxExportType.DataBindings("SelectedValue").WriteValue()

        Catch ex As Exception
            ' A failure leaves the panel as far as it got and shows the message and stack trace.
            Converter.Messenger.Message(153).Show(ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

#End Region

#Region "UnloadPanel"

    Private Sub UnloadPanel()

        For Each item As System.Windows.Forms.Control In SplitContainer1.Panel2.Controls
            ' Only hosted forms are taken out; any other control in the panel stays.
            If (TypeOf item Is System.Windows.Forms.Form) Then
                Dim myForm As System.Windows.Forms.Form = DirectCast(item, System.Windows.Forms.Form)
                ' Each form is hidden, removed from the panel and disposed, so ValidateForm and
                ' the Cancel path no longer find it.
                myForm.Hide()
                SplitContainer1.Panel2.Controls.Remove(myForm)
                myForm.Dispose()
            End If
        Next

    End Sub

#End Region

#Region "ValidateForm"

    ''' <summary>
    ''' Validiert die Eingaben innerhalb der Form.
    ''' </summary>
    ''' <returns>True wenn keine Fehler gefunden wurden, sonst False.</returns>
    Private Function ValidateForm() As Boolean

        ' The dialog's own boxes are checked with the same delegate, error provider and message
        ' number as in TextBox_Validating.
        Dim valid As Boolean = FormsStandards.ValidateControls(Me.Controls, AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1)
        ' The hosted settings form checks its own boxes as well, with its own error icons.
        For Each frm As Form In SplitContainer1.Panel2.Controls.OfType(Of Form)()
            ' The form's check comes first in the AndAlso, so it runs and sets its error icons
            ' even when valid is already False.
            If TypeOf frm Is frmDatevFormat2015 Then valid = DirectCast(frm, frmDatevFormat2015).ValidateForm() AndAlso valid
            If TypeOf frm Is frmDatevFormat2018 Then valid = DirectCast(frm, frmDatevFormat2018).ValidateForm() AndAlso valid
            If TypeOf frm Is frmDatevDocumentPackage Then valid = DirectCast(frm, frmDatevDocumentPackage).ValidateForm() AndAlso valid
            If TypeOf frm Is frmDatevDocumentPackage5 Then valid = DirectCast(frm, frmDatevDocumentPackage5).ValidateForm() AndAlso valid
            If TypeOf frm Is frmEloArchive Then valid = DirectCast(frm, frmEloArchive).ValidateForm() AndAlso valid
        Next
        ' True only if the dialog and every hosted form passed.
        Return valid

    End Function

#End Region

End Class
