<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportLog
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
        Me.ToolStripExportLog = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonExcelExport = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewExportLog = New System.Windows.Forms.DataGridView()
        Me.ToolStripExportLog.SuspendLayout()
        CType(Me.DataGridViewExportLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripExportLog
        '
        Me.ToolStripExportLog.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripExportLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonExcelExport})
        Me.ToolStripExportLog.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripExportLog.Name = "ToolStripExportLog"
        Me.ToolStripExportLog.Size = New System.Drawing.Size(800, 39)
        Me.ToolStripExportLog.TabIndex = 3
        Me.ToolStripExportLog.Text = "ToolStrip2"
        '
        'ToolStripButtonExcelExport
        '
        Me.ToolStripButtonExcelExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExcelExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExcelExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExcelExport.Name = "ToolStripButtonExcelExport"
        Me.ToolStripButtonExcelExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExcelExport.Text = "ToolStripButton1"
        Me.ToolStripButtonExcelExport.ToolTipText = "Abrechnungsdaten nach Excel exportieren"
        '
        'DataGridViewExportLog
        '
        Me.DataGridViewExportLog.AllowUserToAddRows = False
        Me.DataGridViewExportLog.AllowUserToDeleteRows = False
        Me.DataGridViewExportLog.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewExportLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewExportLog.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewExportLog.Name = "DataGridViewExportLog"
        Me.DataGridViewExportLog.ReadOnly = True
        Me.DataGridViewExportLog.Size = New System.Drawing.Size(800, 411)
        Me.DataGridViewExportLog.TabIndex = 4
        '
        'frmExportLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.DataGridViewExportLog)
        Me.Controls.Add(Me.ToolStripExportLog)
        Me.Name = "frmExportLog"
        Me.Text = "frmExportLog"
        Me.ToolStripExportLog.ResumeLayout(False)
        Me.ToolStripExportLog.PerformLayout()
        CType(Me.DataGridViewExportLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripExportLog As ToolStrip
    Friend WithEvents ToolStripButtonExcelExport As ToolStripButton
    Friend WithEvents DataGridViewExportLog As DataGridView
End Class
