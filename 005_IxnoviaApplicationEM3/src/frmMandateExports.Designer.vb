<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMandateExports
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
        Me.LabelNoExports = New System.Windows.Forms.Label()
        Me.DataGridViewMandateExports = New ixnoviaUniversal.DataGridview()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonNewExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteExport = New System.Windows.Forms.ToolStripButton()
        Me.TextBoxExportInfo = New System.Windows.Forms.TextBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelExportInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewMandateExports, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelNoExports)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewMandateExports)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBoxExportInfo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer1.Size = New System.Drawing.Size(892, 625)
        Me.SplitContainer1.SplitterDistance = 297
        Me.SplitContainer1.TabIndex = 0
        '
        'LabelNoExports
        '
        Me.LabelNoExports.AutoSize = True
        Me.LabelNoExports.Location = New System.Drawing.Point(22, 59)
        Me.LabelNoExports.Name = "LabelNoExports"
        Me.LabelNoExports.Size = New System.Drawing.Size(216, 15)
        Me.LabelNoExports.TabIndex = 18
        Me.LabelNoExports.Text = "Es wurden noch keine Exporte angelegt."
        '
        'DataGridViewMandateExports
        '
        Me.DataGridViewMandateExports.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewMandateExports.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewMandateExports.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewMandateExports.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewMandateExports.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewMandateExports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewMandateExports.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewMandateExports.Name = "DataGridViewMandateExports"
        Me.DataGridViewMandateExports.OpenCombosOnCellMouseClick = True
        Me.DataGridViewMandateExports.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewMandateExports.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewMandateExports.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewMandateExports.Size = New System.Drawing.Size(892, 258)
        Me.DataGridViewMandateExports.TabIndex = 17
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripButtonNewExport, Me.ToolStripButtonEditExport, Me.ToolStripButtonDeleteExport})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(892, 39)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(40, 36)
        Me.ToolStripLabel1.Text = "Export"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonNewExport
        '
        Me.ToolStripButtonNewExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNewExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonNewExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNewExport.Name = "ToolStripButtonNewExport"
        Me.ToolStripButtonNewExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonNewExport.Text = "ToolStripButton1"
        Me.ToolStripButtonNewExport.ToolTipText = "Neuen Export anlegen"
        '
        'ToolStripButtonEditExport
        '
        Me.ToolStripButtonEditExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditExport.Name = "ToolStripButtonEditExport"
        Me.ToolStripButtonEditExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonEditExport.Text = "ToolStripButton1"
        Me.ToolStripButtonEditExport.ToolTipText = "Ausgewählten Export bearbeiten"
        '
        'ToolStripButtonDeleteExport
        '
        Me.ToolStripButtonDeleteExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteExport.Name = "ToolStripButtonDeleteExport"
        Me.ToolStripButtonDeleteExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteExport.Text = "ToolStripButton1"
        Me.ToolStripButtonDeleteExport.ToolTipText = "Ausgewählten Export löschen"
        '
        'TextBoxExportInfo
        '
        Me.TextBoxExportInfo.BackColor = System.Drawing.SystemColors.Control
        Me.TextBoxExportInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxExportInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxExportInfo.Location = New System.Drawing.Point(0, 39)
        Me.TextBoxExportInfo.Multiline = True
        Me.TextBoxExportInfo.Name = "TextBoxExportInfo"
        Me.TextBoxExportInfo.Size = New System.Drawing.Size(892, 285)
        Me.TextBoxExportInfo.TabIndex = 2
        '
        'ToolStrip2
        '
        Me.ToolStrip2.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripLabelExportInfo, Me.ToolStripButton1})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(892, 39)
        Me.ToolStrip2.TabIndex = 1
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(148, 36)
        Me.ToolStripLabel2.Text = "Informationen zum Export "
        '
        'ToolStripLabelExportInfo
        '
        Me.ToolStripLabelExportInfo.Name = "ToolStripLabelExportInfo"
        Me.ToolStripLabelExportInfo.Size = New System.Drawing.Size(28, 36)
        Me.ToolStripLabelExportInfo.Text = "XXX"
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
        'frmMandateExports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(892, 625)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmMandateExports"
        Me.Text = "frmMandateExports"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewMandateExports, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents ToolStripButtonNewExport As ToolStripButton
    Friend WithEvents ToolStripButtonEditExport As ToolStripButton
    Friend WithEvents ToolStripButtonDeleteExport As ToolStripButton
    Friend WithEvents DataGridViewMandateExports As ixnoviaUniversal.DataGridview
    Friend WithEvents LabelNoExports As Label
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripLabelExportInfo As ToolStripLabel
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents TextBoxExportInfo As TextBox
End Class
