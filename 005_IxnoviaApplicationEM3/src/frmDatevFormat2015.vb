#Region "Imports"

Imports System.ComponentModel
Imports Ixnovia.Constants
Imports Ixnovia.Strings

#End Region

Public Class frmDatevFormat2015
    Inherits Form

#Region "Members"

    Private _logicObject As DatevFormat2015Export = Nothing
    Private _exportID As Integer = -1
    Private _datevFormat2015Row As DataSession.tabDatevFormat2015ExportRow = Nothing
    Private _errorProvider As ErrorProvider = Nothing
    Private _doValidateEvents As Boolean = False
    Private _formClosing As Boolean = False

#End Region

#Region "(De-)Constructors"
    Friend Sub New(logicObject As DatevFormat2015Export, exportID As Integer)

        InitializeComponent()
        Me.ButtonSelectExportPath.Image = Ixnovia.GUI.Resources.Images32.Directory


        'Set form defaults (font, images, ...)
        SetFormDefaults(Me)

        'Remember the associated logic object and its defined export id
        Me._logicObject = logicObject
        Me._exportID = exportID

        'Create the error provider object
        Me._errorProvider = New ErrorProvider() With {
            .BlinkStyle = ErrorBlinkStyle.NeverBlink
        }

        'Assign form standard events
        AddHandler Me.TextBoxExportPath.GotFocus, AddressOf ControlGotFocus
        AddHandler Me.ComboBoxExportMode.GotFocus, AddressOf ControlGotFocus
        AddHandler Me.ComboBoxDocumentlink.GotFocus, AddressOf ControlGotFocus
        AddHandler Me.TextBoxExportPath.LostFocus, AddressOf ControlLostFocus
        AddHandler Me.ComboBoxExportMode.LostFocus, AddressOf ControlLostFocus
        AddHandler Me.ComboBoxDocumentlink.LostFocus, AddressOf ControlLostFocus


        'Set causes validation
        Me.ButtonSelectExportPath.CausesValidation = False

        'Set-Up Data Binding Contexts
        SetDataBindings()

    End Sub


    ''' <summary>
    ''' The row is fetched by export id, so the logic object and id must be assigned before this
    ''' runs.
    ''' </summary>
    Private Sub SetDataBindings()

        'Create the new binding context and assign
        Me._datevFormat2015Row = Me._logicObject(Me._exportID)

        'Set objects databinding
        With Me.TextBoxExportPath.DataBindings
            ' Clearing first avoids adding a second binding to the same property.
            .Clear()
            .Add("Text", Me._datevFormat2015Row, "ExportPath")
        End With
        ' DataSource and ValueMember are set before SelectedValue is bound, so the bound id
        ' resolves to a list entry.
        With Me.ComboBoxExportMode
            .DataSource = Me._logicObject.ExportModeView
            .DisplayMember = "ExportModeType"
            .ValueMember = "ExportModeTypeEnum"
        End With
        With Me.ComboBoxExportMode.DataBindings
            .Clear()
            .Add("SelectedValue", Me._datevFormat2015Row, "ExportModeID")
        End With

        With Me.ComboBoxDocumentlink
            .DataSource = Me._logicObject.DocumentlinkView
            .DisplayMember = "DocumentlinkType"
            .ValueMember = "DocumentlinkTypeEnum"
        End With

        With Me.ComboBoxDocumentlink.DataBindings
            .Clear()
            .Add("SelectedValue", Me._datevFormat2015Row, "DocumentLink")
        End With

        With Me.CheckBoxUseDeliveryDate.DataBindings
            .Clear()
            ' OnPropertyChanged writes each click to the row at once, without waiting for the
            ' checkbox to lose focus.
            .Add("Checked", Me._datevFormat2015Row, "UseDeliveryDate", False,
             DataSourceUpdateMode.OnPropertyChanged)
        End With

        With Me.CheckBoxAdjustDeliveryDate.DataBindings
            .Clear()
            .Add("Checked", Me._datevFormat2015Row, "AdjustDeliveryDate", False,
             DataSourceUpdateMode.OnPropertyChanged)
        End With

    End Sub

