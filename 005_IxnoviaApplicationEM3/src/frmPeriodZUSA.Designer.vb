<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPeriodZUSA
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
        Me.ToolStripPeriods = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelInvoiceFormats = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewPeriods = New System.Windows.Forms.DataGridView()
        Me.ToolStripPeriods.SuspendLayout()
        CType(Me.DataGridViewPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripPeriods
        '
        Me.ToolStripPeriods.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripPeriods.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripPeriods.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelInvoiceFormats, Me.ToolStripButton1})
        Me.ToolStripPeriods.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripPeriods.Name = "ToolStripPeriods"
        Me.ToolStripPeriods.Size = New System.Drawing.Size(800, 39)
        Me.ToolStripPeriods.TabIndex = 2
        Me.ToolStripPeriods.Text = "ToolStrip1"
        '
        'ToolStripLabelInvoiceFormats
        '
        Me.ToolStripLabelInvoiceFormats.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabelInvoiceFormats.Name = "ToolStripLabelInvoiceFormats"
        Me.ToolStripLabelInvoiceFormats.Size = New System.Drawing.Size(54, 36)
        Me.ToolStripLabelInvoiceFormats.Text = "Perioden"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton1.Image = My.Resources.Resources.Leer_32
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'DataGridViewPeriods
        '
        Me.DataGridViewPeriods.AllowUserToAddRows = False
        Me.DataGridViewPeriods.AllowUserToDeleteRows = False
        Me.DataGridViewPeriods.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewPeriods.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewPeriods.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewPeriods.Name = "DataGridViewPeriods"
        Me.DataGridViewPeriods.Size = New System.Drawing.Size(800, 411)
        Me.DataGridViewPeriods.TabIndex = 3
        '
        'frmPeriodZUSA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.DataGridViewPeriods)
        Me.Controls.Add(Me.ToolStripPeriods)
        Me.Name = "frmPeriodZUSA"
        Me.Text = "frmPeriodZUSA"
        Me.ToolStripPeriods.ResumeLayout(False)
        Me.ToolStripPeriods.PerformLayout()
        CType(Me.DataGridViewPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripPeriods As ToolStrip
    Friend WithEvents ToolStripLabelInvoiceFormats As ToolStripLabel
    Friend WithEvents DataGridViewPeriods As DataGridView
    Friend WithEvents ToolStripButton1 As ToolStripButton
End Class
