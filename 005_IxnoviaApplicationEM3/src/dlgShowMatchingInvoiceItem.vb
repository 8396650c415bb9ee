''' <summary>
''' Shows where a booking set comes from: the invoice item it was made of (table and key stored in the
''' booking set) and the booking rule that made it. Both are looked up through ShowMatchingInvoiceItem.
''' </summary>
Public Class dlgShowMatchingInvoiceItem

    Friend Sub New(logicObject As ShowMatchingInvoiceItem, bookingSetID As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Dim bookingSet As DataSession.tabDatevBookingSetsRow = logicObject(bookingSetID)
        LabelBookingSet.Text = "Buchungssatz " & bookingSet.BookingSetID.ToString & ": " & bookingSet.BookingText &
                               " (" & bookingSet.BookingSetAmountEUR.ToString("N2") & " EUR)" & vbNewLine &
                               "Rechnungstabelle " & bookingSet.InvoiceTableName & ", Buchungsregel " & bookingSet.BookingRuleName
        DataGridViewInvoiceItem.DataSource = logicObject.GetMatchingInvoiceItem(bookingSet.InvoiceTableName, bookingSet.InvoicePrimaryKeyID)
        Dim ruleView As DataView = logicObject.GetAccordingBookingRule(bookingSet.BookingRuleTableName, bookingSet.BookingRulePrimaryKeyID)
        If ruleView Is Nothing Then
            LabelBookingRule.Text = "Der Buchungssatz wurde ohne Buchungsregel erstellt."
        Else
            DataGridViewBookingRule.DataSource = ruleView
        End If
    End Sub

End Class
