Namespace Global.ixnoviaUniversal

    ''' <summary>
    ''' A DataGridView that can open a combo box cell's list with the first mouse click and can commit
    ''' the pending edit of the current row to its data source.
    ''' </summary>
    Public Class DataGridview
        Inherits System.Windows.Forms.DataGridView

        ''' <summary>When set, a click on a combo box cell starts editing and drops its list down at once.</summary>
        Public Property OpenCombosOnCellMouseClick As Boolean = False

        ''' <summary>Ends the cell edit and commits the current row's edit to the bound data.</summary>
        Public Sub AcceptChanges()
            Me.EndEdit()
            If Me.DataSource IsNot Nothing AndAlso Me.BindingContext IsNot Nothing Then
                Me.BindingContext(Me.DataSource, Me.DataMember).EndCurrentEdit()
            End If
        End Sub

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If Not OpenCombosOnCellMouseClick OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            If TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn AndAlso Not Me.Columns(e.ColumnIndex).ReadOnly Then
                Me.CurrentCell = Me.Rows(e.RowIndex).Cells(e.ColumnIndex)
                Me.BeginEdit(False)
                Dim combo As ComboBox = TryCast(Me.EditingControl, ComboBox)
                If combo IsNot Nothing Then combo.DroppedDown = True
            End If
        End Sub
    End Class
End Namespace
