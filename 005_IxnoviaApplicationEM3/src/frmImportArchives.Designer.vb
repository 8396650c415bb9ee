<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportArchives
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
        Me.ToolStripArchives = New System.Windows.Forms.ToolStrip()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewArchives = New System.Windows.Forms.DataGridView()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewElements = New System.Windows.Forms.DataGridView()
        Me.ToolStripElements = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonExport = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewVouchers = New System.Windows.Forms.DataGridView()
        Me.ToolStripVouchers = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonDeleteFilter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelFilter = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxFilter = New System.Windows.Forms.ToolStripTextBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewArchives, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DataGridViewElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripElements.SuspendLayout()
        CType(Me.DataGridViewVouchers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripVouchers.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripArchives
        '
        Me.ToolStripArchives.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripArchives.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripArchives.Name = "ToolStripArchives"
        Me.ToolStripArchives.Size = New System.Drawing.Size(800, 25)
        Me.ToolStripArchives.TabIndex = 0
        Me.ToolStripArchives.Text = "ToolStrip1"
        Me.ToolStripArchives.Visible = False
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewArchives)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Size = New System.Drawing.Size(800, 450)
        Me.SplitContainer1.SplitterDistance = 104
        Me.SplitContainer1.TabIndex = 1
        '
        'DataGridViewArchives
        '
        Me.DataGridViewArchives.AllowUserToAddRows = False
        Me.DataGridViewArchives.AllowUserToDeleteRows = False
        Me.DataGridViewArchives.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewArchives.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewArchives.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewArchives.Name = "DataGridViewArchives"
        Me.DataGridViewArchives.Size = New System.Drawing.Size(800, 104)
        Me.DataGridViewArchives.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.DataGridViewElements)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ToolStripElements)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.DataGridViewVouchers)
        Me.SplitContainer3.Panel2.Controls.Add(Me.ToolStripVouchers)
        Me.SplitContainer3.Size = New System.Drawing.Size(800, 342)
        Me.SplitContainer3.SplitterDistance = 171
        Me.SplitContainer3.TabIndex = 1
        '
        'DataGridViewElements
        '
        Me.DataGridViewElements.AllowUserToAddRows = False
        Me.DataGridViewElements.AllowUserToDeleteRows = False
        Me.DataGridViewElements.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewElements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewElements.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewElements.Name = "DataGridViewElements"
        Me.DataGridViewElements.ReadOnly = True
        Me.DataGridViewElements.Size = New System.Drawing.Size(800, 132)
        Me.DataGridViewElements.TabIndex = 0
        '
        'ToolStripElements
        '
        Me.ToolStripElements.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripElements.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonExport})
        Me.ToolStripElements.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripElements.Name = "ToolStripElements"
        Me.ToolStripElements.Size = New System.Drawing.Size(800, 39)
        Me.ToolStripElements.TabIndex = 2
        Me.ToolStripElements.Text = "ToolStrip2"
        '
        'ToolStripButtonExport
        '
        Me.ToolStripButtonExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExport.Name = "ToolStripButtonExport"
        Me.ToolStripButtonExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExport.Text = "ToolStripButton1"
        Me.ToolStripButtonExport.ToolTipText = "Originaldaten bereitstellen"
        '
        'DataGridViewVouchers
        '
        Me.DataGridViewVouchers.AllowUserToAddRows = False
        Me.DataGridViewVouchers.AllowUserToDeleteRows = False
        Me.DataGridViewVouchers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVouchers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewVouchers.Location = New System.Drawing.Point(0, 39)
        Me.DataGridViewVouchers.Name = "DataGridViewVouchers"
        Me.DataGridViewVouchers.ReadOnly = True
        Me.DataGridViewVouchers.Size = New System.Drawing.Size(800, 128)
        Me.DataGridViewVouchers.TabIndex = 0
        '
        'ToolStripVouchers
        '
        Me.ToolStripVouchers.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripVouchers.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonDeleteFilter, Me.ToolStripLabelFilter, Me.ToolStripTextBoxFilter})
        Me.ToolStripVouchers.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripVouchers.Name = "ToolStripVouchers"
        Me.ToolStripVouchers.Size = New System.Drawing.Size(800, 39)
        Me.ToolStripVouchers.TabIndex = 2
        Me.ToolStripVouchers.Text = "ToolStrip3"
        '
        'ToolStripButtonDeleteFilter
        '
        Me.ToolStripButtonDeleteFilter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteFilter.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteFilter.Name = "ToolStripButtonDeleteFilter"
        Me.ToolStripButtonDeleteFilter.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonDeleteFilter.Text = "ToolStripButton5"
        Me.ToolStripButtonDeleteFilter.ToolTipText = "Filter löschen"
        '
        'ToolStripLabelFilter
        '
        Me.ToolStripLabelFilter.Name = "ToolStripLabelFilter"
        Me.ToolStripLabelFilter.Size = New System.Drawing.Size(78, 36)
        Me.ToolStripLabelFilter.Text = "Suchen nach:"
        '
        'ToolStripTextBoxFilter
        '
        Me.ToolStripTextBoxFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxFilter.Name = "ToolStripTextBoxFilter"
        Me.ToolStripTextBoxFilter.Size = New System.Drawing.Size(100, 39)
        '
        'frmImportArchives
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStripArchives)
        Me.Name = "frmImportArchives"
        Me.Text = "frmImportArchives"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewArchives, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DataGridViewElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripElements.ResumeLayout(False)
        Me.ToolStripElements.PerformLayout()
        CType(Me.DataGridViewVouchers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripVouchers.ResumeLayout(False)
        Me.ToolStripVouchers.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripArchives As ToolStrip
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents DataGridViewArchives As DataGridView
    Friend WithEvents DataGridViewElements As DataGridView
    Friend WithEvents DataGridViewVouchers As DataGridView
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents ToolStripElements As ToolStrip
    Friend WithEvents ToolStripButtonExport As ToolStripButton
    Friend WithEvents ToolStripVouchers As ToolStrip
    Friend WithEvents ToolStripButtonDeleteFilter As ToolStripButton
    Friend WithEvents ToolStripLabelFilter As ToolStripLabel
    Friend WithEvents ToolStripTextBoxFilter As ToolStripTextBox
End Class
