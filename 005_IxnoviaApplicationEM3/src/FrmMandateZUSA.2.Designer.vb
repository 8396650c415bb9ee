Partial Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonConvert As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonFilterError As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabelFilter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBoxFilter As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButtonMenue As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripButtonAssignCreditors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ButtonStatus As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelControlSumOK As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelControlSumAll As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelAllInvoices As System.Windows.Forms.Label
    Friend WithEvents LabelShownInvoices As System.Windows.Forms.Label
    Friend WithEvents ToolStripButtonDeleteFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonShowHideAllInvoiceData As ToolStripMenuItem
    Friend WithEvents ToolStripButtonShowInvoiceVoucher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonDeleteInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonCompleteInvoicesManually As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonBookSelectedInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonExportSelectedInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabelBookingPeriod As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripComboBoxTimePeriod As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripButtonRemoveLogicalErrors As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripButtonLogAsTextFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonLogAsPdfFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButtonUndoBooking As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridViewZUSA As ixnoviaUniversal.DataGridview
End Class
