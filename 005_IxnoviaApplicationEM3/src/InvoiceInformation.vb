' Supplies the invoice-entry logic with lookup lists, invoice rows and per-field validation, all
' working against the Session passed to the constructor. The voucher type, currency, payment
' method and booking period views each build a new detached DataTable on every property read.
' CreditorView and the invoice lookups read the session's own data sets directly. GetInvoice
' returns the stored tabZUSA row itself, while GetInvoiceCopy returns an unattached row holding
' the same values. ValidateValue checks one field's text by column name and reports any failure
' through a ValidateResult carrying a message ID.
Imports EM3.V2.Base
Imports EM3.V2.Base.InvoiceDataSet
Imports Base = EM3.V2.Base
Imports ixnoviaUniversal
Public Class InvoiceInformation

    Private _session As Session = Nothing
    Private _totalInvoiceAmountValidator As ixnoviaUniversal.Validators.DecimalValidator = Nothing

    Friend Sub New(parent As Session)
        _session = parent

        ' The total amount is configured to require a value and reject zero. A failure carries
        ' message 209, which ValidateValue copies into its result.
        _totalInvoiceAmountValidator = New ixnoviaUniversal.Validators.DecimalValidator("Gesamtbetrag")
        _totalInvoiceAmountValidator.BasicType = GetType(Decimal)
        _totalInvoiceAmountValidator.EmptyAllowed = False
        _totalInvoiceAmountValidator.ZeroAllowed = False
        _totalInvoiceAmountValidator.GeneralMessage = 209
    End Sub

