Imports System.ComponentModel


Public Class frmDatevFormat2018

    Private _logicObject As DatevFormat2018Export = Nothing
    Private _exportID As Integer = -1
    Private _datevFormat2018Row As DataSession.tabDatevFormat2018ExportRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing

    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

    Friend Sub New(logicObject As DatevFormat2018Export, exportID As Integer)
        Debug.Assert(logicObject IsNot Nothing)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ButtonSelectExportPath.Image = Ixnovia.GUI.Resources.Images32.Directory
        FormsStandards.SetFormDefaults(Me)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _logicObject = logicObject
        _exportID = exportID

        _errorProvider = New ErrorProvider
        _errorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink

        'Damit ein beim Validieren nicht zurückgewiesener Eingabeinhalt komplett markiert wird.
        AddHandler TextBoxExportPath.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxExportMode.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxDocumentlink.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler TextBoxExportPath.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxExportMode.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler ComboBoxDocumentlink.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ' Clicking the browse button does not raise Validating on the text box, so a rejected path
        ' cannot block the click.
        ButtonSelectExportPath.CausesValidation = False 'weil dieser vor dem validierten Button nicht vollständig angeklickt wird

        SetDataBindings()
    End Sub

    '################################################# Behandelte Ereignisse Begin #################################################

    Private Sub SetDataBindings()
        _datevFormat2018Row = _logicObject.DatevFormat2018ExportRow(_exportID)

        With TextBoxExportPath
            Dim bindings As ControlBindingsCollection = .DataBindings
            ' Each binding collection is cleared first, because adding a second binding for the
            ' same property throws.
            bindings.Clear()

            bindings.Add("Text", _datevFormat2018Row, "ExportPath")
        End With

        With ComboBoxExportMode
            ' The data source and members are set before binding SelectedValue, so the row value
            ' maps onto ValueMember.
            .DataSource = _logicObject.ExportModeView
            .DisplayMember = "ExportModeType"
            .ValueMember = "ExportModeTypeEnum"

            Dim bindings As ControlBindingsCollection = .DataBindings
            bindings.Clear()

            bindings.Add("SelectedValue", _datevFormat2018Row, "ExportModeID")
        End With

        With ComboBoxDocumentlink
            .DataSource = _logicObject.DocumentlinkView
            .DisplayMember = "DocumentlinkType"
            .ValueMember = "DocumentlinkTypeEnum"

            Dim bindings As ControlBindingsCollection = .DataBindings
            bindings.Clear()

            bindings.Add("SelectedValue", _datevFormat2018Row, "DocumentLink")
        End With

        With CheckBoxUseDeliveryDate
            Dim bindings As ControlBindingsCollection = .DataBindings
            bindings.Clear()

            ' OnPropertyChanged writes Checked into the row on every click, not only when the
            ' check box is validated.
            bindings.Add("Checked", _datevFormat2018Row, "UseDeliveryDate", False, DataSourceUpdateMode.OnPropertyChanged)
        End With

        With CheckBoxAdjustDeliveryDate
            Dim bindings As ControlBindingsCollection = .DataBindings
            bindings.Clear()

            bindings.Add("Checked", _datevFormat2018Row, "AdjustDeliveryDate", False, DataSourceUpdateMode.OnPropertyChanged)
        End With

    End Sub

    Friend ReadOnly Property DatevFormat2018Row As DataRow
        Get
            Return _datevFormat2018Row
        End Get
    End Property

    Private Sub DlgDatevFormat2018_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The adjust-delivery-date controls start visible only when the row's UseDeliveryDate
        ' is set. After this handler has run they follow toggles of UseDeliveryDate.
        If Visible Then
            LabelAdjustDeliveryDate.Visible = CheckBoxUseDeliveryDate.Checked
            CheckBoxAdjustDeliveryDate.Visible = CheckBoxUseDeliveryDate.Checked

            ValidateForm()

            ' Set only after the first ValidateForm, so that pass and any binding-driven
            ' CheckedChanged run with the validating handlers still inactive.
            ' On Mono, Shown comes inside Show, which then focuses this form's first box; the dialog takes the focus back.
            ' Checks start only after that, as on .NET, where Shown comes later and Show focuses nothing.
            BeginInvoke(New MethodInvoker(Sub() _doValidateEvents = True))
            ' On Mono, Close runs the checks of every box even after Cancel or Escape has closed the dialog (Form.WmClose calls
            ' ValidateChildren; .NET checks no box when a modal dialog closes): this form then checks none.
            AddHandler ParentForm.FormClosed, Sub(dialog, args) _formClosing = (DirectCast(dialog, Form).DialogResult = DialogResult.Cancel)
        Else
            _doValidateEvents = False
        End If
    End Sub

    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxExportPath.Validating
        ' No checks while closing or before the form is shown, so no error icons appear and focus
        ' is not held in the field.
        If _formClosing OrElse Not _doValidateEvents Then Exit Sub

        If Not FormsStandards.TextBoxValidating(DirectCast(sender, TextBox), AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1) Then

            e.Cancel = True 'Um den Fokus im Feld zu halten.
        End If
    End Sub

    Private Sub ButtonSelectExportPath_Click(sender As Object, e As EventArgs) Handles ButtonSelectExportPath.Click
        FormsStandards.SelectPath(TextBoxExportPath, 153)
        ' Validates the chosen path explicitly and shows the result, because this button does not
        ' raise the text box's Validating.
        FormsStandards.TextBoxValidating(TextBoxExportPath, AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1)
    End Sub

    Private Sub CheckBoxUseDeliveryDate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxUseDeliveryDate.CheckedChanged
        Dim enableEvents As Boolean = True

        If Not _doValidateEvents Then
            enableEvents = False
        End If

        ' A Nothing sender means a direct call rather than a user toggle, and visibility stays
        ' unchanged.
        If enableEvents AndAlso sender Is Nothing Then
            enableEvents = False
        End If

        If enableEvents Then
            If CheckBoxUseDeliveryDate.Checked = True Then
                LabelAdjustDeliveryDate.Visible = True
                CheckBoxAdjustDeliveryDate.Visible = True
            Else
                LabelAdjustDeliveryDate.Visible = False
                CheckBoxAdjustDeliveryDate.Visible = False
            End If
        End If
    End Sub

    Friend Function ValidateForm() As Boolean
        Dim result As Boolean = False

        result = FormsStandards.ValidateControls(Controls, AddressOf _logicObject.ValidateValue, _errorProvider, 153, Nothing, -1)

        Return result
    End Function

    '################################################# Behandelte Ereignisse Ende #################################################

End Class
