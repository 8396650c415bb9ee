<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMandateImports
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LabelNoImports = New System.Windows.Forms.Label()
        Me.DataGridViewMandateImports = New ixnoviaUniversal.DataGridview()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonNewImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteImport = New System.Windows.Forms.ToolStripButton()
        Me.TextBoxImportInfo = New System.Windows.Forms.TextBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelImportInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewMandateImports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelNoImports)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewMandateImports)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxImportInfo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1025, 624)
        Me.SplitContainer1.SplitterDistance = 341
        Me.SplitContainer1.TabIndex = 0
        '
        'LabelNoImports
        '
        Me.LabelNoImports.AutoSize = True
        Me.LabelNoImports.Location = New System.Drawing.Point(39, 67)
        Me.LabelNoImports.Name = "LabelNoImports"
        Me.LabelNoImports.Size = New System.Drawing.Size(219, 15)
        Me.LabelNoImports.TabIndex = 17
        Me.LabelNoImports.Text = "Es wurden noch keine Importe angelegt."
        '
        'DataGridViewMandateImports
        '
        Me.DataGridViewMandateImports.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewMandateImports.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewMandateImports.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewMandateImports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewMandateImports.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewMandateImports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewMandateImports.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewMandateImports.Name = "DataGridViewMandateImports"
        Me.DataGridViewMandateImports.OpenCombosOnCellMouseClick = True
        Me.DataGridViewMandateImports.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewMandateImports.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewMandateImports.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewMandateImports.Size = New System.Drawing.Size(1025, 302)
        Me.DataGridViewMandateImports.TabIndex = 16
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripButtonNewImport, Me.ToolStripButtonEditImport, Me.ToolStripButtonDeleteImport})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1025, 39)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(43, 36)
        Me.ToolStripLabel1.Text = "Import"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonNewImport
        '
        Me.ToolStripButtonNewImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNewImport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonNewImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNewImport.Name = "ToolStripButtonNewImport"
        Me.ToolStripButtonNewImport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonNewImport.Text = "ToolStripButton1"
        Me.ToolStripButtonNewImport.ToolTipText = "Neuen Import anlegen"
        '
        'ToolStripButtonEditImport
        '
        Me.ToolStripButtonEditImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditImport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditImport.Name = "ToolStripButtonEditImport"
        Me.ToolStripButtonEditImport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditImport.Text = "ToolStripButton1"
        Me.ToolStripButtonEditImport.ToolTipText = "Ausgewählten Import bearbeiten"
        '
        'ToolStripButtonDeleteImport
        '
        Me.ToolStripButtonDeleteImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteImport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteImport.Name = "ToolStripButtonDeleteImport"
        Me.ToolStripButtonDeleteImport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteImport.Text = "ToolStripButton1"
        Me.ToolStripButtonDeleteImport.ToolTipText = "Ausgewählten Import löschen"
        '
        'TextBoxImportInfo
        '
        Me.TextBoxImportInfo.BackColor = System.Drawing.SystemColors.Control
        Me.TextBoxImportInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxImportInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxImportInfo.Location = New System.Drawing.Point(0, 39)
        Me.TextBoxImportInfo.Multiline = True
        Me.TextBoxImportInfo.Name = "TextBoxImportInfo"
        Me.TextBoxImportInfo.ReadOnly = True
        Me.TextBoxImportInfo.Size = New System.Drawing.Size(1025, 240)
        Me.TextBoxImportInfo.TabIndex = 1
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripLabelImportInfo, Me.ToolStripButton1})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(1025, 39)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(154, 36)
        Me.ToolStripLabel2.Text = "Informationen zum Import: "
        '
        'ToolStripLabelImportInfo
        '
        Me.ToolStripLabelImportInfo.Name = "ToolStripLabelImportInfo"
        Me.ToolStripLabelImportInfo.Size = New System.Drawing.Size(28, 36)
        Me.ToolStripLabelImportInfo.Text = "XXX"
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
        'frmMandateImports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1025, 624)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmMandateImports"
        Me.Text = "frmMandateImports"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewMandateImports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButtonNewImport As ToolStripButton
    Friend WithEvents ToolStripButtonEditImport As ToolStripButton
    Friend WithEvents ToolStripButtonDeleteImport As ToolStripButton
    Friend WithEvents DataGridViewMandateImports As ixnoviaUniversal.DataGridview
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripLabelImportInfo As ToolStripLabel
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents TextBoxImportInfo As TextBox
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents LabelNoImports As Label
End Class