#Region "DataLogic für InvoiceInfo"

    Friend ReadOnly Property VoucherTypeView As DataView
        Get
            Dim voucherTypeTable As New DataTable
            voucherTypeTable.Columns.Add("ID", GetType(Integer))
            voucherTypeTable.Columns.Add("Name", GetType(String))
            Dim row As DataRow
            ' Only these three voucher types are offered. Each read of the property rebuilds the
            ' table, so every caller gets a fresh, independent view.
            For Each voucherType As Global.EM3.V2.Base.VoucherType In {Global.EM3.V2.Base.VoucherType.Rechnung, Global.EM3.V2.Base.VoucherType.Gutschrift, Global.EM3.V2.Base.VoucherType.Rechnungskorrektur}
                row = voucherTypeTable.NewRow
                row.Item("ID") = voucherType.ID
                row.Item("Name") = voucherType.Name
                voucherTypeTable.Rows.Add(row)
            Next
            ' AcceptChanges marks the added rows Unchanged, so they stay visible under CurrentRows
            ' and the table carries no pending inserts.
            voucherTypeTable.AcceptChanges()
            Dim view As New DataView(voucherTypeTable, "", "ID", DataViewRowState.CurrentRows)
            Return view
        End Get
    End Property

    Friend ReadOnly Property CurrencyView As DataView
        Get
            Dim currencyTable As New DataTable
            currencyTable.Columns.Add("ID", GetType(Integer))
            currencyTable.Columns.Add("Name", GetType(String))
            Dim row As DataRow
            ' The currency whose ID is -1 is left out of the list. The Name column receives the
            ' currency code, not a descriptive name.
            For Each currencyItem As Global.EM3.V2.Base.Currency In (From current As Global.EM3.V2.Base.Currency In Global.EM3.V2.Base.Currency.All Where CInt(current.ID) <> -1)
                row = currencyTable.NewRow
                row.Item("ID") = currencyItem.ID
                row.Item("Name") = currencyItem.Code
                currencyTable.Rows.Add(row)
            Next
            currencyTable.AcceptChanges()
            Dim view As New DataView(currencyTable, "", "ID", DataViewRowState.CurrentRows)
            Return view
        End Get
    End Property

    Friend ReadOnly Property CreditorView As DataView
        Get
            ' Unlike the other views, this one sits on the session's live tabCreditors table, so
            ' edits to creditors show up in it. The creditor with ID -1 is filtered out and rows
            ' are ordered by name.
            Dim view As New DataView(_session.DataSet.tabCreditors, "CreditorID <> -1", "CreditorName", DataViewRowState.CurrentRows)
            Return view
        End Get
    End Property

    Friend ReadOnly Property PaymentMethodView As DataView
        Get
            Dim paymentMethodTable As New DataTable
            paymentMethodTable.Columns.Add("ID", GetType(Integer))
            paymentMethodTable.Columns.Add("Name", GetType(String))
            Dim row As DataRow
            For Each paymentMethod As Global.EM3.V2.Base.PaymentMethod In {Global.EM3.V2.Base.PaymentMethod.Bankeinzug, Global.EM3.V2.Base.PaymentMethod.Bar, Global.EM3.V2.Base.PaymentMethod.Kreditkarte, Global.EM3.V2.Base.PaymentMethod.Ueberweisung}
                row = paymentMethodTable.NewRow
                row.Item("ID") = paymentMethod.ID
                row.Item("Name") = paymentMethod.Name
                paymentMethodTable.Rows.Add(row)
            Next
            paymentMethodTable.AcceptChanges()
            Dim view As New DataView(paymentMethodTable, "", "ID", DataViewRowState.CurrentRows)
            Return view
        End Get
    End Property

    Friend ReadOnly Property BookingPeriodView As DataView
        Get
            Dim bookingPeriodTable As New DataTable
            bookingPeriodTable.Columns.Add("BookingPeriod", GetType(String))
            bookingPeriodTable.Columns.Add("BookingPeriodDate", GetType(DateTime))
            Dim row As DataRow
            ' Fifteen months are listed, from 13 months back to one month ahead, each as the first
            ' day of its month. If the current month is March, the first row is February of the
            ' previous year and the last row is April.
            For addMonths As Integer = -13 To 1
                row = bookingPeriodTable.NewRow
                row.Item("BookingPeriod") = New DateTime(Now.AddMonths(addMonths).Year, Now.AddMonths(addMonths).Month, 1).ToString("MM/yy", Globalization.CultureInfo.InvariantCulture)
                row.Item("BookingPeriodDate") = New DateTime(Now.AddMonths(addMonths).Year, Now.AddMonths(addMonths).Month, 1)
                bookingPeriodTable.Rows.Add(row)
            Next
            bookingPeriodTable.AcceptChanges()
            ' Sorting on the DateTime column keeps chronological order. Sorting on the MM/yy text
            ' would put January of a later year before December of an earlier one.
            Return New DataView(bookingPeriodTable, "", "BookingPeriodDate", DataViewRowState.CurrentRows)
        End Get
    End Property


    Friend Function GetInvoice(invoiceID As Integer) As tabZUSARow
        ' FindByInvoiceID looks up tabZUSA by its InvoiceID key. The returned row is the stored
        ' one, so any change to it changes the data set.
        Dim rowToCopy As tabZUSARow = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If rowToCopy Is Nothing Then Throw New ApplicationException("Zur ID " & invoiceID.ToString() & " wurde keine Zeile in der tabZUSA gefunden.")
        Return rowToCopy
    End Function

    Friend Function GetInvoiceCopy(invoiceID As Integer) As tabZUSARow
        Dim rowToCopy As tabZUSARow = _session.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If rowToCopy Is Nothing Then Throw New ApplicationException("Zur ID " & invoiceID.ToString() & " wurde keine Zeile in der tabZUSA gefunden.")
        ' The copy comes from NewtabZUSARow and is never added to the table, so editing it leaves
        ' the stored invoice untouched. Adding it unchanged would repeat the original's InvoiceID.
        Dim copy As tabZUSARow = _session.InvoiceDataSet.tabZUSA.NewtabZUSARow
        copy.ItemArray = rowToCopy.ItemArray.Clone()
        Return copy
    End Function

    ''' <summary>
    ''' The result is valid unless one of the rules below fails. dummyId is never read.
    ''' </summary>
    Friend Function ValidateValue(value As String, dataColumnName As String, Optional dummyId As Integer = -1) As ValidateResult
        Dim result As New ValidateResult With {.LogicObject = Me}

        Select Case dataColumnName
            Case "InvoiceNo"
                ' A null, empty or whitespace-only invoice number fails with message 191.
                If String.IsNullOrWhiteSpace(value) Then
                    result.IsValid = False
                    result.MessageID = 191
                    result.InvalidFieldName = dataColumnName
                End If
            Case "InvoiceDate"
                ' Only an exactly empty string gives message 225. Whitespace such as " " reaches
                ' TryParse, fails there and gives 190. Neither date case sets InvalidFieldName.
                If value = "" Then
                    result.IsValid = False
                    result.MessageID = 225
                Else
                    Dim testDate As DateTime
                    If Not DateTime.TryParse(value, testDate) Then
                        result.IsValid = False
                        result.MessageID = 190
                    Else
                        ' Nothing here means DateTime.MinValue, so text that parses to that
                        ' minimum is treated like a missing date and gives 225.
                        If testDate = Nothing Then
                            result.IsValid = False
                            result.MessageID = 225
                        End If
                    End If
                End If
            Case "TotalInvoiceAmount"
                If Not _totalInvoiceAmountValidator.Validate(value) Then
                    result.IsValid = False
                    result.MessageID = _totalInvoiceAmountValidator.GeneralMessage
                    result.InvalidFieldName = dataColumnName
                End If
            ' These fields accept any text. The Case is still needed because an unknown name
            ' throws below.
            Case "Reference", "StoreNo", "Comment", "PaymentCondition"
                ' Keine Validierung nötig
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & dataColumnName & " in Validierung InvoiceInformation.")
        End Select

        Return result
    End Function

#End Region

End Class
