' Declares the controls of a form with a booking-set grid, a toolbar of booking and export
' buttons, menu items and a status strip for a control sum, plus German text constants and
' per-form state for views, a context menu, the last grid mouse location and a voucher form. The
' Dispose override releases the designer's component container before handing over to the base
' form.
Imports Ixnovia.Report

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class FrmMandateZUSA
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form's Dispose still runs if disposing the components
        ' throws, so window handles are released either way.
        Try
            ' Managed components are released only when disposing is True, meaning an explicit
            ' Dispose call; components stays Nothing when the designer added no container-based
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
	Friend WithEvents DataGridviewBookingSets As ixnoviaUniversal.DataGridview
	Friend WithEvents ToolStripBookingSets As ToolStrip
	Friend WithEvents ToolStripButtonShowErrors As ToolStripButton
	Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
	Friend WithEvents ToolStripButtonNewBookingSet As ToolStripButton
	Friend WithEvents ToolStripButtonSplitBooking As ToolStripButton
	Friend WithEvents ToolStripButtonEditBookingSet As ToolStripButton
	Friend WithEvents ToolStripButtonDeleteBookingSet As ToolStripButton
	Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
	Friend WithEvents ToolStripButtonShowInvoiceItem As ToolStripButton
	Friend WithEvents LabelBookingSets As Label
	Friend WithEvents ToolStripButtonZusaView As ToolStripButton
	Friend WithEvents ToolStripButtonSplitView As ToolStripButton
	Friend WithEvents ToolStripButtonEditUnknownInvoice As ToolStripMenuItem
	Friend WithEvents ToolStripButtonExportInvoiceVoucher As ToolStripMenuItem
	Friend WithEvents ToolStripButtonSelectCreditor As ToolStripMenuItem
	Friend WithEvents StatusStripBookings As StatusStrip
	Friend WithEvents ToolStripStatusLabelControlSum As ToolStripStatusLabel
	Friend WithEvents ToolStripStatusPaddingControlSum As ToolStripStatusLabel
	Friend WithEvents ToolStripStatusTextControlSum As ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripButtonExcelExportBookings As ToolStripButton
	Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
	Friend WithEvents ToolStripButtonExcelExport As ToolStripButton

	''' <summary>
	''' German display texts are kept as constants, so each string is written once.
	''' </summary>
	Private Const RECHNUNGANZEIGEN As String = "Rechnung anzeigen"
	Private Const UNBEKANNTERECHNUNGBEARBEITEN As String = "Unbekannte Rechnung bearbeiten"
	Private Const RECHNUNGVERBUCHEN As String = "Rechnung verbuchen"
	Private Const RECHNUNGEXPORTIEREN As String = "Rechnung exportieren"
	Private Const RECHNUNGANZEIGENINTERN As String = "Rechnung anzeigen (intern)"
	Private Const KREDITORMANUELLZUORDNEN As String = "Kreditor manuell zuordnen"

	''' <summary>
	''' ReadOnly allows assignment only at declaration or in a constructor of this class, so the
	''' mandate reference cannot be swapped later.
	''' </summary>
	Private ReadOnly _mandateZUSA As MandateZusa

	Private _currentZusaView As DataView
	Private _gridContextMenue As ContextMenuStrip
	Private _gridMouseLocation As DataGridViewCellEventArgs
	Private _currentBookingsView As DataView
	Private _voucherForm As frmVoucher

	''' <summary>
	''' The field starts at Date.MaxValue, the largest DateTime, instead of the Date default.
	''' </summary>
	Private _ExternalTimePeriod As DateTime = Date.MaxValue

End Class
