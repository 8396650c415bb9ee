' Manages the booking sets of invoices held in the session dataset. It proposes new ones, copies
' voucher date and number across an invoice, splits one booking into several, deletes or rolls
' them back, and writes booked status and booking period onto the invoice's tabZUSA row.
' Validation has two layers: ValidateValue checks one column value against the validators built in
' the constructor, and ValidateRow runs it for every column and adds the logical errors found in
' the session's error log. ValidateInvoice clears that log, lets the logical checks on voucher
' numbers, tax rates and sums write fresh entries, and then runs the formal row checks that read
' them. Sums count rows marked "H" as positive and "S" as negative, and several edits call
' AcceptChanges at once, so RejectChanges cannot undo them.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports ixnovia.Strings
Imports ixnoviaUniversal


''' <summary>
''' One instance works for one Session. The validators it holds keep their settings between calls,
''' and ValidateValue changes some of them (message IDs, EmptyAllowed) before use.
''' </summary>
Friend Class MandateBookings


#Region "Klassendefinitionen"


    ''' <summary>
    ''' Raised by OnShowBookingSet with the booking set and invoice IDs packed into
    ''' BookingSetEventArgs.
    ''' </summary>
    Friend Event ShowBookingSet(ByVal sender As Object, ByVal bookingSetEventArgs As BookingSetEventArgs)
    ''' <summary>
    ''' Raised by OnShowAllBookingSets, which takes the invoice ID first but passes the booking set
    ''' ID first to BookingSetEventArgs.
    ''' </summary>
    Friend Event ShowAllBookingSets(ByVal sender As Object, ByVal bookingSetEventArgs As BookingSetEventArgs)
    ''' <summary>
    ''' Raised by OnBookingsClosed and carries only the sender.
    ''' </summary>
    Friend Event BookingsClosed(sender As Object)

    Private ReadOnly _totalInvoiceAmountValidator As Validators.DecimalValidator = Nothing
    ''' <summary>
    ''' Shared by the Account and ContraAccount checks. ValidateValue sets its GeneralMessage before
    ''' every use, so each column reports its own message ID.
    ''' </summary>
    Private _accountValidator As Validators.IntegerValidator = Nothing
    Private _bookingTextValidator As Validators.StringValidator = Nothing
    Private _voucherValidator As Validators.StringValidator = Nothing
    Private _amountValidator As Validators.DecimalValidator = Nothing
    Private _exchangeRateValidator As Validators.DecimalValidator = Nothing
    Private _bookingKeyValidator As Validators.IntegerValidator = Nothing
    Private _costCenterValidator As Validators.StringValidator = Nothing
    Private _costUnitValidator As Validators.StringValidator = Nothing
    ''' <summary>
    ''' ValidateValue switches EmptyAllowed on each EUInfo check according to the booking rule's EU
    ''' info type, so its state depends on the last row checked.
    ''' </summary>
    Private _eUInfoValidator As Validators.UstIDValidator = Nothing
    Private _taxRateValidator As Validators.DecimalValidator = Nothing
    ''' <summary>
    ''' Every table, writer and setting this class uses is reached through this session.
    ''' </summary>
    Private _Parent As Session
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Builds all validators once. The limits set here (lengths, bounds, decimal places, message
    ''' IDs) apply to every later ValidateValue call of this instance.
    ''' </summary>
    Friend Sub New(ByVal parent As Session)
        ' Must be assigned first: the voucher validator below reads Parent.MandateExports, and
        ' Parent returns this field.
        _Parent = parent


        ' The GeneralMessage numbers are message IDs. ValidateValue copies them into its result,
        ' and ValidateRow turns them into text through Converter.Messenger.
        _totalInvoiceAmountValidator = New Validators.DecimalValidator("Gesamtbetrag") With {.BasicType = GetType(Decimal), .EmptyAllowed = False, .ZeroAllowed = False, .GeneralMessage = 209}

        ' Accounts must be non-empty integers with 1 as lower bound, and zero is refused. This
        ' matters when TransferSplittedBookings leaves an account at 0.
        _accountValidator = New Validators.IntegerValidator("Konten") With {.BasicType = GetType(Integer), .EmptyAllowed = False, .LowerBound = 1, .ZeroAllowed = False}

        _bookingTextValidator = New Validators.StringValidator("BU-Text") With {.GeneralMessage = 210, .MaxLength = Converter.BOOKINGTEXTMAXLENGTH}

        ' The voucher length limit is read once here from the active exports, so later export
        ' changes reach validation only through a new instance.
        _voucherValidator = New Validators.StringValidator("Belegnummer") With {.GeneralMessage = 211, .MaxLength = Parent.MandateExports.GetActiveExportsVoucherNoLength()}
        _amountValidator = New Validators.DecimalValidator("Betrag") With {.BasicType = GetType(Decimal), .EmptyAllowed = False, .ZeroAllowed = False, .GeneralMessage = 212}
        ' Allows up to six decimal places. No bound or zero rule is set here.
        _exchangeRateValidator = New Validators.DecimalValidator("Wechselkurs") With {.BasicType = GetType(Decimal), .EmptyAllowed = False, .MaxDecimalPlaces = 6, .GeneralMessage = 213}
        ' Booking keys are integers from 0 to 9999, and zero is accepted.
        _bookingKeyValidator = New Validators.IntegerValidator("Buchungsschlüssel") With {.GeneralMessage = 214, .BasicType = GetType(Integer), .EmptyAllowed = False, .ZeroAllowed = True, .LowerBound = 0, .UpperBound = 9999}
        _costCenterValidator = New Validators.StringValidator("KST") With {.GeneralMessage = 215, .ZeroAllowed = True, .MaxLength = Converter.COSTCENTERMAXLENGTH}
        ' Cost units have a fixed length limit of 8, while the cost center limit comes from
        ' Converter.COSTCENTERMAXLENGTH.
        _costUnitValidator = New Validators.StringValidator("KTR") With {.GeneralMessage = 216, .ZeroAllowed = True, .MaxLength = 8}
        _eUInfoValidator = New Validators.UstIDValidator("EU-Info") With {.GeneralMessage = 217, .EmptyAllowed = True}
        ' Tax rates are decimals bounded by 0 and 99 with at most two decimal places; zero is
        ' allowed.
        _taxRateValidator = New Validators.DecimalValidator("Steuersatz") With {.BasicType = GetType(Decimal), .EmptyAllowed = False, .ZeroAllowed = True, .LowerBound = 0, .UpperBound = 99, .MaxDecimalPlaces = 2, .GeneralMessage = 218}
    End Sub

#End Region

#Region "Eigenschaften (Properties)"

    ''' <summary>
    ''' Gibt die übergeordnete Session-Instanz zurück
    ''' </summary>
    Friend ReadOnly Property Parent As Session
        Get
            Return _Parent
        End Get
    End Property
    ''' <summary>
    ''' Gibt eine Liste der verwendbaren Währungen zurück
    ''' </summary>
    Friend ReadOnly Property CurrencyView As List(Of Global.EM3.V2.Base.Currency)
        Get
            ' Builds a new list on each read and leaves out the currency whose ID is -1. The
            ' identity Select does not change the result.
            Return Global.EM3.V2.Base.Currency.All.Where(Function(e) e.ID <> -1).Select(Function(e) e).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh lookup table for the L_L code list each time it is read, from the code table
    ''' of the session's parent dataset.
    ''' </summary>
    Friend ReadOnly Property DatevLLCodeView As DataView
        Get
            Dim _DatevLL_CodesDatatable As New DataTable()
            _DatevLL_CodesDatatable.Columns.Add("DatevLL_ID", GetType(Integer))
            _DatevLL_CodesDatatable.Columns.Add("DatevLL_No", GetType(String))
            ' Reads current rows sorted by code number. Using disposes only this temporary view,
            ' not the source table.
            Using DatevLL_CodesDatatableView As New DataView(Me.Parent.Parent.DataSet.tabDatev_L_L_Codes, "", "Datev_L_L_No", DataViewRowState.CurrentRows)
                For Each DatevLL_CodesRowView As DataRowView In DatevLL_CodesDatatableView
                    Dim DatevLL_CodesRow As DataBase.tabDatev_L_L_CodesRow = CType(DatevLL_CodesRowView.Row, DataBase.tabDatev_L_L_CodesRow)
                    ' Code -2 is left out of the list entirely, while -1 stays in but is shown as
                    ' "-". Every other code shows its own number as text.
                    If Not DatevLL_CodesRow.Datev_L_L_No = -2 Then
                        Dim NewRow As DataRow = _DatevLL_CodesDatatable.NewRow
                        NewRow("DatevLL_ID") = DatevLL_CodesRow.Datev_L_L_No
                        If DatevLL_CodesRow.Datev_L_L_No = -1 Then
                            NewRow("DatevLL_No") = "-"
                        Else
                            NewRow("DatevLL_No") = DatevLL_CodesRow.Datev_L_L_No.ToString
                        End If

                        _DatevLL_CodesDatatable.Rows.Add(NewRow)
                    End If
                Next
            End Using
            ' Accepting the new rows makes them Unchanged. They stay visible because the returned
            ' view also selects CurrentRows.
            _DatevLL_CodesDatatable.AcceptChanges()
            ' Sorted by the integer ID column, so -1 (shown as "-") comes before the positive
            ' codes.
            Return New DataView(_DatevLL_CodesDatatable, "", "DatevLL_ID", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' Starts from a fixed heading and appends one line per code other than -1 and -2. Each line
    ''' holds the number, a tab, the description and the valid-from date as dd.MM.yyyy.
    ''' </summary>
    Friend ReadOnly Property Get_L_L_InfoText As String
        Get
            Dim _Get_L_L_InfoText As String = "Sachverhalte nach §13b Abs.1 +2, Nr. 1-10 UStG."
            ' Walks the table rows in stored order, not sorted like the code list view above.
            For Each DatevLL_CodesRow As DataBase.tabDatev_L_L_CodesRow In Me.Parent.Parent.DataSet.tabDatev_L_L_Codes.Rows
                If Not DatevLL_CodesRow.Datev_L_L_No = -1 And Not DatevLL_CodesRow.Datev_L_L_No = -2 Then
                    _Get_L_L_InfoText = _Get_L_L_InfoText & vbNewLine & DatevLL_CodesRow.Datev_L_L_No.ToString & vbTab & DatevLL_CodesRow.Datev_L_L_Description & " (gültig ab " & Format(DatevLL_CodesRow.ValidFrom, "dd.MM.yyyy") & ")"
                End If
            Next
            Return _Get_L_L_InfoText
        End Get
    End Property
#End Region

#Region "Funktionen zur Rückgabe von Informationen"


    ''' <summary>
    ''' Gibt die BookingSets als DataTable zurück von dem Satz mit dem BookingSetID (Buchungssätze für die Erfassungsmaske)
    ''' </summary>
    ''' <param name="invoiceID">ID, des Buchungssatzes</param>
    ''' <value>DataView der Buchunegnsätze der Verarbeitung oder der ZUSA Buchung</value>
    Default Friend ReadOnly Property BookingSetsView(ByVal invoiceID As Integer) As DataView
        Get
            ' Default property, so an instance can be indexed by invoice ID. Each call wraps the
            ' live booking-set table, so later row changes show in the returned view.
            Return New DataView(Me.Parent.DataSet.tabDatevBookingSets, "InvoiceID = " & invoiceID.ToString, "BookingSetID", DataViewRowState.CurrentRows)
        End Get
    End Property


#End Region

#Region "Funktionen zum Ausführen ind der oberfläche"


    ''' <summary>
    ''' Erstellt ein Buchungsset und ruft die funktion auf Erstellung auf.
    ''' </summary>
    ''' <param name="invoiceID">Rechnung für die eine Buchung erstellt werden soll</param>
    Friend Function CreateBookingSet(invoiceID As Integer) As DataSession.tabDatevBookingSetsRow
        ' Proposes a booking for the part of the invoice not yet covered: the absolute total minus
        ' the absolute H-minus-S sum of existing rows. Example: a total of -1190 with one H row of
        ' 1000 gives 1190 - 1000 = 190. If the existing rows exceed the total, the amount turns
        ' negative.
        Dim _ZusaRow As Global.EM3.V2.Base.Invoice = Global.EM3.V2.Base.InvoiceDatasetConverter.ReadInvoice(Parent.InvoiceDataSet, invoiceID)
        Dim _Amount As Decimal = System.Math.Abs(_ZusaRow.TotalAmount) - GetBookingSetsSumAmount(invoiceID)
        ' Stays 0 for invoices without a creditor (CreditorId -1). Otherwise the creditor row must
        ' exist, as its CreditorNo is read directly.
        Dim _CreditorAccount As Integer = 0
        If _ZusaRow.CreditorId <> -1 Then
            _CreditorAccount = Parent.DataSet.tabCreditors.FindByCreditorID(_ZusaRow.CreditorId).CreditorNo
        End If

        ' Left at the default Date when the export settings do not use delivery dates.
        Dim _DeliveryDate As Date = New Date
        Dim _UseAndAdjustDeliveryDate As UseAndAdjustDeliveryDateResult = Parent.MandateExports.GetUseAndAdjustDeliveryDate()

        If _UseAndAdjustDeliveryDate.UseDeliveryDate Then
            ' Takes only the date part of the invoice's performance period. Example: a period on
            ' the 20th with the invoice dated the 15th of that month becomes the 15th only when
            ' AdjustDeliveryDate is set.
            _DeliveryDate = Parent.BookingSetWriter.GetPerformancePeriod(invoiceID).Date
            'Wenn das festgelegte Lieferdatum größer ist als das Belegdatum
            'soll das Lieferdatum auf das Bedegdatum geändert werden.
            'Voraussetzung ist das Bit "AdjustDeliveryDate". Ist das Bit false, darf die Überprüefung nicht stattfinden.
            If _DeliveryDate.Date > _ZusaRow.Date AndAlso _UseAndAdjustDeliveryDate.AdjustDeliveryDate Then _DeliveryDate = _ZusaRow.Date
        End If

        ' "<manuell>" is the rule name for bookings created by hand. TransferSplittedBookings sets
        ' the same name on split rows.
        Dim _Parameter As New CreateBookingSetParameter With {.CreditorAccount = _CreditorAccount, .Amount = _Amount, .DeliveryDate = _DeliveryDate,
            .ZusaRow = _ZusaRow, .UseDeliveryDate = _UseAndAdjustDeliveryDate.UseDeliveryDate,
            .AdjustDeliveryDate = _UseAndAdjustDeliveryDate.AdjustDeliveryDate, .BookingRuleName = "<manuell>"
       }
        ' Row creation and insertion are left to BookingSetWriter; this method only prepares the
        ' values.
        Return Parent.BookingSetWriter.CreateBookingSet(_Parameter)

    End Function


    ''' <summary>
    ''' Throws ApplicationException when no row has this ID. ValidateValue calls it in the
    ''' CostCenter, CostUnit, EUInfo, DeliveryDate, ForeignCurrencyAmount and CurrencyExchangeRate
    ''' checks, so those checks need the row to be in the table.
    ''' </summary>
    Friend Function GetBookingSet(ByVal bookingSetID As Integer) As DataSession.tabDatevBookingSetsRow
        Dim _BookingSetRow As DataSession.tabDatevBookingSetsRow = Parent.DataSet.tabDatevBookingSets.FindByBookingSetID(bookingSetID)
        If _BookingSetRow Is Nothing Then
            Throw New ApplicationException("Zur ID " & bookingSetID.ToString & " wurde keine Zeile in der tabDatevBookingSets gefunden.")
        End If
        Return _BookingSetRow
    End Function


    ''' <summary>
    ''' Returns a new, empty table shaped for entering split bookings. Amount, account and key
    ''' default to 0, and the text defaults to the booking text passed in, so each new row starts
    ''' with it.
    ''' </summary>
    Friend ReadOnly Property SplitTable(bookingText As String) As DataTable
        Get
            Dim _SplitBookingsTable As New DataTable("SplitBookings")

            Dim _SplitAmountColumn As New DataColumn("SplitAmount", GetType(Decimal))
            _SplitAmountColumn.DefaultValue = 0
            _SplitBookingsTable.Columns.Add(_SplitAmountColumn)
            Dim _SplitAccountColumn As New DataColumn("SplitAccount", GetType(Integer))
            _SplitAccountColumn.DefaultValue = 0
            _SplitBookingsTable.Columns.Add(_SplitAccountColumn)
            Dim _BookingKeyColumn As New DataColumn("BookingKey", GetType(Integer))
            _BookingKeyColumn.DefaultValue = 0
            _SplitBookingsTable.Columns.Add(_BookingKeyColumn)
            Dim _BookingTextColumn As New DataColumn("BookingText", GetType(String))
            _BookingTextColumn.DefaultValue = bookingText

            _SplitBookingsTable.Columns.Add(_BookingTextColumn)

            _SplitBookingsTable.AcceptChanges()

            Return _SplitBookingsTable
        End Get
    End Property
    ''' <summary>
    ''' Entfernt das KeepInView Bit bei den Buchungssätzen einer Rechnung und setzt es bei allen fehlerhaften Buchungssätzen.
    ''' </summary>
    ''' <param name="invoiceID">Rechnungs-ID zu dem die Bcuhungen bearbeitet werden sollen</param>
    Friend Sub KeepInView(ByVal invoiceID As Integer)
        ' First clears KeepInView on this invoice's rows that have it. Then it sets the flag on
        ' every row of the whole table that has errors, whatever its invoice. AcceptChanges after
        ' each flag change keeps the flag out of the pending changes, so RejectChanges does not
        ' revert it.
        Dim _AllInvoiceBookignSets As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(CurrentRow) CurrentRow.InvoiceID = invoiceID AndAlso CurrentRow.KeepInView).ToList
        For Each _CurrentRow As DataSession.tabDatevBookingSetsRow In _AllInvoiceBookignSets
            _CurrentRow.KeepInView = False
            _CurrentRow.AcceptChanges()
        Next
        ' This query is not restricted to invoiceID.
        Dim _InvalidBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(CurrentRow) CurrentRow.HasErrors).ToList
        For Each _CurrentRow As DataSession.tabDatevBookingSetsRow In _InvalidBookingSets
            _CurrentRow.KeepInView = True
            _CurrentRow.AcceptChanges()
        Next
    End Sub

    ''' <summary>
    ''' ändert das Belegdatum für alle Buchungssätze, die zu einer Rechnung gehören.
    ''' </summary>
    ''' <param name="newVoucherDate">neues Belegdatum</param>
    ''' <param name="invoiceID">Rechnunngsid auf dessem Buchungssätze das Datum geändert werden soll.</param>
    Friend Sub ChangeVoucherDate(ByVal newVoucherDate As Date, ByVal invoiceID As Integer)
        ' Where and Select are lazy, so ToList is what forces ChangeDate to run for each matching
        ' row; the list itself is not used afterwards. The If guard skips rows failing IsValidRow
        ' before their columns are read. Rows whose stored date part already equals the new date
        ' are left alone.
        Dim _DataRows As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets _
                .Where(Function(currentRow) If(IsValidRow(currentRow), currentRow.InvoiceID = invoiceID AndAlso currentRow.VoucherDate.Date <> newVoucherDate, False)) _
                .Select(Function(currentRow) ChangeDate(currentRow, newVoucherDate)).ToList()
    End Sub
    ''' <summary>
    ''' Ändert das Belegdatum eines Buchungssatzes.
    ''' </summary>
    ''' <param name="currentBookingSet">Buchungssatz der geändert werden soll</param>
    ''' <param name="voucherDate">neues Belegdatum</param>
    ''' <returns>das Belegdatum des Buchungssatzes</returns>
    ''' <remarks>Diese Methode ist als function deklariert, um l(Linq zu nutzen. der Rückgabewert wird nicht zweckgebunden verwendet.</remarks>
    Private Function ChangeDate(ByVal currentBookingSet As DataSession.tabDatevBookingSetsRow, ByVal voucherDate As Date) As DataSession.tabDatevBookingSetsRow
        ' AcceptChanges commits the new date at once, so RejectChanges for the invoice will not
        ' restore the old one.
        currentBookingSet.VoucherDate = voucherDate
        currentBookingSet.AcceptChanges()
        Return currentBookingSet
    End Function

    ''' <summary>
    ''' ändert die Belegnummer für alle Buchungssätze einer Rechnung
    ''' </summary>
    ''' <param name="newVoucherNo">neue Belegnummer</param>
    ''' <param name="invoiceID">Rechnungs-ID, zu dem alle Buchungssätze, die geändert werden sollen, gehören.</param>
    Friend Sub ChangeVoucherNo(ByVal newVoucherNo As String, ByVal invoiceID As Integer)
        ' Same pattern as ChangeVoucherDate: ToList drives ChangeNo for each valid row of the
        ' invoice whose VoucherNo1 differs from the new number.
        Dim _DataRows As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets _
                .Where(Function(currentRow) If(IsValidRow(currentRow), currentRow.InvoiceID = invoiceID AndAlso currentRow.VoucherNo1 <> newVoucherNo, False)) _
                .Select(Function(currentRow) ChangeNo(currentRow, newVoucherNo)).ToList()
    End Sub
    ''' <summary>
    ''' ändert die Belegnummer einzelner Buchungssätze
    ''' </summary>
    ''' <param name="currentBookingSet"> Buchungssatz dessen Belegnummer geändert werden soll</param>
    ''' <param name="voucherNo">neue Belegnummer für den Buchunggssatz</param>
    ''' <returns>die Belegnummer des geänderen Buchungssatzes</returns>
    ''' <remarks>Diese Methode ist als function deklariert, um lLinq zu nutzen. der Rückgabewert wird nicht zweckgebunden verwendet.</remarks>
    Private Function ChangeNo(ByVal currentBookingSet As DataSession.tabDatevBookingSetsRow, ByVal voucherNo As String) As DataSession.tabDatevBookingSetsRow
        ' Committed at once like ChangeDate. CheckVoucherNo later flags invoices whose rows end up
        ' with different numbers.
        currentBookingSet.VoucherNo1 = voucherNo
        currentBookingSet.AcceptChanges()
        Return currentBookingSet
    End Function


    ''' <summary>
    ''' Throws when the invoice has no tabZUSA row. Otherwise it sets status and status text without
    ''' AcceptChanges, so the change stays pending on that row.
    ''' </summary>
    Friend Sub SetInvoiceToBookedWithError(invoiceID As Integer)

        Dim _ZUSARow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow
        _ZUSARow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If _ZUSARow Is Nothing Then
            Throw New ApplicationException("Die Zeile zur Rechnung mit der ID " & invoiceID.ToString & " konnte in der tabZusa nicht gefunden werden.")
        End If

        ' Invoices without a creditor, or with InvoiceTypeIxnoviaID 0, keep their current status.
        If _ZUSARow.CreditorID <> -1 AndAlso _ZUSARow.InvoiceTypeIxnoviaID <> 0 Then
            _ZUSARow.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.booked_err
            ' The status text names the invoice's voucher type through GetVoucherNameByID.
            MandateZusa.SetStatusInfo(_ZUSARow, "Die " & GetVoucherNameByID(_ZUSARow.VoucherTypeID) & " wurde verbucht, ist aber fehlerhaft.")
        End If
    End Sub

    ''' <summary>
    ''' Marks the invoice booked unless it already counts as exported.
    ''' </summary>
    Friend Sub SetInvoiceToBooked(invoiceID As Integer)
        Dim _ZUSARow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow
        _ZUSARow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If _ZUSARow Is Nothing Then
            Throw New ApplicationException("Die Zeile zur Rechnung mit der ID " & invoiceID.ToString & " konnte in der tabZusa nicht gefunden werden.")
        End If

        ' An invoice counts as exported when its status is exported or its status text contains
        ' "wurde exportiert.". In both cases status and text stay as they are. StatusInfo must not
        ' be Nothing for the Contains call.
        If _ZUSARow.Status <> Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.exported AndAlso Not _ZUSARow.StatusInfo.Contains("wurde exportiert.") Then
            _ZUSARow.Status = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.booked
            ' The status text has two lines joined by CrLf, and both name the voucher type.
            MandateZusa.SetStatusInfo(_ZUSARow, "Die " & GetVoucherNameByID(_ZUSARow.VoucherTypeID) & " wurde korrekt verbucht." & vbCrLf & "Die verbuchte " & GetVoucherNameByID(_ZUSARow.VoucherTypeID) & " wurde noch nicht exportiert.")
        End If
    End Sub
    ''' <summary>
    ''' Setzt den Buchungsperiode der Rechnung auf den ersten Tag des Monats des Buchungsdatums.
    ''' </summary>
    ''' <param name="invoiceID">Rechnung zu dem die Buchungsperiode gesetzt werden soll</param>
    ''' <param name="bookingPeriod">Buchungsperiode, welche zu setzen ist</param>
    Friend Sub SetBookingPeriod(invoiceID As Integer, bookingPeriod As Date)

        Dim _ZUSARow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow
        _ZUSARow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If _ZUSARow Is Nothing Then
            Throw New ApplicationException("Die Zeile zur Rechnung mit der ID " & invoiceID.ToString & " konnte in der tabZusa nicht gefunden werden.")
        End If

        ' The booking period is only filled while it still holds the default Date, so a period
        ' already set is kept. The passed date is stored as given, with no change to its day.
        If _ZUSARow.BookingPeriod = New Date Or _ZUSARow.BookingPeriod = New Date Then
            _ZUSARow.BookingPeriod = bookingPeriod
            ' Committed at once, so RejectChanges on the tabZUSA row does not clear it.
            _ZUSARow.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Sums the invoice's valid rows as H minus S in EUR and returns the absolute value; with no
    ''' rows it returns 0. Example: H rows of 500 and 300 plus an S row of 100 give 700. H 100 and S
    ''' 400 give abs(-300) = 300.
    ''' </summary>
    Private Function GetBookingSetsSumAmount(ByVal invoiceID As Integer) As Decimal
        Dim _BookingSetsAmount As Decimal = 0
        Dim _Rows As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(currentRow) IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID).ToList
        If Not _Rows Is Nothing AndAlso _Rows.Count > 0 Then
            _BookingSetsAmount = _Rows.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "H").Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR) - _Rows.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "S").Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR)
        End If
        Return System.Math.Abs(_BookingSetsAmount)
    End Function

    ''' <summary>
    ''' Returns True, which lets the cost center stay empty, when the booking set has no rule (key
    ''' -1 or less). Otherwise the flag comes from the mandate or global rule table, chosen by the
    ''' lower-cased, trimmed table name. Any other table name throws.
    ''' </summary>
    Private Function GetSkipCostCenterInfo(ByVal primaryKeyID As Integer, tableName As String) As Boolean
        Dim _SkipCostCenterInfo As Boolean = True
        If primaryKeyID > -1 Then
            Select Case tableName.ToLower.Trim
                Case "tabmandatebookingrules"
                    _SkipCostCenterInfo = Parent.MandateBookingRules.BookingRuleRow(primaryKeyID, -1).SkipCostCenterInfo
                Case "tabglobalbookingrules"
                    _SkipCostCenterInfo = Parent.Parent.GlobalBookingRules.BookingRuleRow(primaryKeyID, -1).SkipCostCenterInfo
                Case Else
                    Throw New ApplicationException("Unbekannte Tabelle für Buchungsregel: " & tableName)
            End Select
        End If
        Return _SkipCostCenterInfo
    End Function

    ''' <summary>
    ''' Same lookup as GetSkipCostCenterInfo, for the cost unit flag. It is again True when no rule
    ''' is linked.
    ''' </summary>
    Private Function GetSkipCostUnitInfo(ByVal primaryKeyID As Integer, tableName As String) As Boolean
        Dim _SkipCostUnitInfo As Boolean = True
        If primaryKeyID > -1 Then
            Select Case tableName.ToLower.Trim
                Case "tabmandatebookingrules"
                    _SkipCostUnitInfo = Parent.MandateBookingRules.BookingRuleRow(primaryKeyID, -1).SkipCostUnitInfo
                Case "tabglobalbookingrules"
                    _SkipCostUnitInfo = Parent.Parent.GlobalBookingRules.BookingRuleRow(primaryKeyID, -1).SkipCostUnitInfo
                Case Else
                    Throw New ApplicationException("Unbekannte Tabelle für Buchungsregel: " & tableName)
            End Select
        End If
        Return _SkipCostUnitInfo
    End Function
    ''' <summary>
    ''' Returns Keine_Info, which lets EUInfo stay empty, when no rule is linked. Otherwise it
    ''' returns the rule's EU info type from the mandate or global rule table.
    ''' </summary>
    Private Function GetEuInfoType(ByVal primaryKeyID As Integer, tableName As String) As EuInfoTypes
        Dim _EUInfoTypes As EuInfoTypes = EuInfoTypes.Keine_Info
        If primaryKeyID > -1 Then
            Select Case tableName.ToLower.Trim
                Case "tabmandatebookingrules"
                    _EUInfoTypes = Parent.MandateBookingRules.BookingRuleRow(primaryKeyID, -1).EuInfo

                Case "tabglobalbookingrules"
                    _EUInfoTypes = Parent.Parent.GlobalBookingRules.BookingRuleRow(primaryKeyID, -1).EUInfo
                Case Else
                    Throw New ApplicationException("Unbekannte Tabelle für Buchungsregel: " & tableName)
            End Select
        End If
        Return _EUInfoTypes

    End Function

    ''' <summary>
    ''' Handlers run synchronously before this returns.
    ''' </summary>
    Friend Sub OnShowBookingSet(ByVal bookingSetID As Integer, ByVal invoiceID As Integer)
        RaiseEvent ShowBookingSet(Me, New BookingSetEventArgs(bookingSetID, invoiceID))
    End Sub
    ''' <summary>
    ''' The parameter order is invoice ID first, while BookingSetEventArgs receives the booking set
    ''' ID first.
    ''' </summary>
    Friend Sub OnShowAllBookingSets(ByVal invoiceID As Integer, ByVal bookingSetID As Integer)
        RaiseEvent ShowAllBookingSets(Me, New BookingSetEventArgs(bookingSetID, invoiceID))
    End Sub

    Friend Sub OnBookingsClosed()
        RaiseEvent BookingsClosed(Me)
    End Sub


    ''' <summary>
    ''' Removes the row outright rather than marking it deleted, then accepts changes on the whole
    ''' table. That also commits pending edits of every other booking set. An unknown ID is ignored.
    ''' </summary>
    Friend Sub DeleteBookingSet(bookingSetID As Integer)
        Dim _BookingSet As DataSession.tabDatevBookingSetsRow = Parent.DataSet.tabDatevBookingSets.FindByBookingSetID(bookingSetID)
        If Not _BookingSet Is Nothing Then
            Parent.DataSet.tabDatevBookingSets.Rows.Remove(_BookingSet)
            Parent.DataSet.tabDatevBookingSets.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Marks the invoice's valid rows Deleted without accepting, so unlike DeleteBookingSet the
    ''' deletion stays pending; rows still in Added state vanish at once. The list is built first so
    ''' deleting does not change the sequence being enumerated.
    ''' </summary>
    Friend Sub DeleteInvoiceBookings(invoiceId As Integer)
        Dim _BookingsToDelete As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(b) IsValidRow(b) AndAlso b.InvoiceID = invoiceId).Select(Function(b) b).ToList()
        If _BookingsToDelete.Count > 0 Then
            For Each bs In _BookingsToDelete
                bs.Delete()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rolls back uncommitted edits on the invoice's valid rows, and rows still in Added state are
    ''' removed from the table. Edits already committed by AcceptChanges are not undone, such as
    ''' ChangeDate, ChangeNo, KeepInView and the cent spreading in CheckBookingSum.
    ''' </summary>
    Friend Sub RejectChanges(invoiceID As Integer)
        Dim _RowsToReject As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(currentRow) IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID).ToList()

        If _RowsToReject IsNot Nothing AndAlso _RowsToReject.Count > 0 Then
            For Each _RowToReject In _RowsToReject
                _RowToReject.RejectChanges()
            Next
        End If
    End Sub


