Imports System.ComponentModel
Imports EM3.V2.Base
Imports Ixnovia.Framework.Archive.V1.MultiArchiveManagement

Partial Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the grid after a split invoice is added and locks that invoice's extra rows. Only
    ''' ZUSA mode does this.
    ''' </summary>
    Private Sub _logicObject_SplitInvoiceWasAdded() Handles _logicObject.SplitInvoiceWasAdded
        If Me.DataGridView1 Is Nothing Then Return

        Select Case _mode
            Case Mandate.Modes.ZUSA

                Dim e = CType(_logicObject, MandateLambdaFiles)
                Dim index = CurrencyManager1.Position
                ' The position and invoice ID are read before the reset, because rebinding
                ' replaces the grid rows and the current row.
                Dim CurrentInvoiceID As Integer = CType(DataGridView1.CurrentRow.Cells("InvoiceID").Value, Integer)
                Dim Filter = Function(currentGridRow) CType(CType(currentGridRow, DataGridViewRow).Cells("InvoiceID").Value, Integer) = CurrentInvoiceID
                ResetDataGrid()
                ResetBindingSource()
                CurrencyManager1.Position = index

                'Check if the DataSource is null
                If CType(DataGridView1.DataSource, DataView) Is Nothing Then
                    Return
                End If

                'Check if the Datasource contains the invoice ID
                If CType(DataGridView1.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Filter), DataGridViewRow) IsNot Nothing Then
                    'Select the all Rows from the same Invoice ID but skip the first one because it is the actual invoice
                    For Each dataRow As DataGridViewRow In DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Filter).Skip(1)
                        ' Every row of the invoice after its first is shown light blue and made
                        ' read-only. The first row stays editable.
                        dataRow.DefaultCellStyle.ForeColor = Color.LightBlue
                        dataRow.ReadOnly = True
                    Next
                End If

        End Select

    End Sub

End Class
