<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMappingTables
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LabelNoTables = New System.Windows.Forms.Label()
        Me.DataGridViewTables = New ixnoviaUniversal.DataGridview()
        Me.ToolStripTables = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonCreateTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteTable = New System.Windows.Forms.ToolStripButton()
        Me.LabelNoValues = New System.Windows.Forms.Label()
        Me.DataGridViewValues = New ixnoviaUniversal.DataGridview()
        Me.ToolStripValues = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonImportValues = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonExportValues = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelCurrentTable = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripTables.SuspendLayout()
        CType(Me.DataGridViewValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelNoTables)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewTables)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStripTables)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelNoValues)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridViewValues)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStripValues)
        Me.SplitContainer1.Size = New System.Drawing.Size(933, 519)
        Me.SplitContainer1.SplitterDistance = 204
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 0
        '
        'LabelNoTables
        '
        Me.LabelNoTables.AutoSize = True
        Me.LabelNoTables.Location = New System.Drawing.Point(321, 95)
        Me.LabelNoTables.Name = "LabelNoTables"
        Me.LabelNoTables.Size = New System.Drawing.Size(255, 15)
        Me.LabelNoTables.TabIndex = 20
        Me.LabelNoTables.Text = "Es wurden noch keine Umsetztabellen angelegt"
        '
        'DataGridViewTables
        '
        Me.DataGridViewTables.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewTables.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewTables.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTables.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewTables.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewTables.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DataGridViewTables.Name = "DataGridViewTables"
        Me.DataGridViewTables.OpenCombosOnCellMouseClick = True
        Me.DataGridViewTables.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTables.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewTables.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTables.Size = New System.Drawing.Size(933, 165)
        Me.DataGridViewTables.TabIndex = 17
        '
        'ToolStripTables
        '
        Me.ToolStripTables.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripTables.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButtonCreateTable, Me.ToolStripButtonEditTable, Me.ToolStripButtonDeleteTable})
        Me.ToolStripTables.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripTables.Name = "ToolStripTables"
        Me.ToolStripTables.Size = New System.Drawing.Size(933, 39)
        Me.ToolStripTables.TabIndex = 0
        Me.ToolStripTables.Text = "ToolStripTables"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(88, 36)
        Me.ToolStripLabel1.Text = "Umsetztabellen"
        '
        'ToolStripButtonCreateTable
        '
        Me.ToolStripButtonCreateTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonCreateTable.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonCreateTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonCreateTable.Name = "ToolStripButtonCreateTable"
        Me.ToolStripButtonCreateTable.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonCreateTable.Text = "ToolStripButton1"
        Me.ToolStripButtonCreateTable.ToolTipText = "Neue Umsetztabelle anlegen"
        '
        'ToolStripButtonEditTable
        '
        Me.ToolStripButtonEditTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditTable.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditTable.Name = "ToolStripButtonEditTable"
        Me.ToolStripButtonEditTable.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditTable.Text = "ToolStripButton2"
        Me.ToolStripButtonEditTable.ToolTipText = "Ausgewählte Umsetztabelle ändern"
        '
        'ToolStripButtonDeleteTable
        '
        Me.ToolStripButtonDeleteTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteTable.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteTable.Name = "ToolStripButtonDeleteTable"
        Me.ToolStripButtonDeleteTable.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteTable.Text = "ToolStripButton3"
        Me.ToolStripButtonDeleteTable.ToolTipText = "Ausgewählte Umsetztabelle löschen"
        '
        'LabelNoValues
        '
        Me.LabelNoValues.AutoSize = True
        Me.LabelNoValues.Location = New System.Drawing.Point(336, 148)
        Me.LabelNoValues.Name = "LabelNoValues"
        Me.LabelNoValues.Size = New System.Drawing.Size(291, 15)
        Me.LabelNoValues.TabIndex = 19
        Me.LabelNoValues.Text = "Es wurden noch keine umzusetzenden Werte angelegt"
        '
        'DataGridViewValues
        '
        Me.DataGridViewValues.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewValues.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewValues.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewValues.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewValues.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewValues.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.DataGridViewValues.Name = "DataGridViewValues"
        Me.DataGridViewValues.OpenCombosOnCellMouseClick = True
        Me.DataGridViewValues.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewValues.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewValues.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewValues.Size = New System.Drawing.Size(933, 271)
        Me.DataGridViewValues.TabIndex = 17
        '
        'ToolStripValues
        '
        Me.ToolStripValues.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripValues.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator1, Me.ToolStripButtonImportValues, Me.ToolStripButtonExportValues, Me.ToolStripLabelCurrentTable})
        Me.ToolStripValues.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripValues.Name = "ToolStripValues"
        Me.ToolStripValues.Size = New System.Drawing.Size(933, 39)
        Me.ToolStripValues.TabIndex = 0
        Me.ToolStripValues.Text = "ToolStripValues"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(38, 36)
        Me.ToolStripLabel2.Text = "Werte"
        '
        'ToolStripButtonImportValues
        '
        Me.ToolStripButtonImportValues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonImportValues.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonImportValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonImportValues.Name = "ToolStripButtonImportValues"
        Me.ToolStripButtonImportValues.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonImportValues.Text = "ToolStripButton2"
        Me.ToolStripButtonImportValues.ToolTipText = "Umsetztabelle importieren"
        '
        'ToolStripButtonExportValues
        '
        Me.ToolStripButtonExportValues.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExportValues.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExportValues.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExportValues.Name = "ToolStripButtonExportValues"
        Me.ToolStripButtonExportValues.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExportValues.Text = "ToolStripButton2"
        Me.ToolStripButtonExportValues.ToolTipText = "Umsetztabelle exportieren"
        '
        'ToolStripLabelCurrentTable
        '
        Me.ToolStripLabelCurrentTable.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelCurrentTable.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabelCurrentTable.Name = "ToolStripLabelCurrentTable"
        Me.ToolStripLabelCurrentTable.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStripLabelCurrentTable.Size = New System.Drawing.Size(110, 36)
        Me.ToolStripLabelCurrentTable.Text = "<aktuelle Tabelle>"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'frmMappingTables
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 519)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmMappingTables"
        Me.Text = "frmMappingTables"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripTables.ResumeLayout(False)
        Me.ToolStripTables.PerformLayout()
        CType(Me.DataGridViewValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripValues.ResumeLayout(False)
        Me.ToolStripValues.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ToolStripTables As ToolStrip
    Friend WithEvents ToolStripValues As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents DataGridViewTables As ixnoviaUniversal.DataGridview
    Friend WithEvents DataGridViewValues As ixnoviaUniversal.DataGridview
    Friend WithEvents ToolStripButtonCreateTable As ToolStripButton
    Friend WithEvents ToolStripButtonEditTable As ToolStripButton
    Friend WithEvents ToolStripButtonDeleteTable As ToolStripButton
    Friend WithEvents ToolStripButtonImportValues As ToolStripButton
    Friend WithEvents ToolStripButtonExportValues As ToolStripButton
    Friend WithEvents ToolStripLabelCurrentTable As ToolStripLabel
    Friend WithEvents LabelNoTables As Label
    Friend WithEvents LabelNoValues As Label
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
End Class
