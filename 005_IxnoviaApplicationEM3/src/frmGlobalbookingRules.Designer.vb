<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalbookingRules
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
        Me.SplitContainerGlobalBookingRules = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewInvoiceFormats = New ixnoviaUniversal.DataGridview()
        Me.ToolStripGlobalBookingRulesInvoiceFormats = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelInvoiceFormats = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonEditInvoiceFormat = New System.Windows.Forms.ToolStripButton()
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
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonImportRules = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonExportRules = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExcelExport = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainerGlobalBookingRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerGlobalBookingRules.Panel1.SuspendLayout()
        Me.SplitContainerGlobalBookingRules.Panel2.SuspendLayout()
        Me.SplitContainerGlobalBookingRules.SuspendLayout()
        CType(Me.DataGridViewInvoiceFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripGlobalBookingRulesInvoiceFormats.SuspendLayout()
        CType(Me.DataGridviewBookingRules, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripGlobalBookingRulesBookingRules.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerGlobalBookingRules
        '
        Me.SplitContainerGlobalBookingRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerGlobalBookingRules.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerGlobalBookingRules.Name = "SplitContainerGlobalBookingRules"
        Me.SplitContainerGlobalBookingRules.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerGlobalBookingRules.Panel1
        '
        Me.SplitContainerGlobalBookingRules.Panel1.Controls.Add(Me.DataGridViewInvoiceFormats)
        Me.SplitContainerGlobalBookingRules.Panel1.Controls.Add(Me.ToolStripGlobalBookingRulesInvoiceFormats)
        '
        'SplitContainerGlobalBookingRules.Panel2
        '
        Me.SplitContainerGlobalBookingRules.Panel2.Controls.Add(Me.LabelNoBookingRules)
        Me.SplitContainerGlobalBookingRules.Panel2.Controls.Add(Me.DataGridviewBookingRules)
        Me.SplitContainerGlobalBookingRules.Panel2.Controls.Add(Me.ToolStripGlobalBookingRulesBookingRules)
        Me.SplitContainerGlobalBookingRules.Size = New System.Drawing.Size(1019, 652)
        Me.SplitContainerGlobalBookingRules.SplitterDistance = 257
        Me.SplitContainerGlobalBookingRules.TabIndex = 0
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
        Me.DataGridViewInvoiceFormats.Size = New System.Drawing.Size(1019, 218)
        Me.DataGridViewInvoiceFormats.TabIndex = 15
        '
        'ToolStripGlobalBookingRulesInvoiceFormats
        '
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripGlobalBookingRulesInvoiceFormats.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelInvoiceFormats, Me.ToolStripSeparator3, Me.ToolStripButtonEditInvoiceFormat})
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Name = "ToolStripGlobalBookingRulesInvoiceFormats"
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Size = New System.Drawing.Size(1019, 39)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.TabIndex = 0
        Me.ToolStripGlobalBookingRulesInvoiceFormats.Text = "ToolStrip1"
        '
        'ToolStripLabelInvoiceFormats
        '
        Me.ToolStripLabelInvoiceFormats.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabelInvoiceFormats.Name = "ToolStripLabelInvoiceFormats"
        Me.ToolStripLabelInvoiceFormats.Size = New System.Drawing.Size(108, 36)
        Me.ToolStripLabelInvoiceFormats.Text = "Rechnungsformate"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonEditInvoiceFormat
        '
        Me.ToolStripButtonEditInvoiceFormat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditInvoiceFormat.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditInvoiceFormat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditInvoiceFormat.Name = "ToolStripButtonEditInvoiceFormat"
        Me.ToolStripButtonEditInvoiceFormat.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditInvoiceFormat.Text = "Rechnungsformat bearbeiten"
        '
        'LabelNoBookingRules
        '
        Me.LabelNoBookingRules.AutoSize = True
        Me.LabelNoBookingRules.Location = New System.Drawing.Point(33, 69)
        Me.LabelNoBookingRules.Name = "LabelNoBookingRules"
        Me.LabelNoBookingRules.Size = New System.Drawing.Size(260, 15)
        Me.LabelNoBookingRules.TabIndex = 17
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
        Me.DataGridviewBookingRules.Size = New System.Drawing.Size(1019, 352)
        Me.DataGridviewBookingRules.TabIndex = 16
        '
        'ToolStripGlobalBookingRulesBookingRules
        '
        Me.ToolStripGlobalBookingRulesBookingRules.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripGlobalBookingRulesBookingRules.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelBookingRules, Me.ToolStripSeparator1, Me.ToolStripButtonCreateBookingRule, Me.ToolStripButtonEditBookingRule, Me.ToolStripButtonDeleteBookingRule, Me.ToolStripLabelDisplayedInvoiceFormat, Me.ToolStripSeparator2, Me.ToolStripButtonCopyRule, Me.ToolStripSeparator4, Me.ToolStripButtonImportRules, Me.ToolStripButtonExportRules, Me.ToolStripSeparator5, Me.ToolStripButtonExcelExport})
        Me.ToolStripGlobalBookingRulesBookingRules.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripGlobalBookingRulesBookingRules.Name = "ToolStripGlobalBookingRulesBookingRules"
        Me.ToolStripGlobalBookingRulesBookingRules.Size = New System.Drawing.Size(1019, 39)
        Me.ToolStripGlobalBookingRulesBookingRules.TabIndex = 0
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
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
        'frmGlobalbookingRules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1019, 652)
        Me.Controls.Add(Me.SplitContainerGlobalBookingRules)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmGlobalbookingRules"
        Me.Text = "frmGlobalbookingRules"
        Me.SplitContainerGlobalBookingRules.Panel1.ResumeLayout(False)
        Me.SplitContainerGlobalBookingRules.Panel1.PerformLayout()
        Me.SplitContainerGlobalBookingRules.Panel2.ResumeLayout(False)
        Me.SplitContainerGlobalBookingRules.Panel2.PerformLayout()
        CType(Me.SplitContainerGlobalBookingRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerGlobalBookingRules.ResumeLayout(False)
        CType(Me.DataGridViewInvoiceFormats, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripGlobalBookingRulesInvoiceFormats.ResumeLayout(False)
        Me.ToolStripGlobalBookingRulesInvoiceFormats.PerformLayout()
        CType(Me.DataGridviewBookingRules, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripGlobalBookingRulesBookingRules.ResumeLayout(False)
        Me.ToolStripGlobalBookingRulesBookingRules.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainerGlobalBookingRules As SplitContainer
    Friend WithEvents ToolStripGlobalBookingRulesInvoiceFormats As ToolStrip
    Friend WithEvents ToolStripLabelInvoiceFormats As ToolStripLabel
    Friend WithEvents ToolStripGlobalBookingRulesBookingRules As ToolStrip
    Friend WithEvents ToolStripLabelBookingRules As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButtonCreateBookingRule As ToolStripButton
    Friend WithEvents ToolStripButtonEditBookingRule As ToolStripButton
    Friend WithEvents ToolStripButtonDeleteBookingRule As ToolStripButton
    Friend WithEvents ToolStripLabelDisplayedInvoiceFormat As ToolStripLabel
    Friend WithEvents DataGridViewInvoiceFormats As ixnoviaUniversal.DataGridview
    Friend WithEvents DataGridviewBookingRules As ixnoviaUniversal.DataGridview
    Friend WithEvents LabelNoBookingRules As Label
    Friend WithEvents ToolStripButtonCopyRule As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripButtonEditInvoiceFormat As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripButtonImportRules As ToolStripButton
    Friend WithEvents ToolStripButtonExportRules As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripButtonExcelExport As ToolStripButton
End Class
