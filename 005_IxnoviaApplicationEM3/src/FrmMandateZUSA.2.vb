Partial Friend Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

    'alle in diesem Objekt geladenen ZUSA

    'die aktuell angeziegte DataView

    'alle Rechnungen ab 

    ' das aktuell verwendete Datum
    Private _timePeriod As Date = Date.MaxValue

    ' das aktuell verwendete Filterobjekt
    Private ReadOnly _currentViewFilter As New MandateZusaFilter

    ''' <summary>
    ''' The order matters. InitializeComponent must run first, because every later line works on
    ''' controls it creates. The logic object is stored before SetDataBindings and InitContextMenue
    ''' run.
    ''' </summary>
    Friend Sub New(ByVal logicObject As MandateZusa)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' These images are set after InitializeComponent, so they replace any image the designer
        ' assigned to the same items.
        ToolStripButtonZusaView.Image = Ixnovia.GUI.Resources.Images32.WindowOnePane
        ToolStripButtonSplitView.Image = Ixnovia.GUI.Resources.Images32.WindowThreePanes

        ToolStripButtonImport.Image = Ixnovia.GUI.Resources.Images32.ImportB 'import1
        ToolStripButtonConvert.Image = Ixnovia.GUI.Resources.Images32.Convert
        ToolStripButtonExport.Image = Ixnovia.GUI.Resources.Images32.ExportB 'export1
        ToolStripButtonFilterError.Image = Ixnovia.GUI.Resources.Images32.FilterError 'fehler marker
        ToolStripButtonDeleteFilter.Image = Ixnovia.GUI.Resources.Images32.RemoveFilter ' Filter löschen

        ToolStripDropDownButtonMenue.Image = Ixnovia.GUI.Resources.Images32.Menue

        ToolStripButtonShowHideAllInvoiceData.Image = Ixnovia.GUI.Resources.Images32.UnpackData
        ToolStripButtonShowInvoiceVoucher.Image = Ixnovia.GUI.Resources.Images32.ShowInvoice 'zeige pdf
        ToolStripButtonExportInvoiceVoucher.Image = Ixnovia.GUI.Resources.Images32.Save
        ToolStripButtonEditUnknownInvoice.Image = Ixnovia.GUI.Resources.Images32.Changes
        ' The assign-creditors and select-creditor items share the Link image. Changing one does
        ' not change the other.
        ToolStripButtonAssignCreditors.Image = Ixnovia.GUI.Resources.Images32.Link
        ToolStripButtonSelectCreditor.Image = Ixnovia.GUI.Resources.Images32.Link
        ' The Convert and ExportB images are also used by the main Convert and Export buttons.
        ' Each item is assigned separately.
        ToolStripButtonBookSelectedInvoices.Image = Ixnovia.GUI.Resources.Images32.Convert
        ToolStripButtonExportSelectedInvoices.Image = Ixnovia.GUI.Resources.Images32.ExportB
        ToolStripButtonUndoBooking.Image = Ixnovia.GUI.Resources.Images32.Undo
        ToolStripButtonDeleteInvoices.Image = Ixnovia.GUI.Resources.Images32.Delete
        ToolStripButtonCompleteInvoicesManually.Image = Ixnovia.GUI.Resources.Images32.GreenDot
        ToolStripButtonRemoveLogicalErrors.Image = Ixnovia.GUI.Resources.Images32.RemoveError
        ToolStripDropDownButton1.Image = Ixnovia.GUI.Resources.Images32.ListItem
        ToolStripButtonLogAsTextFile.Image = Ixnovia.GUI.Resources.Images32.TextFile
        ToolStripButtonLogAsPdfFile.Image = Ixnovia.GUI.Resources.Images32.PdfFile

        ' The error filter on the booking-set strip uses the same FilterError image as the main
        ' strip's error filter.
        ToolStripButtonShowErrors.Image = Ixnovia.GUI.Resources.Images32.FilterError
        ToolStripButtonNewBookingSet.Image = Ixnovia.GUI.Resources.Images32.[New]
        ToolStripButtonSplitBooking.Image = Ixnovia.GUI.Resources.Images32.ListDetails
        ToolStripButtonEditBookingSet.Image = Ixnovia.GUI.Resources.Images32.Changes
        ToolStripButtonDeleteBookingSet.Image = Ixnovia.GUI.Resources.Images32.Delete
        ToolStripButtonShowInvoiceItem.Image = Ixnovia.GUI.Resources.Images32.InvoiceItems
        ToolStripButtonExcelExport.Image = Ixnovia.GUI.Resources.Images32.Excel
        ToolStripButtonExcelExportBookings.Image = Ixnovia.GUI.Resources.Images32.Excel

        ' The status button takes its image from Images16, unlike the tool strip items, which use
        ' Images32.
        ButtonStatus.Image = Ixnovia.GUI.Resources.Images16.GreenDot

        ' Both grids get the shared grid formatting before the form-wide defaults are applied to
        ' the whole form.
        FormsStandards.FormatGrid(DataGridViewZUSA)
        FormsStandards.FormatGrid(DataGridviewBookingSets)
        FormsStandards.SetFormDefaults(Me)
        ' On Mono a ToolStripTextBox lays out at no width; its text box keeps the designer's width this way.
        ToolStripTextBoxFilter.TextBox.MinimumSize = New Size(100, 0)

        ' _mandateZUSA is ReadOnly, so this constructor is the only place it can be set. It keeps
        ' this logic object for the form's whole lifetime.
        _mandateZUSA = logicObject
        ' Each strip gets its own renderer from a separate call.
        ToolStrip1.Renderer = FormsStandards.CreateToolStripRenderer()
        ToolStripBookingSets.Renderer = FormsStandards.CreateToolStripRenderer()
        ' A fixed splitter means the user cannot drag the divider between the two panels.
        SplitContainer1.IsSplitterFixed = True
        'Data bindings
        SetDataBindings()
        'Context menüs mit convenience-funktion auslagern
        InitContextMenue()
    End Sub

    ' für's Einstellen der Spalten ...

    Private _currentInvoiceID As Integer = -1


#Region "Voucher-Vorschau"

    'Vorschau

    Private _doGridEvents As Boolean = False

    Private _hasShown As Boolean = False

    Private _rowWasDirty As Boolean = False

    Private _hasBeenInvisible As Boolean = True 'nur um Erstanzeige des Formulars als False überprüfen zu können. Visible-true-Ereignis soll standardmäßig nicht ausgeführt werden

    Private _isVisibleStandard As Boolean = True  'nur um erste Visible-true ereignisse zu überspringen. 


    Private _doCellFormatting As Boolean = True
    Private _bookingsVisible As Boolean = False

    ''' <summary>
    ''' Starts with no sort order recorded for the creditor column.
    ''' </summary>
    Private _creditorColumnSortOrder As SortOrder = SortOrder.None

#End Region

End Class
