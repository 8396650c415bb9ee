' Builds one invoice as a DATEV XML import file from validated input objects, writes it to disk
' and returns the item gross sum. A FactoryInvoice is constructed with header, footer, both
' parties and the items, and the constructor cross-checks them. Optional addresses, accounting,
' files, process ID and repository are set through properties whose setters reject empty values.
' WriteToDatevXML maps every part onto a DatevInvoice.invoice object through the private
' WriteXToDatevXML helpers, optionally merging items with equal accounting into one line, and
' checks that item gross amounts match the footer totals within 2 cents before serializing. The
' nested classes hold the input; for most optional values the writers treat the field default ("",
' 0, -1 or the Date default) as not set.
Imports System.Text.RegularExpressions
Imports ixnovia.Datev.Rewe.DatevXMLFactory3_0.DatevCore

''' <summary>
''' Holds one invoice's input and turns it into a single XML file. Validation happens in two layers:
''' each nested class checks its own values as they are set, while the constructor and CheckSum
''' check how the parts fit together. An instance is configured once; WriteToDatevXML then takes the
''' file name, folder and generator info per call.
''' </summary>
Public Class FactoryInvoice

    'ungeändert
    Private Const XMLDATA As String = "Kopie nur zur Verbuchung berechtigt nicht zum Vorsteuerabzug"

    'entspricht dem Namespace der XSD-Datei
    Private Const VERSION As String = "3.0"

    ''' <summary>
    ''' Written into the description attribute by WriteToDatevXML, next to VERSION in the version
    ''' attribute.
    ''' </summary>
    Private Const DESCRIPTION As String = "DATEV Import invoices"

    ''' <summary>
    ''' Set only by the constructor, which rejects None, so after construction this holds Incoming
    ''' or Outgoing.
    ''' </summary>
    Private _InvoiceType As InvoiceType = InvoiceType.None

    ''' <summary>
    ''' Stays empty until WriteToDatevXML assigns it through the XMLFileName setter, which enforces
    ''' 1 to 255 characters.
    ''' </summary>
    Private _XMLFileName As String = ""
    ''' <summary>
    ''' _Files and _File are linked in one direction only: setting File replaces _Files with a
    ''' one-element list, while setting Files leaves _File as it was.
    ''' </summary>
    Private _Files As List(Of FactoryFile) = Nothing

    Private _File As FactoryFile = Nothing

    ''' <summary>
    ''' Header, footer, both parties and the items are required and fixed by the constructor. The
    ''' address and accounting fields below stay Nothing until their setters run, and
    ''' WriteToDatevXML skips each one that is still Nothing.
    ''' </summary>
    Private _HeaderInfo As HeaderInfo = Nothing
    Private _FooterInfo As FooterInfo = Nothing
    Private _InvoiceParty As InvoiceParty = Nothing
    Private _SupplierParty As SupplierParty = Nothing

    Private _InvoiceRecipient As AddressBase = Nothing
    Private _SupplierRecipient As AddressBase = Nothing
    Private _DeliveryParty As AddressBase = Nothing
    Private _DeliveryRecipient As AddressBase = Nothing

    Private _Accounting As AccountingInfo = Nothing
    Private _InvoiceItems As List(Of InvoiceItem) = Nothing

    ''' <summary>
    ''' -1 marks the process ID as unset; the setter accepts only 1, so the field holds either -1 or
    ''' 1.
    ''' </summary>
    Private _ProcessID As Integer = -1
    Private _Repository As List(Of FactoryDocument.level) = Nothing

    ''' <summary>
    ''' Chooses in WriteItemListToDatevXML between one XML line per invoice item (False) and merged
    ''' lines for items with matching accounting (True).
    ''' </summary>
    Private _CompressBookings As Boolean = False

    ''' <summary>
    ''' Checks all required parts and their cross-field rules before storing anything, so a failed
    ''' check leaves no half-filled instance behind. Each check throws
    ''' DatevXMLValidationFailedException with a German message. The order of the checks decides
    ''' which message a caller sees when several rules are broken; for example a missing header is
    ''' reported before missing items, and missing parties are reported only after the gross-amount
    ''' consistency test.
    ''' </summary>
    Public Sub New(InvoiceType As InvoiceType, HeaderInfo As HeaderInfo, FooterInfo As FooterInfo, InvoiceParty As InvoiceParty, SupplierParty As SupplierParty, InvoiceItems As List(Of InvoiceItem), CompressBookings As Boolean)

        If InvoiceType = InvoiceType.None Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Art der Rechnung darf nicht None sein.")
        End If

        If HeaderInfo Is Nothing Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kopfdaten müssen angegeben werden. Die HeaderInfo darf also nicht Nothing sein.")
        End If

        If FooterInfo Is Nothing Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Fußdaten müssen angegeben werden. Die FooterInfo darf also nicht Nothing sein.")
        End If

        ' At least one item is required. The InvoiceItem constructor in turn requires at least one
        ' price line, which later code relies on when it reads PriceLineAmounts(0) of an item
        ' during grouping and in AmountString.
        If InvoiceItems Is Nothing OrElse InvoiceItems.Count = 0 Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Es muss mind. ein Rechnungsposten angegeben werden.")
        End If

        'Test auf Konsistenz der Posten->Postenbeträge
        'entweder für alle oder für keinen
        Dim _SumTest As List(Of InvoiceItem) = InvoiceItems.Where(Function(CurrentInvoiceItem) CurrentInvoiceItem.PriceLineAmounts.Sum(Function(CurrentPriceLineAmount) CurrentPriceLineAmount.GrossAmount) <> 0).ToList
        ' Throws only when some, but not all, items carry a nonzero gross sum. Example with three
        ' items whose gross sums are 119.00, 59.50 and 0: two items pass the filter, 0 < 2 < 3, so
        ' the constructor throws. With 119.00, 59.50 and 10.00, or with 0, 0 and 0, it passes. An
        ' item whose gross amounts cancel out to zero counts as having none.
        If _SumTest IsNot Nothing AndAlso _
            (_SumTest.Count > 0 And _SumTest.Count < InvoiceItems.Count) Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Gesamtbruttobetrag eines Rechnungspostens muss entweder für alle Posten oder für keinen Posten angegeben werden.")
        End If

        If InvoiceParty Is Nothing Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Rechnungsempfänger (InvoiceParty) muss angegeben werden.")
        End If

        If SupplierParty Is Nothing Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Rechnungsaussteller (SupplierParty) muss angegeben werden.")
        End If

        'Test auf Konsistenz, in Abhängigkeit vom InvoiceType
        Select Case HeaderInfo.InvoiceTypeProperty
            ' The VatID and TaxNo defaults are "", and both setters reject "", so a non-empty
            ' value here means the caller set it. The check needs one of the two, not both.
            Case HeaderInfo.InvoiceType.Gutschrift_Rechnungskorrektur
                'dann muss die USt-ID vom SupplierParty angegeben werden
                If SupplierParty.VatID = "" And SupplierParty.TaxNo = "" Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Für den Rechnungsaussteller(SupplierParty) muss die USt-ID oder die Steuernummer angegeben werden.")
                End If
            ' Gutschrift_UStG_14 moves the same requirement to the recipient side. All other
            ' header invoice types pass without any tax-identifier check.
            Case HeaderInfo.InvoiceType.Gutschrift_UStG_14
                'dann muss die USt-ID vom InvoiceParty angegeben werden
                If InvoiceParty.VatID = "" And InvoiceParty.TaxNo = "" Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Für den Rechnungsempfänger(InvoiceParty) muss die USt-ID oder die Steuernummer angegeben werden.")
                End If
        End Select

        'Test auf Konsistenz, wenn es eine Eingangs-/Ausgangsrechung ist
        Select Case InvoiceType
            ' AccountNo starts at -1, and its setters accept only 10000 to 699999999 for
            ' InvoiceParty and 70000 to 999999999 for SupplierParty, so a value above -1 means the
            ' caller set an account number. An incoming invoice must leave the recipient's account
            ' unset and an outgoing one the supplier's; the other side's account is not required.
            Case InvoiceType.Incoming
                'dann darf für den Rechnungsempfänger keine Debitorennummer angegeben werden
                If InvoiceParty.AccountNo > -1 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Bei einer Eingangsrechnung darf für den Rechnungsempfänger keine Debitorennummer angegeben werden.")
                End If
            Case InvoiceType.Outgoing
                'dann darf für den Rechnungsaussteller keine Kreditorennummer angegeben werden
                If SupplierParty.AccountNo > -1 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Bei einer Ausgangsrechnung darf für den Rechnungsaussteller keine Kreditorennummer angegeben werden.")
                End If
        End Select

        ' Fields are assigned only after every check has passed. The lists are stored as
        ' references, so changes the caller makes to InvoiceItems afterwards are visible when
        ' WriteToDatevXML runs.
        _InvoiceType = InvoiceType
        _HeaderInfo = HeaderInfo
        _FooterInfo = FooterInfo
        _InvoiceParty = InvoiceParty
        _SupplierParty = SupplierParty
        _InvoiceItems = InvoiceItems

        _CompressBookings = CompressBookings

    End Sub

    ''' <summary>
    ''' The read-only Friend properties below hand the constructor values to the writer methods;
    ''' they return the stored objects themselves.
    ''' </summary>
    Friend ReadOnly Property InvoiceTypeProperty As InvoiceType
        Get
            Return _InvoiceType
        End Get
    End Property

    Public ReadOnly Property HeaderInfoProperty As HeaderInfo
        Get
            Return _HeaderInfo
        End Get
    End Property

    Friend ReadOnly Property FooterInfoProperty As FooterInfo
        Get
            Return _FooterInfo
        End Get
    End Property

    Friend ReadOnly Property InvoicePartyProperty As InvoiceParty
        Get
            Return _InvoiceParty
        End Get
    End Property

    Friend ReadOnly Property SupplierPartyProperty As SupplierParty
        Get
            Return _SupplierParty
        End Get
    End Property

    Friend ReadOnly Property InvoiceItems As List(Of InvoiceItem)
        Get
            Return _InvoiceItems
        End Get
    End Property

    Friend ReadOnly Property CompressBookings As Boolean
        Get
            Return _CompressBookings
        End Get
    End Property

    ''' <summary>
    ''' Name der XML-Datei, in die dieser Massendatensatz geschrieben werden soll. Muss angegeben werden.
    ''' Max. 255 Zeichen.
    ''' </summary>
    Friend Property XMLFileName As String
        Get
            Return _XMLFileName
        End Get
        Set(value As String)
            ' WriteToDatevXML assigns its file-name parameter here first, so an empty name or one
            ' longer than 255 characters aborts the write before any XML is built.
            If value = "" OrElse value.Length > 255 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Name für die XML-Datei des Kassenbuchs darf nicht leer und max. 255 Zeichen lang sein.")
            End If
            _XMLFileName = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until it is set, and the setter refuses Nothing, so an accounting cannot be
    ''' removed once it is set. The invoice-level accounting_info is written only while this is not
    ''' Nothing.
    ''' </summary>
    Public Property Accounting As AccountingInfo
        Get
            Return _Accounting
        End Get
        Set(value As AccountingInfo)
            If value Is Nothing Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn eine Kontierung angegeben wird, darf sie nicht Nothing sein.")
            End If
            _Accounting = value
        End Set
    End Property

    ''' <summary>
    ''' Liste mit den an die Rechnung angehefteten Belegbildern. Wird auf das Attribut File gemappt & umgekehrt
    ''' </summary>
    Public Property Files As List(Of FactoryFile)
        Get
            Return _Files
        End Get
        Set(value As List(Of FactoryFile))
            If value Is Nothing OrElse value.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste mit den Belegbildern muss mindestens einen Eintrag enthalten.")
            End If
            _Files = value
        End Set
    End Property

    ''' <summary>Wird auf das Attribut Files gemappt & umgekehrt. Nachteil: nur 1 Zusatzdokument möglich.
    ''' </summary>
    Public Property File As FactoryFile
        Get
            Return _File
        End Get
        Set(value As FactoryFile)
            ' The order inside this setter matters: _File must be assigned before the list is
            ' filled, because _Files.Add reads the File getter, which returns _File. With the two
            ' lines swapped, the previous file would be added, or Nothing on the first call.
            If value Is Nothing Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Das Belegbild darf nicht Nothing sein.")
            End If
            'mapt das Attribut auf den Files-Teil, da dort auch die Items angefügt werden
            _File = value
            _Files = New List(Of FactoryFile)
            _Files.Add(File)
        End Set
    End Property

    ''' <summary>
    ''' Typed as AddressBase, so any subclass is accepted here, including InvoiceParty. Like the
    ''' other three optional addresses, it cannot be reset to Nothing once set.
    ''' </summary>
    Public Property InvoiceRecipientProperty As AddressBase
        Get
            Return _InvoiceRecipient
        End Get
        Set(value As AddressBase)
            If value Is Nothing Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn der abweichende Rechnungsempfänger angegeben wird, darf er nicht Nothing sein.")
            End If
            _InvoiceRecipient = value
        End Set
    End Property

    Public Property SupplierRecipientProperty As AddressBase
        Get
            Return _SupplierRecipient
        End Get
        Set(value As AddressBase)
            If value Is Nothing Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn der abweichende Rechnungsaussteller angegeben wird, darf er nicht Nothing sein.")
            End If
            _SupplierRecipient = value
        End Set
    End Property

    Public Property DeliveryPartyProperty As AddressBase
        Get
            Return _DeliveryParty
        End Get
        Set(value As AddressBase)
            If value Is Nothing Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn der Lieferungsempfänger angegeben wird, darf er nicht Nothing sein.")
            End If
            _DeliveryParty = value
        End Set
    End Property

    Public Property DeliveryRecipientProperty As AddressBase
        Get
            Return _DeliveryRecipient
        End Get
        Set(value As AddressBase)
            If value Is Nothing Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn der abweichende Lieferungsempfänger angegeben wird, darf er nicht Nothing sein.")
            End If
            _DeliveryRecipient = value
        End Set
    End Property

    ''' <summary>
    ''' Im Zuge der Umstellung auf die 3.0-Version entfallen der Process und der ProcessLevelPostfix. Die ProcessID ist davon aber unbeeindruckt.
    ''' Wenn sie angegeben wird, muss sie 1 sein (Verarbeitung 'Buchungsrelevant').
    ''' Wird auf das Attribut process_id gemappt & umgekehrt.
    ''' </summary>
    Public Property ProcessID As Integer
        Get
            Return _ProcessID
        End Get
        Set(value As Integer)
            'darf laut Leitfaden immer 1 sein, wenn sie gesetzt werden soll & nicht die letzte Verarbeitung ist
            If Not value = 1 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn die ProcessID gesetzt werden soll, darf nur eine 1 angegeben werden." & vbNewLine & _
                                                            "Dies entspricht der Verarbeitung 'Buchungsrelevant'")
            End If
            _ProcessID = value
        End Set
    End Property

    ''' <summary>
    ''' Wird auf das Attribut repository gemappt & umgekehrt.
    ''' </summary>
    Public Property Repository As List(Of FactoryDocument.level)
        Get
            Return _Repository
        End Get
        Set(value As List(Of FactoryDocument.level))
            ' Requires a non-empty list; like the other optional lists it stays Nothing until set
            ' and cannot be set back to Nothing.
            If value Is Nothing OrElse value.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste mit den Ablagestrukturen darf weder Nothing noch leer sein.")
            End If
            _Repository = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the invoice object part by part, checks the amounts, and only then writes the file, so
    ''' a failing CheckSum throws before the output file is opened. Returns the item gross sum
    ''' computed by CheckSum. GeneratingInfo must not be Nothing, since both of its properties are
    ''' read unconditionally.
    ''' </summary>
    Friend Function WriteToDatevXML(XmlDataFileName As String, WorkingPath As String, GeneratingInfo As FactoryDocument.GeneratingInfo) As Decimal

        Dim _CheckSum As Decimal = 0
        Dim _Invoice As DatevInvoice.invoice = Nothing

        ' Goes through the validating setter, so the 1-to-255-character rule for the file name is
        ' enforced on every call.
        XMLFileName = XmlDataFileName

        _Invoice = New DatevInvoice.invoice

        ' The generator and generating-system texts come from the caller's GeneratingInfo; the
        ' remaining top-level attributes are the three constants declared at the top of the class.
        _Invoice.generator_info = GeneratingInfo.WholeGeneratingInfo
        _Invoice.generating_system = GeneratingInfo.WholeGeneratingSystemInfo
        _Invoice.version = VERSION
        _Invoice.xml_data = XMLDATA
        _Invoice.description = DESCRIPTION

        _Invoice.invoice_info = WriteInvoiceInfoToDatevXML()

        ' The helper returns Nothing when Accounting is Nothing, so this test decides whether
        ' accounting_info is written at all. The helper is then called a second time to produce
        ' the value that is assigned; both calls build equal objects from the same Accounting.
        If WriteAccountingInfoToDatevXML(Accounting) IsNot Nothing Then
            _Invoice.accounting_info = WriteAccountingInfoToDatevXML(Accounting)
        End If

        ' WriteDeliveryPeriodToDatevXML returns Nothing unless both period dates in the header are
        ' set, so delivery_period is written only for a complete period. It too is called twice.
        If WriteDeliveryPeriodToDatevXML() IsNot Nothing Then
            _Invoice.delivery_period = WriteDeliveryPeriodToDatevXML()
        End If

        ' Both parties are mandatory and go through WritePartyAddressToDatevXML, which adds
        ' booking_info_bp when the party's AccountNo was set. The four optional addresses below
        ' use WriteAddressToDatevXML and never get an account.
        _Invoice.invoice_party = WritePartyAddressToDatevXML(InvoicePartyProperty)
        _Invoice.supplier_party = WritePartyAddressToDatevXML(SupplierPartyProperty)

        If Not InvoiceRecipientProperty Is Nothing Then
            _Invoice.invoice_recipient = WriteAddressToDatevXML(InvoiceRecipientProperty)
        End If

        If Not SupplierRecipientProperty Is Nothing Then
            ' SupplierRecipientProperty is written into the supplier_issuer member.
            _Invoice.supplier_issuer = WriteAddressToDatevXML(SupplierRecipientProperty)
        End If

        If Not DeliveryPartyProperty Is Nothing Then
            _Invoice.delivery_party = WriteAddressToDatevXML(DeliveryPartyProperty)
        End If

        If Not DeliveryRecipientProperty Is Nothing Then
            _Invoice.delivery_recipient = WriteAddressToDatevXML(DeliveryRecipientProperty)
        End If

        ' The PaymentConditions setter rejects empty lists, so a non-Nothing value here has at
        ' least one entry.
        If Not FooterInfoProperty.PaymentConditions Is Nothing Then
            _Invoice.payment_conditions = WritePaymentConditionsToDatevXML.ToArray
        End If

        If Not HeaderInfoProperty.AdditionalInfos Is Nothing AndAlso HeaderInfoProperty.AdditionalInfos.Count > 0 Then
            _Invoice.additional_info_header = WriteAdditionalHeaderInfoToDatevXML.ToArray
        End If

        ' Items and totals must both be written before CheckSum, which reads the finished arrays.
        ' With CompressBookings True, the XML can contain fewer item lines than InvoiceItems.Count
        ' while the gross sum stays the same.
        _Invoice.invoice_item_list = WriteItemListToDatevXML(_CompressBookings).ToArray
        _Invoice.total_amount = WriteTotalAmountToDatevXML.ToArray

        ' Throws when the item and total gross sums differ by more than 0.02 in magnitude; its
        ' return value becomes this method's result.
        _CheckSum = CheckSum(_Invoice.invoice_item_list.ToList, _Invoice.total_amount.ToList)

        If Not FooterInfoProperty.AdditionalInfos Is Nothing AndAlso FooterInfoProperty.AdditionalInfos.Count > 0 Then
            _Invoice.additional_info_footer = WriteAdditionalFooterInfoToDatevXML.ToArray
        End If

        'muss bereinigt werden, da dort schon ein Führungsslash drin ist und dort im Verzeichnisnamen nicht vorkommen darf
        If WorkingPath.EndsWith("\") Or WorkingPath.EndsWith("/") Then
            WorkingPath = WorkingPath.Substring(0, WorkingPath.Length - 1)
        End If

        'als XML-Datei schreiben
        SerializeToXML(_Invoice, WorkingPath & "\" & XmlDataFileName)

        Return _CheckSum

    End Function

    ''' <summary>
    ''' Copies the mandatory header values into invoice_info. invoice_type is the German text from
    ''' InvoiceTypeString, which throws for a header type it does not map. drawee_no is written only
    ''' when Reference differs from its default "".
    ''' </summary>
    Private Function WriteInvoiceInfoToDatevXML() As DatevInvoice.invoice_info

        Dim _InvoiceInfo As New DatevInvoice.invoice_info

        _InvoiceInfo.invoice_date = HeaderInfoProperty.InvoiceDate
        _InvoiceInfo.invoice_type = HeaderInfoProperty.InvoiceTypeString
        _InvoiceInfo.delivery_date = HeaderInfoProperty.DeliveryDate
        _InvoiceInfo.invoice_id = HeaderInfoProperty.InvoiceNo
        If Not HeaderInfoProperty.Reference = "" Then
            _InvoiceInfo.drawee_no = HeaderInfoProperty.Reference
        End If

        Return _InvoiceInfo

    End Function

    ''' <summary>
    ''' Maps one AccountingInfo onto an XML accounting_info and returns Nothing for Nothing. Both
    ''' the invoice-level accounting and every item accounting go through here. Each optional field
    ''' is written only when it differs from the default AccountingInfo gives it ("" for texts, 0
    ''' for amounts and rates, -1 for the account). For value-typed elements the matching Specified
    ''' flag is set too; XmlSerializer emits such an element only when its Specified member is True.
    ''' </summary>
    Private Function WriteAccountingInfoToDatevXML(CurrentAccounting As AccountingInfo) As DatevInvoice.accounting_info

        Dim _AccountingInfo As DatevInvoice.accounting_info = Nothing

        If CurrentAccounting IsNot Nothing Then
            _AccountingInfo = New DatevInvoice.accounting_info
            _AccountingInfo.booking_text = CurrentAccounting.BookingText

            ' _Info is created on every call but attached only when an AdditionalInfo is present;
            ' the XML member takes an array, so the single entry is wrapped in a one-element
            ' array.
            Dim _Info As New DatevInvoice.accounting_additional_info
            If CurrentAccounting.AdditionalInfo IsNot Nothing Then
                _Info.type = CurrentAccounting.AdditionalInfo.Type
                _Info.content = CurrentAccounting.AdditionalInfo.Content
                _AccountingInfo.accounting_additional_info = {_Info}
            End If

            If CurrentAccounting.CostCenter <> "" Then
                _AccountingInfo.cost_category_id = CurrentAccounting.CostCenter
            End If
            If CurrentAccounting.CostUnit <> "" Then
                _AccountingInfo.cost_category_id2 = CurrentAccounting.CostUnit
            End If

            ' Decimals are formatted with the current culture, and any comma is then replaced by a
            ' dot, so the XML has a dot as the decimal mark under any culture. Example under
            ' German settings: 1234.5 formats as "1234,50" and is written as "1234.50". The "0.00"
            ' pattern has no group separator, so no other comma can appear.
            If CurrentAccounting.CostAmount > 0 Then
                _AccountingInfo.cost_amount = Format(CurrentAccounting.CostAmount, "0.00").Replace(",", ".")
                _AccountingInfo.cost_amountSpecified = True
            End If

            If CurrentAccounting.Account > -1 Then
                ' CUInt cannot overflow here: the Account setter accepts only 1 to 99999999, and
                ' the default -1 is filtered out by the test.
                _AccountingInfo.account_no = CUInt(CurrentAccounting.Account)
                _AccountingInfo.account_noSpecified = True
            End If

            If CurrentAccounting.ExchangeRate > 0 Then
                ' Exchange rates use six decimals, matching the ExchangeRate setter's pattern;
                ' 1.0825 becomes "1.082500".
                _AccountingInfo.exchange_rate = Format(CurrentAccounting.ExchangeRate, "0.000000").Replace(",", ".")
                _AccountingInfo.exchange_rateSpecified = True
            End If

            If CurrentAccounting.EUTaxRate > 0 Then
                _AccountingInfo.eu_tax_rate = Format(CurrentAccounting.EUTaxRate, "0.00").Replace(",", ".")
                _AccountingInfo.eu_tax_rateSpecified = True
            End If

            ' bu_code is written unconditionally together with its Specified flag, so an
            ' AccountingInfo whose BUCode was never set still produces bu_code 0.
            _AccountingInfo.bu_code = CurrentAccounting.BUCode
            _AccountingInfo.bu_codeSpecified = True

        End If

        Return _AccountingInfo

    End Function

    ''' <summary>
    ''' Comparing a Date with Nothing tests against the Date default, 1 January of year 1. Both
    ''' header dates must differ from it. A start date without an end date, or the reverse, writes
    ''' no delivery_period and is otherwise ignored.
    ''' </summary>
    Private Function WriteDeliveryPeriodToDatevXML() As DatevInvoice.delivery_period

        Dim _DeliveryPeriod As DatevInvoice.delivery_period = Nothing

        If HeaderInfoProperty.DeliveryPeriodStartDate <> Nothing AndAlso HeaderInfoProperty.DeliveryPeriodEndDate <> Nothing Then
            _DeliveryPeriod = New DatevInvoice.delivery_period

            _DeliveryPeriod.delivery_date_start = HeaderInfoProperty.DeliveryPeriodStartDate
            _DeliveryPeriod.delivery_date_end = HeaderInfoProperty.DeliveryPeriodEndDate

        End If

        Return _DeliveryPeriod

    End Function

    ''' <summary>
    ''' Parameter = InvoiceParty oder SupplierParty. Gibt invoice_issuer zurück. Beide sind identisch.
    ''' </summary>
    Private Function WritePartyAddressToDatevXML(PartyAddress As AddressBase) As DatevInvoice.invoice_issuer

        ' Builds the address part with WriteAddressToDatevXML and then looks up a public instance
        ' property AccountNo by reflection, because AddressBase itself has none. Among the classes
        ' in this file, only InvoiceParty and SupplierParty declare it, so for all others
        ' GetProperty returns Nothing and no account is written.
        Dim _BookingInfoProperty As Reflection.PropertyInfo = Nothing
        Dim _Party As DatevInvoice.invoice_issuer = Nothing

        _Party = New DatevInvoice.invoice_issuer
        _Party = WriteAddressToDatevXML(PartyAddress)

        'booking_info_bp nur dann, wenn es für Party auch den Property AccountNo gibt (also bei InvoiceParty & SupplierParty)
        _BookingInfoProperty = PartyAddress.GetType.GetProperty("AccountNo", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
        ' The account is attached only when its value is above -1, that is, when the AccountNo
        ' setter ran. Example: a SupplierParty with AccountNo 70001 gets booking_info_bp with
        ' bp_account_no 70001. The value is read twice through reflection, once for the test and
        ' once for the conversion.
        If Not _BookingInfoProperty Is Nothing AndAlso CInt(_BookingInfoProperty.GetValue(PartyAddress)) > -1 Then
            Dim _Info As New DatevInvoice.booking_info_bp
            _Info.bp_account_no = CUInt(_BookingInfoProperty.GetValue(PartyAddress))
            _Party.booking_info_bp = _Info
        End If

        Return _Party

    End Function

    ''' <summary>
    ''' Returns Nothing for Nothing. Name, zip and city are always written because the AddressBase
    ''' constructor guarantees them. Every other field is written only when it differs from its
    ''' default, "" for texts and -1 for GLN. All text setters reject "", either directly or through
    ''' their patterns as with Email and VatID, so "" reliably means unset.
    ''' </summary>
    Private Function WriteAddressToDatevXML(Address As AddressBase) As DatevInvoice.invoice_issuer

        Dim _Address As DatevInvoice.invoice_issuer = Nothing

        If Not Address Is Nothing Then

            'Adresse
            _Address = New DatevInvoice.invoice_issuer
            If Address.VatID <> "" Then
                _Address.vat_id = Address.VatID
            End If
            If Address.TaxNo <> "" Then
                _Address.tax_no = Address.TaxNo
            End If

            Dim _Info As New DatevInvoice.address

            _Info.name = Address.Name
            _Info.zip = Address.Zip
            _Info.city = Address.City

            If Address.Street <> "" Then
                _Info.street = Address.Street
            End If

            If Address.BoxNo <> "" Then
                _Info.boxno = Address.BoxNo
            End If

            If Address.Country <> "" Then
                _Info.country = Address.Country
            End If

            If Address.Phone <> "" Then
                _Info.phone = Address.Phone
            End If

            If Address.Fax <> "" Then
                _Info.fax = Address.Fax
            End If

            If Address.Email <> "" Then
                _Info.email = Address.Email
            End If

            ' GLN defaults to -1, and its setter accepts 0 to 9999999999998, so 0 is a valid
            ' number that is written; glnSpecified makes the serializer emit it.
            If Address.GLN > -1 Then
                _Info.gln = Address.GLN
                _Info.glnSpecified = True
            End If

            If Address.PartyID <> "" Then
                _Info.party_id = Address.PartyID
            End If

            _Address.address = _Info

            'Bankinfos
            If Not Address.BankInfos Is Nothing AndAlso Address.BankInfos.Count > 0 Then
                Dim _BankInfos As List(Of DatevInvoice.account) = WriteBankInfosToDatevXML(Address)
                _Address.account = _BankInfos.ToArray
            End If

        End If

        Return _Address

    End Function

    ''' <summary>
    ''' Produces one account element per BankInfo, in list order. bank_name is always set because
    ''' BankInfo requires a name in its constructor; the other fields are set only when they differ
    ''' from "". Must be called only when BankInfos is not Nothing, as WriteAddressToDatevXML
    ''' ensures.
    ''' </summary>
    Private Function WriteBankInfosToDatevXML(Address As AddressBase) As List(Of DatevInvoice.account)

        Dim _BankInfos As New List(Of DatevInvoice.account)

        For Each _BankInfo As BankInfo In Address.BankInfos

            Dim _Account As New DatevInvoice.account

            _Account.bank_name = _BankInfo.Name

            If Not _BankInfo.Account = "" Then
                _Account.bank_account = _BankInfo.Account
            End If
            If Not _BankInfo.Code = "" Then
                _Account.bank_code = _BankInfo.Code
            End If

            If Not _BankInfo.Country = "" Then
                _Account.bank_country = _BankInfo.Country
            End If

            If _BankInfo.IBAN <> "" Then
                _Account.iban = _BankInfo.IBAN
            End If
            If _BankInfo.SwiftCode <> "" Then
                _Account.swiftcode = _BankInfo.SwiftCode
            End If

            _BankInfos.Add(_Account)

        Next

        Return _BankInfos

    End Function

    ''' <summary>
    ''' Maps each PaymentCondition of the footer to one payment_conditions element in list order,
    ''' and returns an empty list when there are none. Optional dates count as unset while they
    ''' equal the Date default; amounts and the ID count as unset while they are 0.
    ''' </summary>
    Private Function WritePaymentConditionsToDatevXML() As List(Of DatevInvoice.payment_conditions)

        Dim _PaymentConditions As New List(Of DatevInvoice.payment_conditions)


        Dim _PaymentCondition As DatevInvoice.payment_conditions
        Dim _Result As WriteAmountChangingItemsToDatevXMLResult

        If Not FooterInfoProperty.PaymentConditions Is Nothing AndAlso FooterInfoProperty.PaymentConditions.Count > 0 Then

            For Each _CurrentPaymentCondition As PaymentCondition In FooterInfoProperty.PaymentConditions

                _PaymentCondition = New DatevInvoice.payment_conditions
                _PaymentCondition.payment_conditions_text = _CurrentPaymentCondition.PaymentConditionsText

                If _CurrentPaymentCondition.DueDate <> Nothing Then
                    _PaymentCondition.due_date = _CurrentPaymentCondition.DueDate
                    _PaymentCondition.due_dateSpecified = True
                End If

                If _CurrentPaymentCondition.TimeOfPayment <> Nothing Then
                    _PaymentCondition.time_of_payment = _CurrentPaymentCondition.TimeOfPayment
                    _PaymentCondition.time_of_paymentSpecified = True
                End If

                ' Amounts are written only when positive, so 0 leaves the element out; no
                ' Specified flag is set for the amounts, unlike for the dates above.
                If _CurrentPaymentCondition.AmountOfPayment > 0 Then
                    _PaymentCondition.amount_of_payment = Format(_CurrentPaymentCondition.AmountOfPayment, "0.00").Replace(",", ".")
                End If

                If _CurrentPaymentCondition.TimeOfPartPayment <> Nothing Then
                    _PaymentCondition.time_of_part_payment = _CurrentPaymentCondition.TimeOfPartPayment
                    _PaymentCondition.time_of_part_paymentSpecified = True
                End If

                If _CurrentPaymentCondition.AmountOfPartPayment > 0 Then
                    _PaymentCondition.amount_of_part_payment = Format(_CurrentPaymentCondition.AmountOfPartPayment, "0.00").Replace(",", ".")
                End If

                ' PaymentConditionsID stays 0 until set, and its setter accepts only 10 to 999, so
                ' a value above 0 means the ID was set.
                If _CurrentPaymentCondition.PaymentConditionsID > 0 Then
                    _PaymentCondition.payment_conditions_id = _CurrentPaymentCondition.PaymentConditionsID
                    _PaymentCondition.payment_conditions_idSpecified = True
                End If

                ' The dunning block is always written, so False appears in the XML even when
                ' DunningBlock was never set.
                _PaymentCondition.payment_dunning_block = _CurrentPaymentCondition.DunningBlock
                _PaymentCondition.payment_dunning_blockSpecified = True

                If _CurrentPaymentCondition.Currency <> "" Then
                    _PaymentCondition.currency = _CurrentPaymentCondition.Currency
                End If

                ' The helper returns three lists, possibly empty, so the Count tests below decide
                ' whether each array is attached; an empty group leaves its element out instead of
                ' writing an empty array.
                _Result = WriteAmountChangingItemsToDatevXML(_CurrentPaymentCondition)

                If Not _Result.bonus Is Nothing AndAlso _Result.bonus.Count > 0 Then
                    _PaymentCondition.bonus = _Result.bonus.ToArray
                End If
                If Not _Result.discount Is Nothing AndAlso _Result.discount.Count > 0 Then
                    _PaymentCondition.discount = _Result.discount.ToArray
                End If
                If Not _Result.rebate Is Nothing AndAlso _Result.rebate.Count > 0 Then
                    _PaymentCondition.rebate = _Result.rebate.ToArray
                End If
                _PaymentConditions.Add(_PaymentCondition)

            Next

        End If

        Return _PaymentConditions

    End Function

    ''' <summary>
    ''' Carries the three grouped lists out of WriteAmountChangingItemsToDatevXML, because the
    ''' function can return only one value.
    ''' </summary>
    Friend Structure WriteAmountChangingItemsToDatevXMLResult

        Dim bonus As List(Of DatevInvoice.bonus)
        Dim discount As List(Of DatevInvoice.discount)
        Dim rebate As List(Of DatevInvoice.rebate)

    End Structure

    ''' <summary>
    ''' Splits the condition's changing items by ChangingItemType into bonus, discount and rebate,
    ''' then maps each group in the same way, keeping list order within the group. Tax is always
    ''' written. Percentage is written when non-zero. Base amount, tax amount and amount are written
    ''' only when greater than 0, so zero or negative values leave those elements out.
    ''' </summary>
    Private Function WriteAmountChangingItemsToDatevXML(PaymentCondition As PaymentCondition) As WriteAmountChangingItemsToDatevXMLResult

        Dim _Result As WriteAmountChangingItemsToDatevXMLResult
        Dim _Bonus As List(Of DatevInvoice.bonus)
        Dim _Discount As List(Of DatevInvoice.discount)
        Dim _Rebate As List(Of DatevInvoice.rebate)

        ' The three results start as Nothing but are replaced by the possibly empty lists at the
        ' end, so the caller receives three list objects.
        _Result.bonus = Nothing
        _Result.discount = Nothing
        _Result.rebate = Nothing

        Dim _BonusItems As List(Of InvoiceAmountChangingItem) = Nothing
        Dim _DiscountItems As List(Of InvoiceAmountChangingItem) = Nothing
        Dim _RebateItems As List(Of InvoiceAmountChangingItem) = Nothing

        _Bonus = New List(Of DatevInvoice.bonus)
        _Discount = New List(Of DatevInvoice.discount)
        _Rebate = New List(Of DatevInvoice.rebate)

        ' The InvoiceAmountChangingItems setter refuses empty lists, so this is Nothing only when
        ' it was never set, and then all three groups stay empty. A type of None cannot occur,
        ' since the item constructor rejects it.
        If Not PaymentCondition.InvoiceAmountChangingItems Is Nothing Then
            '3 Unterlisten erzeugen und in eigenem Objekt zurückgeben
            _BonusItems = PaymentCondition.InvoiceAmountChangingItems.Where(Function(CurrentItem) CurrentItem.ChangingItemTypeProperty = InvoiceAmountChangingItem.ChangingItemType.Bonus).ToList()
            _DiscountItems = PaymentCondition.InvoiceAmountChangingItems.Where(Function(CurrentItem) CurrentItem.ChangingItemTypeProperty = InvoiceAmountChangingItem.ChangingItemType.Discount).ToList()
            _RebateItems = PaymentCondition.InvoiceAmountChangingItems.Where(Function(CurrentItem) CurrentItem.ChangingItemTypeProperty = InvoiceAmountChangingItem.ChangingItemType.Rebate).ToList()
        End If

        If Not _BonusItems Is Nothing AndAlso _BonusItems.Count > 0 Then
            For Each _Item As InvoiceAmountChangingItem In _BonusItems

                Dim _Bonusamount As New DatevInvoice.bonus

                ' Example: an item with Tax 19, Percentage 2 and Amount 2.38 becomes bonus_tax
                ' "19.00", bonus_percentage "2.00" with its Specified flag, and bonus_amount
                ' "2.38"; the base and tax amounts stay absent while they are 0.
                _Bonusamount.bonus_tax = Format(_Item.Tax, "0.00").Replace(",", ".")

                If Not _Item.PaymentDate = Nothing Then
                    _Bonusamount.payment_date = _Item.PaymentDate
                    _Bonusamount.payment_dateSpecified = True
                End If

                If _Item.Percentage <> 0 Then
                    _Bonusamount.bonus_percentage = Format(_Item.Percentage, "0.00").Replace(",", ".")
                    _Bonusamount.bonus_percentageSpecified = True
                End If

                If _Item.BaseAmount > 0 Then
                    _Bonusamount.bonus_base_amount = Format(_Item.BaseAmount, "0.00").Replace(",", ".")
                End If

                If _Item.TaxAmount > 0 Then
                    _Bonusamount.bonus_tax_amount = Format(_Item.TaxAmount, "0.00").Replace(",", ".")
                End If

                If _Item.Amount > 0 Then
                    _Bonusamount.bonus_amount = Format(_Item.Amount, "0.00").Replace(",", ".")
                End If

                If _Item.Currency <> "" Then
                    _Bonusamount.currency = _Item.Currency
                End If

                _Bonus.Add(_Bonusamount)

            Next
        End If

        If Not _DiscountItems Is Nothing AndAlso _DiscountItems.Count > 0 Then
            For Each _Item As InvoiceAmountChangingItem In _DiscountItems

                Dim _DiscountAmount As New DatevInvoice.discount

                ' Same mapping as for bonus, with the discount_ element names.
                _DiscountAmount.discount_tax = Format(_Item.Tax, "0.00").Replace(",", ".")

                If Not _Item.PaymentDate = Nothing Then
                    _DiscountAmount.payment_date = _Item.PaymentDate
                    _DiscountAmount.payment_dateSpecified = True
                End If

                If _Item.Percentage <> 0 Then
                    _DiscountAmount.discount_percentage = Format(_Item.Percentage, "0.00").Replace(",", ".")
                    _DiscountAmount.discount_percentageSpecified = True
                End If

                If _Item.BaseAmount > 0 Then
                    _DiscountAmount.discount_base_amount = Format(_Item.BaseAmount, "0.00").Replace(",", ".")
                End If

                If _Item.TaxAmount > 0 Then
                    _DiscountAmount.discount_tax_amount = Format(_Item.TaxAmount, "0.00").Replace(",", ".")
                End If

                If _Item.Amount > 0 Then
                    _DiscountAmount.discount_amount = Format(_Item.Amount, "0.00").Replace(",", ".")
                End If

                If _Item.Currency <> "" Then
                    _DiscountAmount.currency = _Item.Currency
                End If

                _Discount.Add(_DiscountAmount)

            Next
        End If

        If Not _RebateItems Is Nothing AndAlso _RebateItems.Count > 0 Then
            For Each _Item As InvoiceAmountChangingItem In _RebateItems

                Dim _RebateAmount As New DatevInvoice.rebate

                ' Same mapping again, with the rebate_ element names.
                _RebateAmount.rebate_tax = Format(_Item.Tax, "0.00").Replace(",", ".")

                If Not _Item.PaymentDate = Nothing Then
                    _RebateAmount.payment_date = _Item.PaymentDate
                    _RebateAmount.payment_dateSpecified = True
                End If

                If _Item.Percentage <> 0 Then
                    _RebateAmount.rebate_percentage = Format(_Item.Percentage, "0.00").Replace(",", ".")
                    _RebateAmount.rebate_percentageSpecified = True
                End If

                If _Item.BaseAmount > 0 Then
                    _RebateAmount.rebate_base_amount = Format(_Item.BaseAmount, "0.00").Replace(",", ".")
                End If

                If _Item.TaxAmount > 0 Then
                    _RebateAmount.rebate_tax_amount = Format(_Item.TaxAmount, "0.00").Replace(",", ".")
                End If

                If _Item.Amount > 0 Then
                    _RebateAmount.rebate_amount = Format(_Item.Amount, "0.00").Replace(",", ".")
                End If

                If _Item.Currency <> "" Then
                    _RebateAmount.currency = _Item.Currency
                End If

                _Rebate.Add(_RebateAmount)

            Next
        End If

        _Result.bonus = _Bonus
        _Result.discount = _Discount
        _Result.rebate = _Rebate

        Return _Result

    End Function

    ''' <summary>
    ''' Copies type and content of each header AdditionalInfo in order; WriteToDatevXML calls it
    ''' only for a non-empty list.
    ''' </summary>
    Private Function WriteAdditionalHeaderInfoToDatevXML() As List(Of DatevInvoice.additional_info_header)

        Dim _AdditionalInfos As New List(Of DatevInvoice.additional_info_header)

        For Each _AdditionalInfo As AdditionalInfo In HeaderInfoProperty.AdditionalInfos
            Dim _Info As New DatevInvoice.additional_info_header
            _Info.type = _AdditionalInfo.Type
            _Info.content = _AdditionalInfo.Content
            _AdditionalInfos.Add(_Info)
        Next

        Return _AdditionalInfos

    End Function

    ''' <summary>
    ''' Without compression, each InvoiceItem becomes its own XML line. With compression, items are
    ''' first grouped by GetCompressedInvoiceItems: the group without accounting is still written
    ''' line by line, and every other group becomes a single merged line whose quantity, gross
    ''' amount and cost amount are sums over the group.
    ''' </summary>
    Private Function WriteItemListToDatevXML(CompressBookings As Boolean) As List(Of DatevInvoice.invoice_item_list)

        Dim _ItemList As New List(Of DatevInvoice.invoice_item_list)

        If CompressBookings = False Then
            'einzeln übergeben
            For Each _Item As InvoiceItem In InvoiceItems
                _ItemList.Add(WriteInvoiceItem(_Item))
            Next
        ElseIf CompressBookings = True Then
            'zusammengefasst übergeben
            Dim _ItemDic As Dictionary(Of List(Of AccountingInfo), List(Of InvoiceItem)) = GetCompressedInvoiceItems()
            For Each _KeyPair As KeyValuePair(Of List(Of AccountingInfo), List(Of InvoiceItem)) In _ItemDic
                ' The group keyed by the empty list holds the items without AccountingInfos; they
                ' are written one by one because there is no accounting to merge them on.
                If _KeyPair.Key Is Nothing OrElse _KeyPair.Key.Count = 0 Then
                    'einzeln in InvoiceItems übergeben
                    For Each _Item As InvoiceItem In _KeyPair.Value
                        _ItemList.Add(WriteInvoiceItem(_Item))
                    Next
                End If
                If Not _KeyPair.Key Is Nothing AndAlso _KeyPair.Key.Count > 0 Then
                    'Items zusammengefasst im invoice_item_list übergeben
                    Dim _ItemListElement As New DatevInvoice.invoice_item_list
                    ' A group of one keeps its own description; larger groups get "Verdichtete
                    ' Posten", followed by their positions when they fit.
                    If _KeyPair.Value.Count = 1 Then
                        'falls es nur 1 Posten gibt
                        _ItemListElement.description_short = _KeyPair.Value(0).Description
                    Else
                        _ItemListElement.description_short = "Verdichtete Posten"
                        Dim _PositionString As String = PositionString(_KeyPair.Value)
                        ' The limit keeps the text within the 40 characters an item description
                        ' may have: "Verdichtete Posten" has 18, the colon 1, leaving 21. Example:
                        ' positions 1, 2, 3 and 5 give "1-3,5" and the text "Verdichtete
                        ' Posten:1-3,5". A position text longer than 21 characters is dropped
                        ' entirely. If no item has a position number, PositionString returns ""
                        ' and the text ends in a bare colon.
                        If _PositionString.Length <= 21 Then
                            _ItemListElement.description_short &= ":" & _PositionString
                        End If
                    End If
                    ' Quantities of all grouped items are summed; for example quantities 2.00 and
                    ' 3.50 give "5.50".
                    _ItemListElement.quantity = Format(_KeyPair.Value.Sum(Function(CurrentInvoiceItem) CurrentInvoiceItem.Quantity), "0.00").Replace(",", ".")

                    Dim _PriceLineAmounts As New List(Of PriceLineAmount)
                    ' The merged line uses the tax rate of the first item's first price line for
                    ' the whole group. Items in a group share their accounting and the sign of
                    ' their first gross amount, but their tax rates are not compared during
                    ' grouping.
                    Dim _PriceLineAmount As New PriceLineAmount(_KeyPair.Value(0).PriceLineAmounts(0).Tax)
                    ' The gross amount is the sum over all price lines of all grouped items, so
                    ' several tax lines of one item collapse into one value. Example: gross
                    ' amounts 119.00 and 59.50 give one price line with gross 178.50. Net and tax
                    ' amounts stay 0 on this new line and are therefore omitted by
                    ' WritePriceLineAmountToDatevXML.
                    _PriceLineAmount.GrossAmount = _KeyPair.Value.Sum(Function(CurrentInvoiceItem) CurrentInvoiceItem.PriceLineAmounts.Sum(Function(CurrentPriceLine) CurrentPriceLine.GrossAmount))
                    _PriceLineAmounts.Add(_PriceLineAmount)
                    _ItemListElement.price_line_amount = WritePriceLineAmountToDatevXML(_PriceLineAmounts).ToArray

                    ' The key is the AccountingInfos list of the group's first item, so the loop
                    ' below changes those AccountingInfo objects in place. Their BookingText,
                    ' CostAmount and possibly AdditionalInfo are overwritten for this output and
                    ' stay changed on the caller's items afterwards, including for a later call of
                    ' WriteToDatevXML.
                    Dim _AccountingInfoItems As New List(Of DatevInvoice.accounting_info)
                    For Each _Info As AccountingInfo In _KeyPair.Key
                        '.booking_text
                        Dim _PartsPacked As Boolean = False
                        ' The amount text depends only on the group, so each pass over the key's
                        ' AccountingInfos builds the same text again.
                        Dim _AmountString As String = AmountString(_KeyPair.Value)
                        Dim _Text As String = "Enthaltene Beträge:"
                        If _AmountString = "" Then
                            _Text = "Verdichtete Positionen"
                        End If
                        ' The limit of 41 keeps the booking text within the 60 characters
                        ' AccountingInfo allows, because "Enthaltene Beträge:" has 19 characters.
                        ' Example under German settings: amounts 100 and 50 give "100,00;50,00"
                        ' (12 characters) and the booking text "Enthaltene Beträge:100,00;50,00".
                        ' With more than 41 characters, the booking text becomes "Verdichtete
                        ' Positionen" and the amounts move into AdditionalInfo.
                        If _AmountString.Length > 41 Then
                            _PartsPacked = True
                            _Text = "Verdichtete Positionen"
                        Else
                            _Text &= _AmountString
                        End If
                        _Info.BookingText = _Text
                        '.AdditionalInfo
                        If _PartsPacked = True Then
                            Dim _InfoText As String = "Enthaltene Beträge:"
                            ' The same arithmetic for the 210-character content of AdditionalInfo:
                            ' 19 characters for the prefix plus at most 191 for the amounts.
                            ' Amount texts of 192 to 210 characters are written without the
                            ' prefix. Anything longer is replaced by the short text "UV", so the
                            ' AdditionalInfo constructor does not throw.
                            If _AmountString.Length > 191 Then
                                _InfoText = _AmountString
                            Else
                                _InfoText &= _AmountString
                            End If
                            If _InfoText.Length > 210 Then
                                _InfoText = "UV"
                            End If
                            ' The type "Verdichtete Posten" has 18 characters, within the 20 that
                            ' AdditionalInfo allows. AdditionalInfo is replaced only when the
                            ' amounts did not fit into the booking text; otherwise any earlier
                            ' value stays.
                            _Info.AdditionalInfo = New AdditionalInfo("Verdichtete Posten",
                                                                      _InfoText)
                        End If
                        '.CostAmount
                        Dim _CostAmount As Decimal = _KeyPair.Value.Sum(Function(CurrentInvoiceItem) CurrentInvoiceItem.AccountingInfos.Sum(Function(CurrentAccountingInfo) CurrentAccountingInfo.CostAmount))
                        ' The cost amount is the sum over every AccountingInfo of every grouped
                        ' item, and that one sum is assigned to each AccountingInfo of the key.
                        ' Example: two items with one info each, with cost amounts 10 and 15, give
                        ' 25 on the single key info. A sum of 0 or below leaves the key info's own
                        ' value unchanged.
                        If _CostAmount > 0 Then
                            _Info.CostAmount = _CostAmount
                        End If
                        '.Account ist durch das Dictionaryschlüssel beschrieben, daher NICHT setzten
                        _AccountingInfoItems.Add(WriteAccountingInfoToDatevXML(_Info))
                    Next
                    _ItemListElement.accounting_info = _AccountingInfoItems.ToArray

                    _ItemList.Add(_ItemListElement)

                End If
            Next
        End If

        Return _ItemList

    End Function

    ''' <summary>
    ''' Groups InvoiceItems by accounting. The dictionary keys are List objects, and List(Of T) does
    ''' not override Equals, so lookups compare references. Items without accounting share the
    ''' single _EmptyAccountingInfos instance as their key, and every other group is keyed by the
    ''' AccountingInfos list of its first item. A new item joins an existing group when its
    ''' accounting matches the key entry for entry and its first gross amount has the same sign as
    ''' the group's; otherwise it opens a new group.
    ''' </summary>
    Private Function GetCompressedInvoiceItems() As Dictionary(Of List(Of AccountingInfo), List(Of InvoiceItem))

        Dim _InvoiceItemsDic As New Dictionary(Of List(Of AccountingInfo), List(Of InvoiceItem))
        Dim _EmptyAccountingInfos As New List(Of AccountingInfo)

        For Each CurrentInvoiceItem As InvoiceItem In InvoiceItems

            'sortieren nach leeren Kontierungen
            If CurrentInvoiceItem.AccountingInfos Is Nothing Then
                ' ContainsKey finds the empty group only because the same _EmptyAccountingInfos
                ' instance is used for every lookup; a freshly created empty list would start
                ' another group.
                If _InvoiceItemsDic.ContainsKey(_EmptyAccountingInfos) Then
                    _InvoiceItemsDic(_EmptyAccountingInfos).Add(CurrentInvoiceItem)
                Else
                    Dim _NewInvoiceItems As New List(Of InvoiceItem)
                    _NewInvoiceItems.Add(CurrentInvoiceItem)
                    _InvoiceItemsDic.Add(_EmptyAccountingInfos, _NewInvoiceItems)
                End If
            End If

            'sortieren nach gleichen Kontierungen
            If Not CurrentInvoiceItem.AccountingInfos Is Nothing Then
                Dim _OK As Boolean = True

                Dim _AccountingInfosToCheck As List(Of List(Of AccountingInfo)) = Nothing
                ' Candidates are the non-empty groups whose first item's first gross amount has
                ' the same sign as this item's. GetAccountingInfosToCheck also throws if this
                ' item's own price lines mix signs.
                Dim _AccInfos As List(Of List(Of AccountingInfo)) = GetAccountingInfosToCheck(_InvoiceItemsDic, _EmptyAccountingInfos, CurrentInvoiceItem)

                If _AccInfos Is Nothing OrElse _AccInfos.Count = 0 Then _OK = False

                If _OK Then
                    ' Only groups with as many AccountingInfos as the item are kept, so an item
                    ' with two infos never joins a group keyed by one info, even if one of its
                    ' infos matches.
                    _AccountingInfosToCheck = _AccInfos.Where(Function(CurrentAccountingInfoList) CurrentAccountingInfoList.Count = CurrentInvoiceItem.AccountingInfos.Count).ToList

                    If _AccountingInfosToCheck Is Nothing OrElse _AccountingInfosToCheck.Count = 0 Then _OK = False
                End If

                'Key durchlaufen
                If _OK Then
                    _OK = False
                    ' _OK is reset here and set back to True only when the item is added, so an
                    ' item that matches no candidate falls through to the new-group branch below.
                    For Each _CurrentInfo As List(Of AccountingInfo) In _AccountingInfosToCheck

                        ' Counts how many of the item's infos find an equal info in the candidate
                        ' key; when that count equals the key size, the item joins the group.
                        ' Example: key [account 4400, BU 9] and item [account 4400, BU 9] give 1 =
                        ' 1 and join; an item with [account 4400, BU 0] gives 0 and does not.
                        Dim _InfoListFromInvoiceitem As List(Of AccountingInfo) = _
                            CurrentInvoiceItem.AccountingInfos.Where(Function(CurrentAccountingInfo) _
                                                                         AccountingInfoListContainsAccountingInfo(CurrentAccountingInfo, _CurrentInfo)).ToList
                        'hinzufügen, wenn alle Infos überreinstimmen
                        If Not _InfoListFromInvoiceitem Is Nothing AndAlso _InfoListFromInvoiceitem.Count = _CurrentInfo.Count Then

                            'hizufügen & verlassen
                            _InvoiceItemsDic(_CurrentInfo).Add(CurrentInvoiceItem)
                            ' The item is added to the first matching group only; Exit For keeps
                            ' it out of any later group with equal accounting.
                            _OK = True
                            Exit For
                        End If
                        If _InfoListFromInvoiceitem Is Nothing OrElse _InfoListFromInvoiceitem.Count = 0 Then
                            _OK = False
                        End If

                    Next

                End If

                'wenn nicht _OK, neu hinzufügen
                If Not _OK Then
                    Dim _NewInvoiceItems As New List(Of InvoiceItem)
                    _NewInvoiceItems.Add(CurrentInvoiceItem)
                    ' The item's own list becomes the new key, which ties the group's merged
                    ' output to this item's AccountingInfo objects.
                    _InvoiceItemsDic.Add(CurrentInvoiceItem.AccountingInfos, _NewInvoiceItems)
                End If

            End If

        Next

        Return _InvoiceItemsDic

    End Function

    ''' <summary>
    ''' Looks at every non-empty group and returns the keys whose first item's first gross amount
    ''' has the same sign as the current item's first gross amount; zero counts as non-negative. The
    ''' check of the current item's own price lines runs inside the loop, so it only happens, and
    ''' can only throw, when at least one non-empty group already exists.
    ''' </summary>
    Private Function GetAccountingInfosToCheck(CompressionDic As Dictionary(Of List(Of AccountingInfo), List(Of InvoiceItem)), EmptyAccountingInfo As List(Of AccountingInfo), CurrentInvoiceItem As InvoiceItem) As List(Of List(Of AccountingInfo))
        'liefert entweder eine leere Liste zurück oder alle Listen, die zur Verdichtung berücksichigt werden sollen. 

        Dim _AccountingInfosToCheck As New List(Of List(Of AccountingInfo))

        For Each _KeyPair As KeyValuePair(Of List(Of AccountingInfo), List(Of InvoiceItem)) In CompressionDic
            If _KeyPair.Key IsNot EmptyAccountingInfo Then
                'mit den nicht leeren Accountinginfos vergleichen

                'alle vorhandenen Beträge auf gleiches Vorzeichen prüfen
                Dim _NegativeCurrentItem As Boolean = False
                If CurrentInvoiceItem.PriceLineAmounts(0).GrossAmount < 0 Then
                    _NegativeCurrentItem = True
                End If
                ' Starting at index 1 compares each further price line with the sign of the first.
                ' Example: gross amounts 100.00 and -20.00 differ in sign and throw; 100.00 and 0
                ' do not, since 0 is not negative.
                For _PriceLineAmountCount As Integer = 1 To CurrentInvoiceItem.PriceLineAmounts.Count - 1
                    Dim _Neg As Boolean = False
                    If CurrentInvoiceItem.PriceLineAmounts(_PriceLineAmountCount).GrossAmount < 0 Then
                        _Neg = True
                    End If
                    If Not _NegativeCurrentItem = _Neg Then
                        Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Beträge des aktuellen Postens haben nicht das gleiche Vorzeichen.")
                    End If
                Next

                'alle Postenbeträge aller Items d. selben Kontierung auf das gleiche Vorzeichen prüfen
                If _KeyPair.Value IsNot Nothing AndAlso _KeyPair.Value.Count > 0 Then
                    ' Only the group's first item is sampled; every item that entered the group
                    ' had to pass this same sign test against it.
                    Dim _Neg As Boolean = False
                    If _KeyPair.Value(0).PriceLineAmounts(0).GrossAmount < 0 Then
                        _Neg = True
                    End If
                    If _Neg = _NegativeCurrentItem Then
                        _AccountingInfosToCheck.Add(_KeyPair.Key)
                    End If
                End If
            End If
        Next

        Return _AccountingInfosToCheck

    End Function

    ''' <summary>
    ''' Returns True when any entry of AccountingInfoList equals CurrentAccountingInfo in account,
    ''' BU code, cost center, cost unit, exchange rate and EU tax rate; booking text, cost amount
    ''' and additional info are not compared. The flag is reset for each entry, and the loop stops
    ''' at the first full match. For an empty list, the initial True is returned.
    ''' </summary>
    Private Function AccountingInfoListContainsAccountingInfo(CurrentAccountingInfo As AccountingInfo, AccountingInfoList As List(Of AccountingInfo)) As Boolean

        Dim _AccountingListContainsCurrentAccountingInfo As Boolean = True
        For Each _Info As AccountingInfo In AccountingInfoList
            _AccountingListContainsCurrentAccountingInfo = True
            If Not _Info.Account = CurrentAccountingInfo.Account Then _AccountingListContainsCurrentAccountingInfo = False
            If _AccountingListContainsCurrentAccountingInfo AndAlso Not _Info.BUCode = CurrentAccountingInfo.BUCode Then _AccountingListContainsCurrentAccountingInfo = False
            If _AccountingListContainsCurrentAccountingInfo AndAlso Not _Info.CostCenter = CurrentAccountingInfo.CostCenter Then _AccountingListContainsCurrentAccountingInfo = False
            If _AccountingListContainsCurrentAccountingInfo AndAlso Not _Info.CostUnit = CurrentAccountingInfo.CostUnit Then _AccountingListContainsCurrentAccountingInfo = False
            If _AccountingListContainsCurrentAccountingInfo AndAlso Not _Info.ExchangeRate = CurrentAccountingInfo.ExchangeRate Then _AccountingListContainsCurrentAccountingInfo = False
            If _AccountingListContainsCurrentAccountingInfo AndAlso Not _Info.EUTaxRate = CurrentAccountingInfo.EUTaxRate Then _AccountingListContainsCurrentAccountingInfo = False
            If _AccountingListContainsCurrentAccountingInfo Then Exit For
        Next

        Return _AccountingListContainsCurrentAccountingInfo

    End Function

    ''' <summary>
    ''' Turns the positive position numbers of a group into compact range text. The numbers are
    ''' sorted, consecutive runs become "a-b", single numbers stand alone, and the parts are joined
    ''' by commas. Items with PositionNo 0 or below, including the unset default -1, are skipped.
    ''' </summary>
    Private Function PositionString(CurrentInvoiceItems As List(Of InvoiceItem)) As String

        Dim _PositionString As String = ""
        Dim _Positions As New List(Of Integer())

        Dim _AllPositionNumbers As List(Of Integer) = CurrentInvoiceItems.Where(Function(CurrentInvoiceItem) CurrentInvoiceItem.PositionNo > 0) _
                                                     .OrderBy(Function(CurrentInvoiceItem) CurrentInvoiceItem.PositionNo) _
                                                     .Select(Function(CurrentInvoiceItem) CurrentInvoiceItem.PositionNo).ToList
        If Not _AllPositionNumbers Is Nothing AndAlso _AllPositionNumbers.Count > 0 Then
            Dim _RangeStartAndEnd As Integer = _AllPositionNumbers.First
            Dim _PositionNo As Integer = _AllPositionNumbers.First
            ' Except yields the distinct remaining numbers, so repeated position numbers collapse
            ' into one. Trace for 1, 2, 3, 5, 7, 8: the run starting at 1 closes at 5 and is
            ' stored as {1,3}, 5 closes at 7 and is stored as {5}, and after the loop {7,8} is
            ' stored, giving "1-3,5,7-8".
            For Each _CurrentPositionNo As Integer In _AllPositionNumbers.Except({_AllPositionNumbers.First})
                If _CurrentPositionNo - 1 = _PositionNo Then
                    _PositionNo = _CurrentPositionNo
                Else
                    If _RangeStartAndEnd = _PositionNo Then
                        _Positions.Add({_RangeStartAndEnd})
                    Else
                        _Positions.Add({_RangeStartAndEnd, _PositionNo})
                    End If
                    _RangeStartAndEnd = _CurrentPositionNo
                    _PositionNo = _CurrentPositionNo
                End If
            Next
            ' The last open run is stored after the loop, because inside the loop a run is stored
            ' only when a gap follows it.
            If _RangeStartAndEnd = _PositionNo Then
                _Positions.Add({_RangeStartAndEnd})
            Else
                _Positions.Add({_RangeStartAndEnd, _PositionNo})
            End If

            'stringen:
            For Each _Pos As Integer() In _Positions

                Select Case _Pos.Count
                    Case 1
                        _PositionString &= _Pos(0).ToString
                    Case 2
                        _PositionString &= _Pos(0).ToString & "-" & _Pos(1).ToString
                End Select

                ' Arrays are compared by reference, and each run is its own array, so the comma
                ' goes after every run except the last.
                If _Pos IsNot _Positions.Last Then
                    _PositionString &= ","
                End If

            Next
        End If

        Return _PositionString

    End Function

    ''' <summary>
    ''' Lists the first price-line amount of each item as text for the merged booking texts. Net
    ''' amounts are used only when every item has a nonzero first net amount. Otherwise gross
    ''' amounts are used, and items whose first gross amount is 0 are left out. Values use the
    ''' "#,##0.00" pattern with the current culture's separators and are not converted to dots,
    ''' because the text is for people, not for numeric parsing.
    ''' </summary>
    Private Function AmountString(CurrentInvoiceItems As List(Of InvoiceItem)) As String

        Dim _AmountString As String = ""
        Dim _Amounts As New List(Of Decimal)

        'nach Nettoposten, sonst nach Bruttoposten
        _Amounts = CurrentInvoiceItems.Where(Function(CurrentInvoiceItem) Not CurrentInvoiceItem.PriceLineAmounts(0).NetAmount = 0).Select(Function(CurrentInvoiceItem) CurrentInvoiceItem.PriceLineAmounts(0).NetAmount).ToList()
        If _Amounts Is Nothing OrElse _Amounts.Count <> CurrentInvoiceItems.Count Then
            _Amounts = CurrentInvoiceItems.Where(Function(CurrentInvoiceItem) Not CurrentInvoiceItem.PriceLineAmounts(0).GrossAmount = 0).Select(Function(CurrentInvoiceItem) CurrentInvoiceItem.PriceLineAmounts(0).GrossAmount).ToList()
        End If
        If Not _Amounts Is Nothing AndAlso _Amounts.Count > 0 Then
            For Each _Amount As Decimal In _Amounts
                ' Example under German settings: amounts 1234.5 and 50 give "1.234,50;50,00".
                _AmountString &= Format(_Amount, "#,##0.00")
                If Not _Amount = _Amounts.Last Then
                    _AmountString &= ";"
                End If
            Next
        End If

        Return _AmountString

    End Function

    ''' <summary>
    ''' Maps one item to one XML line. Description, quantity and price lines are always written;
    ''' everything else is written only when it differs from its default. Numbers go through the
    ''' same dot-decimal "0.00" formatting used elsewhere, so quantity 1.5 becomes "1.50".
    ''' </summary>
    Private Function WriteInvoiceItem(InvoiceItem As InvoiceItem) As DatevInvoice.invoice_item_list

        Dim _Item As New DatevInvoice.invoice_item_list
        _Item.description_short = InvoiceItem.Description
        _Item.quantity = Format(InvoiceItem.Quantity, "0.00").Replace(",", ".")

        If Not InvoiceItem.DeliveryNoteID = "" Then
            _Item.deliverynote_id = InvoiceItem.DeliveryNoteID
        End If

        If Not InvoiceItem.DeliveryDate = Nothing Then
            _Item.delivery_date = InvoiceItem.DeliveryDate
            _Item.delivery_dateSpecified = True
        End If

        If Not InvoiceItem.ProductID = "" Then
            _Item.product_id = InvoiceItem.ProductID
        End If

        If Not InvoiceItem.OrderUnit = "" Then
            _Item.order_unit = InvoiceItem.OrderUnit
        End If

        If Not InvoiceItem.NetProductPrice = 0 Then
            _Item.net_product_price = Format(InvoiceItem.NetProductPrice, "0.00").Replace(",", ".")
        End If

        If Not InvoiceItem.GrossProductPrice = 0 Then
            _Item.gross_product_price = Format(InvoiceItem.GrossProductPrice, "0.00").Replace(",", ".")
        End If

        ' Every price line of the item is written, so an item with lines for two tax rates
        ' produces two price_line_amount entries.
        _Item.price_line_amount = WritePriceLineAmountToDatevXML(InvoiceItem.PriceLineAmounts).ToArray

        ' Each AccountingInfo of the item becomes one accounting_info, through the same helper
        ' that writes the invoice-level accounting.
        If Not InvoiceItem.AccountingInfos Is Nothing AndAlso InvoiceItem.AccountingInfos.Count > 0 Then
            Dim _AccountingInfos As New List(Of DatevInvoice.accounting_info)
            For Each _Info As AccountingInfo In InvoiceItem.AccountingInfos
                _AccountingInfos.Add(WriteAccountingInfoToDatevXML(_Info))
            Next
            _Item.accounting_info = _AccountingInfos.ToArray
        End If

        Return _Item

    End Function

    ''' <summary>
    ''' Writes one XML price line per input line, in order. The tax rate is always written. Net,
    ''' gross and tax amounts are written whenever they are non-zero, so negative amounts, for
    ''' example on a credit line, appear, while 0 is left out. CheckSum later reads a missing gross
    ''' amount as 0.
    ''' </summary>
    Private Function WritePriceLineAmountToDatevXML(PriceLines As List(Of PriceLineAmount)) As List(Of DatevInvoice.price_line_amount)

        Dim _PriceLines As New List(Of DatevInvoice.price_line_amount)

        For Each _PriceLineAmount As PriceLineAmount In PriceLines

            Dim _PriceLine As New DatevInvoice.price_line_amount
            _PriceLine.tax = Format(_PriceLineAmount.Tax, "0.00").Replace(",", ".")

            If _PriceLineAmount.NetAmount <> 0 Then
                _PriceLine.net_price_line_amount = Format(_PriceLineAmount.NetAmount, "0.00").Replace(",", ".")
            End If
            If _PriceLineAmount.GrossAmount <> 0 Then
                _PriceLine.gross_price_line_amount = Format(_PriceLineAmount.GrossAmount, "0.00").Replace(",", ".")
            End If
            If _PriceLineAmount.TaxAmount <> 0 Then
                _PriceLine.tax_amount = Format(_PriceLineAmount.TaxAmount, "0.00").Replace(",", ".")
            End If
            If _PriceLineAmount.Currency <> "" Then
                _PriceLine.currency = _PriceLineAmount.Currency
            End If
            If Not _PriceLineAmount.CauseOfTaxExemption = "" Then
                _PriceLine.cause_of_tax_exemption = _PriceLineAmount.CauseOfTaxExemption
            End If

            _PriceLines.Add(_PriceLine)

        Next

        Return _PriceLines

    End Function

    ''' <summary>
    ''' Writes one total_amount per footer TotalAmount. The gross amount excluding third-party
    ''' collection and the currency are always written, since the TotalAmount constructor requires
    ''' both. The net total is written only when positive; deductions, additions, shipment costs and
    ''' the including amount are written whenever non-zero.
    ''' </summary>
    Private Function WriteTotalAmountToDatevXML() As List(Of DatevInvoice.total_amount)

        Dim _TotalAmounts As New List(Of DatevInvoice.total_amount)

        For Each _TotalAmount As TotalAmount In FooterInfoProperty.TotalAmounts

            Dim _AmountPerTax As New DatevInvoice.total_amount
            _AmountPerTax.total_gross_amount_excluding_thirdparty_collection = Format(_TotalAmount.GrossAmountExcluding, "0.00").Replace(",", ".")
            _AmountPerTax.currency = _TotalAmount.Currency

            If _TotalAmount.NetTotalAmount > 0 Then
                _AmountPerTax.net_total_amount = Format(_TotalAmount.NetTotalAmount, "0.00").Replace(",", ".")
            End If

            If Not _TotalAmount.Deductions = 0 Then
                _AmountPerTax.total_amount_deductions = Format(_TotalAmount.Deductions, "0.00").Replace(",", ".")
            End If

            If Not _TotalAmount.Additions = 0 Then
                _AmountPerTax.total_amount_additions = Format(_TotalAmount.Additions, "0.00").Replace(",", ".")
            End If

            If Not _TotalAmount.ShipmentCosts = 0 Then
                _AmountPerTax.total_shipment_costs = Format(_TotalAmount.ShipmentCosts, "0.00").Replace(",", ".")
            End If

            If Not _TotalAmount.GrossAmountIncluding = 0 Then
                _AmountPerTax.total_gross_amount_including_thirdparty_collection = Format(_TotalAmount.GrossAmountIncluding, "0.00").Replace(",", ".")
            End If

            _AmountPerTax.tax_line = WriteTaxLinesToDatevXML(_TotalAmount).ToArray

            _TotalAmounts.Add(_AmountPerTax)

        Next

        Return _TotalAmounts

    End Function


    ''' <summary>
    ''' Maps the tax lines of one TotalAmount in order: the tax rate is always written, the amounts
    ''' and currency only when set. The TotalAmount constructor requires at least one tax line, so
    ''' tax_line has at least one entry.
    ''' </summary>
    Private Function WriteTaxLinesToDatevXML(CurrentTotalAmount As TotalAmount) As List(Of DatevInvoice.tax_line)

        Dim _TaxLines As New List(Of DatevInvoice.tax_line)

        For Each _TaxLine As TaxLine In CurrentTotalAmount.TaxLines

            Dim _AmountLine As New DatevInvoice.tax_line

            _AmountLine.tax = Format(_TaxLine.Tax, "0.00").Replace(",", ".")

            If _TaxLine.NetAmount <> 0 Then
                _AmountLine.net_price_line_amount = Format(_TaxLine.NetAmount, "0.00").Replace(",", ".")
            End If
            If _TaxLine.GrossAmount <> 0 Then
                _AmountLine.gross_price_line_amount = Format(_TaxLine.GrossAmount, "0.00").Replace(",", ".")
            End If
            If _TaxLine.TaxAmount <> 0 Then
                _AmountLine.tax_amount = Format(_TaxLine.TaxAmount, "0.00").Replace(",", ".")
            End If
            If _TaxLine.Currency <> "" Then
                _AmountLine.currency = _TaxLine.Currency
            End If

            _TaxLines.Add(_AmountLine)

        Next

        Return _TaxLines

    End Function

    ''' <summary>
    ''' Same mapping as for the header infos, here for the footer's AdditionalInfos.
    ''' </summary>
    Private Function WriteAdditionalFooterInfoToDatevXML() As List(Of DatevInvoice.additional_info_footer)

        Dim _AdditionalInfos As New List(Of DatevInvoice.additional_info_footer)

        For Each _AdditionalInfo As AdditionalInfo In FooterInfoProperty.AdditionalInfos
            Dim _Info As New DatevInvoice.additional_info_footer
            _Info.type = _AdditionalInfo.Type
            _Info.content = _AdditionalInfo.Content
            _AdditionalInfos.Add(_Info)
        Next

        Return _AdditionalInfos

    End Function

    Private Function CheckSum(InvoiceItems As List(Of DatevInvoice.invoice_item_list), TotalAmounts As List(Of DatevInvoice.total_amount)) As Decimal
        'hier wird geprüft, ob die Rechnungsposten zu den Gesamtbeträgen passen. Dazu wird die Summe der Rechnungsposten gebildet
        'und mit den Gesamtbeträgen verglichen. Wenn sie mehr als 2 Cent abweichen, wird eine Exception geworfen.

        Dim _ItemsSum As Decimal = InvoiceItems.Sum(Function(CurrentInvoiceItem) CurrentInvoiceItem.price_line_amount.Sum(Function(CurrentPriceLineAmount) Decimal.Parse(If(CurrentPriceLineAmount.gross_price_line_amount, "0"), Globalization.CultureInfo.InvariantCulture)))
        ' The written strings use "." as the decimal mark and are parsed with the invariant
        ' culture, so the sums are the same under any current culture. A line with a gross
        ' amount of 0 has no gross amount string and counts as 0.
        Dim _TotalAmountSum As Decimal = TotalAmounts.Sum(Function(CurrentTotalAmount) Decimal.Parse(CurrentTotalAmount.total_gross_amount_excluding_thirdparty_collection, Globalization.CultureInfo.InvariantCulture))

        ' Example: items with gross 119.00 and 59.50 sum to 178.50; a total of 178.52 differs by
        ' 0.02 and passes, while 178.53 throws. Magnitudes are compared, so only the absolute
        ' values of item sum and total have to agree. If no item carries a gross amount, the item
        ' sum is 0, and only totals within 0.02 of zero pass.
        If CDbl(Math.Abs(Math.Abs(_TotalAmountSum) - Math.Abs(_ItemsSum))) > 0.02 Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Summe der Beträge der Rechnungsposten (" & _ItemsSum.ToString & ") weicht mehr als 2 Cent " _
                                                        & "von dem Gesamtbetrag der Rechnung ab (" & _TotalAmountSum.ToString & ").")
        End If

        ' The item sum, not the total, is returned to WriteToDatevXML and so to its caller.
        Return _ItemsSum

    End Function

    ''' <summary>
    ''' Serializes the invoice object with XmlSerializer into DataPath as UTF-8, overwriting an
    ''' existing file because the append argument is False.
    ''' </summary>
    Private Sub SerializeToXML(SerializableObject As DatevInvoice.invoice, DataPath As String)

        Dim _ContentFormat As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-8")
        Dim _XmlSerializer As New System.Xml.Serialization.XmlSerializer(GetType(DatevInvoice.invoice))
        Dim _StreamWriter As New System.IO.StreamWriter(DataPath, False, _ContentFormat)

        _XmlSerializer.Serialize(_StreamWriter, SerializableObject)
        _StreamWriter.Close()
        _StreamWriter.Dispose()

    End Sub


    ''' <summary>
    ''' Direction of the invoice; the constructor rejects None and uses Incoming and Outgoing for
    ''' the account-number rule.
    ''' </summary>
    Public Enum InvoiceType
        None = -1
        Incoming = 0
        Outgoing = 1
        ' The program's name for its supplier invoices (voucher with booking info): incoming.
        Beleginfo = Incoming
    End Enum

    ''' <summary>
    ''' One invoice line. Description, quantity and at least one price line are required through the
    ''' constructor; the rest are optional properties whose defaults ("", 0, -1, the Date default,
    ''' Nothing) the writer treats as unset.
    ''' </summary>
    Public Class InvoiceItem
        ''' <summary>
        ''' Muss angegeben werden und ist max. 40 Zeichen lang.
        ''' </summary>
        Private _Description As String = ""

        ''' <summary>
        ''' In der Regel Angabe der Stückzahl und muss mit 2 Nachkommastellen angegeben werden.
        ''' </summary>
        Private _Quantity As Decimal = 0

        ''' <summary>
        ''' Liste der Rechnungsposten. Muss angegeben werden und muss mind. 1 Element enthalten.
        ''' </summary>
        Private _PriceLineAmounts As List(Of PriceLineAmount) = Nothing

        'optional
        Private _DeliveryNoteID As String = ""
        Private _DeliveryDate As Date = Nothing
        Private _PositionNo As Integer = -1
        Private _ProductID As String = ""

        'darf + oder - sein
        Private _GrossProductPrice As Decimal = 0

        'Muss 3 Nachkommstellen haben und darf + oder - sein
        Private _NetProductPrice As Decimal = 0

        Private _OrderUnit As String = ""

        Private _AccountingInfos As List(Of AccountingInfo) = Nothing

        Public Sub New(Description As String, Quantity As Decimal, PriceLineAmounts As List(Of PriceLineAmount))

            If Description = "" OrElse Description.Length > 40 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Artikelbeschreibung muss angegeben werden und darf max. 40 Zeichen lang sein.")
            End If

            ' The quantity is formatted with two or three decimals and must match a pattern with
            ' exactly two, so a third decimal digit is rejected. Examples: 1.5 gives "1.50" and
            ' passes; 1.255 gives "1.255" and fails; 12345678 has eight integer digits and fails;
            ' -2 gives "-2.00" and passes, so negative quantities are allowed. Zero passes the
            ' pattern and is rejected by the next test.
            Dim _QuantityString As String = Format(Quantity, "0.00#").Replace(",", ".")
            Dim _QuantityValidator As New Regex("^[\+\-]?([1-9]\d{0,6}|0)(\.\d{2})$")
            'darf max. 7 Vorkommastellen haben und muss 2 Nachkommastellen haben
            If Not _QuantityValidator.IsMatch(_QuantityString) Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Mengenangabe darf höchstens insgesamt 9 Stellen und davon 2 Stellen hinter dem Komma haben.")
            End If
            If Quantity = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Mengenangabe darf nicht 0.00 sein.")
            End If

            If PriceLineAmounts Is Nothing OrElse PriceLineAmounts.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Es muss mindestens ein Postenbetrag vorhanden sein.")
            End If

            _PositionNo = PositionNo
            _Description = Description 'Text wird relevant für den Import & die Ablage, muss also Sinn ergeben
            _Quantity = Quantity
            _PriceLineAmounts = PriceLineAmounts
        End Sub

        Friend ReadOnly Property Description As String
            Get
                Return _Description
            End Get
        End Property


        Friend ReadOnly Property Quantity As Decimal
            Get
                Return _Quantity
            End Get
        End Property

        Friend ReadOnly Property PriceLineAmounts As List(Of PriceLineAmount)
            Get
                Return _PriceLineAmounts
            End Get
        End Property

        ''' <summary>
        ''' Starts at -1 and accepts only values from 1 up, so PositionString can tell set from
        ''' unset positions by testing for values above 0.
        ''' </summary>
        Public Property PositionNo As Integer
            Get
                Return _PositionNo
            End Get
            Set(value As Integer)
                If value < 1 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Positionsnummer muss größer 0 sein.")
                End If
                _PositionNo = value
            End Set
        End Property

        Public Property DeliveryNoteID As String
            Get
                Return _DeliveryNoteID
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 40 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Lieferscheinnummer darf nicht leer und max. 40 Zeichen lang sein.")
                End If
                _DeliveryNoteID = value
            End Set
        End Property


        ''' <summary>
        ''' Stays at the Date default until set; WriteInvoiceItem writes delivery_date only when it
        ''' differs from that default.
        ''' </summary>
        Public Property DeliveryDate As Date
            Get
                Return _DeliveryDate
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _DeliveryDate = value
            End Set
        End Property

        Public Property ProductID As String
            Get
                Return _ProductID
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 40 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Artikelnummer darf nicht leer und max. 40 Zeichen lang sein.")
                End If
                _ProductID = value
            End Set
        End Property

        Public Property OrderUnit As String
            Get
                Return _OrderUnit
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 40 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Mengenheit darf nicht leer und max. 40 Zeichen lang sein.")
                End If
                _OrderUnit = value
            End Set
        End Property

        Public Property NetProductPrice As Decimal
            Get
                Return _NetProductPrice
            End Get
            Set(value As Decimal)
                ' Requires exactly three decimals and at most ten integer digits, with either
                ' sign. Example: 12.5 formats as "12.500" and passes; 12.5004 formats as "12.5004"
                ' and fails. Zero passes the pattern and is rejected below.
                Dim _AmountString As String = Format(value, "0.000#").Replace(",", ".")
                Dim _AmountValidator As New Regex("^[\+\-]?([1-9]\d{0,9}|0)(\.\d{3})$")
                'darf max. 10 Vorkommastellen haben, + oder - sein und 3 Nachkommastellen haben
                If Not _AmountValidator.IsMatch(_AmountString) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betrag darf höchstens insgesamt 13 Stellen und davon 3 Stellen hinter dem Komma haben.")
                End If
                If value = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Betrag darf nicht 0.00 sein.")
                End If
                _NetProductPrice = value
            End Set
        End Property

        Public Property GrossProductPrice As Decimal
            Get
                Return _GrossProductPrice
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _GrossProductPrice = value
            End Set
        End Property

        ''' <summary>
        ''' Once set, the list has at least one entry. Nothing means the item has no accounting,
        ''' which puts it into the group that is written line by line when bookings are compressed.
        ''' </summary>
        Public Property AccountingInfos As List(Of AccountingInfo)
            Get
                Return _AccountingInfos
            End Get
            Set(value As List(Of AccountingInfo))
                If value Is Nothing OrElse value.Count = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn Kontierungen angegeben werden, muss die Liste mind. einen Eintrag haben.")
                End If
                _AccountingInfos = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Header data of the invoice. Number, date, header invoice type and delivery date are
    ''' required; reference, delivery period and additional infos are optional. Its own InvoiceType
    ''' enum is separate from the outer one and selects the invoice kind that is written as text.
    ''' </summary>
    Public Class HeaderInfo

        Private _InvoiceNo As String = ""
        Private _InvoiceDate As Date = Nothing
        Private _InvoiceType As InvoiceType = InvoiceType.None
        Private _DeliveryDate As Date = Nothing

        Private _Reference As String = ""
        Private _DeliveryPeriodStartDate As Date = Nothing
        Private _DeliveryPeriodEndDate As Date = Nothing

        Private _AdditionalInfos As List(Of AdditionalInfo) = Nothing

        ''' <summary>
        ''' The invoice number and both dates go through the shared validation helpers before
        ''' anything is stored. The header type may not be None, nor its alias Unbekannt, which has
        ''' the same value.
        ''' </summary>
        Public Sub New(InvoiceNo As String, InvoiceDate As Date, InvoiceType As InvoiceType, DeliveryDate As Date)

            Validation.ValidateInvoiceID(InvoiceNo)
            Validation.ValidateDate(InvoiceDate)
            If InvoiceType = InvoiceType.None Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Art der Rechnung muss angegeben werden. Sie darf nicht None sein.")
            End If
            Validation.ValidateDate(DeliveryDate)

            _InvoiceNo = InvoiceNo
            _InvoiceDate = InvoiceDate
            _InvoiceType = InvoiceType
            _DeliveryDate = DeliveryDate

        End Sub

        Public ReadOnly Property InvoiceNo As String
            Get
                Return _InvoiceNo
            End Get
        End Property

        Public ReadOnly Property InvoiceDate As Date
            Get
                Return _InvoiceDate
            End Get
        End Property

        Friend ReadOnly Property InvoiceTypeProperty As InvoiceType
            Get
                Return _InvoiceType
            End Get
        End Property

        ''' <summary>
        ''' Maps each enum value to the German text written into invoice_type. The aliases share
        ''' values with listed members, so Bestellung yields "Rechnung" and Rechnungskorrektur
        ''' yields "Gutschrift/Rechnungskorrektur". None and Unbekannt reach Case Else and throw,
        ''' which the constructor already prevents.
        ''' </summary>
        Friend ReadOnly Property InvoiceTypeString As String
            Get
                Dim _InvoiceTypeString As String = ""
                Select Case _InvoiceType
                    Case InvoiceType.Abschlagsrechnung
                        _InvoiceTypeString = "Abschlagsrechnung"
                    Case InvoiceType.Bargutschrift
                        _InvoiceTypeString = "Bargutschrift"
                    Case InvoiceType.Barrechnung
                        _InvoiceTypeString = "Barrechnung"
                    Case InvoiceType.Gutschrift_UStG_14
                        _InvoiceTypeString = "Gutschrift § 14 UStG"
                    Case InvoiceType.Gutschrift_Rechnungskorrektur
                        _InvoiceTypeString = "Gutschrift/Rechnungskorrektur"
                    Case InvoiceType.Rechnung
                        _InvoiceTypeString = "Rechnung"
                    Case InvoiceType.Schlussrechnung
                        _InvoiceTypeString = "Schlussrechnung"
                    Case Else
                        Throw New DatevXMLFactory.DatevXMLValidationFailedException("Unbekannte Rechnungsart: " & _InvoiceType.ToString)
                End Select
                Return _InvoiceTypeString
            End Get
        End Property

        Friend ReadOnly Property DeliveryDate As Date
            Get
                Return _DeliveryDate
            End Get
        End Property

        ''' <summary>
        ''' Validated like the invoice number; written as drawee_no only when set.
        ''' </summary>
        Public Property Reference As String
            Get
                Return _Reference
            End Get
            Set(value As String)
                Validation.ValidateInvoiceID(value)
                _Reference = value
            End Set
        End Property

        ''' <summary>
        ''' The delivery period is written only when both start and end are set; each setter
        ''' validates its own date, and start and end are not compared with each other.
        ''' </summary>
        Public Property DeliveryPeriodStartDate As Date
            Get
                Return _DeliveryPeriodStartDate
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _DeliveryPeriodStartDate = value
            End Set
        End Property

        Public Property DeliveryPeriodEndDate As Date
            Get
                Return _DeliveryPeriodEndDate
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _DeliveryPeriodEndDate = value
            End Set
        End Property

        ''' <summary>
        ''' The setter rejects empty lists, so WriteToDatevXML's Count test only matters while this
        ''' is still Nothing.
        ''' </summary>
        Public Property AdditionalInfos As List(Of AdditionalInfo)
            Get
                Return _AdditionalInfos
            End Get
            Set(value As List(Of AdditionalInfo))
                If value Is Nothing OrElse value.Count = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn Zusatzinfos übergeben werden, darf die Liste nicht Nothing und nicht leer sein.")
                End If
                _AdditionalInfos = value
            End Set
        End Property

        ''' <summary>
        ''' Values 1 to 7 are the distinct kinds; the names after them are aliases of existing
        ''' values.
        ''' </summary>
        Public Enum InvoiceType
            None = 0

            Abschlagsrechnung = 1
            Bargutschrift = 2
            Barrechnung = 3
            Gutschrift_UStG_14 = 4
            Gutschrift_Rechnungskorrektur = 5
            Rechnung = 6
            Schlussrechnung = 7
            ' The program's names for its voucher types: invoice, credit note or correction, other.
            Bestellung = Rechnung
            Rechnungskorrektur = Gutschrift_Rechnungskorrektur
            Unbekannt = None
        End Enum

    End Class

    ''' <summary>
    ''' Footer data: at least one TotalAmount is required by the constructor, while payment
    ''' conditions and additional infos are optional and stay Nothing until set.
    ''' </summary>
    Public Class FooterInfo

        Private _TotalAmounts As List(Of TotalAmount) = Nothing
        Private _PaymentConditions As List(Of PaymentCondition) = Nothing
        Private _AdditionalInfos As List(Of AdditionalInfo) = Nothing

        Public Sub New(TotalAmounts As List(Of TotalAmount))

            If TotalAmounts Is Nothing OrElse TotalAmounts.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Es muss mind. ein Gesamtbetrag übergeben werden.")
            End If
            _TotalAmounts = TotalAmounts 'muss angegeben werden
                                         'Test auf genuegend Angaben ist in TotalAmount

        End Sub

        ''' <summary>
        ''' Wird Attributweise auf das Attribut 'totals' gemappt & umgekehrt.
        ''' </summary>
        Friend ReadOnly Property TotalAmounts As List(Of TotalAmount)
            Get
                Return _TotalAmounts
            End Get
        End Property

        ''' <summary>
        ''' Wird auf das Attribut payment_conditions gemappt & umgekehrt.
        ''' </summary>
        Public Property PaymentConditions As List(Of PaymentCondition)
            Get
                Return _PaymentConditions
            End Get
            Set(value As List(Of PaymentCondition))
                If value Is Nothing OrElse value.Count = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste muss mindestens eine Zahlungsbedingung enthalten.")
                End If
                _PaymentConditions = value
            End Set
        End Property

        ''' <summary>
        ''' Wird auf das Attribut additional_info_footer gemappt & umgekehrt.
        ''' </summary>
        Public Property AdditionalInfos As List(Of AdditionalInfo)
            Get
                Return _AdditionalInfos
            End Get
            Set(value As List(Of AdditionalInfo))
                If value Is Nothing OrElse value.Count = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste muss mindestens eine Zusatzinfo enthalten.")
                End If
                _AdditionalInfos = value
            End Set
        End Property

    End Class


    ''' <summary>
    ''' One payment condition with a required text of 1 to 60 characters. All other values stay at
    ''' their defaults (the Date default, 0, "", False) until set. The writer treats those defaults
    ''' as absent, except DunningBlock, which is always written.
    ''' </summary>
    Public Class PaymentCondition

        Private _InvoiceAmountChangingItems As List(Of InvoiceAmountChangingItem) = Nothing

        Private _DueDate As Date = Nothing

        Private _PaymentConditionsText As String = ""

        'nur eins von dem Folgenden anwenden
        Private _TimeOfPayment As Date = Nothing
        Private _AmountOfPayment As Decimal = 0
        Private _TimeOfPartPayment As Date = Nothing
        Private _AmountOfPartPayment As Decimal = 0

        Private _PaymentConditionsID As Short = 0
        Private _DunningBlock As Boolean = False
        Private _Currency As String = ""

        Public Sub New(PaymentConditionsText As String)

            If PaymentConditionsText = "" OrElse PaymentConditionsText.Length > 60 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Text der Zahlungsbedingung muss angegeben werden und darf höchstens 60 Zeichen lang sein.")
            End If
            _PaymentConditionsText = PaymentConditionsText

        End Sub

        ''' <summary>
        ''' Wird auf das Attribut payment_conditions_text gemappt.
        ''' </summary>
        Friend ReadOnly Property PaymentConditionsText As String
            Get
                Return _PaymentConditionsText
            End Get
        End Property

        ''' <summary>
        ''' Kann bei Skonto, Bonus oder Rabatt angegeben sein. 
        ''' </summary>
        Public Property InvoiceAmountChangingItems As List(Of InvoiceAmountChangingItem)
            Get
                Return _InvoiceAmountChangingItems
            End Get
            Set(value As List(Of InvoiceAmountChangingItem))
                If value Is Nothing OrElse value.Count = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn die Liste mit den rechnungsändernden Posten übergeben wird, darf sie nicht Nothing und auch nicht leer sein.")
                End If
                _InvoiceAmountChangingItems = value
            End Set
        End Property

        ''' <summary>
        ''' Wird auf das Attribut due_date gemappt & umgekehrt.
        ''' </summary>
        Public Property DueDate As Date
            Get
                Return _DueDate
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _DueDate = value
            End Set
        End Property

        ''' <summary>
        ''' Wird auf das Attribut time_of_payment gemappt & umgekehrt.
        ''' </summary>
        Public Property TimeOfPayment As Date
            Get
                Return _TimeOfPayment
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _TimeOfPayment = value
            End Set
        End Property

        Public Property AmountOfPayment As Decimal
            Get
                Return _AmountOfPayment
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _AmountOfPayment = value
            End Set
        End Property

        Public Property TimeOfPartPayment As Date
            Get
                Return _TimeOfPartPayment
            End Get
            Set(value As Date)
                Validation.ValidateDate(value)
                _TimeOfPartPayment = value
            End Set
        End Property

        Public Property AmountOfPartPayment As Decimal
            Get
                Return _AmountOfPartPayment
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _AmountOfPartPayment = value
            End Set
        End Property

        ''' <summary>
        ''' ZahlungsbedingungsID, 10 bis 999
        ''' zB
        ''' ZahlungsbedingungsId = 10 falls Zahlung in zehn Tagen mit Skonto Zahlung in vierzig Tagen spätestens netto
        ''' ZahlungsbedingungsId = 20 falls Zahlung in 15 Tagen spätestens netto
        ''' ZahlungsbedingungsId = 21 falls Zahlung spätestens netto
        ''' Wird auf das Attribut payment_conditions_id gemappt & umgekehrt.
        ''' </summary>
        Public Property PaymentConditionsID As Short
            Get
                Return _PaymentConditionsID
            End Get
            Set(value As Short)
                ' Short also allows negative values and values above 999, so the range is checked
                ' explicitly; the default 0 lies outside it and marks the ID as unset.
                If value < 10 OrElse value > 999 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die ZahlungsbedingungsID muss zwischen 10 und 999 liegen.")
                End If
                _PaymentConditionsID = value
            End Set
        End Property

        ''' <summary>
        ''' Wird auf das Attribut payment_dunning_block gemappt & umgekehrt.
        ''' </summary>
        Public Property DunningBlock As Boolean
            Get
                Return _DunningBlock
            End Get
            Set(value As Boolean)
                _DunningBlock = value
            End Set
        End Property

        Public Property Currency As String
            Get
                Return _Currency
            End Get
            Set(value As String)
                Validation.ValidateCurrency(value)
                _Currency = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A bonus, discount or rebate attached to a payment condition. The constructor fixes the type
    ''' and tax rate, and WriteAmountChangingItemsToDatevXML sorts items into the three XML lists by
    ''' that type.
    ''' </summary>
    Public Class InvoiceAmountChangingItem

        Private _ChangingItemType As ChangingItemType = ChangingItemType.None
        Private _PaymentDate As Date = Nothing
        Private _Percentage As Decimal = 0
        Private _BaseAmount As Decimal = 0
        Private _Tax As Decimal = 0
        Private _TaxAmount As Decimal = 0
        Private _Amount As Decimal = 0
        Private _Currency As String = ""

        Public Sub New(ChangingItemType As ChangingItemType, Tax As Decimal)

            If ChangingItemType = ChangingItemType.None Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Art des rechnungsändernden Postens muss angegeben werden. Es muss entweder Bonus, Skonto oder Rabatt sein.")
            End If
            Validation.ValidatePercentage(Tax)

            _ChangingItemType = ChangingItemType
            _Tax = Tax

        End Sub

        Friend ReadOnly Property ChangingItemTypeProperty As ChangingItemType
            Get
                Return _ChangingItemType
            End Get
        End Property

        Friend ReadOnly Property Tax As Decimal
            Get
                Return _Tax
            End Get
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

        Public Property Percentage As Decimal
            Get
                Return _Percentage
            End Get
            Set(value As Decimal)
                Validation.ValidatePercentage(value)
                _Percentage = value
            End Set
        End Property

        Public Property BaseAmount As Decimal
            Get
                Return _BaseAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _BaseAmount = value
            End Set
        End Property

        Public Property TaxAmount As Decimal
            Get
                Return _TaxAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _TaxAmount = value
            End Set
        End Property

        Public Property Amount As Decimal
            Get
                Return _Amount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _Amount = value
            End Set
        End Property

        Public Property Currency As String
            Get
                Return _Currency
            End Get
            Set(value As String)
                Validation.ValidateCurrency(value)
                _Currency = value
            End Set
        End Property

        ''' <summary>
        ''' None is only the field default; the constructor refuses it, so each constructed item
        ''' lands in exactly one of the three output lists.
        ''' </summary>
        Public Enum ChangingItemType
            None = 0
            Bonus = 1
            Discount = 2
            Rebate = 3
        End Enum

    End Class

    ''' <summary>
    ''' Invoice totals. Tax lines, the gross amount excluding third-party collection and the
    ''' currency are required; the other amounts default to 0, which the writer treats as absent.
    ''' CheckSum sums GrossAmountExcluding over all TotalAmounts of the footer.
    ''' </summary>
    Public Class TotalAmount
        'ist die Steuersatz-Aufgliederung

        Private _TaxLines As List(Of TaxLine) = Nothing

        Private _NetTotalAmount As Decimal = 0

        'optional
        Private _Deductions As Decimal = 0
        Private _Additions As Decimal = 0
        Private _ShipmentCosts As Decimal = 0

        'muss angegeben werden
        Private _GrossAmountExcluding As Decimal = 0
        'optional, kann auch 0 sein
        Private _GrossAmountIncluding As Decimal = 0

        Private _Currency As String = ""

        ''' <summary>
        ''' The tax-line list must be non-empty, and the amount and currency checks run before any
        ''' field is stored.
        ''' </summary>
        Public Sub New(TaxLines As List(Of TaxLine), GrossAmountExcluding As Decimal, Currency As String)
            If TaxLines Is Nothing OrElse TaxLines.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Es muss mind. eine Steuersatz-Zeile angegeben werden.")
            End If
            Validation.ValidateAmount(GrossAmountExcluding)
            Validation.ValidateCurrency(Currency)

            _TaxLines = TaxLines
            _GrossAmountExcluding = GrossAmountExcluding
            _Currency = Currency
        End Sub

        ''' <summary>
        ''' Wird auf das Attribut tax_line gemappt.
        ''' </summary>
        Friend ReadOnly Property TaxLines As List(Of TaxLine)
            Get
                Return _TaxLines
            End Get
        End Property


        Public Property NetTotalAmount As Decimal
            Get
                Return _NetTotalAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _NetTotalAmount = value
            End Set
        End Property

        Public Property Deductions As Decimal
            Get
                Return _Deductions
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _Deductions = value
            End Set
        End Property

        Public Property Additions As Decimal
            Get
                Return _Additions
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _Additions = value
            End Set
        End Property

        Public Property ShipmentCosts As Decimal
            Get
                Return _ShipmentCosts
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _ShipmentCosts = value
            End Set
        End Property

        ''' <summary>
        ''' Muss angegeben werden.
        ''' Wird gemappt auf das Attribut total_gross_amount_excluding_thirdparty_collection.
        ''' </summary>
        Friend ReadOnly Property GrossAmountExcluding As Decimal
            Get
                Return _GrossAmountExcluding
            End Get
        End Property

        ''' <summary>
        ''' Optional. Wird gemappt auf das Attribut total_gross_amount_including_thirdparty_collection.
        ''' </summary>
        Public Property GrossAmountIncluding As Decimal
            Get
                Return _GrossAmountIncluding
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _GrossAmountIncluding = value
            End Set
        End Property


        ''' <summary>
        ''' Muss angegeben werden und muss einer ISO 4217-Kodierung entsprechen.
        ''' </summary>
        Friend ReadOnly Property Currency As String
            Get
                Return _Currency
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One tax-rate line of a TotalAmount. Only the rate is required; the amounts default to 0 and
    ''' are omitted from the XML while they are 0.
    ''' </summary>
    Public Class TaxLine

        Private _NetAmount As Decimal = 0
        Private _GrossAmount As Decimal = 0
        Private _Tax As Decimal = 0
        Private _TaxAmount As Decimal = 0

        Private _Currency As String = ""

        Public Sub New(Tax As Decimal)
            Validation.ValidatePercentage(Tax)
            _Tax = Tax
        End Sub

        Friend ReadOnly Property Tax As Decimal
            Get
                Return _Tax
            End Get
        End Property

        Public Property NetAmount As Decimal
            Get
                Return _NetAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _NetAmount = value
            End Set
        End Property

        Public Property GrossAmount As Decimal
            Get
                Return _GrossAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _GrossAmount = value
            End Set
        End Property

        Public Property TaxAmount As Decimal
            Get
                Return _TaxAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _TaxAmount = value
            End Set
        End Property

        Public Property Currency As String
            Get
                Return _Currency
            End Get
            Set(value As String)
                Validation.ValidateCurrency(value)
                _Currency = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Wird gemappt auf das Attribut price_line_amount.
    ''' </summary>
    Public Class PriceLineAmount

        Private _NetAmount As Decimal = 0
        Private _GrossAmount As Decimal = 0
        Private _TaxAmount As Decimal = 0

        'muss angegeben werden und wird mit 2 Nachkommastellen übergeben.
        Private _Tax As Decimal = 0

        'optional
        Private _Currency As String = ""
        Private _CauseOfTaxExemption As String = ""

        ''' <summary>
        ''' The tax rate is fixed by the constructor. The merged line in WriteItemListToDatevXML
        ''' creates a new PriceLineAmount with the first item's rate and sets only GrossAmount on
        ''' it.
        ''' </summary>
        Public Sub New(Tax As Decimal)
            Validation.ValidatePercentage(Tax)
            _Tax = Tax
        End Sub

        Friend ReadOnly Property Tax As Decimal
            Get
                Return _Tax
            End Get
        End Property

        Public Property NetAmount As Decimal
            Get
                Return _NetAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _NetAmount = value
            End Set
        End Property

        ''' <summary>
        ''' Read by the FactoryInvoice constructor's all-or-none check, by grouping through the sign
        ''' of the first line, and by CheckSum through the written XML.
        ''' </summary>
        Public Property GrossAmount As Decimal
            Get
                Return _GrossAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _GrossAmount = value
            End Set
        End Property

        Public Property TaxAmount As Decimal
            Get
                Return _TaxAmount
            End Get
            Set(value As Decimal)
                Validation.ValidateAmount(value)
                _TaxAmount = value
            End Set
        End Property

        ''' <summary>
        ''' Muss einer ISO 4217-Kodierung entsprechen.
        ''' </summary>
        Public Property Currency As String
            Get
                Return _Currency
            End Get
            Set(value As String)
                Validation.ValidateCurrency(value)
                _Currency = value
            End Set
        End Property

        ''' <summary>
        ''' 1 to 60 characters; written to the XML only when set.
        ''' </summary>
        Public Property CauseOfTaxExemption As String
            Get
                Return _CauseOfTaxExemption
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 60 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Begründung zur Steuerbefreiung darf nicht leer und max. 60 Zeichen lang sein.")
                End If
                _CauseOfTaxExemption = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Accounting for an item or for the whole invoice. Only the booking text is required. The
    ''' defaults of the optional fields ("", 0, -1) are the values the writer treats as unset,
    ''' except BUCode, which is always written. Grouping compares account, BU code, cost center,
    ''' cost unit, exchange rate and EU tax rate.
    ''' </summary>
    Public Class AccountingInfo

        Private _CostCenter As String = ""
        Private _CostUnit As String = ""

        'optional
        Private _CostAmount As Decimal = 0
        Private _Account As Integer = -1
        Private _ExchangeRate As Decimal = 0
        Private _EUTaxRate As Decimal = 0
        Private _BUCode As Byte = 0

        'muss angegeben werden
        Private _BookingText As String = ""
        Private _AdditionalInfo As AdditionalInfo = Nothing

        ''' <summary>
        ''' Booking text of 1 to 60 characters; the texts built by the compression path are sized to
        ''' stay within this limit.
        ''' </summary>
        Public Sub New(BookingText As String)

            If BookingText = "" OrElse BookingText.Length > 60 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Buchungstext muss angegeben werden und darf max. 60 Zeichen lang sein.")
            End If
            _BookingText = BookingText

        End Sub

        ''' <summary>
        ''' Muss mind. 1 Zeichen lang sein, max. 60 Zeichen.
        ''' Wird auf das Attribut booking_text gemappt & umgekehrt.
        ''' </summary>
        Friend Property BookingText As String
            Get
                Return _BookingText
            End Get
            Set(value As String)
                If BookingText = "" OrElse BookingText.Length > 60 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Buchungstext muss angegeben werden und darf max. 60 Zeichen lang sein.")
                End If
                _BookingText = value
            End Set
        End Property

        ''' <summary>
        ''' Optional angeben. Muss mind. 1 Zeichen lang sein, max. 8 Zeichen lang.
        ''' Wird auf das Attribut cost_category_id gemappt & umgekehrt.
        ''' </summary>
        Public Property CostCenter As String
            Get
                Return _CostCenter
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 8 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kostenstelle darf nicht leer und max. 8 Zeichen lang sein.")
                End If
                _CostCenter = value
            End Set
        End Property

        ''' <summary>
        ''' Optional angeben. Muss mind. 1 Zeichen lang sein, max. 8 Zeichen lang.
        ''' Wird auf das Attribut cost_category_id2 gemappt & umgekehrt.
        ''' </summary>
        Public Property CostUnit As String
            Get
                Return _CostUnit
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 8 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Kostenträger darf nicht leer und max. 8 Zeichen lang sein.")
                End If
                _CostUnit = value
            End Set
        End Property

        ''' <summary>
        ''' Optional angeben. Muss nicht 2 Nachkommastellen anzeigen.
        ''' Wird auf das Attribut cost_amount gemappt & umgekehrt.
        ''' </summary>
        Public Property CostAmount As Decimal
            Get
                Return _CostAmount
            End Get
            Set(value As Decimal)
                ' The value is formatted with two or three decimals and tested against the
                ' pattern, and zero is rejected afterwards; the writer emits the amount only when
                ' positive.
                Dim _CostAmountString As String = Format(value, "0.00#").Replace(",", ".")
                Dim _CostAmountValidator As New Regex("[\+\-]?([1-9]\d{0,8}|0)(\.\d{2})")
                'muss max. 10 + 2 Zeichen lang sein und 2 Nachkommastellen haben
                If Not _CostAmountValidator.IsMatch(_CostAmountString) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kostmenge darf höchstens insgesamt 10 Stellen und davon 2 Stellen hinter dem Komma haben.")
                End If
                If value = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kostmenge darf nicht 0.00 sein.")
                End If
                _CostAmount = value
            End Set
        End Property


        ''' <summary>
        ''' nur angeben, wenn zwingend notwenig. Max. 8-stell. Zahl bis 99999999
        ''' Wird auf das Attribut account_no gemappt & umgekehrt.
        ''' </summary>
        Public Property Account As Integer
            Get
                Return _Account
            End Get
            Set(value As Integer)
                ' The default -1 lies outside 1 to 99999999 and marks the account as unset;
                ' WriteAccountingInfoToDatevXML tests for values above -1.
                If value < 1 OrElse value > 99999999 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Das Konto muss zwischen 1 und 99999999 liegen.")
                End If
                _Account = value
            End Set
        End Property

        ''' <summary>
        ''' nur angeben, wenn notwendig. Muss keine 6 Nachkommastellen anzeigen.
        ''' Wird auf das Attribut exchange_rate gemappt & umgekehrt.
        ''' </summary>
        Public Property ExchangeRate As Decimal
            Get
                Return _ExchangeRate
            End Get
            Set(value As Decimal)
                ' Requires at most four integer digits and exactly six decimals. The format shows
                ' six or seven decimals, so a seventh digit fails. Example: 1.08 gives "1.080000"
                ' and passes; 10000.5 has five integer digits and fails.
                Dim _CurrencyString As String = Format(value, "0.000000#").Replace(",", ".")
                Dim _CurrencyValidator As New Regex("^[\+\-]?([1-9]\d{0,3}|0)(\.\d{6})$")
                'muss max. 10 (4 + 6) Zeichen lang sein und 6 Nachkommastellen haben
                If Not _CurrencyValidator.IsMatch(_CurrencyString) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Wechselkurs darf höchstens insgesamt 10 Stellen und davon 6 Stellen hinter dem Komma haben.")
                End If
                If value = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Wechselkurs darf nicht 0.00 sein.")
                End If
                _ExchangeRate = value
            End Set
        End Property

        ''' <summary>
        ''' nur angeben, wenn notwendig. Muss keine 2 Nachkommastellen anzeigen.
        ''' Wird auf das Attribut eu_tax_rate gemappt & umgekehrt.
        ''' </summary>
        Public Property EUTaxRate As Decimal
            Get
                Return _EUTaxRate
            End Get
            Set(value As Decimal)
                ' The pattern has no sign, so negative rates fail; it allows up to three integer
                ' digits and exactly two decimals. Example: 19 gives "19.00" and passes, while
                ' 19.125 gives "19.125" and fails.
                Dim _Rate As String = Format(value, "#.00#").Replace(",", ".")
                Dim _RateValidator As New Regex("^([1-9]\d{0,2}|0)(\.\d{2})$")
                'muss max. 5 Zeichen lang sein und 2 Nachkommastellen haben. Es darf nicht negativ sein
                If Not _RateValidator.IsMatch(_Rate) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Steuersatz darf höchstens insgesamt 5 Stellen und davon 2 Stellen hinter dem Komma haben.")
                End If
                If value = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Steuersatz darf nicht 0.00 sein.")
                End If
                _EUTaxRate = value
            End Set
        End Property

        'muss 2-stell. Zahl von 0 bis 99 sein
        ''' <summary>
        ''' nur angeben, wenn notwendig.
        ''' Wird auf das Attribut bu_code gemappt & umgekehrt.
        ''' </summary>
        Public Property BUCode As Byte
            Get
                Return _BUCode
            End Get
            Set(value As Byte)
                ' BUCode takes part in grouping and is always written, so 0 is a real value in the
                ' XML, not a marker for unset.
                If value < 0 OrElse value > 99 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Buchungsschlüssel muss zwischen 0 und 99 liegen.")
                End If
                _BUCode = value
            End Set
        End Property

        ''' <summary>
        ''' optional angeben.
        ''' Wird auf das Attribut accounting_additional_info gemappt & umgekehrt.
        ''' </summary>
        Public Property AdditionalInfo As AdditionalInfo
            Get
                Return _AdditionalInfo
            End Get
            Set(value As AdditionalInfo)
                If value Is Nothing Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn eine Zusatzinfo übergeben wird, darf diese nicht Nothing sein.")
                End If
                _AdditionalInfo = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Zusatzinfo aus Art und Inhalt.
    ''' </summary>
    Public Class AdditionalInfo

        Private _Type As String = ""
        Private _Content As String = ""

        ''' <summary>
        ''' Type of 1 to 20 and content of 1 to 210 characters; the compression path sizes its
        ''' "Verdichtete Posten" info to stay within these limits.
        ''' </summary>
        Public Sub New(Type As String, Content As String)

            If Type = "" OrElse Type.Length > 20 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Art der Zusatzinfo muss angegeben werden und darf max. 20 Zeichen lang sein.")
            End If

            If Content = "" OrElse Content.Length > 210 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Inhalt der Zusatzinfo muss vorhanden sein und darf max. 210 Zeichen lang sein.")
            End If
            _Type = Type
            _Content = Content
        End Sub

        Friend ReadOnly Property Type As String
            Get
                Return _Type
            End Get
        End Property

        Friend ReadOnly Property Content As String
            Get
                Return _Content
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Common address data for all party and recipient classes. Name, zip and city are required by
    ''' the constructor. Every other field starts at "" or -1, and its setter rejects that value, so
    ''' the writer can treat the default as unset. BankInfos becomes the address's account list.
    ''' </summary>
    Public MustInherit Class AddressBase

        'validierung: muss mind. 1 Zeichen enthalten, maximal 50
        Private _Name As String = ""

        'validierung: muss mind. 1 Zeichen enthalten und darf max. 41 Zeichen lang sein.
        Private _Street As String = ""

        'validierung: muss mind. 1 Zeichen enthalten und darf max. 10 Zeichen lang sein.
        Private _BoxNo As String = ""
        'validierung: muss mind. 1 Zeichen enthalten und darf max. 10 Zeichen lang sein.
        Private _Zip As String = ""
        'validierung: muss mind. 1 Zeichen enthalten und darf max. 30 Zeichen lang sein.
        Private _City As String = ""

        Private _Country As String = ""

        'Validierung: muss mind. 1 Zeichen enthalten und darf max. 20 Zeichen lang sein.
        Private _Phone As String = ""

        'Validierung: muss mind. 1 Zeichen enthalten und darf max. 20 Zeichen lang sein.
        Private _Fax As String = ""
        Private _Email As String = ""

        'Wird auf das Attribut gln gemappt & umgekehrt.
        'validierung ab 0 bis 9999999999998
        Private _GLN As Long = -1
        'muss mind. 1 Zeichen lang sein, max. 15 Zeichen lang sein.
        Private _PartyID As String = ""

        'Validierung: muss 1 .. 15 Zeichen lang sein. Siehe dazu den Setter.
        Private _VatID As String = ""
        'Validierung: muss mind. 1 Zeichen enthalten und darf max. 20 Zeichen lang sein.
        Private _TaxNo As String = ""

        'optional
        Private _BankInfos As List(Of BankInfo) = Nothing

        Public Sub New(Name As String, Zip As String, City As String)
            If Name = "" OrElse Name.Length > 50 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Name muss angegeben werden und darf nicht länger als 50 Zeichen sein.")
            End If
            If Zip = "" OrElse Zip.Length > 10 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Postleitzahl muss angegeben werden und darf nicht länger als 10 Zeichen sein.")
            End If
            If City = "" OrElse City.Length > 30 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Ortsname muss angegeben werden und darf nicht länger als 30 Zeichen sein.")
            End If
            _Name = Name
            _Zip = Zip
            _City = City
        End Sub

        ''' <summary>
        ''' Wird auf das Attribut name gemappt & umgekehrt.
        ''' </summary>
        Friend ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        ''' <summary>
        ''' Wird auf das Attribut zip gemappt & umgekehrt.
        ''' </summary>
        Friend ReadOnly Property Zip As String
            Get
                Return _Zip
            End Get
        End Property

        ''' <summary>
        ''' Wird auf das Attribut city gemappt & umgekehrt.
        ''' </summary>
        Friend ReadOnly Property City As String
            Get
                Return _City
            End Get
        End Property

        Public Property Street As String
            Get
                Return _Street
            End Get
            Set(value As String)
                ' Street, box number, phone, fax, party ID and tax number follow the same rule:
                ' the setter rejects "" and over-long text, so "" means unset to
                ' WriteAddressToDatevXML.
                If value = "" OrElse value.Length > 41 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Straße und Hausnummer darf nicht leer und max. 41 Zeichen lang sein.")
                End If
                _Street = value
            End Set
        End Property

        Public Property BoxNo As String
            Get
                Return _BoxNo
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 10 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Das Postfach darf nicht leer und max. 10 Zeichen lang sein.")
                End If
                _BoxNo = value
            End Set
        End Property

        ''' <summary>
        ''' muss 2-stellig sein und muss einer ISO 3166-1 Kodierung entsprechen.
        ''' </summary>
        Public Property Country As String
            Get
                Return _Country
            End Get
            Set(value As String)
                Validation.ValidateCountry(value)
                _Country = value
            End Set
        End Property

        Public Property Phone As String
            Get
                Return _Phone
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 20 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Telefonnummer darf nicht leer und max. 20 Zeichen lang sein.")
                End If
                _Phone = value
            End Set
        End Property

        Public Property Fax As String
            Get
                Return _Fax
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 20 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Faxnummer darf nicht leer und max. 20 Zeichen lang sein.")
                End If
                _Fax = value
            End Set
        End Property

        Public Property Email As String
            Get
                Return _Email
            End Get
            Set(value As String)
                ' Accepts a local part of letters, digits, '_' and '-' in dot-separated pieces,
                ' then one or more dot-terminated domain labels and a final part of at least two
                ' letters. A domain without a dot fails.
                Dim _EMailValidator As New Regex("^[_a-zA-Z0-9\-]+(\.[_a-zA-Z0-9\-]+)*@([a-zA-Z0-9]+(\-[a-zA-Z0-9]+)*\.)+([a-zA-Z]{2,})$")
                If Not _EMailValidator.IsMatch(value) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die E-Mail Adresse ist ungültig. Sie entspricht nicht dem typischen Format einer E-Mail Adresse: Beispiel@domain.XX")
                End If
                _Email = value
            End Set
        End Property

        ''' <summary>
        ''' Wird auf das Attribut gln gemappt & umgekehrt.
        ''' validierung ab 0 bis 9999999999998
        ''' </summary>
        Public Property GLN As Long
            Get
                Return _GLN
            End Get
            Set(value As Long)
                ' At most 13 digits, from 0 up to 9999999999998; the default -1 marks the number
                ' as unset.
                If value < 0 OrElse value > 9999999999998 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die globale Lokationsnummer muss zwischen 0 und 9999999999998 liegen.")
                End If
                _GLN = value
            End Set
        End Property

        ''' <summary>
        ''' Repräsentiert die Kundennummer. 
        ''' Wird auf das Attribut party_id gemappt & umgekehrt.
        ''' </summary>
        Public Property PartyID As String
            Get
                Return _PartyID
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 15 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kundennummer darf nicht leer und max. 15 Zeichen lang sein.")
                End If
                _PartyID = value
            End Set
        End Property

        Public Property VatID As String
            Get
                Return _VatID
            End Get
            Set(value As String)
                ' 1 to 15 characters of letters, digits, dot, space or underscore; no
                ' country-specific structure is checked.
                Dim _VatIDValidator As New Regex("^[0-9a-zA-Z\. _]{1,15}$")
                If Not _VatIDValidator.IsMatch(value) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die USt-ID ist ungültig. Sie entspricht keinem bekannten USt-ID-Format.")
                End If
                _VatID = value
            End Set
        End Property

        ''' <summary>
        ''' Together with VatID, decides the constructor checks for the two credit-note types, where
        ''' one of the two must be set on the relevant party.
        ''' </summary>
        Public Property TaxNo As String
            Get
                Return _TaxNo
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 20 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Steuernummer darf nicht leer und max. 20 Zeichen lang sein.")
                End If
                _TaxNo = value
            End Set
        End Property

        ''' <summary>
        ''' Wird auf das Attribut account gemappt und umgekehrt
        ''' </summary>
        Public Property BankInfos As List(Of BankInfo)
            Get
                Return _BankInfos
            End Get
            Set(value As List(Of BankInfo))
                If value Is Nothing OrElse value.Count = 0 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn Bankinformationen angegeben werden, muss die Liste mind. ein Element enthalten.")
                End If
                _BankInfos = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One bank account of an address. Only the bank name of 1 to 27 characters is required; the
    ''' other fields default to "" and the writer adds them only when set.
    ''' </summary>
    Public Class BankInfo

        Private _Account As String = ""
        Private _Code As String = ""
        Private _Name As String = ""
        Private _Country As String = ""
        Private _IBAN As String = ""
        Private _SwiftCode As String = ""

        Public Sub New(Name As String)
            If Name = "" OrElse Name.Length > 27 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Name der Bank muss angegeben werden und darf max. 27 Zeichen lang sein.")
            End If
            _Name = Name
        End Sub

        Friend ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public Property Account As String
            Get
                Return _Account
            End Get
            Set(value As String)
                If value = "" OrElse value.Length > 30 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Bankkontonummer darf nicht leer und max. 30 Zeichen lang sein.")
                End If
                _Account = value
            End Set
        End Property

        Public Property Code As String
            Get
                Return _Code
            End Get
            Set(value As String)
                ' Digits only, from 1 to 10 of them.
                Dim _CodeValidator As New Regex("^\d{1,10}$")
                If Not _CodeValidator.IsMatch(value) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die BLZ muss aus numerischen Zeichen bestehen. Sie darf max. 10 Zeichen lang sein.")
                End If
                _Code = value
            End Set
        End Property

        Public Property Country As String
            Get
                Return _Country
            End Get
            Set(value As String)
                Validation.ValidateCountry(value)
                _Country = value
            End Set
        End Property

        Public Property IBAN As String
            Get
                Return _IBAN
            End Get
            Set(value As String)
                ' Two capital letters, two digits and 12 to 30 letters or digits, so 16 to 34
                ' characters in total. Spaces and lowercase country letters fail, and the check
                ' digits are not verified.
                Dim _IBANValidator As New Regex("^([A-Z]{2}\d\d([A-Za-z0-9]){12,30})$")
                If Not _IBANValidator.IsMatch(value) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die IBAN entspricht keinem bekannten IBAN-Format.")
                End If
                _IBAN = value
            End Set
        End Property

        Public Property SwiftCode As String
            Get
                Return _SwiftCode
            End Get
            Set(value As String)
                ' Six capital letters, then two capital letters or digits, then up to three more:
                ' 8 to 11 characters, uppercase only.
                Dim _SwiftCodeValidator As New Regex("^([A-Z]{4}[A-Z]{2}([A-Z0-9]){2}([A-Z0-9]){0,3})$")
                If Not _SwiftCodeValidator.IsMatch(value) Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die BIC entspricht keinem bekannten BIC-Format.")
                End If
                _SwiftCode = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Adds nothing to AddressBase; with no AccountNo property, it never gets booking_info_bp.
    ''' </summary>
    Public Class InvoiceRecipient
        Inherits FactoryInvoice.AddressBase
        'keine Änderungen

        Public Sub New(Name As String, Zip As String, City As String)
            MyBase.New(Name, Zip, City)
        End Sub

    End Class

    ''' <summary>
    ''' Alle Parameter identisch wie bei InvoiceRecipient
    ''' </summary>
    Public Class InvoiceParty
        Inherits FactoryInvoice.AddressBase

        'kann nur bei Debi gesetzt werden, ist also nur für Ausgangsrechnungen bestimmt
        Private _AccountNo As Integer = -1

        Public Sub New(Name As String, Zip As String, City As String)
            MyBase.New(Name, Zip, City)
        End Sub

        'Validierung ab 10000 bis 699999999.
        'Wird auf das Attribut account_no gemappt & umgekehrt
        Public Property AccountNo As Integer
            Get
                Return _AccountNo
            End Get
            Set(value As Integer)
                ' The default -1 marks the number as unset. The FactoryInvoice constructor forbids
                ' a set number on incoming invoices, and WritePartyAddressToDatevXML writes it as
                ' bp_account_no when it is set.
                If value < 10000 OrElse value > 699999999 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Debitorennummer muss zwischen 10000 und 699999999 liegen.")
                End If
                _AccountNo = value
            End Set
        End Property

    End Class

    Public Class SupplierRecipient
        Inherits FactoryInvoice.AddressBase
        'keine Änderungen

        Public Sub New(Name As String, Zip As String, City As String)
            MyBase.New(Name, Zip, City)
        End Sub

    End Class

    ''' <summary>
    ''' Alle Parameter identisch wie bei SupplierRecipient
    ''' </summary>
    Public Class SupplierParty
        Inherits FactoryInvoice.AddressBase

        'kann nur bei Kredi gesetzt werden, ist also nur für Eingangsrechnungen bestimmt
        Private _AccountNo As Integer = -1

        Public Sub New(Name As String, Zip As String, City As String)
            MyBase.New(Name, Zip, City)
        End Sub

        ''' <summary>
        ''' Kann nur bei Kredi gesetzt werden, ist also nur für Eingangsrechnungen bestimmt.
        ''' Validierung ab 70000 bis 999999999.
        ''' Wird auf das Attribut account_no gemappt & umgekehrt
        ''' </summary>
        Public Property AccountNo As Integer
            Get
                Return _AccountNo
            End Get
            Set(value As Integer)
                ' The default -1 marks the number as unset. The FactoryInvoice constructor forbids
                ' a set number on outgoing invoices; otherwise it is written as bp_account_no.
                If value < 70000 OrElse value > 999999999 Then
                    Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Kreditorennummer muss zwischen 70000 und 999999999 liegen.")
                End If
                _AccountNo = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Adds nothing to AddressBase; written through WriteAddressToDatevXML as delivery_recipient
    ''' when set.
    ''' </summary>
    Public Class DeliveryRecipient
        Inherits AddressBase
        'keine Änderungen

        Public Sub New(Name As String, Zip As String, City As String)
            MyBase.New(Name, Zip, City)
        End Sub

    End Class

    ''' <summary>
    ''' Adds nothing to AddressBase; written through WriteAddressToDatevXML as delivery_party when
    ''' set.
    ''' </summary>
    Public Class DeliveryParty
        Inherits AddressBase
        'keine Änderungen

        Public Sub New(Name As String, Zip As String, City As String)
            MyBase.New(Name, Zip, City)
        End Sub

    End Class

End Class
