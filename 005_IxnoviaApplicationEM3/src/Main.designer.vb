<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.PanelScope = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelBereich = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxScope = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelMandate = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxMandate = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMain = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonQuit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButtonMandateAction = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NewMandateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMandateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonLicence = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSplashScreen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSupport = New System.Windows.Forms.ToolStripButton()
        Me.PanelScope.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStripMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelScope
        '
        Me.PanelScope.Controls.Add(Me.SplitContainer1)
        Me.PanelScope.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelScope.Location = New System.Drawing.Point(0, 39)
        Me.PanelScope.Name = "PanelScope"
        Me.PanelScope.Size = New System.Drawing.Size(1019, 547)
        Me.PanelScope.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.CausesValidation = False
        Me.SplitContainer1.Size = New System.Drawing.Size(1019, 547)
        Me.SplitContainer1.SplitterDistance = 166
        Me.SplitContainer1.TabIndex = 0
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripLabelBereich
        '
        Me.ToolStripLabelBereich.Name = "ToolStripLabelBereich"
        Me.ToolStripLabelBereich.Size = New System.Drawing.Size(46, 36)
        Me.ToolStripLabelBereich.Text = "Bereich"
        '
        'ToolStripComboBoxScope
        '
        Me.ToolStripComboBoxScope.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolStripComboBoxScope.Name = "ToolStripComboBoxScope"
        Me.ToolStripComboBoxScope.Size = New System.Drawing.Size(200, 39)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripLabelMandate
        '
        Me.ToolStripLabelMandate.Name = "ToolStripLabelMandate"
        Me.ToolStripLabelMandate.Size = New System.Drawing.Size(55, 36)
        Me.ToolStripLabelMandate.Text = "Mandant"
        '
        'ToolStripComboBoxMandate
        '
        Me.ToolStripComboBoxMandate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolStripComboBoxMandate.Name = "ToolStripComboBoxMandate"
        Me.ToolStripComboBoxMandate.Size = New System.Drawing.Size(300, 39)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripMain
        '
        Me.ToolStripMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonQuit, Me.ToolStripSeparator1, Me.ToolStripLabelBereich, Me.ToolStripComboBoxScope, Me.ToolStripSeparator2, Me.ToolStripLabelMandate, Me.ToolStripComboBoxMandate, Me.ToolStripDropDownButtonMandateAction, Me.ToolStripSeparator4, Me.ToolStripButtonSave, Me.ToolStripSeparator6, Me.ToolStripButtonLicence, Me.ToolStripSeparator3, Me.ToolStripButtonSplashScreen, Me.ToolStripButtonHelp, Me.ToolStripButtonSupport})
        Me.ToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMain.Name = "ToolStripMain"
        Me.ToolStripMain.Size = New System.Drawing.Size(1019, 39)
        Me.ToolStripMain.TabIndex = 0
        Me.ToolStripMain.Text = "ToolStrip1"
        '
        'ToolStripButtonQuit
        '
        Me.ToolStripButtonQuit.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonQuit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonQuit.Name = "ToolStripButtonQuit"
        Me.ToolStripButtonQuit.Size = New System.Drawing.Size(89, 36)
        Me.ToolStripButtonQuit.Text = "Beenden"
        Me.ToolStripButtonQuit.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'ToolStripDropDownButtonMandateAction
        '
        Me.ToolStripDropDownButtonMandateAction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButtonMandateAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMandateToolStripMenuItem, Me.DeleteMandateToolStripMenuItem})
        Me.ToolStripDropDownButtonMandateAction.Image = My.Resources.Resources._32x32
        Me.ToolStripDropDownButtonMandateAction.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonMandateAction.Name = "ToolStripDropDownButtonMandateAction"
        Me.ToolStripDropDownButtonMandateAction.Size = New System.Drawing.Size(45, 36)
        Me.ToolStripDropDownButtonMandateAction.Text = "weitere Mandanten-Funktionen"
        '
        'NewMandateToolStripMenuItem
        '
        Me.NewMandateToolStripMenuItem.Image = My.Resources.Resources._32x32
        Me.NewMandateToolStripMenuItem.Name = "NewMandateToolStripMenuItem"
        Me.NewMandateToolStripMenuItem.Size = New System.Drawing.Size(221, 38)
        Me.NewMandateToolStripMenuItem.Text = "Neuen Mandant anlegen"
        Me.NewMandateToolStripMenuItem.ToolTipText = "Neuen Mandant anlegen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'DeleteMandateToolStripMenuItem
        '
        Me.DeleteMandateToolStripMenuItem.Image = My.Resources.Resources._32x32
        Me.DeleteMandateToolStripMenuItem.Name = "DeleteMandateToolStripMenuItem"
        Me.DeleteMandateToolStripMenuItem.Size = New System.Drawing.Size(221, 38)
        Me.DeleteMandateToolStripMenuItem.Text = "Mandant löschen"
        Me.DeleteMandateToolStripMenuItem.ToolTipText = "Mandant löschen"
        '
        'ToolStripButtonSave
        '
        Me.ToolStripButtonSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSave.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSave.Name = "ToolStripButtonSave"
        Me.ToolStripButtonSave.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonSave.Text = "ToolStripButton1"
        Me.ToolStripButtonSave.ToolTipText = "Speichern"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonLicence
        '
        Me.ToolStripButtonLicence.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonLicence.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonLicence.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonLicence.Name = "ToolStripButtonLicence"
        Me.ToolStripButtonLicence.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonLicence.Text = "ToolStripButtonLicence"
        Me.ToolStripButtonLicence.ToolTipText = "Lizenzinformationen"
        '
        'ToolStripButtonSplashScreen
        '
        Me.ToolStripButtonSplashScreen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSplashScreen.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonSplashScreen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSplashScreen.Name = "ToolStripButtonSplashScreen"
        Me.ToolStripButtonSplashScreen.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonSplashScreen.Text = "ToolStripButton1"
        Me.ToolStripButtonSplashScreen.ToolTipText = "Allgemeine Programm-Informationen anzeigen"
        '
        'ToolStripButtonHelp
        '
        Me.ToolStripButtonHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonHelp.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonHelp.Name = "ToolStripButtonHelp"
        Me.ToolStripButtonHelp.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonHelp.Text = "ToolStripButton2"
        Me.ToolStripButtonHelp.ToolTipText = "Handbuch anzeigen"
        '
        'ToolStripButtonSupport
        '
        Me.ToolStripButtonSupport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSupport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonSupport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSupport.Name = "ToolStripButtonSupport"
        Me.ToolStripButtonSupport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonSupport.Text = "ToolStripButtonSupport"
        Me.ToolStripButtonSupport.ToolTipText = "Fernwartung starten"
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1019, 586)
        Me.Controls.Add(Me.PanelScope)
        Me.Controls.Add(Me.ToolStripMain)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.Text = "Main"
        Me.PanelScope.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStripMain.ResumeLayout(False)
        Me.ToolStripMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PanelScope As Panel
    Friend WithEvents ToolStripButtonQuit As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripLabelBereich As ToolStripLabel
    Friend WithEvents ToolStripComboBoxScope As ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripLabelMandate As ToolStripLabel
    Friend WithEvents ToolStripComboBoxMandate As ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Private WithEvents ToolStripButtonSplashScreen As ToolStripButton
    Friend WithEvents ToolStripButtonHelp As ToolStripButton
    Friend WithEvents ToolStripMain As ToolStrip
    Friend WithEvents ToolStripButtonSave As ToolStripButton
    Friend WithEvents ToolStripDropDownButtonMandateAction As ToolStripDropDownButton
    Friend WithEvents NewMandateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteMandateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripButtonLicence As ToolStripButton
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ToolStripButtonSupport As ToolStripButton
End Class
