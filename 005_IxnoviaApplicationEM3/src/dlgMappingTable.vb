''' <summary>
''' OK_Button_Click and the Enter key in dlpMappingTable_KeyDown copy the chosen values to FieldName and TableName.
''' </summary>
Public Class dlgMappingTable
    ''' <summary>
    ''' Provides FieldNamesView, the list from which the combo box offers its field names; it is
    ''' read only in SetDataBindings.
    ''' </summary>
    Private _logicObject As MappingTables = Nothing
    ''' <summary>
    ''' The combo box and text box are bound to this object. Its FieldName starts as "Filialnummer"
    ''' whatever initialFieldName was passed, so that is the entry the combo box first shows.
    ''' </summary>
    Private _dataSource As MappingTable
    Private _formClosing As Boolean = False
    Friend Sub New(ByVal logicObject As MappingTables, ByVal initialFieldName As String, ByVal initialTableName As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.CenterToParent()
        ' Lets the form's KeyDown handler see Enter and Escape before the focused control does, so
        ' those keys work from any field.
        Me.KeyPreview = True

        _logicObject = logicObject

        Me.FieldName = initialFieldName
        Me.TableName = initialTableName

        _dataSource = New MappingTable
        _dataSource.FieldName = "Filialnummer"
        _dataSource.TableName = initialTableName

        ' The title is chosen from the passed table name: Nothing or "" gives "Neue Tabelle
        ' anlegen", any other value gives "Tabelle bearbeiten".
        If String.IsNullOrEmpty(Me.TableName) Then
            Me.Text = "Neue Tabelle anlegen"
        Else
            Me.Text = "Tabelle bearbeiten"
        End If

        ' Handler GotFocus und LostFocus hinzufügen
        AddHandler ComboBoxFieldName.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler TextBoxTableName.GotFocus, AddressOf FormsStandards.ControlGotFocus

        AddHandler ComboBoxFieldName.LostFocus, AddressOf FormsStandards.ControlLostFocus
        AddHandler TextBoxTableName.LostFocus, AddressOf FormsStandards.ControlLostFocus

        ComboBoxFieldName.DropDownStyle = ComboBoxStyle.DropDownList

        ' Must run after _logicObject and _dataSource are assigned, because it reads both.
        SetDataBindings()

    End Sub

    Private Sub SetDataBindings()

        With ComboBoxFieldName
            .DataSource = _logicObject.FieldNamesView
            .DisplayMember = "FieldName"
            .ValueMember = "FieldName"
        End With
        ' Clear removes any earlier binding before adding this one. OnPropertyChanged writes each
        ' new selection to _dataSource.FieldName at once.
        With Me.ComboBoxFieldName.DataBindings
            .Clear()
            .Add("SelectedValue", _dataSource, "FieldName", True, DataSourceUpdateMode.OnPropertyChanged)
        End With

        With Me.TextBoxTableName.DataBindings
            .Clear()
            ' The dialog's results are read straight from the controls, not from _dataSource.
            .Add("Text", _dataSource, "TableName")
        End With

    End Sub

    Friend Property FieldName As String
    Friend Property TableName As String


    Private Class MappingTable
        Public Property FieldName As String
        Public Property TableName As String
    End Class


    Private Sub dlgMappingTable_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.Visible Then
            Me.TextBoxTableName.Focus()
        End If
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        _formClosing = True
        Me.FieldName = ComboBoxFieldName.SelectedValue.ToString
        Me.TableName = TextBoxTableName.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        _formClosing = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlpMappingTable_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        e.Handled = False
        ' Keys.Enter and Keys.Return share one value, so either test matches. Ctrl+Enter is not
        ' handled here.
        If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Return Then
            If Not e.Control Then
                e.Handled = True
                ' Commits the value of the focused control before the results are copied.
                Me.Validate()
                _formClosing = True
                Me.FieldName = ComboBoxFieldName.SelectedValue.ToString
                Me.TableName = TextBoxTableName.Text
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

        ' Escape closes with Cancel and leaves FieldName and TableName as the constructor set
        ' them.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            _formClosing = True
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