#End Region

#Region "Properties"

    Friend ReadOnly Property DatevFormat2015Row As DataRow
        Get
            Return Me._datevFormat2015Row
        End Get
    End Property

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Validation starts only after the first full validation has run, so the initial binding
    ''' values raise no events. The adjust-date controls start visible only when the bound use-date
    ''' value is set, and a later change of the use-date checkbox shows or hides them.
    ''' </summary>
    Private Sub DlgDatevFormat2015_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        If Me.Visible Then
            'When DatevFormat2015 form is completely loaded and shown, do form validation
            Me.LabelAdjustDeliveryDate.Visible = Me.CheckBoxUseDeliveryDate.Checked
            Me.CheckBoxAdjustDeliveryDate.Visible = Me.CheckBoxUseDeliveryDate.Checked
            ValidateForm()
            ' On Mono, Shown comes inside Show, which then focuses this form's first box; the dialog takes the focus back.
            ' Checks start only after that, as on .NET, where Shown comes later and Show focuses nothing.
            BeginInvoke(New MethodInvoker(Sub() Me._doValidateEvents = True))
            ' On Mono, Close runs the checks of every box even after Cancel or Escape has closed the dialog (Form.WmClose calls
            ' ValidateChildren; .NET checks no box when a modal dialog closes): this form then checks none.
            AddHandler ParentForm.FormClosed, Sub(dialog, args) Me._formClosing = (DirectCast(dialog, Form).DialogResult = DialogResult.Cancel)
        Else
            Me._doValidateEvents = False
        End If

    End Sub


    Private Sub TextBox_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxExportPath.Validating

        ' Skipped until the form has been shown, so that binding and closing do not show errors or
        ' trap focus.
        If Me._formClosing OrElse Not Me._doValidateEvents Then
            Exit Sub
        End If

        'Validate the input textbox value
        If (Not TextBoxValidating(CType(sender, TextBox), AddressOf Me._logicObject.ValidateValue,
            Me._errorProvider, 153, Nothing, -1)) Then
            ' Cancelling keeps focus in the path box until the value passes.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The button does not raise the path box's Validating event because CausesValidation is off,
    ''' so the chosen path is validated here explicitly.
    ''' </summary>
    Private Sub ButtonSelectExportPath_Click(sender As Object, e As EventArgs) Handles ButtonSelectExportPath.Click

        'Select path and validate value
        SelectPath(Me.TextBoxExportPath, 153)
        TextBoxValidating(Me.TextBoxExportPath, AddressOf Me._logicObject.ValidateValue, Me._errorProvider, 153, Nothing, -1)

    End Sub

    Private Sub CheckBoxUseDeliveryDate_CheckedChanged(sender As Object, e As EventArgs) Handles _
        CheckBoxUseDeliveryDate.CheckedChanged


        Dim validationState As Boolean = True

        'Only validate if not prohibited when setting inital values
        If (Not Me._doValidateEvents) Then
            validationState = False
        End If

        ' A Nothing sender marks a call from code rather than a user click, so visibility is left
        ' alone.
        If (validationState AndAlso sender Is Nothing) Then
            validationState = False
        End If

        If validationState Then

            If Me.CheckBoxUseDeliveryDate.Checked Then
                Me.LabelAdjustDeliveryDate.Visible = True
                Me.CheckBoxAdjustDeliveryDate.Visible = True
            Else
                Me.LabelAdjustDeliveryDate.Visible = False
                Me.CheckBoxAdjustDeliveryDate.Visible = False
            End If
        End If
    End Sub

#End Region

#Region "Input Validation"

    Friend Function ValidateForm() As Boolean

        'Set value and control name and control caption
        Return ValidateControls(Me.Controls, AddressOf Me._logicObject.ValidateValue, Me._errorProvider,
            153, Nothing, -1)

    End Function

#End Region

End Class
