Partial Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonZusaView = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSplitView = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonConvert = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonExport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabelBookingPeriod = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBoxTimePeriod = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonFilterError = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteFilter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabelFilter = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBoxFilter = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButtonMenue = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripButtonShowHideAllInvoiceData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonShowInvoiceVoucher = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonExportInvoiceVoucher = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonEditUnknownInvoice = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonAssignCreditors = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonSelectCreditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonBookSelectedInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonExportSelectedInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonUndoBooking = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonDeleteInvoices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonCompleteInvoicesManually = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonRemoveLogicalErrors = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripButtonLogAsTextFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButtonLogAsPdfFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExcelExport = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewZUSA = New ixnoviaUniversal.DataGridview()
        Me.DataGridviewBookingSets = New ixnoviaUniversal.DataGridview()
        Me.StatusStripBookings = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelControlSum = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusPaddingControlSum = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusTextControlSum = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelBookingSets = New System.Windows.Forms.Label()
        Me.ToolStripBookingSets = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButtonShowErrors = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonNewBookingSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonSplitBooking = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonEditBookingSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonDeleteBookingSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonShowInvoiceItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonExcelExportBookings = New System.Windows.Forms.ToolStripButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelControlSumOK = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelControlSumAll = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelAllInvoices = New System.Windows.Forms.Label()
        Me.LabelShownInvoices = New System.Windows.Forms.Label()
        Me.ButtonStatus = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DataGridViewZUSA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridviewBookingSets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStripBookings.SuspendLayout()
        Me.ToolStripBookingSets.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonZusaView, Me.ToolStripButtonSplitView, Me.ToolStripSeparator5, Me.ToolStripButtonImport, Me.ToolStripButtonConvert, Me.ToolStripButtonExport, Me.ToolStripSeparator1, Me.ToolStripLabelBookingPeriod, Me.ToolStripComboBoxTimePeriod, Me.ToolStripSeparator4, Me.ToolStripButtonFilterError, Me.ToolStripButtonDeleteFilter, Me.ToolStripLabelFilter, Me.ToolStripTextBoxFilter, Me.ToolStripSeparator2, Me.ToolStripDropDownButtonMenue, Me.ToolStripDropDownButton1, Me.ToolStripSeparator8, Me.ToolStripButtonExcelExport})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1053, 39)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButtonZusaView
        '
        Me.ToolStripButtonZusaView.CheckOnClick = True
        Me.ToolStripButtonZusaView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonZusaView.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonZusaView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonZusaView.Name = "ToolStripButtonZusaView"
        Me.ToolStripButtonZusaView.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonZusaView.Text = "ZUSA"
        Me.ToolStripButtonZusaView.ToolTipText = "ZUSA"
        '
        'ToolStripButtonSplitView
        '
        Me.ToolStripButtonSplitView.CheckOnClick = True
        Me.ToolStripButtonSplitView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSplitView.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonSplitView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSplitView.Name = "ToolStripButtonSplitView"
        Me.ToolStripButtonSplitView.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonSplitView.Text = "Buchungen"
        Me.ToolStripButtonSplitView.ToolTipText = "Detailansicht"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonImport
        '
        Me.ToolStripButtonImport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonImport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonImport.Name = "ToolStripButtonImport"
        Me.ToolStripButtonImport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonImport.Text = "ToolStripButton1"
        Me.ToolStripButtonImport.ToolTipText = "Rechnungen importieren"
        '
        'ToolStripButtonConvert
        '
        Me.ToolStripButtonConvert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonConvert.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonConvert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonConvert.Name = "ToolStripButtonConvert"
        Me.ToolStripButtonConvert.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonConvert.Text = "ToolStripButton2"
        Me.ToolStripButtonConvert.ToolTipText = "Die noch nicht verbuchten Rechnungen verbuchen"
        '
        'ToolStripButtonExport
        '
        Me.ToolStripButtonExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExport.Name = "ToolStripButtonExport"
        Me.ToolStripButtonExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExport.Text = "ToolStripButton3"
        Me.ToolStripButtonExport.ToolTipText = "Die noch nicht exportierten Buchungen exportieren"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripLabelBookingPeriod
        '
        Me.ToolStripLabelBookingPeriod.Name = "ToolStripLabelBookingPeriod"
        Me.ToolStripLabelBookingPeriod.Size = New System.Drawing.Size(58, 36)
        Me.ToolStripLabelBookingPeriod.Text = "Zeitraum:"
        '
        'ToolStripComboBoxTimePeriod
        '
        Me.ToolStripComboBoxTimePeriod.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToolStripComboBoxTimePeriod.Name = "ToolStripComboBoxTimePeriod"
        Me.ToolStripComboBoxTimePeriod.Size = New System.Drawing.Size(115, 39)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonFilterError
        '
        Me.ToolStripButtonFilterError.CheckOnClick = True
        Me.ToolStripButtonFilterError.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonFilterError.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonFilterError.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonFilterError.Name = "ToolStripButtonFilterError"
        Me.ToolStripButtonFilterError.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonFilterError.Text = "ToolStripButton4"
        Me.ToolStripButtonFilterError.ToolTipText = "Fehlerhafte/Nachzubearbeitende Rechnungen anzeigen"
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
        Me.ToolStripTextBoxFilter.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBoxFilter.Name = "ToolStripTextBoxFilter"
        Me.ToolStripTextBoxFilter.Size = New System.Drawing.Size(100, 39)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripDropDownButtonMenue
        '
        Me.ToolStripDropDownButtonMenue.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButtonMenue.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonShowHideAllInvoiceData, Me.ToolStripButtonShowInvoiceVoucher, Me.ToolStripButtonExportInvoiceVoucher, Me.ToolStripButtonEditUnknownInvoice, Me.ToolStripButtonAssignCreditors, Me.ToolStripButtonSelectCreditor, Me.ToolStripButtonBookSelectedInvoices, Me.ToolStripButtonExportSelectedInvoices, Me.ToolStripButtonUndoBooking, Me.ToolStripButtonDeleteInvoices, Me.ToolStripButtonCompleteInvoicesManually, Me.ToolStripButtonRemoveLogicalErrors})
        Me.ToolStripDropDownButtonMenue.Image = My.Resources.Resources._32x32
        Me.ToolStripDropDownButtonMenue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButtonMenue.Name = "ToolStripDropDownButtonMenue"
        Me.ToolStripDropDownButtonMenue.Size = New System.Drawing.Size(45, 36)
        Me.ToolStripDropDownButtonMenue.Text = "ToolStripDropDownButtonMenue"
        Me.ToolStripDropDownButtonMenue.ToolTipText = "weitere Funktionen"
        '
        'ToolStripButtonShowHideAllInvoiceData
        '
        Me.ToolStripButtonShowHideAllInvoiceData.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonShowHideAllInvoiceData.Name = "ToolStripButtonShowHideAllInvoiceData"
        Me.ToolStripButtonShowHideAllInvoiceData.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonShowHideAllInvoiceData.Text = "Zeige alle verfügbaren Informationen einer Rechnung"
        '
        'ToolStripButtonShowInvoiceVoucher
        '
        Me.ToolStripButtonShowInvoiceVoucher.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonShowInvoiceVoucher.Name = "ToolStripButtonShowInvoiceVoucher"
        Me.ToolStripButtonShowInvoiceVoucher.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonShowInvoiceVoucher.Text = "Rechnungsbeleg anzeigen"
        '
        'ToolStripButtonExportInvoiceVoucher
        '
        Me.ToolStripButtonExportInvoiceVoucher.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExportInvoiceVoucher.Name = "ToolStripButtonExportInvoiceVoucher"
        Me.ToolStripButtonExportInvoiceVoucher.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonExportInvoiceVoucher.Text = "Rechnungsbeleg exportieren"
        '
        'ToolStripButtonEditUnknownInvoice
        '
        Me.ToolStripButtonEditUnknownInvoice.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditUnknownInvoice.Name = "ToolStripButtonEditUnknownInvoice"
        Me.ToolStripButtonEditUnknownInvoice.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonEditUnknownInvoice.Text = UNBEKANNTERECHNUNGBEARBEITEN
        '
        'ToolStripButtonAssignCreditors
        '
        Me.ToolStripButtonAssignCreditors.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonAssignCreditors.Name = "ToolStripButtonAssignCreditors"
        Me.ToolStripButtonAssignCreditors.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonAssignCreditors.Text = "Kreditor erneut den ausg. Rechnungen autom. zuordnen"
        '
        'ToolStripButtonSelectCreditor
        '
        Me.ToolStripButtonSelectCreditor.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonSelectCreditor.Name = "ToolStripButtonSelectCreditor"
        Me.ToolStripButtonSelectCreditor.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonSelectCreditor.Text = KREDITORMANUELLZUORDNEN
        '
        'ToolStripButtonBookSelectedInvoices
        '
        Me.ToolStripButtonBookSelectedInvoices.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonBookSelectedInvoices.Name = "ToolStripButtonBookSelectedInvoices"
        Me.ToolStripButtonBookSelectedInvoices.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonBookSelectedInvoices.Text = "Ausgewählte Rechnungen verbuchen"
        '
        'ToolStripButtonExportSelectedInvoices
        '
        Me.ToolStripButtonExportSelectedInvoices.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExportSelectedInvoices.Name = "ToolStripButtonExportSelectedInvoices"
        Me.ToolStripButtonExportSelectedInvoices.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonExportSelectedInvoices.Text = "Ausgewählte Rechnungen exportieren"
        '
        'ToolStripButtonUndoBooking
        '
        Me.ToolStripButtonUndoBooking.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonUndoBooking.Name = "ToolStripButtonUndoBooking"
        Me.ToolStripButtonUndoBooking.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonUndoBooking.Text = "Verbuchung für ausgewählte Rechnungen rückgängig machen"
        '
        'ToolStripButtonDeleteInvoices
        '
        Me.ToolStripButtonDeleteInvoices.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteInvoices.Name = "ToolStripButtonDeleteInvoices"
        Me.ToolStripButtonDeleteInvoices.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonDeleteInvoices.Text = "Ausgewählte Rechnungen komplett löschen"
        '
        'ToolStripButtonCompleteInvoicesManually
        '
        Me.ToolStripButtonCompleteInvoicesManually.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonCompleteInvoicesManually.Name = "ToolStripButtonCompleteInvoicesManually"
        Me.ToolStripButtonCompleteInvoicesManually.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonCompleteInvoicesManually.Text = "Rechnungen manuell auf vollständig verarbeitet setzen"
        '
        'ToolStripButtonRemoveLogicalErrors
        '
        Me.ToolStripButtonRemoveLogicalErrors.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonRemoveLogicalErrors.Name = "ToolStripButtonRemoveLogicalErrors"
        Me.ToolStripButtonRemoveLogicalErrors.Size = New System.Drawing.Size(420, 38)
        Me.ToolStripButtonRemoveLogicalErrors.Text = "Logische Fehler entfernen (STRG + Return)"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonLogAsTextFile, Me.ToolStripButtonLogAsPdfFile})
        Me.ToolStripDropDownButton1.Image = My.Resources.Resources._32x32
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(45, 36)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.ToolTipText = "Rechnungsübersicht ausgeben lassen"
        '
        'ToolStripButtonLogAsTextFile
        '
        Me.ToolStripButtonLogAsTextFile.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonLogAsTextFile.Name = "ToolStripButtonLogAsTextFile"
        Me.ToolStripButtonLogAsTextFile.Size = New System.Drawing.Size(207, 38)
        Me.ToolStripButtonLogAsTextFile.Text = "Übersicht als Textdatei"
        '
        'ToolStripButtonLogAsPdfFile
        '
        Me.ToolStripButtonLogAsPdfFile.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonLogAsPdfFile.Name = "ToolStripButtonLogAsPdfFile"
        Me.ToolStripButtonLogAsPdfFile.Size = New System.Drawing.Size(207, 38)
        Me.ToolStripButtonLogAsPdfFile.Text = "Übersicht als PDF"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripButtonExcelExport
        '
        Me.ToolStripButtonExcelExport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExcelExport.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExcelExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExcelExport.Name = "ToolStripButtonExcelExport"
        Me.ToolStripButtonExcelExport.Size = New System.Drawing.Size(36, 36)
        Me.ToolStripButtonExcelExport.Text = "ToolStripButton1"
        Me.ToolStripButtonExcelExport.ToolTipText = "Die Rechnungen nach Excel exportieren"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 39)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelControlSumOK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelControlSumAll)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelAllInvoices)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LabelShownInvoices)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ButtonStatus)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1053, 577)
        Me.SplitContainer1.SplitterDistance = 539
        Me.SplitContainer1.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.CausesValidation = False
        Me.SplitContainer2.Size = New System.Drawing.Size(1053, 539)
        Me.SplitContainer2.SplitterDistance = 571
        Me.SplitContainer2.TabIndex = 0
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.DataGridViewZUSA)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.CausesValidation = False
        Me.SplitContainer3.Panel2.Controls.Add(Me.DataGridviewBookingSets)
        Me.SplitContainer3.Panel2.Controls.Add(Me.StatusStripBookings)
        Me.SplitContainer3.Panel2.Controls.Add(Me.LabelBookingSets)
        Me.SplitContainer3.Panel2.Controls.Add(Me.ToolStripBookingSets)
        Me.SplitContainer3.Size = New System.Drawing.Size(571, 539)
        Me.SplitContainer3.SplitterDistance = 214
        Me.SplitContainer3.TabIndex = 0
        '
        'DataGridViewZUSA
        '
        Me.DataGridViewZUSA.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridViewZUSA.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridViewZUSA.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridViewZUSA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewZUSA.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewZUSA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewZUSA.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewZUSA.Name = "DataGridViewZUSA"
        Me.DataGridViewZUSA.OpenCombosOnCellMouseClick = True
        Me.DataGridViewZUSA.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewZUSA.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridViewZUSA.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewZUSA.ShowCellErrors = False
        Me.DataGridViewZUSA.ShowRowErrors = False
        Me.DataGridViewZUSA.Size = New System.Drawing.Size(571, 214)
        Me.DataGridViewZUSA.TabIndex = 17
        '
        'DataGridviewBookingSets
        '
        Me.DataGridviewBookingSets.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DataGridviewBookingSets.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.DataGridviewBookingSets.CausesValidation = False
        Me.DataGridviewBookingSets.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.DataGridviewBookingSets.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.DataGridviewBookingSets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridviewBookingSets.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridviewBookingSets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridviewBookingSets.Location = New System.Drawing.Point(0, 35)
        Me.DataGridviewBookingSets.Name = "DataGridviewBookingSets"
        Me.DataGridviewBookingSets.OpenCombosOnCellMouseClick = True
        Me.DataGridviewBookingSets.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridviewBookingSets.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.DataGridviewBookingSets.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridviewBookingSets.ShowRowErrors = False
        Me.DataGridviewBookingSets.Size = New System.Drawing.Size(571, 264)
        Me.DataGridviewBookingSets.TabIndex = 9
        '
        'StatusStripBookings
        '
        Me.StatusStripBookings.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelControlSum, Me.ToolStripStatusPaddingControlSum, Me.ToolStripStatusTextControlSum})
        Me.StatusStripBookings.Location = New System.Drawing.Point(0, 299)
        Me.StatusStripBookings.Name = "StatusStripBookings"
        Me.StatusStripBookings.Size = New System.Drawing.Size(571, 22)
        Me.StatusStripBookings.TabIndex = 11
        Me.StatusStripBookings.Text = "StatusStrip1"
        '
        'ToolStripStatusLabelControlSum
        '
        Me.ToolStripStatusLabelControlSum.Name = "ToolStripStatusLabelControlSum"
        Me.ToolStripStatusLabelControlSum.Size = New System.Drawing.Size(156, 17)
        Me.ToolStripStatusLabelControlSum.Text = "Kontrollsumme Buchungen:"
        '
        'ToolStripStatusPaddingControlSum
        '
        Me.ToolStripStatusPaddingControlSum.AutoSize = False
        Me.ToolStripStatusPaddingControlSum.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusPaddingControlSum.Name = "ToolStripStatusPaddingControlSum"
        Me.ToolStripStatusPaddingControlSum.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusTextControlSum
        '
        Me.ToolStripStatusTextControlSum.AutoSize = False
        Me.ToolStripStatusTextControlSum.BackColor = System.Drawing.SystemColors.Info
        Me.ToolStripStatusTextControlSum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusTextControlSum.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripStatusTextControlSum.Name = "ToolStripStatusTextControlSum"
        Me.ToolStripStatusTextControlSum.Size = New System.Drawing.Size(45, 17)
        Me.ToolStripStatusTextControlSum.Text = "123,45"
        Me.ToolStripStatusTextControlSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelBookingSets
        '
        Me.LabelBookingSets.AutoSize = True
        Me.LabelBookingSets.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBookingSets.Location = New System.Drawing.Point(13, 51)
        Me.LabelBookingSets.Name = "LabelBookingSets"
        Me.LabelBookingSets.Size = New System.Drawing.Size(46, 17)
        Me.LabelBookingSets.TabIndex = 10
        Me.LabelBookingSets.Text = "Label1"
        '
        'ToolStripBookingSets
        '
        Me.ToolStripBookingSets.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.ToolStripBookingSets.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButtonShowErrors, Me.ToolStripSeparator6, Me.ToolStripButtonNewBookingSet, Me.ToolStripButtonSplitBooking, Me.ToolStripButtonEditBookingSet, Me.ToolStripButtonDeleteBookingSet, Me.ToolStripSeparator7, Me.ToolStripButtonShowInvoiceItem, Me.ToolStripSeparator3, Me.ToolStripButtonExcelExportBookings})
        Me.ToolStripBookingSets.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripBookingSets.Name = "ToolStripBookingSets"
        Me.ToolStripBookingSets.Size = New System.Drawing.Size(571, 35)
        Me.ToolStripBookingSets.TabIndex = 8
        Me.ToolStripBookingSets.Text = "ToolStrip2"
        '
        'ToolStripButtonShowErrors
        '
        Me.ToolStripButtonShowErrors.CheckOnClick = True
        Me.ToolStripButtonShowErrors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonShowErrors.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonShowErrors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonShowErrors.Name = "ToolStripButtonShowErrors"
        Me.ToolStripButtonShowErrors.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonShowErrors.Text = "ToolStripButton1"
        Me.ToolStripButtonShowErrors.ToolTipText = "Fehlerhafte Buchungen anzeigen"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 35)
        '
        'ToolStripButtonNewBookingSet
        '
        Me.ToolStripButtonNewBookingSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonNewBookingSet.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonNewBookingSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonNewBookingSet.Name = "ToolStripButtonNewBookingSet"
        Me.ToolStripButtonNewBookingSet.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonNewBookingSet.Text = "ToolStripButton1"
        Me.ToolStripButtonNewBookingSet.ToolTipText = "Neuen Buchungssatz anlegen"
        '
        'ToolStripButtonSplitBooking
        '
        Me.ToolStripButtonSplitBooking.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonSplitBooking.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonSplitBooking.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonSplitBooking.Name = "ToolStripButtonSplitBooking"
        Me.ToolStripButtonSplitBooking.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonSplitBooking.Text = "Buchung aufteilen"
        '
        'ToolStripButtonEditBookingSet
        '
        Me.ToolStripButtonEditBookingSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonEditBookingSet.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonEditBookingSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonEditBookingSet.Name = "ToolStripButtonEditBookingSet"
        Me.ToolStripButtonEditBookingSet.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonEditBookingSet.Text = "ToolStripButton1"
        Me.ToolStripButtonEditBookingSet.ToolTipText = "Ausgewählten Buchungssatz bearbeiten"
        '
        'ToolStripButtonDeleteBookingSet
        '
        Me.ToolStripButtonDeleteBookingSet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonDeleteBookingSet.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonDeleteBookingSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonDeleteBookingSet.Name = "ToolStripButtonDeleteBookingSet"
        Me.ToolStripButtonDeleteBookingSet.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonDeleteBookingSet.Text = "ToolStripButton1"
        Me.ToolStripButtonDeleteBookingSet.ToolTipText = "Ausgewählten Buchungssatz löschen"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 35)
        '
        'ToolStripButtonShowInvoiceItem
        '
        Me.ToolStripButtonShowInvoiceItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonShowInvoiceItem.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonShowInvoiceItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonShowInvoiceItem.Name = "ToolStripButtonShowInvoiceItem"
        Me.ToolStripButtonShowInvoiceItem.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonShowInvoiceItem.Text = "ToolStripButton1"
        Me.ToolStripButtonShowInvoiceItem.ToolTipText = "Zugehörigen Rechnungsposten anzeigen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 35)
        '
        'ToolStripButtonExcelExportBookings
        '
        Me.ToolStripButtonExcelExportBookings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonExcelExportBookings.Image = My.Resources.Resources._32x32
        Me.ToolStripButtonExcelExportBookings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonExcelExportBookings.Name = "ToolStripButtonExcelExportBookings"
        Me.ToolStripButtonExcelExportBookings.Size = New System.Drawing.Size(32, 32)
        Me.ToolStripButtonExcelExportBookings.Text = "ToolStripButton1"
        Me.ToolStripButtonExcelExportBookings.ToolTipText = "Die Buchungen nach Excel exportieren"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(369, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(139, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Angezeigte Rechnungen:"
        '
        'LabelControlSumOK
        '
        Me.LabelControlSumOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControlSumOK.AutoSize = True
        Me.LabelControlSumOK.Location = New System.Drawing.Point(980, 10)
        Me.LabelControlSumOK.Name = "LabelControlSumOK"
        Me.LabelControlSumOK.Size = New System.Drawing.Size(70, 15)
        Me.LabelControlSumOK.TabIndex = 9
        Me.LabelControlSumOK.Text = "1.000.000,00"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(855, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 15)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Kontrollsumme [OK]:"
        '
        'LabelControlSumAll
        '
        Me.LabelControlSumAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControlSumAll.AutoSize = True
        Me.LabelControlSumAll.Location = New System.Drawing.Point(779, 10)
        Me.LabelControlSumAll.Name = "LabelControlSumAll"
        Me.LabelControlSumAll.Size = New System.Drawing.Size(70, 15)
        Me.LabelControlSumAll.TabIndex = 7
        Me.LabelControlSumAll.Text = "1.000.000,00"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(652, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Kontrollsumme [alle]:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(162, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Rechnungen insgesamt:"
        '
        'LabelAllInvoices
        '
        Me.LabelAllInvoices.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAllInvoices.AutoSize = True
        Me.LabelAllInvoices.Location = New System.Drawing.Point(302, 10)
        Me.LabelAllInvoices.Name = "LabelAllInvoices"
        Me.LabelAllInvoices.Size = New System.Drawing.Size(42, 15)
        Me.LabelAllInvoices.TabIndex = 4
        Me.LabelAllInvoices.Text = "XXXXX"
        '
        'LabelShownInvoices
        '
        Me.LabelShownInvoices.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelShownInvoices.AutoSize = True
        Me.LabelShownInvoices.Location = New System.Drawing.Point(514, 10)
        Me.LabelShownInvoices.Name = "LabelShownInvoices"
        Me.LabelShownInvoices.Size = New System.Drawing.Size(42, 15)
        Me.LabelShownInvoices.TabIndex = 2
        Me.LabelShownInvoices.Text = "XXXXX"
        '
        'ButtonStatus
        '
        Me.ButtonStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonStatus.FlatAppearance.BorderSize = 0
        Me.ButtonStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonStatus.Image = My.Resources.Resources._16x16
        Me.ButtonStatus.Location = New System.Drawing.Point(112, 6)
        Me.ButtonStatus.Name = "ButtonStatus"
        Me.ButtonStatus.Size = New System.Drawing.Size(28, 23)
        Me.ButtonStatus.TabIndex = 1
        Me.ButtonStatus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ButtonStatus.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status Zeitraum:"
        '
        'FrmMandateZUSA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1053, 616)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FrmMandateZUSA"
        Me.Text = "frmMandateZUSA"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DataGridViewZUSA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridviewBookingSets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStripBookings.ResumeLayout(False)
        Me.StatusStripBookings.PerformLayout()
        Me.ToolStripBookingSets.ResumeLayout(False)
        Me.ToolStripBookingSets.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
