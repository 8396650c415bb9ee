<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCreditors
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonNewCreditor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditCreditor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteCreditor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonImportCreditors = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxFilter = New System.Windows.Forms.ToolStripTextBox()
        Me.DataGridViewCreditors = New ixnoviaUniversal.DataGridview()
        Me.LabelNoCreditors = New System.Windows.Forms.Label()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExcelExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridViewCreditors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripButtonNewCreditor, Me.ToolStripButtonEditCreditor, Me.ToolStripButtonDeleteCreditor, Me.ToolStripSeparator2, Me.ToolStripButtonImportCreditors, Me.ToolStripSeparator3, Me.ToolStripButtonExcelExport, Me.ToolStripSeparator4, Me.ToolStripLabel2, Me.ToolStripTextBoxFilter})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(951, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(62, 36)
        Me.ToolStripLabel1.Text = "Kreditoren"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonNewCreditor
        '
        Me.ToolStripButtonNewCreditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNewCreditor.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonNewCreditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNewCreditor.Name = "ToolStripButtonNewCreditor"
        Me.ToolStripButtonNewCreditor.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonNewCreditor.Text = "ToolStripButton1"
        Me.ToolStripButtonNewCreditor.ToolTipText = "Neuen Kreditor anlegen"
        '
        'ToolStripButtonEditCreditor
        '
        Me.ToolStripButtonEditCreditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditCreditor.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditCreditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditCreditor.Name = "ToolStripButtonEditCreditor"
        Me.ToolStripButtonEditCreditor.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditCreditor.Text = "ToolStripButton1"
        Me.ToolStripButtonEditCreditor.ToolTipText = "Ausgewählten Kreditor bearbeiten"
        '
        'ToolStripButtonDeleteCreditor
        '
        Me.ToolStripButtonDeleteCreditor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteCreditor.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteCreditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteCreditor.Name = "ToolStripButtonDeleteCreditor"
        Me.ToolStripButtonDeleteCreditor.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteCreditor.Text = "ToolStripButton1"
        Me.ToolStripButtonDeleteCreditor.ToolTipText = "Ausgewählten Kreditor löschen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonImportCreditors
        '
        Me.ToolStripButtonImportCreditors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonImportCreditors.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonImportCreditors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonImportCreditors.Name = "ToolStripButtonImportCreditors"
        Me.ToolStripButtonImportCreditors.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonImportCreditors.Text = "ToolStripButton1"
        Me.ToolStripButtonImportCreditors.ToolTipText = "Kreditoren einmalig importieren"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(78, 36)
        Me.ToolStripLabel2.Text = "Suchen nach:"
        '
        'ToolStripTextBoxFilter
        '
        Me.ToolStripTextBoxFilter.Name = "ToolStripTextBoxFilter"
        Me.ToolStripTextBoxFilter.Size = New System.Drawing.Size(150, 39)
        '
        'DataGridViewCreditors
        '
        Me.DataGridViewCreditors.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewCreditors.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewCreditors.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewCreditors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCreditors.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewCreditors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewCreditors.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewCreditors.Name = "DataGridViewCreditors"
        Me.DataGridViewCreditors.OpenCombosOnCellMouseClick = True
        Me.DataGridViewCreditors.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCreditors.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewCreditors.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewCreditors.Size = New System.Drawing.Size(951, 636)
        Me.DataGridViewCreditors.TabIndex = 16
        '
        'LabelNoCreditors
        '
        Me.LabelNoCreditors.AutoSize = True
        Me.LabelNoCreditors.Location = New System.Drawing.Point(41, 70)
        Me.LabelNoCreditors.Name = "LabelNoCreditors"
        Me.LabelNoCreditors.Size = New System.Drawing.Size(232, 15)
        Me.LabelNoCreditors.TabIndex = 17
        Me.LabelNoCreditors.Text = "Es wurden noch keine Kreditoren angelegt."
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
        Me.ToolStripButtonExcelExport.ToolTipText = "Die Kreditoren nach Excel exportieren"
        '
        'frmCreditors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(951, 675)
        Me.Controls.Add(Me.LabelNoCreditors)
        Me.Controls.Add(Me.DataGridViewCreditors)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmCreditors"
        Me.Text = "frmCreditors"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridViewCreditors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButtonNewCreditor As ToolStripButton
    Friend WithEvents ToolStripButtonEditCreditor As ToolStripButton
    Friend WithEvents ToolStripButtonDeleteCreditor As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButtonImportCreditors As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripTextBoxFilter As ToolStripTextBox
    Friend WithEvents DataGridViewCreditors As ixnoviaUniversal.DataGridview
    Friend WithEvents LabelNoCreditors As Label
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripButtonExcelExport As ToolStripButton
End Class
