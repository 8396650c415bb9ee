<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceInternal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControlInternal = New System.Windows.Forms.TabControl()
        Me.TabPageFormulaFields = New System.Windows.Forms.TabPage()
        Me.TabPageText = New System.Windows.Forms.TabPage()
        Me.TabPageJson = New System.Windows.Forms.TabPage()
        Me.TextBoxFormulaFields = New System.Windows.Forms.TextBox()
        Me.TextBoxText = New System.Windows.Forms.TextBox()
        Me.TextBoxJson = New System.Windows.Forms.TextBox()
        Me.TabControlInternal.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBoxFormulaFields, TextBoxText, TextBoxJson
        '
        For Each box As System.Windows.Forms.TextBox In {Me.TextBoxFormulaFields, Me.TextBoxText, Me.TextBoxJson}
            box.Dock = System.Windows.Forms.DockStyle.Fill
            box.Font = New System.Drawing.Font("Courier New", 9.0!)
            box.Multiline = True
            box.ReadOnly = True
            box.ScrollBars = System.Windows.Forms.ScrollBars.Both
            box.WordWrap = False
        Next
        Me.TextBoxFormulaFields.Name = "TextBoxFormulaFields"
        Me.TextBoxText.Name = "TextBoxText"
        Me.TextBoxJson.Name = "TextBoxJson"
        '
        'TabPages
        '
        Me.TabPageFormulaFields.Controls.Add(Me.TextBoxFormulaFields)
        Me.TabPageFormulaFields.Name = "TabPageFormulaFields"
        Me.TabPageFormulaFields.Text = "Formelfelder"
        Me.TabPageText.Controls.Add(Me.TextBoxText)
        Me.TabPageText.Name = "TabPageText"
        Me.TabPageText.Text = "Text"
        Me.TabPageJson.Controls.Add(Me.TextBoxJson)
        Me.TabPageJson.Name = "TabPageJson"
        Me.TabPageJson.Text = "JSON"
        '
        'TabControlInternal
        '
        Me.TabControlInternal.Controls.Add(Me.TabPageFormulaFields)
        Me.TabControlInternal.Controls.Add(Me.TabPageText)
        Me.TabControlInternal.Controls.Add(Me.TabPageJson)
        Me.TabControlInternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlInternal.Name = "TabControlInternal"
        Me.TabControlInternal.SelectedIndex = 0
        '
        'frmInvoiceInternal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.TabControlInternal)
        Me.Name = "frmInvoiceInternal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rechnung (intern)"
        Me.TabControlInternal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControlInternal As System.Windows.Forms.TabControl
    Friend WithEvents TabPageFormulaFields As System.Windows.Forms.TabPage
    Friend WithEvents TabPageText As System.Windows.Forms.TabPage
    Friend WithEvents TabPageJson As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxFormulaFields As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxText As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxJson As System.Windows.Forms.TextBox
End Class
