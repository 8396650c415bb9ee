Imports Ixnovia.GUI.Resources.Images32
Friend Class frmInternalTables
    Private _dataSet As DataSet = Nothing
    ''' <summary>
    ''' Binding the combo box in New can already raise SelectedIndexChanged; this flag makes that
    ''' early event a no-op, and the preselected table is shown once the form is shown.
    ''' </summary>
    Private _shown As Boolean = False

    Friend Sub New(ByVal dataSet As DataSet)
        'Auf dieser Höhe des Aufrufs wird der Designer-generierte Code ausgeführt.
        InitializeComponent()

        'Fügen Sie Initialisierungscode nach dem InitializeComponent()-Aufruf hinzu.
        Me.ToolStripButtonExportToExcel.Image = Excel

        _dataSet = dataSet

        Dim list As New Collections.ArrayList
        Dim i As Integer = -1
        For Each table As DataTable In dataSet.Tables
            i += 1
            list.Add(table.TableName)
        Next table
        ' Sorting only orders the list; the table is later looked up by name, so the order does
        ' not matter.
        list.Sort()

        Me.ToolStripComboBoxTables.ComboBox.DataSource = list

        Me.WindowState = Windows.Forms.FormWindowState.Maximized

    End Sub

    Private Sub FrmInternalTables_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _shown = True
        If ToolStripComboBoxTables.ComboBox.SelectedItem IsNot Nothing Then
            ToolStripComboBoxTables_SelectedIndexChanged(ToolStripComboBoxTables, EventArgs.Empty)
        End If
    End Sub

    Private Sub ToolStripComboBoxTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToolStripComboBoxTables.SelectedIndexChanged
        If _shown = False Then
            Exit Sub
        End If

        Dim tab As DataTable = _dataSet.Tables(ToolStripComboBoxTables.ComboBox.SelectedItem.ToString)

        DataGridView1.DataSource = tab
        Me.DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' Auto-sizing measures every cell, so it is skipped for 1000 rows or more.
        If tab.Rows.Count < 1000 Then
            DataGridView1.AutoResizeColumns()
            DataGridView1.AutoResizeRows()
        End If
    End Sub

    Private Sub ToolStripButtonExportToExcel_Click(sender As Object, e As EventArgs) Handles ToolStripButtonExportToExcel.Click
        ' Nothing to export until a table has been selected.
        If Me.DataGridView1.DataSource IsNot Nothing Then
            Try
                DataGridViewToExcel(DataGridView1, True)
            Catch ex As Exception
                MsgBox("Das Exportieren der Anzeige nach Excel hat nicht funktioniert." & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
            End Try
        End If

    End Sub
End Class
