' Turns a list of cash-book entries into a ledger-import XML file and returns the total of their
' amounts. The constructor takes the entries plus an account number or a cash-book name, and at
' least one of the two must be valid. WriteToDatevXML checks the file name, fills a LedgerImport
' header, lets WriteCashLedgersToDatevXML map each FactoryCashLedgerItem to a cashLedger element
' and add up the amounts, then hands the object to SerializeToXML. The nested LedgerBase,
' LedgerBase1 and item classes hold one booking each; their setters reject bad values at once, and
' defaults such as 0, "" or -1 count as "not set".
Imports ixnovia.Datev.Rewe.DatevXMLFactory3_0.DatevCore.DatevCashLedger
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

Public Class FactoryLedger

    ''' <summary>
    ''' Written into the header's xml_data attribute of every exported file.
    ''' </summary>
    Private Const XMLDATA As String = "Kopie nur zur Verbuchung berechtigt nicht zum Vorsteuerabzug"
    ''' <summary>
    ''' Version string written into every exported LedgerImport header.
    ''' </summary>
    Private Const VERSION As String = "3.0"

    Private _XMLFileName As String = ""                   'will be set when exporting to XML
    ''' <summary>
    ''' -1 stays here when the constructor gets an account outside 1 to 999999999, so a valid
    ''' cash-book name must have been given instead.
    ''' </summary>
    Private _Account As Integer = -1
    Private _Name As String = ""
    Private _CashLedgers As List(Of FactoryCashLedgerItem) = Nothing
    Private _Files As List(Of FactoryFile) = Nothing
    Private _File As FactoryFile = Nothing
    ''' <summary>
    ''' -1 means not set; the setter only stores 1.
    ''' </summary>
    Private _ProcessID As Integer = -1
    Private _Repository As List(Of FactoryDocument.level) = Nothing
    Private _InvoiceReceiptLedgers As List(Of InvoiceReceiptLedgerItem) = Nothing
    Private _AccountsReceivableLedgers As List(Of AccountsReceivableLedgerItem) = Nothing

    ''' <summary>
    ''' Carries the two outputs of WriteCashLedgersToDatevXML back to WriteToDatevXML: the raw sum
    ''' of all amounts and the converted XML elements.
    ''' </summary>
    Friend Structure WriteCashLedgersToDatevXMLResult
        Dim SumAmount As Decimal
        Dim DatevCashLedgers As List(Of Base)
    End Structure

    ''' <summary>
    ''' Account and Name are alternatives. For example, Account 0 with Name "Kasse 1" keeps _Account
    ''' at -1 and stores the name, Account 5 with Name "" stores only the account, and both invalid
    ''' throws.
    ''' </summary>
    Public Sub New(ByVal CashLedgerItems As List(Of FactoryCashLedgerItem), ByVal Account As Integer, ByVal Name As String)
        If CashLedgerItems Is Nothing OrElse CashLedgerItems.Count = 0 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste mit den CashLedger-Objekten darf nicht Nothing und nicht leer sein.")
        If Account < 1 OrElse Account > 999999999 Then
            ' A name is checked only when the account is out of range, so a valid account makes
            ' the name optional. Because of VB string comparison, a Nothing name counts as equal
            ' to "".
            If Name = "" OrElse Name.Length > 40 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Entweder das Konto oder die Kassenbezeichnung müssen korrekt angegeben werden." & vbNewLine & "Das Konto muss zwischen 1 und 999999999 liegen." & vbNewLine & "Die Kassenbezeichnung darf nicht leer und max. 40 Zeichen lang sein.")
        End If

        _CashLedgers = CashLedgerItems
        ' Each value is stored only if it is valid in its own right, so an invalid name that comes
        ' with a valid account is dropped and _Name stays "".
        If Account >= 1 AndAlso Account <= 999999999 Then _Account = Account
        If Name <> "" AndAlso Name.Length <= 40 Then _Name = Name
    End Sub

    Friend ReadOnly Property CashLedgerItems As List(Of FactoryCashLedgerItem)
        Get
            Return _CashLedgers
        End Get
    End Property

    Friend ReadOnly Property Account As Integer
        Get
            Return _Account
        End Get
    End Property

    Friend ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Friend Property XMLFileName As String
        Get
            Return _XMLFileName
        End Get
        Set(value As String)
            ' WriteToDatevXML assigns the export file name here first, so an empty name or one
            ' longer than 255 characters throws before any file is written.
            If value = "" OrElse value.Length > 255 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Name für die XML-Datei des Kassenbuchs darf nicht leer und max. 255 Zeichen lang sein.")
            _XMLFileName = value
        End Set
    End Property

    Public Property Files As List(Of FactoryFile)
        Get
            Return _Files
        End Get
        Set(value As List(Of FactoryFile))
            If value Is Nothing OrElse value.Count = 0 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste mit den Belegbildern muss mindestens einen Eintrag enthalten.")
            _Files = value
        End Set
    End Property

    Public Property File As FactoryFile
        Get
            Return _File
        End Get
        Set(value As FactoryFile)
            ' Setting a single file also replaces Files with a new one-entry list, so it drops any
            ' list set before. Setting Files later does not change _File.
            If value Is Nothing Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Das Belegbild darf nicht Nothing sein.")
            _File = value
            _Files = New List(Of FactoryFile)
            _Files.Add(File)
        End Set
    End Property

    Public Property ProcessID As Integer
        Get
            Return _ProcessID
        End Get
        Set(value As Integer)
            ' Any value other than 1 throws, so ProcessID reads either -1 (never set) or 1.
            If value <> 1 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn die ProcessID gesetzt werden soll, darf nur eine 1 angegeben werden." & vbNewLine & "Dies entspricht der Verarbeitung 'Buchungsrelevant'")
            _ProcessID = value
        End Set
    End Property

    Public Property Repository As List(Of FactoryDocument.level)
        Get
            Return _Repository
        End Get
        Set(value As List(Of FactoryDocument.level))
            If value Is Nothing OrElse value.Count = 0 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste mit den Ablagestrukturen darf weder Nothing noch leer sein.")
            _Repository = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the sum of all entry amounts, not rounded, for example 10.00 and -2.50 give 7.50.
    ''' The file goes to WorkingPath joined with XmlDataFileName and is overwritten if it already
    ''' exists.
    ''' </summary>
    Friend Function WriteToDatevXML(ByVal XmlDataFileName As String, ByVal WorkingPath As String, ByVal GeneratingInfo As FactoryDocument.GeneratingInfo) As Decimal
        Dim DatevLedger As LedgerImport = Nothing

        Dim SumAmount As Decimal = 0D

        ' Goes through the validating property setter, so a bad name throws here before any XML
        ' work.
        XMLFileName = XmlDataFileName

        DatevLedger = New LedgerImport

        ' Both generator strings come from the caller's GeneratingInfo and go into the header
        ' unchanged.
        DatevLedger.generator_info = GeneratingInfo.WholeGeneratingInfo
        DatevLedger.generating_system = GeneratingInfo.WholeGeneratingSystemInfo
        DatevLedger.version = VERSION
        DatevLedger.xml_data = XMLDATA

        ' Entries are converted in list order, so the XML elements keep the order of the
        ' CashLedgerItems list.
        Dim CashLedgerResults As WriteCashLedgersToDatevXMLResult = WriteCashLedgersToDatevXML()
        DatevLedger.Items = CashLedgerResults.DatevCashLedgers.ToArray()

        'If the WorkingPath ends with a \ or / then erase it because it is gonna be added next
        If WorkingPath.EndsWith("\") Or WorkingPath.EndsWith("/") Then _
            WorkingPath = WorkingPath.Substring(0, WorkingPath.Length - 1)

        ' Only one trailing separator was removed above, so "C:\out\" and "a.xml" give
        ' "C:\out\a.xml".
        SerializeToXML(DatevLedger, WorkingPath & "\" & XmlDataFileName)

        Return CashLedgerResults.SumAmount

    End Function

    ''' <summary>
    ''' Maps each entry to one cashLedger element. Optional fields are written only when they differ
    ''' from their "not set" default, so their tags or Specified flags drop out of the XML
    ''' otherwise.
    ''' </summary>
    Private Function WriteCashLedgersToDatevXML() As WriteCashLedgersToDatevXMLResult
        Dim CashLedgers As New List(Of Base)

        Dim SumAmount As Decimal = 0D
        For Each c As FactoryCashLedgerItem In CashLedgerItems
            Dim DatevLedger As New cashLedger
            With DatevLedger
                .date = c.VoucherDate
                .bookingText = c.BookingText
                ' Format uses the current culture, so a German decimal comma is turned into a dot;
                ' for example 12.5 formats as "12,50" and becomes "12.50".
                .amount = Format(c.Amount, "0.00").Replace(",", ".")
                ' The sum uses the unformatted Decimal, so rounding done for the XML string does
                ' not change the returned total.
                SumAmount += c.Amount
                .currencyCode = c.CurrencyCode
                If c.InvoiceID <> "" Then .invoiceId = c.InvoiceID
                ' Only a positive discount is written; it is formatted to two decimals with a dot,
                ' like the amount.
                If c.DiscountAmount > 0D Then .discountAmount = Format(c.DiscountAmount, "0.00").Replace(",", ".")
                ' AccountNo starts at 0 and its setter needs at least 1, so a value above 0 means
                ' it was set.
                If CType(c.AccountNo, Long) > 0 Then
                    .accountNo = c.AccountNo
                    .accountNoSpecified = True
                End If
                ' A BUCode of 0 is treated as not set, so explicitly assigning 0 writes nothing.
                If c.BUCode > 0 Then
                    .buCode = c.BUCode
                    .buCodeSpecified = True
                End If
                If c.CostAmount > 0D Then
                    .costAmount = c.CostAmount
                    .costAmountSpecified = True
                End If
                If c.CostCenter <> "" Then .costCategoryId = c.CostCenter
                If c.CostUnit <> "" Then .costCategoryId2 = c.CostUnit
                ' Tax is written whenever it is non-zero, so negative values are exported too.
                If c.Tax <> 0D Then
                    .tax = c.Tax
                    .taxSpecified = True
                End If
                If c.Information <> "" Then .information = c.Information
            End With
            CashLedgers.Add(DatevLedger)
        Next
        Dim Results As New WriteCashLedgersToDatevXMLResult
        Results.DatevCashLedgers = CashLedgers
        Results.SumAmount = SumAmount
        Return Results
    End Function


    'Es sollte immer als utf-8 exportiert werden, da dies das Standardformat ist
    Private Sub SerializeToXML(ByVal SerializableObject As LedgerImport, ByVal DataPath As String)
        ' The StreamWriter below is opened with append False, so an existing file at DataPath is
        ' replaced, not extended.
        Dim Encoding As Encoding = Encoding.GetEncoding("utf-8")
        Dim x As New XmlSerializer(GetType(LedgerImport))
        Dim Write As New StreamWriter(DataPath, False, Encoding)
        x.Serialize(Write, SerializableObject)
        Write.Close()
        Write.Dispose()
    End Sub

    ''' <summary>
    ''' Shared fields of every booking type. Fields set to Nothing start at 0 or Date.MinValue, and
    ''' the exporter reads those values as "not set".
    ''' </summary>
    Public MustInherit Class LedgerBase
        Private _VoucherDate As Date = Nothing          'Pflicht
        Private _Amount As Decimal = Nothing
        Private _DiscountAmount As Decimal = Nothing
        Private _AccountNo As UInt32 = Nothing
        Private _BUCode As Byte = Nothing
        Private _CostAmount As Decimal = Nothing
        Private _CostCenter As String = ""
        Private _CostUnit As String = ""
        Private _Tax As Decimal = Nothing
        Private _Information As String = ""

        Public Sub New(ByVal VoucherDate As Date, ByVal Amount As Decimal)
            ' Date and amount go through the shared Validation helpers before anything is stored,
            ' so a failing value leaves no object behind.
            Validation.ValidateDate(VoucherDate)
            Validation.ValidateAmount(Amount)

            _VoucherDate = VoucherDate
            _Amount = Amount
        End Sub

        Friend ReadOnly Property VoucherDate As Date
            Get
                Return _VoucherDate
            End Get
        End Property

        Friend ReadOnly Property Amount As Decimal
            Get
                Return _Amount
            End Get
        End Property

        Public Property DiscountAmount As Decimal
            Get
                Return _DiscountAmount
            End Get
            Set(value As Decimal)
                ' The value is formatted to two decimals with a dot, then matched; the stored
                ' Decimal keeps its full precision and is rounded again on export.
                Dim Validator As New Text.RegularExpressions.Regex("[\+\-]?([1-9]\d{0,7}|0)(\.\d{2})")
                If Not Validator.IsMatch(Format(value, "0.00").Replace(",", ".")) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betrag darf höchstens insgesamt 10 Stellen und davon 2 Stellen hinterm Komma haben.")
                ' Zero is rejected outright, which keeps 0 free as the exporter's "not set"
                ' marker.
                If value = 0D Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betrag darf nicht 0.00 sein.")

                _DiscountAmount = value
            End Set
        End Property

        Public Property AccountNo As UInt32
            Get
                Return _AccountNo
            End Get
            Set(value As UInt32)
                ' Widened to Long before the range check; the allowed range is 1 to 999999999.
                If CType(value, Long) < 1 OrElse CType(value, Long) > 999999999 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kontonummer muss zwischen 1 und 999999999 liegen.")
                _AccountNo = value
            End Set
        End Property

        Public Property BUCode As Byte
            Get
                Return _BUCode
            End Get
            Set(value As Byte)
                ' Byte already limits the value to 0 to 255, so in practice only the upper bound
                ' of 99 can fail.
                If value < 0 OrElse value > 99 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Buchungsschlüssel muss zwischen 0 und 99 liegen.")
                _BUCode = value
            End Set
        End Property

        Public Property CostAmount As Decimal
            Get
                Return _CostAmount
            End Get
            Set(value As Decimal)
                ' The "0.00#" format shows a third decimal only when there is one, for example 1.5
                ' gives "1.50" and 1.234 gives "1.234".
                Dim doubleFormatted As String = Format(value, "0.00#").Replace(",", ".")

                Dim Validator As New Text.RegularExpressions.Regex("[\+\-]?([1-9]\d{0,8}|0)(\.\d{2})")
                If Not Validator.IsMatch(doubleFormatted) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kostmenge darf höchstens insgesamt 10 Stellen und davon 2 Stellen hinterm Komma haben.")
                If value = 0 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kostmenge darf nicht 0.00 sein.")

                _CostAmount = value
            End Set
        End Property

        Public Property CostCenter As String
            Get
                Return _CostCenter
            End Get
            Set(value As String)
                ' Empty is rejected, so once set the cost center is never "" and the exporter's ""
                ' test tells set from unset.
                If value = "" OrElse value.Length > 8 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kostenstelle muss angegeben werden und darf höchstens 8 Zeichen lang sein.")
                _CostCenter = value
            End Set
        End Property

        Public Property CostUnit As String
            Get
                Return _CostUnit
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 8 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Kostenträger muss angegeben werden und darf höchstens 8 Zeichen lang sein.")
                _CostUnit = value
            End Set
        End Property

        Public Property Tax As Decimal
            Get
                Return _Tax
            End Get
            Set(value As Decimal)
                ' Tax rules are left entirely to Validation.ValidateTax.
                Validation.ValidateTax(value)
                _Tax = value
            End Set
        End Property

        Public Property Information As String
            Get
                Return _Information
            End Get
            Set(value As String)
                ' Between 1 and 120 characters; like the other optional strings, "" stays reserved
                ' for "not set".
                If value = "" OrElse value.Length > 120 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Nachricht muss mind. 1 Zeichen und max. 120 Zeichen lang sein.")
                _Information = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Base for invoice-style bookings that need a currency and an invoice ID from the constructor,
    ''' and that add party, bank, discount and payment details.
    ''' </summary>
    Public MustInherit Class LedgerBase1
        Inherits LedgerBase

        Private _CurrencyCode As String = ""         'Pflicht
        Private _InvoiceID As String = ""            'Pflicht
        Private _BookingText As String = ""
        Private _PartyID As String = ""
        Private _PaidAt As Date = Nothing
        Private _InternationalInvoiceID As String = ""
        Private _VATID As String = ""
        Private _ExchangeRate As Decimal = Nothing
        Private _BankCode As String = ""
        Private _BankAccount As String = ""
        Private _BankCountry As String = ""
        Private _IBAN As String = ""
        Private _SwiftCode As String = ""
        Private _AccountName As String = ""
        Private _DiscountPercentage As Decimal = Nothing
        Private _DiscountPaymentDate As Date = Nothing
        Private _PaymentDate As Date = Nothing
        ''' <summary>
        ''' -1 means not set; the setter only accepts 10000 to 999999999.
        ''' </summary>
        Private _bpAccountNo As Integer = -1

        Public Sub New(ByVal VoucherDate As Date, ByVal Amount As Decimal, ByVal CurrencyCode As String, ByVal InvoiceID As String)
            MyBase.New(VoucherDate, Amount)
            ' Currency and invoice ID are checked through Validation before they are stored, just
            ' as the base constructor checks date and amount.
            Validation.ValidateCurrency(CurrencyCode)
            Validation.ValidateInvoiceID(InvoiceID)
            _CurrencyCode = CurrencyCode
            _InvoiceID = InvoiceID
        End Sub

        Friend ReadOnly Property CurrencyCode As String
            Get
                Return _CurrencyCode
            End Get
        End Property

        Friend ReadOnly Property InvoiceID As String
            Get
                Return _InvoiceID
            End Get
        End Property

        Public Property BookingText As String
            Get
                Return _BookingText
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 60 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Buchungstext darf nicht leer und max. 60 Zeichen lang sein.")
                _BookingText = value
            End Set
        End Property

        Public Property PartyID As String
            Get
                Return _PartyID
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 15 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die PartyID darf nicht leer und max. 15 Zeichen lang sein.")
                _PartyID = value
            End Set
        End Property

        Public Property PaidAt As Date
            Get
                Return _PaidAt
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _PaidAt = value
            End Set
        End Property

        Public Property InternationalInvoiceID As String
            Get
                Return _InternationalInvoiceID
            End Get
            Set(value As String)
                Validation.ValidateInvoiceID(value)
                _InternationalInvoiceID = value
            End Set
        End Property

        Public Property VATID As String
            Get
                Return _VATID
            End Get
            Set(value As String)
                ' Anchored pattern: 1 to 15 characters, each a digit, a letter, a dot, a space or
                ' an underscore; for example "DE 123456789" passes.
                Dim Validator As New Text.RegularExpressions.Regex("^[0-9a-zA-Z\. _]{1,15}$")
                If Not Validator.IsMatch(value) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die UST-ID ist ungültig. Sie entspricht keinem der bekannten Formaten.")
                _VATID = value
            End Set
        End Property

        Public Property ExchangeRate As Decimal
            Get
                Return _ExchangeRate
            End Get
            Set(value As Decimal)
                ' Formatted with six to seven decimals. The anchored pattern needs exactly six
                ' decimals and up to four integer digits, so 1.2345 gives "1.234500" and passes,
                ' while 12345.5 fails.
                Dim doubleFormatted As String = Format(value, "0.000000#").Replace(",", ".")

                Dim Validator As New Text.RegularExpressions.Regex("^[\+\-]?([1-9]\d{0,3}|0)(\.\d{6})$")
                If Not Validator.IsMatch(doubleFormatted) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Wechselkurs darf höchstens insgesamt 10 Stellen und davon 6 Stellen hinterm Komma haben.")
                ' "0.000000" matches the pattern, so zero needs this separate check.
                If value = 0D Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Wechselkurs darf nicht 0.00 sein.")

                _ExchangeRate = value
            End Set
        End Property

        Public Property BankCode As String
            Get
                Return _BankCode
            End Get
            Set(value As String)
                ' Anchored, so the whole value must be 1 to 10 digits, with no spaces or
                ' separators.
                Dim Validator As New Text.RegularExpressions.Regex("^\d{1,10}$")
                If Not Validator.IsMatch(value) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die BLZ darf nur aus max. 10 numerischen Zeichen bestehen.")

                _BankCode = value
            End Set
        End Property

        Public Property BankAccount As String
            Get
                Return _BankAccount
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 30 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die BLZ darf nicht leer und max. 30 Zeichen lang sein.")
                _BankAccount = value
            End Set
        End Property

        Public Property BankCountry As String
            Get
                Return _BankCountry
            End Get
            Set(value As String)
                ' Country rules are left to Validation.ValidateCountry.
                Validation.ValidateCountry(value)
                _BankCountry = value
            End Set
        End Property

        Public Property IBAN As String
            Get
                Return _IBAN
            End Get
            Set(value As String)
                ' Two uppercase letters, two digits, then 12 to 30 letters or digits, so the
                ' accepted length is 16 to 34 with no spaces.
                Dim Validator As New Text.RegularExpressions.Regex("^([A-Z]{2}\d\d([A-Za-z0-9]){12,30})$")
                If Not Validator.IsMatch(value) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die IBAN entspricht keinem bekannten IBAN-Format.")

                _IBAN = value
            End Set
        End Property

        Public Property SwiftCode As String
            Get
                Return _SwiftCode
            End Get
            Set(value As String)
                ' Six uppercase letters followed by 2 to 5 uppercase letters or digits, so lengths
                ' 8 to 11 pass.
                Dim Validator As New Text.RegularExpressions.Regex("^([A-Z]{4}[A-Z]{2}([A-Z0-9]){2}([A-Z0-9]){0,3})$")
                If Not Validator.IsMatch(value) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die BIC entspricht keinem bekannten BIC-Format.")

                _SwiftCode = value
            End Set
        End Property

        Public Property AccountName As String
            Get
                Return _AccountName
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 40 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der AccountName darf nicht leer und max. 40 Zeichen lang sein.")
                _AccountName = value
            End Set
        End Property

        Public Property DiscountPercentage As Decimal
            Get
                Return _DiscountPercentage
            End Get
            Set(value As Decimal)
                ' The "#.00#" format can give a third decimal, which the anchored pattern rejects;
                ' for example 2.5 gives "2.50" and passes, while 2.125 fails.
                Dim doubleFormatted As String = Format(value, "#.00#").Replace(",", ".")
                ' Up to three integer digits and exactly two decimals, so 1000 ("1000.00") is
                ' rejected.
                Dim Validator As New Text.RegularExpressions.Regex("^[\+\-]?([1-9]\d{0,2}|0)(\.\d{2})$")
                If Not Validator.IsMatch(doubleFormatted) Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Skonto darf höchstens insgesamt 5 Stellen und davon 2 Stellen hinterm Komma haben.")

                _DiscountPercentage = value
            End Set
        End Property

        Public Property DiscountPaymentDate As Date
            Get
                Return _DiscountPaymentDate
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _DiscountPaymentDate = value
            End Set
        End Property

        Public Property PaymentDate As Date
            Get
                Return _PaymentDate
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _PaymentDate = value
            End Set
        End Property

        Public Property bpAccountNo As Integer
            Get
                Return _bpAccountNo
            End Get
            Set(value As Integer)
                If value < 10000 OrElse value > 999999999 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kontonummer muss zwischen 10000 und 999999999 liegen.")
                _bpAccountNo = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A cash-book booking: the currency is always EUR, the booking text is required at
    ''' construction and the invoice ID is optional.
    ''' </summary>
    Public Class FactoryCashLedgerItem
        Inherits LedgerBase

        ''' <summary>
        ''' Returned for every entry, so all exported cash-book lines carry EUR.
        ''' </summary>
        Private Const CURRENCYCODECONST As String = "EUR"
        Private _InvoiceID As String = ""            'Optional. Wenn die Rechnungsnummer nicht angegeben wird, kann das Tag in der XML-Datei entfallen.
        Private _BookingText As String = ""         'Pflicht

        Public Sub New(ByVal VoucherDate As Date, ByVal Amount As Decimal, ByVal BookingText As String)
            MyBase.New(VoucherDate, Amount)
            ' Booking text must have 1 to 60 characters and can't be changed later, because the
            ' property is read-only.
            If BookingText = "" OrElse BookingText.Length > 60 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Buchungstext muss angegeben werden und darf höchstens 60 Zeichen lang sein.")
            _BookingText = BookingText
        End Sub

        Friend ReadOnly Property CurrencyCode As String
            Get
                Return CURRENCYCODECONST
            End Get
        End Property

        Friend ReadOnly Property BookingText As String
            Get
                Return _BookingText
            End Get
        End Property

        Public Property InvoiceID As String
            Get
                Return _InvoiceID
            End Get
            Set(value As String)
                ' Leaving InvoiceID unset keeps it at "", which the exporter reads as a reason to
                ' omit the invoiceId tag.
                Validation.ValidateInvoiceID(value)
                _InvoiceID = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Invoice booking with customer name and city. Its constructor is Friend, so only code in the
    ''' same assembly can create one.
    ''' </summary>
    Friend Class InvoiceReceiptLedgerItem
        Inherits LedgerBase1

        Private _CustomerName As String = ""
        Private _CustomerCity As String = ""


        Friend Sub New(ByVal VoucherDate As Date, ByVal Amount As Decimal, ByVal CurrencyCode As String, ByVal InvoiceID As String)
            MyBase.New(VoucherDate, Amount, CurrencyCode, InvoiceID)
        End Sub

        Public Property CustomerName As String
            Get
                Return _CustomerName
            End Get
            Set(value As String)
                ' 1 to 50 characters; "" is never accepted, so it keeps meaning "not set".
                If value = "" OrElse value.Length > 50 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betriebsname darf nicht leer und max. 50 Zeichen lang sein.")
                _CustomerName = value
            End Set
        End Property

        Public Property CustomerCity As String
            Get
                Return _CustomerCity
            End Get
            Set(value As String)
                ' 1 to 30 characters, the same rule as SupplierCity.
                If value = "" OrElse value.Length > 30 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betriebsname darf nicht leer und max. 30 Zeichen lang sein.")
                _CustomerCity = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Invoice booking with supplier name and city; apart from those fields it has the same checks
    ''' and Friend constructor as InvoiceReceiptLedgerItem.
    ''' </summary>
    Friend Class AccountsReceivableLedgerItem
        Inherits LedgerBase1

        Private _SupplierName As String = ""
        Private _SupplierCity As String = ""


        Friend Sub New(ByVal VoucherDate As Date, ByVal Amount As Decimal, ByVal CurrencyCode As String, ByVal InvoiceID As String)
            MyBase.New(VoucherDate, Amount, CurrencyCode, InvoiceID)
        End Sub

        Public Property SupplierName As String
            Get
                Return _SupplierName
            End Get
            Set(value As String)
                ' 1 to 50 characters, the same limit as CustomerName.
                If value = "" OrElse value.Length > 50 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betriebsname darf nicht leer und max. 50 Zeichen lang sein.")
                _SupplierName = value
            End Set
        End Property

        Public Property SupplierCity As String
            Get
                Return _SupplierCity
            End Get
            Set(value As String)
                ' 1 to 30 characters, the same limit as CustomerCity.
                If value = "" OrElse value.Length > 30 Then Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betriebsname darf nicht leer und max. 30 Zeichen lang sein.")
                _SupplierCity = value
            End Set
        End Property

    End Class
    
End Class
