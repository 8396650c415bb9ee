''' <summary>
''' Shared helpers that give the application's forms, grids and controls a common look and
''' behaviour. SetFormDefaults prepares a form to be embedded borderless in a host control.
''' FormatGrid sets grid styles and hooks a painter that writes row numbers into the row headers.
''' The focus handlers colour controls, and the validation helpers run a caller-supplied callback on
''' text boxes, reporting results through an ErrorProvider and Messenger. StoredValues,
''' StopWritingBack and RestoreStoredRow let a cancelled dialog keep its bound row unchanged: take a
''' snapshot first, then stop the bindings and restore the row on cancel.
''' </summary>
Public Class FormsStandards

    Public Shared ReadOnly Property BackColor As Color = Color.FromArgb(240, 240, 240)
    Public Shared ReadOnly Property IxnoviaRed As Color = Ixnovia.GUI.Resources.Colors.IxnoviaRed
    Public Shared ReadOnly Property IxnoviaLightRed As Color = Ixnovia.GUI.Resources.Colors.IxnoviaRedLightShining

    Public Shared Sub SetFormDefaults(frm As Form)
        ' TopLevel False lets the form be added as a child control that fills its host. KeyPreview
        ' lets the form receive key presses before its controls do.
        frm.TopLevel = False
        frm.Dock = DockStyle.Fill
        frm.FormBorderStyle = FormBorderStyle.None
        frm.KeyPreview = True
    End Sub

    Public Shared Sub FormatGrid(dgv As DataGridView)
        dgv.BackgroundColor = BackColor
        dgv.CellBorderStyle = DataGridViewCellBorderStyle.Single
        dgv.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        ' Header, cell and row-header styles are replaced with new style objects, so any earlier
        ' settings for these styles are lost.
        dgv.ColumnHeadersDefaultCellStyle = New DataGridViewCellStyle() With {
    .Alignment = DataGridViewContentAlignment.MiddleCenter,
    .BackColor = SystemColors.Control,
    .Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
    .ForeColor = SystemColors.WindowText,
    .SelectionBackColor = IxnoviaRed,
    .SelectionForeColor = SystemColors.HighlightText,
    .WrapMode = DataGridViewTriState.[True]}
        dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgv.DefaultCellStyle = New DataGridViewCellStyle() With {
    .Alignment = DataGridViewContentAlignment.MiddleLeft,
    .BackColor = SystemColors.Window,
    .Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
    .ForeColor = SystemColors.ControlText,
    .SelectionBackColor = SystemColors.Highlight,
    .SelectionForeColor = SystemColors.HighlightText,
    .WrapMode = DataGridViewTriState.[True]}
        ' Without this, visual styles would override the header colours set above.
        dgv.EnableHeadersVisualStyles = False
        dgv.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        dgv.RowHeadersDefaultCellStyle = New DataGridViewCellStyle() With {
    .Alignment = DataGridViewContentAlignment.MiddleLeft,
    .BackColor = SystemColors.Control,
    .Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte)),
    .ForeColor = SystemColors.WindowText,
    .SelectionBackColor = IxnoviaRed,
    .SelectionForeColor = SystemColors.HighlightText,
    .WrapMode = DataGridViewTriState.[True]}
        ' RowsDefaultCellStyle takes precedence over DefaultCellStyle, so selected cells show
        ' IxnoviaRed rather than Highlight.
        dgv.RowsDefaultCellStyle = New DataGridViewCellStyle() With {
    .SelectionBackColor = IxnoviaRed}

        ' The row-number painter is added on every call and is not removed here.
        AddHandler dgv.RowPostPaint, AddressOf DataGridviewRowPostPaint
    End Sub

    Private Shared Sub DataGridviewRowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs)
        Dim grid = CType(sender, DataGridView)

        ' Row numbers are 1-based, so row index 0 shows "1".
        Dim rowIndex = (e.RowIndex + 1).ToString

        Dim centerFormat = New StringFormat
        centerFormat.Alignment = StringAlignment.Center
        centerFormat.LineAlignment = StringAlignment.Center

        Dim headerFont = New Font("Segoe UI", 8)
        ' The number is centred in a rectangle the width of the row headers and the height of the
        ' row, starting at the row's left edge.
        Dim headerBounds = New Rectangle(e.RowBounds.Left, e.RowBounds.Top, grid.RowHeadersWidth, e.RowBounds.Height)

        e.Graphics.DrawString(rowIndex, headerFont, SystemBrushes.ControlText, headerBounds, centerFormat)
        ' The font and format are created for each painted row and disposed of right after
        ' drawing.
        headerFont.Dispose()
        centerFormat.Dispose()
    End Sub

    Public Shared Sub ControlGotFocus(sender As Object, e As EventArgs)
        If sender Is Nothing Then Return

        ' ToolStripComboBox is a ToolStripItem, not a Control, so it needs its own check before
        ' the general Control case.
        If TypeOf (sender) Is System.Windows.Forms.ToolStripComboBox Then
            CType(sender, System.Windows.Forms.ToolStripComboBox).BackColor = IxnoviaLightRed
            Return
        End If

        If TypeOf (sender) Is System.Windows.Forms.Control Then
            CType(sender, System.Windows.Forms.Control).BackColor = IxnoviaLightRed
        End If
    End Sub
    ''' <summary>
    ''' Resets to Window colour whatever the colour was before focus.
    ''' </summary>
    Public Shared Sub ControlLostFocus(sender As Object, e As EventArgs)
        If sender Is Nothing Then Return

        If TypeOf (sender) Is System.Windows.Forms.ToolStripComboBox Then
            CType(sender, System.Windows.Forms.ToolStripComboBox).BackColor = SystemColors.Window
            Return
        End If

        If TypeOf (sender) Is System.Windows.Forms.Control Then
            CType(sender, System.Windows.Forms.Control).BackColor = SystemColors.Window
        End If
    End Sub

    Public Shared Function CreateToolStripRenderer() As ToolStripProfessionalRenderer
        Return New ToolStripProfessionalRenderer(New IxnoviaToolStripColorScheme)
    End Function

    ''' <summary>
    ''' Checks each TextBox directly in the collection; nested controls and other control types are
    ''' skipped. The callback gets the text, a field name and contextId. The field name comes from
    ''' unboundFields, keyed by control name, when present; otherwise it comes from the box's data
    ''' binding through GetControlDataProperty. Every failing box gets an error icon with its
    ''' message. The result is False if any box fails.
    ''' </summary>
    Public Shared Function ValidateControls(controls As Control.ControlCollection, validateCallback As Func(Of String, String, Integer, ValidateResult), errorProvider As ErrorProvider, generalErrorMessage As Integer, Optional unboundFields As Dictionary(Of String, String) = Nothing, Optional contextId As Integer = -1) As Boolean
        Dim valid = True
        Try
            Dim result As ValidateResult
            ' Clearing first removes errors left from a previous run, so only current failures are
            ' shown.
            errorProvider.Clear()
            For Each c As Control In controls
                If TypeOf c Is TextBox Then
                    Dim tb = CType(c, TextBox)
                    If unboundFields IsNot Nothing AndAlso unboundFields.ContainsKey(tb.Name) Then
                        result = validateCallback.Invoke(tb.Text, unboundFields(tb.Name), contextId)
                    Else
                        result = validateCallback.Invoke(tb.Text, GetControlDataProperty(tb), contextId)
                    End If
                    If Not result.IsValid Then
                        valid = False
                        errorProvider.SetError(c, Messenger.Message(result.MessageID).Text(result.MsgParams))
                        errorProvider.SetIconAlignment(c, ErrorIconAlignment.MiddleLeft)
#If DEBUG Then
                    Else
                        Diagnostics.Debug.Print($"Bindingfield {GetControlDataProperty(tb)} passed successfully!")
#End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' On an exception the general message is shown and False is returned.
            valid = False
            ' An exception stops the loop, so boxes after it are not checked.
            Messenger.Message(generalErrorMessage).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
        End Try
        Return valid
    End Function

    ''' <summary>
    ''' Single-box form, suited to a Validating handler. It clears only this box's error, and on
    ''' failure shows the message in a dialog as well as next to the icon.
    ''' </summary>
    Public Shared Function TextBoxValidating(textbox As TextBox, validateCallback As Func(Of String, String, Integer, ValidateResult), errorProvider As ErrorProvider, generalErrorMessage As Integer, Optional unboundFields As Dictionary(Of String, String) = Nothing, Optional contextId As Integer = -1) As Boolean
        Dim valid = True
        Try
            Dim result As ValidateResult
            errorProvider.SetError(textbox, "")
            errorProvider.SetIconAlignment(textbox, ErrorIconAlignment.MiddleLeft)
            If unboundFields IsNot Nothing AndAlso unboundFields.ContainsKey(textbox.Name) Then
                result = validateCallback.Invoke(textbox.Text, unboundFields(textbox.Name), contextId)
            Else
                result = validateCallback.Invoke(textbox.Text, GetControlDataProperty(textbox), contextId)
            End If
            If Not result.IsValid Then
                valid = False
                errorProvider.SetError(textbox, Messenger.Message(result.MessageID).Text(result.MsgParams))
                errorProvider.SetIconAlignment(textbox, ErrorIconAlignment.MiddleLeft)
                Messenger.Message(result.MessageID).Show(result.MsgParams)
            End If

        Catch ex As Exception
            valid = False
            Messenger.Message(generalErrorMessage).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
        End Try
        Return valid
    End Function

    Public Shared Sub SelectPath(textbox As TextBox, messageId As Integer)
        If textbox Is Nothing Then Return

        Try
            Dim path = ""
            path = textbox.Text
            ' A path that does not exist is dropped, so the dialog opens at its default folder.
            If (path.Length > 0 AndAlso Not IO.Directory.Exists(path)) Then
                path = ""
            End If
            Using fbd = New FolderBrowserDialog()
                fbd.SelectedPath = path
                fbd.ShowNewFolderButton = True
                ' The box changes only on OK and only when the chosen folder exists.
                If fbd.ShowDialog() = DialogResult.OK AndAlso IO.Directory.Exists(fbd.SelectedPath) Then
                    textbox.Text = fbd.SelectedPath
                    textbox.Focus()
                End If
            End Using
        Catch ex As Exception
            Messenger.Message(messageId).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
        End Try
    End Sub

    ''' <summary>
    ''' Called where a cancelled dialog undoes its row with RejectChanges. On Mono the Cancel button's DialogResult (or
    ''' Escape) already raises FormClosing, and the Close after it validates every box (Form.WmClose calls
    ''' ValidateChildren): the bindings of the row in this form would write the edits back into the rejected row. From
    ''' here on they write nothing.
    ''' </summary>
    Public Shared Sub StopWritingBack(form As Control, row As Object)
        ' Only bindings registered for this exact row object in this form's BindingContext are
        ' affected; bindings to other data sources keep writing.
        For Each rowBinding As Binding In form.BindingContext(row).Bindings
            rowBinding.DataSourceUpdateMode = DataSourceUpdateMode.Never
        Next
    End Sub

    ''' <summary>A settings row's values as stored: its original version where it has one, else its current one.</summary>
    Public Shared Function StoredValues(row As DataRow) As Object()
        ' Each column is read in table order, matching the ItemArray layout used by
        ' RestoreStoredRow. An Added row has no Original version, so its current values are
        ' returned; a Modified row returns its values from before the edits.
        Return row.Table.Columns.Cast(Of DataColumn).Select(Function(column) row(column, If(row.HasVersion(DataRowVersion.Original), DataRowVersion.Original, DataRowVersion.Current))).ToArray
    End Function

    ''' <summary>
    ''' Called where a cancelled dialog undoes a change of kind. If the change took the stored settings row out of its
    ''' table, the current row (of the new kind) goes, and the stored values come back as an unchanged row.
    ''' </summary>
    Public Shared Sub RestoreStoredRow(storedRow As DataRow, storedValues As Object(), currentRow As DataRow)
        ' Does nothing unless the stored row is detached, that is, no longer in its table.
        If storedRow Is Nothing OrElse storedRow.RowState <> DataRowState.Detached Then Exit Sub
        If currentRow IsNot Nothing AndAlso currentRow.RowState <> DataRowState.Detached Then
            currentRow.Table.Rows.Remove(currentRow)
        End If
        ' A fresh row is created from the same table and filled with the snapshot, which must be
        ' in column order.
        Dim restoredRow As DataRow = storedRow.Table.NewRow()
        restoredRow.ItemArray = storedValues
        storedRow.Table.Rows.Add(restoredRow)
        ' AcceptChanges marks the restored row Unchanged, so it counts as stored data rather than
        ' a new insert.
        restoredRow.AcceptChanges()
    End Sub

End Class