#End Region

#Region "Validierung und Überprüfung"


    ''' <summary>
    ''' Checks every column of a valid row, marks column errors and returns only the failed formal
    ''' results. For a row failing IsValidRow it returns an empty list and leaves that row's errors
    ''' as they are.
    ''' </summary>
    Friend Function ValidateRow(bookingSetRow As DataSession.tabDatevBookingSetsRow) As List(Of ValidateResult)

        Dim _ValidateResults As New List(Of ValidateResult)
        If IsValidRow(bookingSetRow) Then
            Dim _ValidateOtherColumnPasses As Boolean = False


            ' Clears errors from an earlier run so only the current ones remain.
            bookingSetRow.ClearErrors()
            Dim _HasInvalidValues = False
            ' Every column of the table goes through ValidateValue, which throws for names it does
            ' not list, so a new column needs its own Case there.
            For i = 0 To Parent.DataSet.tabDatevBookingSets.Columns.Count() - 1

                Dim _Column As DataColumn = Parent.DataSet.tabDatevBookingSets.Columns(i)
                ' Values are checked as text. A DBNull column gives "" and so counts as empty.
                Dim _Result As ValidateResult = ValidateValue(bookingSetRow(_Column).ToString, _Column.ColumnName, bookingSetRow.BookingSetID)
                If Not _Result.IsValid Then
                    ' The message text is built from the result's message ID and parameters.
                    bookingSetRow.SetColumnError(_Column.ColumnName, Converter.Messenger.Message(_Result.MessageID).Text(_Result.MsgParams))
                    _HasInvalidValues = True
                    _ValidateResults.Add(_Result)

                End If
            Next


            ' Logical errors come from the error log written by the logical checks. They are not
            ' added to the returned list, so callers counting the list see only formal failures.
            Dim _BookingSetError As List(Of DataSession.tabLogicalBookingSetErrorsRow) = Parent.ErrorLog.GetBookingSetLogicalErrors(bookingSetRow.BookingSetID)

            If Not _BookingSetError Is Nothing AndAlso _BookingSetError.Any Then
                _ValidateOtherColumnPasses = True
            End If
            If _HasInvalidValues Or _ValidateOtherColumnPasses Then
                ' Either kind of error makes the row not payable.
                bookingSetRow.IsPayable = False
                Dim _ErrorMessage As String = ""
                For Each currentError As DataSession.tabLogicalBookingSetErrorsRow In _BookingSetError
                    _ErrorMessage = _ErrorMessage & currentError.ErrorMessage & vbNewLine
                Next


                ' Replaces any previous RowError with message 242's text followed by each logical
                ' error on its own line. With only formal errors the logical part is empty.
                bookingSetRow.RowError = Converter.Messenger.Message(242).Text("") & _ErrorMessage
            End If

        End If
        Return _ValidateResults

    End Function

    ''' <summary>
    ''' True only when no valid row of the invoice has a formal column error. Every row is
    ''' validated, not just those up to the first failure, so all rows get their errors marked.
    ''' </summary>
    Friend Function ValidateInvoiceBookingsFormal(ByVal invoiceID As Integer) As Boolean
        Dim _AllIsOK As Boolean = True
        Dim _ValidRowResults As List(Of ValidateResult)
        Dim _AllBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(currentRow) IsValidRow(currentRow) AndAlso currentRow.InvoiceID = invoiceID).ToList
        For Each currentBookingSet As DataSession.tabDatevBookingSetsRow In _AllBookingSets

            _ValidRowResults = ValidateRow(currentBookingSet)
            If _ValidRowResults IsNot Nothing AndAlso _ValidRowResults.Count > 0 Then _AllIsOK = False
        Next


        Return _AllIsOK


    End Function

    ''' <summary>
    ''' Order matters: both error logs are cleared first, then the logical checks write fresh
    ''' entries, then CheckInvoiceErrors reaches ValidateRow, which reads those entries. The logical
    ''' checks' Boolean is discarded; their findings reach the result only through what they write.
    ''' </summary>
    Friend Function ValidateInvoice(invoiceID As Integer, ByVal ignoreUnknownInvoice As Boolean, ByVal reworkBookingSets As Boolean) As Boolean
        Dim _ZUSARow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow = Parent.InvoiceDataSet.tabZUSA.FindByInvoiceID(invoiceID)
        If _ZUSARow Is Nothing Then
            Throw New ApplicationException("Die Zeile zur Rechnung mit der ID " & invoiceID.ToString & " konnte in der tabZusa nicht gefunden werden.")
        End If

        Parent.ErrorLog.ClearZUSAErrors(_ZUSARow.InvoiceID)
        Parent.ErrorLog.ClearBookingSetsErrorsForInvoice(_ZUSARow.InvoiceID)


        ValidateInvoiceBookingsLogical(_ZUSARow, reworkBookingSets)
        Return CheckInvoiceErrors(_ZUSARow, ignoreUnknownInvoice)


    End Function

    ''' <summary>
    ''' Replaces one booking set by the rows in splittedBookings and copies every other field from
    ''' the original. An empty or missing list returns Transferred False with MessageID -1, and a
    ''' missing original throws. A validation failure returns message 272 before the table is
    ''' touched; otherwise the new rows are added and the original removed.
    ''' </summary>
    Friend Function TransferSplittedBookings(splittedBookings As List(Of SplitBooking), bookingToReplaceID As Integer, splitAccount As String) As TransferResult
        Dim _OK As Boolean = True
        Dim _Current As DataSession.tabDatevBookingSetsRow = Nothing
        Dim _NewBookingSets As New List(Of DataSession.tabDatevBookingSetsRow)

        ' Transferred starts True and is set False at each failure point. A MessageID of -1 means
        ' no message.
        Dim _Result As New TransferResult With {.Transferred = True, .MessageID = -1, .TransferredSplittingBookings = 0}
        If splittedBookings Is Nothing OrElse splittedBookings.Count = 0 Then
            _OK = False
            _Result.Transferred = False
        End If
        'Allgemeine Daten lesen
        If _OK Then
            _Current = Parent.DataSet.tabDatevBookingSets.FindByBookingSetID(bookingToReplaceID)
            If _Current Is Nothing Then
                _Result.Transferred = False
                Throw New ApplicationException("Schwerer Fehler beim Übertrag der Aufteilungsbuchungen. Zur ID: " & bookingToReplaceID.ToString & " konnte kein Zeileneintrag für die Buchung gefunden werden")
            End If
        End If

        If _OK Then 'Anlegen der Splitbuchungen
            For Each _SplitBooking As SplitBooking In splittedBookings

                Dim _Account As Integer = 0
                Dim _ContraAccount As Integer = 0
                ' "konto" replaces the account and keeps the original contra account; "gegenkonto"
                ' does the reverse; case and surrounding spaces are ignored. Any other value
                ' leaves both accounts at 0, which the account validator refuses, so the transfer
                ' stops at validation.
                Select Case splitAccount.Trim.ToLower
                    Case "konto"
                        _Account = _SplitBooking.SplitAccount
                        _ContraAccount = _Current.ContraAccount
                    Case "gegenkonto"
                        _Account = _Current.Account
                        _ContraAccount = _SplitBooking.SplitAccount
                End Select

                ' The new row has the table's schema but is not in the table until it is added
                ' below.
                Dim _NewBookingSet As DataSession.tabDatevBookingSetsRow = Parent.DataSet.tabDatevBookingSets.NewtabDatevBookingSetsRow
                _NewBookingSet.Account = _Account
                _NewBookingSet.AdditionalBookingText = _Current.AdditionalBookingText
                ' Key, amount and text come from the split, while the H/S side is copied from the
                ' original. Split amounts must therefore be unsigned, since the amount check
                ' refuses a leading sign.
                _NewBookingSet.BookingKey = _SplitBooking.BookingKEy
                _NewBookingSet.BookingPeriod = _Current.BookingPeriod
                ' Keeping the original rule key and table means the cost center, cost unit and EU
                ' info checks still follow the original booking rule.
                _NewBookingSet.BookingRulePrimaryKeyID = _Current.BookingRulePrimaryKeyID
                _NewBookingSet.BookingRuleTableName = _Current.BookingRuleTableName
                _NewBookingSet.BookingRuleName = "<manuell>"
                ' The split amounts are not compared with the original amount here.
                ' CheckBookingSum later compares the invoice total with all rows.
                _NewBookingSet.BookingSetAmountEUR = _SplitBooking.Amount
                _NewBookingSet.BookingText = _SplitBooking.BookingText
                _NewBookingSet.ContraAccount = _ContraAccount
                _NewBookingSet.CostCenter = _Current.CostCenter
                _NewBookingSet.CostUnit = _Current.CostUnit
                _NewBookingSet.Currency = _Current.Currency
                _NewBookingSet.CurrencyExchangeRate = _Current.CurrencyExchangeRate
                _NewBookingSet.Datev_L_L_Code = _Current.Datev_L_L_Code
                _NewBookingSet.DebitCredit = _Current.DebitCredit
                _NewBookingSet.DeliveryDate = _Current.DeliveryDate
                _NewBookingSet.DocumentLink = _Current.DocumentLink
                _NewBookingSet.EUInfo = _Current.EUInfo
                _NewBookingSet.ForeignCurrencyAmount = _Current.ForeignCurrencyAmount
                _NewBookingSet.InvoiceID = _Current.InvoiceID
                _NewBookingSet.InvoicePosition = _Current.InvoicePosition
                _NewBookingSet.InvoicePrimaryKeyID = _Current.InvoicePrimaryKeyID
                _NewBookingSet.InvoiceTableName = _Current.InvoiceTableName
                _NewBookingSet.IsPayable = _Current.IsPayable
                _NewBookingSet.KeepInView = False 'id bleibt NULL
                _NewBookingSet.TaxRate = _Current.TaxRate
                _NewBookingSet.VoucherDate = _Current.VoucherDate
                _NewBookingSet.VoucherNo1 = _Current.VoucherNo1
                _NewBookingSet.VoucherNo2 = _Current.VoucherNo2
                _NewBookingSets.Add(_NewBookingSet)
            Next
        End If

        If _OK Then 'Validieren der neuen Zeilen und im Fehlerfall rausspringen
            For Each _CheckBookingSet As DataSession.tabDatevBookingSetsRow In _NewBookingSets
                ' Each new row is validated before any is added. The first failing row ends the
                ' loop, and nothing changes in the table.
                Dim _ValidateResult As List(Of ValidateResult) = ValidateRow(_CheckBookingSet)
                If _ValidateResult IsNot Nothing AndAlso _ValidateResult.Count > 0 Then
                    _OK = False
                    _Result.Transferred = False
                    _Result.MessageID = 272
                    _Result.Message = Converter.Messenger.Message(272).Text
                    Exit For
                End If
            Next
        End If


        If _OK Then 'Splitbuchungen übertragen und replacebuchung löschen
            Try

                For Each _AddBookingSet As DataSession.tabDatevBookingSetsRow In _NewBookingSets
                    ' Each added row is accepted at once, so it counts as Unchanged and
                    ' RejectChanges will not remove it.
                    Parent.DataSet.tabDatevBookingSets.AddtabDatevBookingSetsRow(_AddBookingSet)
                    _AddBookingSet.AcceptChanges()
                Next
                ' The original is removed, not marked deleted, and the table is then accepted.
                ' RejectChanges therefore cannot restore the replaced booking.
                Parent.DataSet.tabDatevBookingSets.RemovetabDatevBookingSetsRow(_Current)
                Parent.DataSet.tabDatevBookingSets.AcceptChanges()
            Catch ex As Exception
                _OK = False
                _Result.Transferred = False
                _Result.Message = ex.Message
            End Try
        End If

        If _OK Then
            _Result.Transferred = True
            ' On success the count equals the number of split rows created.
            _Result.TransferredSplittingBookings = _NewBookingSets.Count
        End If


        Return _Result
    End Function


    ''' <summary>
    ''' Überprüft die ZUSA-Validierung Fehler und Logikfehler und prürft ob das buchen korrekt war oder nicht
    ''' </summary>
    Private Function CheckInvoiceErrors(zusaRow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow, ignoreUnknownInvoice As Boolean) As Boolean

        ' Starts as True and turns False when the invoice is unknown (unless that is ignored),
        ' when the tabZUSA row has formal or logical errors, or when any booking set fails the
        ' formal check.
        Dim _FormalBookingOK As Boolean = True
        Dim _ZUSAInvoiceErrorOK As Boolean = True


        ' InvoiceTypeIxnoviaID 0 marks an unknown invoice. Unless that is ignored, the invoice
        ' fails without its bookings being checked.
        If zusaRow.InvoiceTypeIxnoviaID = 0 AndAlso Not ignoreUnknownInvoice Then
            _ZUSAInvoiceErrorOK = False
            zusaRow.RowError = "Unbekannte Rechnung: Die Rechnung konnte nicht verbucht werden."
            _FormalBookingOK = False
        End If

        ' Booking sets are validated before the tabZUSA row, and the booking-set message is
        ' appended afterwards. Whatever RowError that row's validation leaves is therefore kept
        ' and extended.
        If _ZUSAInvoiceErrorOK Then
            Dim _BookingSetsCorrect As Boolean = ValidateInvoiceBookingsFormal(zusaRow.InvoiceID)
            Dim _ZusaRowresult As ValidateZusaRowResult = Parent.MandateZusa.ValidateRow(zusaRow)

            ' Only formal errors on the tabZUSA row make the invoice not payable here. Logical
            ' errors only fail the result.
            If _ZusaRowresult.HasFormalErrors Then
                zusaRow.IsPayable = False
            End If

            If _ZusaRowresult.HasFormalErrors OrElse _ZusaRowresult.HasLogicalErrors Then _FormalBookingOK = False

            If Not _BookingSetsCorrect Then
                Dim _ErrorText As String = "Es sind fehlerhafte Buchungssätze vorhanden, die korrigiert werden müssen."
                ' Appended on a new line when the row already has an error text.
                If zusaRow.RowError = "" Then
                    zusaRow.RowError = _ErrorText
                Else
                    zusaRow.RowError = zusaRow.RowError & vbNewLine & _ErrorText
                End If
                _FormalBookingOK = False
            End If

        End If
        Return _FormalBookingOK

    End Function

    ''' <summary>
    ''' Checks one column value given as text. Cases that find nothing leave the result as
    ''' constructed, and LogicObject points back to this instance. Unknown column names throw.
    ''' </summary>
    Friend Function ValidateValue(ByVal value As String, columnName As String, ByVal bookingSetID As Integer) As ValidateResult
        Dim _Result As New ValidateResult() With {.LogicObject = Me}


        Select Case columnName
            ' These columns and the next group are accepted without any check.
            Case "InvoiceID", "BookingSetID", "DocumentLink", "Datev_L_L_Code", "InvoiceTableName", "InvoicePrimaryKeyID", "AdditionalBookingText"
            Case "InvoicePosition", "IsPayable", "KeepInView", "BookingPeriod", "BookingRulePrimaryKeyID", "BookingRuleTableName", "BookingRuleName"
            ' With the rule's skip flag set, or no rule, an empty cost center passes and a filled
            ' one must pass the validator and contain no space. Without the flag, the validator
            ' alone decides on empty values and a failure reports message 290. Example: "10 20"
            ' fails in both cases because of the space.
            Case "CostCenter"
                Dim _BookingSet As DataSession.tabDatevBookingSetsRow = GetBookingSet(bookingSetID)

                If GetSkipCostCenterInfo(_BookingSet.BookingRulePrimaryKeyID, _BookingSet.BookingRuleTableName) Then
                    If value <> "" AndAlso (Not _costCenterValidator.Validate(value) Or value.Contains(" ")) Then
                        _Result.IsValid = False
                        _Result.MessageID = _costCenterValidator.GeneralMessage
                        _Result.MsgParams = {_costCenterValidator.MaxLength.ToString}
                    End If

                Else
                    If Not _costCenterValidator.Validate(value) Or value.Contains(" ") Then
                        _Result.IsValid = False
                        _Result.MessageID = 290
                        _Result.MsgParams = {_costCenterValidator.MaxLength.ToString}
                    End If
                End If


            ' Same two modes as CostCenter, with message 291 when the rule requires a cost unit.
            Case "CostUnit"
                Dim _BookingSet As DataSession.tabDatevBookingSetsRow = GetBookingSet(bookingSetID)
                If GetSkipCostUnitInfo(_BookingSet.BookingRulePrimaryKeyID, _BookingSet.BookingRuleTableName) Then
                    If value <> "" AndAlso (Not _costUnitValidator.Validate(value) Or value.Contains(" ")) Then
                        _Result.IsValid = False
                        _Result.MessageID = _costUnitValidator.GeneralMessage
                        _Result.MsgParams = {_costUnitValidator.MaxLength.ToString}
                    End If

                Else
                    If Not _costUnitValidator.Validate(value) Or value.Contains(" ") Then
                        _Result.IsValid = False
                        _Result.MessageID = 291
                        _Result.MsgParams = {_costUnitValidator.MaxLength.ToString}
                    End If
                End If
            Case "Account"
                ' The shared account validator gets its message ID just before the check, so
                ' Account and ContraAccount report different messages.
                _accountValidator.GeneralMessage = 219
                If Not _accountValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _accountValidator.GeneralMessage
                End If
            Case "ContraAccount"
                _accountValidator.GeneralMessage = 222
                If Not _accountValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _accountValidator.GeneralMessage
                End If
            Case "EUInfo"
                ' The booking rule's EU info type decides whether the field may be empty.
                ' Keine_Info allows it; any other type requires a value and switches the message
                ' ID to 292.
                Dim _BookingSet As DataSession.tabDatevBookingSetsRow = GetBookingSet(bookingSetID)

                If GetEuInfoType(_BookingSet.BookingRulePrimaryKeyID, _BookingSet.BookingRuleTableName) = EuInfoTypes.Keine_Info Then
                    _eUInfoValidator.EmptyAllowed = True
                Else
                    _eUInfoValidator.EmptyAllowed = False
                    _eUInfoValidator.GeneralMessage = 292
                End If
                If Not _eUInfoValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _eUInfoValidator.GeneralMessage
                End If
            Case "BookingKey"
                ' The bounds are passed so the message can show the allowed range, 0 to 9999.
                If Not _bookingKeyValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _bookingKeyValidator.GeneralMessage
                    _Result.MsgParams = {_bookingKeyValidator.LowerBound.ToString, _bookingKeyValidator.UpperBound.ToString}
                End If
            Case "BookingText"
                ' An empty booking text is accepted; a filled one must meet the validator's
                ' maximum length.
                If value <> "" AndAlso Not _bookingTextValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _bookingTextValidator.GeneralMessage
                    _Result.MsgParams = {_bookingTextValidator.MaxLength.ToString}
                End If
            Case "VoucherNo1"
                ' The character class lists what is allowed, so IsMatch is True as soon as any
                ' other character appears. Example: "RE-17/01" passes, "RE 17" fails on the space
                ' and "Ä1" fails on the umlaut. The length limit comes from the active exports.
                Dim _CorrectRegex As Regex = New Regex("[^0-9a-zA-Z$%&*+\-/]")
                If Not _voucherValidator.Validate(value) OrElse _CorrectRegex.IsMatch(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _voucherValidator.GeneralMessage
                    _Result.MsgParams = {_voucherValidator.MaxLength.ToString, "0-9, a-z, A-Z, $, %, &, *, +, -, /"}
                End If


            ' The second voucher number is optional and only length-checked, with no character
            ' restriction.
            Case "VoucherNo2"
                If value <> "" AndAlso Not _voucherValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _voucherValidator.GeneralMessage
                    _Result.MsgParams = {_voucherValidator.MaxLength.ToString}
                End If


            Case "VoucherDate"
                ' Required date: empty text gives 225, unparseable text gives 190, and text that
                ' parses to the default Date gives 225 again. TryParse uses the current culture.
                Dim _Date As Date

                If value = "" Then
                    _Result.IsValid = False
                    _Result.MessageID = 225
                ElseIf Not DateTime.TryParse(value, _Date) Then
                    _Result.IsValid = False
                    _Result.MessageID = 190
                ElseIf _Date = Nothing Then
                    _Result.IsValid = False
                    _Result.MessageID = 225
                End If
            ' Optional; a filled value must parse and may not lie after the row's voucher date or
            ' in a month after its booking period. Example: with the voucher date on the 10th and
            ' the period on the first of that month, a delivery on the 12th fails on the voucher
            ' date. A delivery in the next month fails on the period.
            Case "DeliveryDate"
                Dim _Date As Date
                If value <> "" Then
                    If Not DateTime.TryParse(value, _Date) Then
                        _Result.IsValid = False
                        _Result.MessageID = 190
                    Else

                        ' Only reached for a parsed date, so an empty or unparseable delivery date
                        ' never needs the row to exist.
                        Dim _BookingSet As DataSession.tabDatevBookingSetsRow = GetBookingSet(bookingSetID)
                        Dim _BookingSetsBookingPeriod As Date = _BookingSet.BookingPeriod
                        Dim _BookingSetsVoucherDate As Date = _BookingSet.VoucherDate

                        If _Date > _BookingSetsVoucherDate OrElse New Date(_Date.Year, _Date.Month, 1) > _BookingSetsBookingPeriod Then
                            _Result.IsValid = False
                            _Result.MessageID = 226
                        End If
                    End If

                End If


            Case "BookingSetAmountEUR"
                ' The amount must pass the validator (not empty, not zero) and may not start with
                ' a sign, because the H/S column gives the direction. A negative Decimal turns
                ' into text starting with "-" and so fails with 227.
                If Not _amountValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _amountValidator.GeneralMessage
                ElseIf value.StartsWith("-") Or value.StartsWith("+") Then
                    _Result.IsValid = False
                    _Result.MessageID = 227
                End If
            Case "ForeignCurrencyAmount"
                ' EUR rows take any foreign amount. Other currencies get the same checks as the
                ' EUR amount.
                If GetBookingSet(bookingSetID).Currency = "EUR" Then
                    'hier darf alles rein.
                ElseIf Not _amountValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _amountValidator.GeneralMessage
                ElseIf value.StartsWith("-") Or value.StartsWith("+") Then
                    _Result.IsValid = False
                    _Result.MessageID = 227
                End If
            Case "DebitCredit"
                ' Only "s" or "h", in either case, passes.
                If value = "" OrElse (value.ToLower <> "s" AndAlso value.ToLower <> "h") Then
                    _Result.IsValid = False
                    _Result.MessageID = 228
                End If
            Case "TaxRate"
                ' Reports lower bound, upper bound and decimal places as message parameters.
                If Not _taxRateValidator.Validate(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = _taxRateValidator.GeneralMessage
                    _Result.MsgParams = {_taxRateValidator.LowerBound.ToString, _taxRateValidator.UpperBound.ToString, _taxRateValidator.MaxDecimalPlaces.ToString}
                End If
            Case "Currency"
                ' Checks against all currency codes, including the one with ID -1 that
                ' CurrencyView hides.
                Dim _CurrencyList As List(Of String) = Global.EM3.V2.Base.Currency.All.Select(Function(e) e.Code).ToList
                If value = "" OrElse Not _CurrencyList.Contains(value) Then
                    _Result.IsValid = False
                    _Result.MessageID = 229
                End If
            Case "CurrencyExchangeRate"
                Dim _BookingSet As DataSession.tabDatevBookingSetsRow = GetBookingSet(bookingSetID)
                ' Checked only for non-EUR rows whose foreign amount is itself valid, through a
                ' nested ValidateValue call. A row with an invalid foreign amount gets that error
                ' and no second one for the rate.
                If _BookingSet.Currency <> "EUR" AndAlso ValidateValue(_BookingSet.ForeignCurrencyAmount.ToString(), "ForeignCurrencyAmount", bookingSetID).IsValid AndAlso (Not _exchangeRateValidator.Validate(value)) Then
                    _Result.IsValid = False
                    _Result.MessageID = _exchangeRateValidator.GeneralMessage
                    _Result.MsgParams = {_exchangeRateValidator.MaxDecimalPlaces.ToString()}

                End If
            Case Else
                Throw New ApplicationException("Unbekanntes Feld " & columnName & " in Validierung MandateBookings.")
        End Select
        Return _Result
    End Function

    ''' <summary>
    ''' Runs all three checks on the invoice's valid rows, each even when an earlier one failed, so
    ''' every problem is logged. With no rows it returns True without checking, which also keeps
    ''' CheckBookingSum away from an empty list.
    ''' </summary>
    Friend Function ValidateInvoiceBookingsLogical(zusaRow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow, ByVal reworkBookingSets As Boolean) As Boolean
        Dim _AllBookingsOK As Boolean = True

        Dim _AllBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = Parent.DataSet.tabDatevBookingSets.Where(Function(currentRow) If(IsValidRow(currentRow), currentRow.InvoiceID = zusaRow.InvoiceID, False)).ToList

        If _AllBookingSets IsNot Nothing AndAlso _AllBookingSets.Any Then

            If Not CheckVoucherNo(_AllBookingSets) Then _AllBookingsOK = False

            If Not CheckTaxRate(_AllBookingSets) Then _AllBookingsOK = False

            If Not CheckBookingSum(_AllBookingSets, zusaRow, reworkBookingSets) Then _AllBookingsOK = False
        End If

        Return _AllBookingsOK
    End Function
    ''' <summary>
    ''' Prüfen, ob zu einer Rechnung mehrere Belegnummern vorhanden sind. Wenn ja, dann werden diese Buchungssätze nachbearbeitet.
    ''' </summary>
    ''' <param name="bookingSets">Die zu überprüfenden Buchungssätze</param>
    ''' <returns>True wenn die Belegnummer(n) ok sind, False wenn es probleme mit der Belegnummer(n) gibt oder keine Belegnummer enthalten ist.</returns>
    Private Function CheckVoucherNo(ByVal bookingSets As List(Of DataSession.tabDatevBookingSetsRow)) As Boolean
        ' A row is flagged when any other row has a different VoucherNo1, so once the numbers
        ' differ every row is flagged. Example: numbers A, A, B flag all three. Each flagged row
        ' becomes not payable and gets a log entry on the VoucherNo1 column.
        Dim _VoucherNoIsOK As Boolean = True


        Dim _InvalidBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = bookingSets.Where(Function(currentRow) bookingSets.AsEnumerable.Count(Function(innerCurrentRow) innerCurrentRow.VoucherNo1 <> currentRow.VoucherNo1) > 0).ToList
        If _InvalidBookingSets IsNot Nothing AndAlso _InvalidBookingSets.Count > 0 Then
            _VoucherNoIsOK = False
            For Each currentBookingSet As DataSession.tabDatevBookingSetsRow In _InvalidBookingSets
                currentBookingSet.IsPayable = False
                Dim _NewText As String = "Buchungsfehler: Es wurden unterschiedliche Belegnummern angegeben. Alle Buchungssätze müssen die selbe" & vbCrLf & "                                                Belegnummer haben."

                Parent.ErrorLog.AddLogEntryBookingSetsErrors(currentBookingSet.InvoiceID, currentBookingSet.BookingSetID, "VoucherNo1", _NewText)
            Next
        End If

        Return _VoucherNoIsOK
    End Function

    ''' <summary>
    ''' Überprüft, ob zusätzlich zum Buchungsschlüssel auch der Steuersatz stimmt. 
    ''' </summary>
    ''' <param name="bookingSets">Die zu überprüfenden Buchungssätze</param>
    ''' <returns>True wenn es zu keinen
    ''' Problemen mit der Kombination Buchungssatz-Steuersatz kommt. False wenn es Probleme gibt.</returns>
    ''' <remarks>False wird nur dann zurück gegeben, wenn der Buchungssatz als fehlerhaft markiert wird.</remarks>
    Private Function CheckTaxRate(ByVal bookingSets As List(Of DataSession.tabDatevBookingSetsRow)) As Boolean
        Dim _TaxRateIsOK As Boolean = True

        ' Flags a row when another row with the same non-zero contra account and booking key has a
        ' different tax rate. Example: two rows on contra account 3400, key 9, with rates 19 and 7
        ' are both flagged, while a row on key 8 is not. Rows with contra account 0 take no part.
        Dim _InvalidBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = bookingSets.Where(Function(currentRow) currentRow.ContraAccount <> 0 AndAlso bookingSets.AsEnumerable.Count(Function(currentBookingSet) currentBookingSet.ContraAccount <> 0 AndAlso
                                                currentBookingSet.TaxRate <> currentRow.TaxRate AndAlso currentBookingSet.ContraAccount = currentRow.ContraAccount AndAlso currentBookingSet.BookingKey = currentRow.BookingKey) > 0).ToList
        If _InvalidBookingSets IsNot Nothing AndAlso _InvalidBookingSets.Count > 0 Then
            _TaxRateIsOK = False
            For Each currentBookingSet As DataSession.tabDatevBookingSetsRow In _InvalidBookingSets
                currentBookingSet.IsPayable = False
                Dim _NewText As String = "Buchungsfehler: Für unterschiedliche Steuersätze wurde dasselbe Gegenkonto (" & currentBookingSet.ContraAccount.ToString & ") und derselbe Buchungsschlüssel (" & currentBookingSet.BookingKey.ToString & ") angegeben."
                ' The log entry carries no column name. ValidateRow adds its text to the row
                ' error.
                Parent.ErrorLog.AddLogEntryBookingSetsErrors(currentBookingSet.InvoiceID, currentBookingSet.BookingSetID, "", _NewText)
            Next
        End If
        Return _TaxRateIsOK
    End Function
    ''' <summary>
    ''' Überprüft, ob der gesamtbetrag die summe der Buchungssätze ist
    ''' </summary>
    ''' <param name="bookingSets">Die zu überprüfenden Buchungssätze</param>
    ''' <param name="zusaRow">Die Zusarow für Informationen zum Betrag</param>
    ''' <returns>True wenn die summen Ok sind False wenn nicht</returns>
    ''' <remarks>Buchungssätze werden den Summen angepasst</remarks>
    Friend Function CheckBookingSum(ByVal bookingSets As List(Of DataSession.tabDatevBookingSetsRow), ByVal zusaRow As Global.EM3.V2.Base.InvoiceDataSet.tabZUSARow, ByVal reworkBookingSets As Boolean) As Boolean

        ' Compares the invoice total with the H-minus-S sum of the rows. When the gap is within
        ' the allowed bound, it spreads the gap in cent steps over the rows.
        Dim _CheckBookingSumOK As Boolean = True
        Dim _SumOfBookingSets As Decimal = 0
        Dim _SortedBookingSEts As List(Of DataSession.tabDatevBookingSetsRow) = Nothing
        ' The list must not be empty; ValidateInvoiceBookingsLogical only calls this with at least
        ' one row. The first row's currency decides which amount column is summed for all rows,
        ' and the difference is spread onto and rechecked against that same column.
        Dim currentCurrency = bookingSets.Item(0).Currency
        Dim _AmountColumn As DataColumn = Parent.DataSet.tabDatevBookingSets.BookingSetAmountEURColumn

        ' H counts positive and S negative. Example: H rows of 100 and 19 give 119.
        If currentCurrency = "EUR" Then
            'Soll- und Habenbetrag in EUR
            _SumOfBookingSets = bookingSets.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "H").Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR) - bookingSets.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "S").Sum(Function(currentBookingSet) currentBookingSet.BookingSetAmountEUR)
            ' Rows with the largest absolute EUR amount receive cent steps first. The
            ' foreign-currency branch also sorts by the EUR amount.
            _SortedBookingSEts = bookingSets.OrderByDescending(Function(CurrentBookingSet) System.Math.Abs(CurrentBookingSet.BookingSetAmountEUR)).ToList
        Else
            'Soll- und Habenbetrag in der Fremdwährung
            _SumOfBookingSets = bookingSets.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "H").Sum(Function(currentBookingSet) currentBookingSet.ForeignCurrencyAmount) - bookingSets.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "S").Sum(Function(currentBookingSet) currentBookingSet.ForeignCurrencyAmount)
            _SortedBookingSEts = bookingSets.OrderByDescending(Function(CurrentBookingSet) System.Math.Abs(CurrentBookingSet.BookingSetAmountEUR)).ToList
            ' From here on, spreading and the recheck read and write the foreign amount column.
            _AmountColumn = Parent.DataSet.tabDatevBookingSets.ForeignCurrencyAmountColumn
        End If

        ' The target is TotalInvoiceAmount of the tabZUSA row.
        Dim _TotalAmount As Decimal = zusaRow.TotalInvoiceAmount

        ' Rounded to cents, away from zero. Example: a total of 119.00 and a sum of 118.97 give a
        ' difference of 0.03.
        Dim _Difference As Decimal = System.Math.Round(_TotalAmount - _SumOfBookingSets, 2, MidpointRounding.AwayFromZero)

        If _Difference <> 0 Then

            'unterschied verteilen
            Dim _MaxAllowedDifference As Decimal = 0D

            ' When reworking, the bound stays 0, so any difference is reported as a sum error and
            ' nothing is spread. Otherwise the mandate setting sets the bound.
            If reworkBookingSets = False Then
                _MaxAllowedDifference = Parent.MandateSettings.MandateSettingsRow.AllocateDifferenceUpperBound
            End If

            Dim _AbsAllowedDifference As Decimal = System.Math.Abs(_Difference)
            ' A gap over the bound marks the invoice not payable and logs the error against the
            ' total amount column.
            If _AbsAllowedDifference > _MaxAllowedDifference Then
                'Wert nicht verteilen. SUmmenfehler ausgeben

                _CheckBookingSumOK = False
                zusaRow.IsPayable = False
                Dim _ErrorText As String = "Summenfehler: Der Gesamtbetrag stimmt nicht mit der aus den Einzelbuchungen berechneten Summe überein."

                ' A negative difference means the rows sum to more than the total, a positive one
                ' to less.
                Select Case System.Math.Sign(_Difference)
                    Case -1
                        _ErrorText = _ErrorText & " Die Summe der Einzelbuchungen ist " & System.Math.Abs(_Difference).ToString & " EUR größer als der Gesamtbetrag."
                    Case 1

                        _ErrorText = _ErrorText & "Die Summe der Einzelbuchungen ist " & System.Math.Abs(_Difference).ToString & " EUR kleiner als der Gesamtbetrag."
                    Case 0
                        Throw New ApplicationException("Eine Summendifferenz von 0 darf nicht beachtet werden!")
                End Select

                Parent.ErrorLog.AddLogEntryZUSAErrors(zusaRow.InvoiceID, Parent.InvoiceDataSet.tabZUSA.TotalInvoiceAmountColumn.ColumnName, _ErrorText)

            ElseIf _AbsAllowedDifference <= _MaxAllowedDifference Then
                'Wert verteilen
                Dim _RestDifference As Decimal = _Difference
                ' Each step moves 0.01 toward the remaining difference, or the rest once it is
                ' 0.01 or less. H rows gain the step and S rows lose it, so H minus S moves toward
                ' the total. Passes repeat while the rows run out before the cents do. Example:
                ' 0.05 on two H rows gives +0.03 and +0.02. With 0.02 on three rows, the third
                ' stays unchanged because its step is the remaining 0.
                While System.Math.Abs(_RestDifference) > 0
                    For i = 0 To _SortedBookingSEts.Count - 1
                        Dim _CacheDifference As Decimal = 0.01D
                        If System.Math.Sign(_RestDifference) = -1 Then
                            _CacheDifference = _CacheDifference * -1D
                        End If

                        If System.Math.Abs(_RestDifference) <= 0.01 Then
                            _CacheDifference = _RestDifference
                        End If

                        If _SortedBookingSEts(i).DebitCredit.ToUpper = "H" Then
                            ' AcceptChanges commits each adjusted amount, so RejectChanges will
                            ' not restore the original value.
                            _SortedBookingSEts(i)(_AmountColumn) = CDec(_SortedBookingSEts(i)(_AmountColumn)) + _CacheDifference
                            _SortedBookingSEts(i).AcceptChanges()
                        Else
                            _SortedBookingSEts(i)(_AmountColumn) = CDec(_SortedBookingSEts(i)(_AmountColumn)) - _CacheDifference
                            _SortedBookingSEts(i).AcceptChanges()
                        End If

                        _RestDifference = _RestDifference - _CacheDifference
                    Next
                End While

                'Prüfen, ob die Differenz Z weischen Gesamtsumme und Einzelbuchungssumme nun 0 ist. Wenn nicht ein Fehler aufzeichnen.
                Dim _RestBookingSets As List(Of DataSession.tabDatevBookingSetsRow) = _SortedBookingSEts

                ' This is recomputed from the summed amount column after spreading. Any difference
                ' still left is logged as a sum error.
                Dim _RestBookingSetsSum As Decimal = _RestBookingSets.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "H").Sum(Function(currentBookingSet) CDec(currentBookingSet(_AmountColumn))) - _RestBookingSets.Where(Function(currentBookingSet) currentBookingSet.DebitCredit.ToUpper = "S").Sum(Function(currentBookingSet) CDec(currentBookingSet(_AmountColumn)))
                Dim _RestDifferenceAfterSplit As Decimal = System.Math.Round(_TotalAmount - _RestBookingSetsSum, 2, MidpointRounding.AwayFromZero)

                ' A gap left after spreading fails the check with the same not-payable flag and
                ' log entry as a gap over the bound.
                If _RestDifferenceAfterSplit <> 0 Then 'System hat beim Splitten Restbeträge nicht aufgeteilt konnte => Fehler ausgeben.
                    _CheckBookingSumOK = False
                    zusaRow.IsPayable = False
                    Dim _ErrorText As String = "Summenfehler: Der Gesamtbetrag stimmt nicht mit der aus den Einzelbuchungen berechneten Summe überein."

                    Select Case System.Math.Sign(_RestDifferenceAfterSplit)
                        Case -1
                            _ErrorText = _ErrorText & " Die Summe der Einzelbuchungen ist " & System.Math.Abs(_Difference).ToString & " EUR größer als der Gesamtbetrag."
                        Case 1

                            _ErrorText = _ErrorText & "Die Summe der Einzelbuchungen ist " & System.Math.Abs(_Difference).ToString & " EUR kleiner als der Gesamtbetrag."
                        Case 0
                            Throw New ApplicationException("Eine Summendifferenz von 0 darf nicht beachtet werden!")
                    End Select


                    Parent.ErrorLog.AddLogEntryZUSAErrors(zusaRow.InvoiceID, Parent.InvoiceDataSet.tabZUSA.TotalInvoiceAmountColumn.ColumnName, _ErrorText)
                End If
            End If
        End If

        Return _CheckBookingSumOK
    End Function

#End Region
End Class
