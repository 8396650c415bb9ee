<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVoucher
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVoucher))
        Me.ToolStripGdViewer = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonPreviousPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxCurrentPageNo = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxPageCount = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButtonNextPage = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonPrintPDF = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelGdViewer = New System.Windows.Forms.Label()
        Me.ToolStripGdViewer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripGdViewer
        '
        Me.ToolStripGdViewer.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.ToolStripGdViewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonPreviousPage, Me.ToolStripLabel2, Me.ToolStripTextBoxCurrentPageNo, Me.ToolStripLabel3, Me.ToolStripTextBoxPageCount, Me.ToolStripButtonNextPage, Me.ToolStripSeparator8, Me.ToolStripLabel4, Me.ToolStripButtonZoomOut, Me.ToolStripButtonZoomIn, Me.ToolStripSeparator9, Me.ToolStripButtonPrintPDF})
        Me.ToolStripGdViewer.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripGdViewer.Name = "ToolStripGdViewer"
        Me.ToolStripGdViewer.Size = New System.Drawing.Size(689, 35)
        Me.ToolStripGdViewer.TabIndex = 8
        Me.ToolStripGdViewer.Text = "ToolStrip1"
        '
        'ToolStripButtonPreviousPage
        '
        Me.ToolStripButtonPreviousPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPreviousPage.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonPreviousPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPreviousPage.Name = "ToolStripButtonPreviousPage"
        Me.ToolStripButtonPreviousPage.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonPreviousPage.Text = "ToolStripButton1"
        Me.ToolStripButtonPreviousPage.ToolTipText = "vorherige Seite"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripLabel2.Text = "Seite"
        '
        'ToolStripTextBoxCurrentPageNo
        '
        Me.ToolStripTextBoxCurrentPageNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxCurrentPageNo.Name = "ToolStripTextBoxCurrentPageNo"
        Me.ToolStripTextBoxCurrentPageNo.Size = New System.Drawing.Size(40, 35)
        Me.ToolStripTextBoxCurrentPageNo.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(27, 32)
        Me.ToolStripLabel3.Text = "von"
        '
        'ToolStripTextBoxPageCount
        '
        Me.ToolStripTextBoxPageCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripTextBoxPageCount.Name = "ToolStripTextBoxPageCount"
        Me.ToolStripTextBoxPageCount.ReadOnly = True
        Me.ToolStripTextBoxPageCount.Size = New System.Drawing.Size(40, 35)
        Me.ToolStripTextBoxPageCount.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStripButtonNextPage
        '
        Me.ToolStripButtonNextPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNextPage.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonNextPage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNextPage.Name = "ToolStripButtonNextPage"
        Me.ToolStripButtonNextPage.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonNextPage.Text = "ToolStripButton2"
        Me.ToolStripButtonNextPage.ToolTipText = "nächste Seite"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 35)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(39, 32)
        Me.ToolStripLabel4.Text = "Zoom"
        '
        'ToolStripButtonZoomOut
        '
        Me.ToolStripButtonZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonZoomOut.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonZoomOut.Name = "ToolStripButtonZoomOut"
        Me.ToolStripButtonZoomOut.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonZoomOut.Text = "ToolStripButton1"
        Me.ToolStripButtonZoomOut.ToolTipText = "Seite verkleinern"
        '
        'ToolStripButtonZoomIn
        '
        Me.ToolStripButtonZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonZoomIn.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonZoomIn.Name = "ToolStripButtonZoomIn"
        Me.ToolStripButtonZoomIn.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonZoomIn.Text = "ToolStripButton2"
        Me.ToolStripButtonZoomIn.ToolTipText = "Seite vergrößern"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 35)
        '
        'ToolStripButtonPrintPDF
        '
        Me.ToolStripButtonPrintPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonPrintPDF.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonPrintPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonPrintPDF.Name = "ToolStripButtonPrintPDF"
        Me.ToolStripButtonPrintPDF.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonPrintPDF.Text = "ToolStripButton1"
        Me.ToolStripButtonPrintPDF.ToolTipText = "Rechnungsbeleg drucken"
        '
        'Panel1
        '
        Me.Panel1.CausesValidation = False
        Me.Panel1.Controls.Add(Me.LabelGdViewer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(689, 541)
        Me.Panel1.TabIndex = 9
        '
        'LabelGdViewer
        '
        Me.LabelGdViewer.AutoSize = True
        Me.LabelGdViewer.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGdViewer.Location = New System.Drawing.Point(21, 28)
        Me.LabelGdViewer.Name = "LabelGdViewer"
        Me.LabelGdViewer.Size = New System.Drawing.Size(46, 17)
        Me.LabelGdViewer.TabIndex = 10
        Me.LabelGdViewer.Text = "Label1"
        '
        'frmVoucher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(689, 576)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStripGdViewer)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVoucher"
        Me.Text = "Belegbild"
        Me.ToolStripGdViewer.ResumeLayout(False)
        Me.ToolStripGdViewer.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripGdViewer As ToolStrip
    Friend WithEvents ToolStripButtonPreviousPage As ToolStripButton
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripTextBoxCurrentPageNo As ToolStripTextBox
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents ToolStripTextBoxPageCount As ToolStripTextBox
    Friend WithEvents ToolStripButtonNextPage As ToolStripButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
    Friend WithEvents ToolStripButtonZoomOut As ToolStripButton
    Friend WithEvents ToolStripButtonZoomIn As ToolStripButton
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripButtonPrintPDF As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LabelGdViewer As Label
End Class
