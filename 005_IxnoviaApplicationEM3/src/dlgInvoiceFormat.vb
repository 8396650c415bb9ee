''' <summary>
''' Modal dialog for invoice format settings that exchanges data with its caller through its
''' properties. The caller sets them before showing it, and the Shown handler loads them into the
''' controls. OK writes the check boxes and trim mode back and returns DialogResult.OK, while Cancel
''' leaves the properties unchanged.
''' </summary>
Friend Class dlgInvoiceFormat

    Friend Sub New()
        InitializeComponent()
        Me.CenterToParent()
        Me.Text = "Rechnungsformat-Einstellungen bearbeiten"
        AddHandler ComboBoxVoucherNoTrimMode.GotFocus, AddressOf FormsStandards.ControlGotFocus
        AddHandler ComboBoxVoucherNoTrimMode.LostFocus, AddressOf FormsStandards.ControlLostFocus
        ' DropDownList stops free typing, so a chosen value can only come from the bound rows.
        ComboBoxVoucherNoTrimMode.DropDownStyle = ComboBoxStyle.DropDownList
        SetDataBinding()
    End Sub

    Private Sub SetDataBinding()
        ComboBoxVoucherNoTrimMode.DataSource = VoucherTrimModeView()
        ComboBoxVoucherNoTrimMode.DisplayMember = "Text"
        ComboBoxVoucherNoTrimMode.ValueMember = "Value"
    End Sub

    Private Function VoucherTrimModeView() As DataView
        Dim table As DataTable = New DataTable()
        table.Columns.Add("Value", GetType(Integer))
        table.Columns.Add("Text", GetType(String))

        Dim trimModeEnd As DataRow = table.NewRow()
        trimModeEnd("Value") = Global.Ixnovia.Application.EM3.VoucherNoTrimMode.TrimEnd
        trimModeEnd("Text") = "Am Ende abschneiden"
        table.Rows.Add(trimModeEnd)

        Dim trimModeStart As DataRow = table.NewRow()
        trimModeStart("Value") = Global.Ixnovia.Application.EM3.VoucherNoTrimMode.TrimStart
        trimModeStart("Text") = "Am Anfang abschneiden"
        table.Rows.Add(trimModeStart)

        table.AcceptChanges()
        ' The empty filter keeps both rows, and sorting by Value orders the list by the enum's
        ' numeric values, not by the order the rows were added.
        Return New DataView(table, "", "Value", DataViewRowState.CurrentRows)
    End Function

    Friend Property IsActive As Boolean
    Friend Property Description As String
    Friend Property MergeBookings As Boolean
    Friend Property VoucherNoTrimMode As VoucherNoTrimMode

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        IsActive = CheckBoxIsActive.Checked
        MergeBookings = CheckBoxMergeBookings.Checked
        ' The Value column is Integer, so SelectedValue is converted with CInt before the enum
        ' cast; with no selection it is Nothing and CInt gives 0.
        VoucherNoTrimMode = CType(CInt(ComboBoxVoucherNoTrimMode.SelectedValue), VoucherNoTrimMode)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DlgInvoiceFormat_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        CheckBoxIsActive.Checked = IsActive
        TextBoxDescription.Text = Description
        CheckBoxMergeBookings.Checked = MergeBookings
        ' An Integer is passed so it can match the Integer Value column when the combo box looks
        ' up the item.
        ComboBoxVoucherNoTrimMode.SelectedValue = CInt(VoucherNoTrimMode)
    End Sub
End Class
