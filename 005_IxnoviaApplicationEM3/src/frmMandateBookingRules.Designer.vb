<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMandateBookingRules
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewInvoiceFormats = New ixnoviaUniversal.DataGridview()
        Me.ToolStripGlobalBookingRulesInvoiceFormats = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelInvoiceFormats = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.LabelNoBookingRules = New System.Windows.Forms.Label()
        Me.DataGridviewBookingRules = New ixnoviaUniversal.DataGridview()
        Me.ToolStripGlobalBookingRulesBookingRules = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelBookingRules = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCreateBookingRule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditBookingRule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteBookingRule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelDisplayedInvoiceFormat = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCopyRule = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonImportRules = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonExportRules = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExcelExport = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewInvoiceFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripGlobalBookingRulesInvoiceFormats.SuspendLayout()
        CType(Me.DataGridviewBookingRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripGlobalBookingRulesBookingRules.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewInvoiceFormats)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStripGlobalBookingRulesInvoiceFormats)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelNoBookingRules)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridviewBookingRules)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStripGlobalBookingRulesBookingRules)
        Me.SplitContainer1.Size = New System.Drawing.Size(956, 588)
        Me.SplitContainer1.SplitterDistance = 171
        Me.SplitContainer1.TabIndex = 0
        '
        'DataGridViewInvoiceFormats
        '
        Me.DataGridViewInvoiceFormats.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewInvoiceFormats.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewInvoiceFormats.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewInvoiceFormats.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewInvoiceFormats.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewInvoiceFormats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewInvoiceFormats.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewInvoiceFormats.Name = "DataGridViewInvoiceFormats"
        Me.DataGridViewInvoiceFormats.OpenCombosOnCellMouseClick = True
        Me.DataGridViewInvoiceFormats.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewInvoiceFormats.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewInvoiceFormats.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewInvoiceFormats.Size = New System.Drawing.Size(956, 132)
        Me.DataGridViewInvoiceFormats.TabIndex = 16
        '
        'ToolStripGlobalBookingRulesInvoiceFormats
        '
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripGlobalBookingRulesInvoiceFormats.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelInvoiceFormats, Me.ToolStripButton1})
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Name = "ToolStripGlobalBookingRulesInvoiceFormats"
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Size = New System.Drawing.Size(956, 39)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.TabIndex = 1
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Text = "ToolStrip1"
        '
        'ToolStripLabelInvoiceFormats
        '
        Me.ToolStripLabelInvoiceFormats.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabelInvoiceFormats.Name = "ToolStripLabelInvoiceFormats"
        Me.ToolStripLabelInvoiceFormats.Size = New System.Drawing.Size(108, 36)
        Me.ToolStripLabelInvoiceFormats.Text = "Rechnungsformate"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.Leer_32
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'LabelNoBookingRules
        '
        Me.LabelNoBookingRules.AutoSize = True
        Me.LabelNoBookingRules.Location = New System.Drawing.Point(27, 61)
        Me.LabelNoBookingRules.Name = "LabelNoBookingRules"
        Me.LabelNoBookingRules.Size = New System.Drawing.Size(260, 15)
        Me.LabelNoBookingRules.TabIndex = 18
        Me.LabelNoBookingRules.Text = "Es wurden noch keine Buchungsregeln angelegt"
        '
        'DataGridviewBookingRules
        '
        Me.DataGridviewBookingRules.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridviewBookingRules.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridviewBookingRules.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridviewBookingRules.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridviewBookingRules.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridviewBookingRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridviewBookingRules.Location = New System.Drawing.Point(0, 39)
        Me.DataGridviewBookingRules.Name = "DataGridviewBookingRules"
        Me.DataGridviewBookingRules.OpenCombosOnCellMouseClick = True
        Me.DataGridviewBookingRules.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridviewBookingRules.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridviewBookingRules.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridviewBookingRules.Size = New System.Drawing.Size(956, 374)
        Me.DataGridviewBookingRules.TabIndex = 17
        '
        'ToolStripGlobalBookingRulesBookingRules
        '
        Me.ToolStripGlobalBookingRulesBookingRules.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripGlobalBookingRulesBookingRules.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelBookingRules, Me.ToolStripSeparator1, Me.ToolStripButtonCreateBookingRule, Me.ToolStripButtonEditBookingRule, Me.ToolStripButtonDeleteBookingRule, Me.ToolStripLabelDisplayedInvoiceFormat, Me.ToolStripSeparator2, Me.ToolStripButtonCopyRule, Me.ToolStripSeparator3, Me.ToolStripButtonImportRules, Me.ToolStripButtonExportRules, Me.ToolStripSeparator4, Me.ToolStripButtonExcelExport})
        Me.ToolStripGlobalBookingRulesBookingRules.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripGlobalBookingRulesBookingRules.Name = "ToolStripGlobalBookingRulesBookingRules"
        Me.ToolStripGlobalBookingRulesBookingRules.Size = New System.Drawing.Size(956, 39)
        Me.ToolStripGlobalBookingRulesBookingRules.TabIndex = 1
        Me.ToolStripGlobalBookingRulesBookingRules.Text = "ToolStrip1"
        '
        'ToolStripLabelBookingRules
        '
        Me.ToolStripLabelBookingRules.Name = "ToolStripLabelBookingRules"
        Me.ToolStripLabelBookingRules.Size = New System.Drawing.Size(93, 36)
        Me.ToolStripLabelBookingRules.Text = "Buchungsregeln"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonCreateBookingRule
        '
        Me.ToolStripButtonCreateBookingRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCreateBookingRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonCreateBookingRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCreateBookingRule.Name = "ToolStripButtonCreateBookingRule"
        Me.ToolStripButtonCreateBookingRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonCreateBookingRule.Text = "ToolStripButton1"
        Me.ToolStripButtonCreateBookingRule.ToolTipText = "Neue Buchungsregel anlegen"
        '
        'ToolStripButtonEditBookingRule
        '
        Me.ToolStripButtonEditBookingRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditBookingRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditBookingRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditBookingRule.Name = "ToolStripButtonEditBookingRule"
        Me.ToolStripButtonEditBookingRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditBookingRule.Text = "ToolStripButton2"
        Me.ToolStripButtonEditBookingRule.ToolTipText = "Ausgewählte Buchungsregel ändern"
        '
        'ToolStripButtonDeleteBookingRule
        '
        Me.ToolStripButtonDeleteBookingRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteBookingRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteBookingRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteBookingRule.Name = "ToolStripButtonDeleteBookingRule"
        Me.ToolStripButtonDeleteBookingRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteBookingRule.Text = "ToolStripButton3"
        Me.ToolStripButtonDeleteBookingRule.ToolTipText = "Ausgewählte Buchungsregel löschen"
        '
        'ToolStripLabelDisplayedInvoiceFormat
        '
        Me.ToolStripLabelDisplayedInvoiceFormat.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelDisplayedInvoiceFormat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabelDisplayedInvoiceFormat.Name = "ToolStripLabelDisplayedInvoiceFormat"
        Me.ToolStripLabelDisplayedInvoiceFormat.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripLabelDisplayedInvoiceFormat.Size = New System.Drawing.Size(193, 36)
        Me.ToolStripLabelDisplayedInvoiceFormat.Text = "<angezeigtes Rechnungsformat>"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonCopyRule
        '
        Me.ToolStripButtonCopyRule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCopyRule.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonCopyRule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCopyRule.Name = "ToolStripButtonCopyRule"
        Me.ToolStripButtonCopyRule.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonCopyRule.Text = "ToolStripButton1"
        Me.ToolStripButtonCopyRule.ToolTipText = "Die ausgewählte Buchungsregel kopieren"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonImportRules
        '
        Me.ToolStripButtonImportRules.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonImportRules.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonImportRules.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonImportRules.Name = "ToolStripButtonImportRules"
        Me.ToolStripButtonImportRules.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonImportRules.Text = "ToolStripButton2"
        Me.ToolStripButtonImportRules.ToolTipText = "Buchungsregeln importieren"
        '
        'ToolStripButtonExportRules
        '
        Me.ToolStripButtonExportRules.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExportRules.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExportRules.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExportRules.Name = "ToolStripButtonExportRules"
        Me.ToolStripButtonExportRules.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExportRules.Text = "ToolStripButton2"
        Me.ToolStripButtonExportRules.ToolTipText = "Buchungsregeln exportieren"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonExcelExport
        '
        Me.ToolStripButtonExcelExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExcelExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExcelExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExcelExport.Name = "ToolStripButtonExcelExport"
        Me.ToolStripButtonExcelExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExcelExport.Text = "ToolStripButton1"
        Me.ToolStripButtonExcelExport.ToolTipText = "Die Buchungsregeln nach Excel exportieren"
        '
        'frmMandateBookingRules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(956, 588)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmMandateBookingRules"
        Me.Text = "frmMandateBookingRules"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewInvoiceFormats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripGlobalBookingRulesInvoiceFormats.ResumeLayout(False)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.PerformLayout()
        CType(Me.DataGridviewBookingRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripGlobalBookingRulesBookingRules.ResumeLayout(False)
        Me.ToolStripGlobalBookingRulesBookingRules.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripGlobalBookingRulesInvoiceFormats As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabelInvoiceFormats As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewInvoiceFormats As ixnoviaUniversal.DataGridview
    Friend WithEvents ToolStripGlobalBookingRulesBookingRules As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabelBookingRules As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonCreateBookingRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonEditBookingRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDeleteBookingRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabelDisplayedInvoiceFormat As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonCopyRule As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridviewBookingRules As ixnoviaUniversal.DataGridview
    Friend WithEvents LabelNoBookingRules As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonImportRules As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonExportRules As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExcelExport As System.Windows.Forms.ToolStripButton
End Class
