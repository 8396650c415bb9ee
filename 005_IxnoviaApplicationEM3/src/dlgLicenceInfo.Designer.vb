<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLicenceInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgLicenceInfo))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonReadLicenceFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonGetLicenceBridgingCode = New System.Windows.Forms.ToolStripButton()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.LabelCustomerNameInfo = New System.Windows.Forms.Label()
        Me.LabelCustomerNoInfo = New System.Windows.Forms.Label()
        Me.LabelCustomerName = New System.Windows.Forms.Label()
        Me.LabelCustomerNo = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(36, 36)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonReadLicenceFile, Me.ToolStripButtonGetLicenceBridgingCode})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(308, 53)
        Me.ToolStrip1.TabIndex = 76
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonReadLicenceFile
        '
        Me.ToolStripButtonReadLicenceFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonReadLicenceFile.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonReadLicenceFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonReadLicenceFile.Name = "ToolStripButtonReadLicenceFile"
        Me.ToolStripButtonReadLicenceFile.Size = New System.Drawing.Size(40, 50)
        Me.ToolStripButtonReadLicenceFile.Text = "ToolStripButton1"
        Me.ToolStripButtonReadLicenceFile.ToolTipText = "Neue Lizenzdatei einlesen."
        '
        'ToolStripButtonGetLicenceBridgingCode
        '
        Me.ToolStripButtonGetLicenceBridgingCode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonGetLicenceBridgingCode.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonGetLicenceBridgingCode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonGetLicenceBridgingCode.Name = "ToolStripButtonGetLicenceBridgingCode"
        Me.ToolStripButtonGetLicenceBridgingCode.Size = New System.Drawing.Size(40, 50)
        Me.ToolStripButtonGetLicenceBridgingCode.Text = "ToolStripButton1"
        Me.ToolStripButtonGetLicenceBridgingCode.ToolTipText = "Überbrückungscode eingeben"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OK_Button.Location = New System.Drawing.Point(205, 213)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(91, 31)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'LabelCustomerNameInfo
        '
        Me.LabelCustomerNameInfo.AutoSize = True
        Me.LabelCustomerNameInfo.Location = New System.Drawing.Point(179, 128)
        Me.LabelCustomerNameInfo.Name = "LabelCustomerNameInfo"
        Me.LabelCustomerNameInfo.Size = New System.Drawing.Size(41, 15)
        Me.LabelCustomerNameInfo.TabIndex = 80
        Me.LabelCustomerNameInfo.Text = "Label3"
        '
        'LabelCustomerNoInfo
        '
        Me.LabelCustomerNoInfo.AutoSize = True
        Me.LabelCustomerNoInfo.Location = New System.Drawing.Point(179, 81)
        Me.LabelCustomerNoInfo.Name = "LabelCustomerNoInfo"
        Me.LabelCustomerNoInfo.Size = New System.Drawing.Size(41, 15)
        Me.LabelCustomerNoInfo.TabIndex = 79
        Me.LabelCustomerNoInfo.Text = "Label3"
        '
        'LabelCustomerName
        '
        Me.LabelCustomerName.AutoSize = True
        Me.LabelCustomerName.Location = New System.Drawing.Point(39, 128)
        Me.LabelCustomerName.Name = "LabelCustomerName"
        Me.LabelCustomerName.Size = New System.Drawing.Size(88, 15)
        Me.LabelCustomerName.TabIndex = 78
        Me.LabelCustomerName.Text = "Kunden-Name:"
        '
        'LabelCustomerNo
        '
        Me.LabelCustomerNo.AutoSize = True
        Me.LabelCustomerNo.Location = New System.Drawing.Point(57, 81)
        Me.LabelCustomerNo.Name = "LabelCustomerNo"
        Me.LabelCustomerNo.Size = New System.Drawing.Size(72, 15)
        Me.LabelCustomerNo.TabIndex = 77
        Me.LabelCustomerNo.Text = "Kunden-Nr.:"
        '
        'dlgLicenceInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 256)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.LabelCustomerNameInfo)
        Me.Controls.Add(Me.LabelCustomerNoInfo)
        Me.Controls.Add(Me.LabelCustomerName)
        Me.Controls.Add(Me.LabelCustomerNo)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "dlgLicenceInfo"
        Me.Text = "Lizenzinformationen"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonReadLicenceFile As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonGetLicenceBridgingCode As Windows.Forms.ToolStripButton
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents LabelCustomerNameInfo As Windows.Forms.Label
    Friend WithEvents LabelCustomerNoInfo As Windows.Forms.Label
    Friend WithEvents LabelCustomerName As Windows.Forms.Label
    Friend WithEvents LabelCustomerNo As Windows.Forms.Label

End Class
