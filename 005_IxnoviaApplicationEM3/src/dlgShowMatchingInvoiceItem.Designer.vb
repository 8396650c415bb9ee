<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgShowMatchingInvoiceItem
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LabelBookingSet = New System.Windows.Forms.Label()
        Me.LabelInvoiceItem = New System.Windows.Forms.Label()
        Me.DataGridViewInvoiceItem = New System.Windows.Forms.DataGridView()
        Me.LabelBookingRule = New System.Windows.Forms.Label()
        Me.DataGridViewBookingRule = New System.Windows.Forms.DataGridView()
        Me.OK_Button = New System.Windows.Forms.Button()
        CType(Me.DataGridViewInvoiceItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewBookingRule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelBookingSet
        '
        Me.LabelBookingSet.Location = New System.Drawing.Point(12, 9)
        Me.LabelBookingSet.Name = "LabelBookingSet"
        Me.LabelBookingSet.Size = New System.Drawing.Size(860, 36)
        Me.LabelBookingSet.TabIndex = 0
        '
        'LabelInvoiceItem
        '
        Me.LabelInvoiceItem.Location = New System.Drawing.Point(12, 48)
        Me.LabelInvoiceItem.Name = "LabelInvoiceItem"
        Me.LabelInvoiceItem.Size = New System.Drawing.Size(860, 18)
        Me.LabelInvoiceItem.TabIndex = 1
        Me.LabelInvoiceItem.Text = "Zugehöriger Rechnungsposten:"
        '
        'DataGridViewInvoiceItem
        '
        Me.DataGridViewInvoiceItem.AllowUserToAddRows = False
        Me.DataGridViewInvoiceItem.AllowUserToDeleteRows = False
        Me.DataGridViewInvoiceItem.Location = New System.Drawing.Point(12, 68)
        Me.DataGridViewInvoiceItem.Name = "DataGridViewInvoiceItem"
        Me.DataGridViewInvoiceItem.ReadOnly = True
        Me.DataGridViewInvoiceItem.Size = New System.Drawing.Size(860, 110)
        Me.DataGridViewInvoiceItem.TabIndex = 2
        '
        'LabelBookingRule
        '
        Me.LabelBookingRule.Location = New System.Drawing.Point(12, 186)
        Me.LabelBookingRule.Name = "LabelBookingRule"
        Me.LabelBookingRule.Size = New System.Drawing.Size(860, 18)
        Me.LabelBookingRule.TabIndex = 3
        Me.LabelBookingRule.Text = "Angewendete Buchungsregel:"
        '
        'DataGridViewBookingRule
        '
        Me.DataGridViewBookingRule.AllowUserToAddRows = False
        Me.DataGridViewBookingRule.AllowUserToDeleteRows = False
        Me.DataGridViewBookingRule.Location = New System.Drawing.Point(12, 206)
        Me.DataGridViewBookingRule.Name = "DataGridViewBookingRule"
        Me.DataGridViewBookingRule.ReadOnly = True
        Me.DataGridViewBookingRule.Size = New System.Drawing.Size(860, 110)
        Me.DataGridViewBookingRule.TabIndex = 4
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(797, 326)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 5
        Me.OK_Button.Text = "OK"
        '
        'dlgShowMatchingInvoiceItem
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(884, 361)
        Me.Controls.Add(Me.LabelBookingSet)
        Me.Controls.Add(Me.LabelInvoiceItem)
        Me.Controls.Add(Me.DataGridViewInvoiceItem)
        Me.Controls.Add(Me.LabelBookingRule)
        Me.Controls.Add(Me.DataGridViewBookingRule)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgShowMatchingInvoiceItem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Herkunft des Buchungssatzes"
        CType(Me.DataGridViewInvoiceItem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewBookingRule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelBookingSet As System.Windows.Forms.Label
    Friend WithEvents LabelInvoiceItem As System.Windows.Forms.Label
    Friend WithEvents DataGridViewInvoiceItem As System.Windows.Forms.DataGridView
    Friend WithEvents LabelBookingRule As System.Windows.Forms.Label
    Friend WithEvents DataGridViewBookingRule As System.Windows.Forms.DataGridView
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
