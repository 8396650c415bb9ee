' Session opens one mandate's two XML-backed stores, the main DataSession and the invoice data
' set, through two xmlDBManager instances that share a folder, lock file name and required
' version. After both stores have loaded, the constructor copies invoice rows into shadow rows and
' invoice formats from the parent, then checks the stored version. It maps every load failure to a
' session-specific exception after tearing down what was opened. Logic objects are created lazily
' on first access and receive the session. They report progress and UI requests back through the
' On* relay methods as events. Save, delete and dispose always act on the main store first and
' only then on the invoice store.
Imports DataBase = EM3.V2.Base.DataSet
Imports Ixnovia.Strings
Imports System.Globalization

''' <summary>
''' Once disposed, every lazily created property returns Nothing, because each getter checks
''' _disposedValue before creating its object.
''' </summary>
Friend Class Session
    Implements IDisposable

#Region "Events"
    ''' <summary>
    ''' All events are raised only through the On* methods below, because VB allows RaiseEvent only
    ''' inside the declaring class.
    ''' </summary>
    Friend Event MandateSettingsChanged(ByVal sender As Object, ByVal e As SettingsChangedEventArgs)
    Friend Event ProgressInit(ByVal sender As Object, ByVal e As ProgressInitEventArgs)
    Friend Event ProgressCurrent(ByVal sender As Object, ByVal e As ProgressCurrentEventArgs)
    Friend Event ProgressNext(ByVal sender As Object, ByVal e As ProgressNextEventArgs)
    Friend Event ProgressEnd()

    Friend Event ShowZusa(ByVal timePeriod As Date)
    Friend Event ShowForm(ByVal formName As String)
    Friend Event ShowFormForLogicObject(ByVal logicObject As Object)
#End Region

#Region "Members"
    ''' <summary>
    ''' The owning Converter supplies the mandate list, invoice formats, parser manager and messages
    ''' used throughout the session.
    ''' </summary>
    Private _Parent As Converter

    ''' <summary>
    ''' Main mandate store, filled and persisted by _xmlDBManager; created in the constructor and
    ''' not cleared by Dispose.
    ''' </summary>
    Private _DataSet As DataSession
    ''' <summary>
    ''' Invoice store, persisted by _invoiceXMLDBManager, whose tabZUSA feeds TimePeriodView and the
    ''' shadow table in DataSet.
    ''' </summary>
    Private _InvoiceDataSet As Global.EM3.V2.Base.InvoiceDataSet
    ''' <summary>
    ''' Becomes Nothing after Dispose or DeleteDataSet, which turns Save and DeleteDataSet into
    ''' no-ops.
    ''' </summary>
    Private _xmlDBManager As ixnoviaUniversal.xmlDBManager = Nothing
    Private _invoiceXMLDBManager As ixnoviaUniversal.xmlDBManager = Nothing

    ''' <summary>
    ''' Stays -1 only until the constructor assigns it; it keys every lookup in the parent's
    ''' tabMandateList.
    ''' </summary>
    Private _MandateID As Integer = -1

    Private _mandateSettings As MandateSettings = Nothing
    Private _mandateImports As MandateImports = Nothing
    Private _mandateExports As MandateExports = Nothing
    Private _creditors As Creditors = Nothing
    Private _mandateBookingRules As MandateBookingRules = Nothing
    Private _mappingTables As MappingTables = Nothing
    Private _mandateZusa As MandateZusa = Nothing
    Private _sessionLog As Log = Nothing
    Private _mandateBookings As MandateBookings = Nothing
    Private _errorLog As ErrorLog = Nothing
    Private _invoicesWithoutAccountingBooking As InvoicesWithoutAccountingBooking = Nothing
    Private _bookingSetWriter As BookingSetWriter = Nothing
    ''' <summary>
    ''' Holds a DatevFormat2018Writer instance separate from _datevFormat2018Writer, so the two
    ''' properties hand out different objects.
    ''' </summary>
    Private _datevFormat2015Writer As DatevFormat2018Writer = Nothing
    Private _datevFormat2018Writer As DatevFormat2018Writer = Nothing
    Private _billing As Billing = Nothing
    Private _datevLoad As DatevLoad = Nothing
    Private _datevDocumentPackageWriter As DatevDocumentPackageWriter = Nothing
    Private _datevDocumentPackage5Writer As DatevDocumentPackage5Writer = Nothing
    Private _showMatchingInvoiceItem As ShowMatchingInvoiceItem = Nothing
    Private _datevCreditorMasterDataWriter As DatevCreditorMasterData2018Writer = Nothing
    Private _datevCreditorMasterData2018Writer As DatevCreditorMasterData2018Writer = Nothing
    Private _importArchivesLogic As ImportArchivesLogic = Nothing
    Private _exportLogLogic As ExportLogLogic = Nothing
    Private _storeNoConverter As StoreNoConverter = Nothing
    Private _compressedBookings As CompressedBooking = Nothing

    ''' <summary>
    ''' Set by Dispose, including during a failed construction, and checked by every lazy getter.
    ''' </summary>
    Private _disposedValue As Boolean = False
    ''' <summary>
    ''' Pushed into each manager right before its Save, so a later change also reaches the invoice
    ''' manager.
    ''' </summary>
    Private _enableProgressForms As Boolean = True

#End Region

#Region "Constructors"
    ''' <summary>
    ''' The work runs in a fixed order: load main store, back it up, load invoice store, back it up,
    ''' sync shadows and formats, and check the version. The sync steps need both stores loaded.
    ''' </summary>
    Friend Sub New(ByVal parent As Converter, ByVal commandLinePath As String, ByVal mandateID As Integer, ByVal enableProgressForms As Boolean)
        ' These defaults reach the error messages when the mandate row cannot be read, for example
        ' when FindByMandateID returns Nothing and the generic catch handles the resulting
        ' exception.
        Dim mandateNo As Integer = 0
        Dim mandateName As String = ""

        _Parent = parent
        _MandateID = mandateID
        _enableProgressForms = enableProgressForms

        Try
            _DataSet = New DataSession
            With Me.Parent.DataSet.tabMandateList.FindByMandateID(mandateID)
                mandateNo = .MandateNo
                mandateName = .MandateName
            End With

            ' For mandate 42 this gives "42.XML" for the store and "42_SIC.XML" for its automatic
            ' backup.
            Dim dbFileName As String = mandateID.ToString & ".XML"
            Dim autoBackupFileName As String = mandateID.ToString & "_SIC.XML"

            Dim xmlFolder As String = "Software\ixnovia\EM3_V2\Settings"
            ' When a command-line path is given, the folder argument is emptied; both managers
            ' receive the same folder and path.
            If Not String.IsNullOrEmpty(commandLinePath)

                xmlFolder = ""

            End If

            ' The main manager gets CreateDataBase as its create callback and no update callback.
            ' Both managers share the same version string and lock file name.
            _xmlDBManager = New ixnoviaUniversal.xmlDBManager(xmlFolder, "", commandLinePath, DataSet, dbFileName, "26.6.1", "EM3-DataLock.XML", AddressOf CreateDataBase, Nothing)
            With _xmlDBManager
                ' With both flags False, a locked store is neither loaded nor reported by throwing
                ' from the flag logic. A lock that Load does signal still arrives as one of the
                ' typed exceptions caught below.
                .LoadWhenLocked = False
                .ThrowExceptionWhenLocked = False
                .EnableProgressForms = enableProgressForms
                .CreateIfDoesntExist = True
                ' Only the main manager sets MinimumShowTime; the invoice manager keeps whatever
                ' the library default is.
                .MinimumShowTime = 1000
            End With
            ' Load runs before the backup name is set, so AutoBackUp works on the data that was
            ' just loaded.
            _xmlDBManager.Load()

            _xmlDBManager.AutoBackupFileName = autoBackupFileName
            _xmlDBManager.AutoBackUp()

            _InvoiceDataSet = New Global.EM3.V2.Base.InvoiceDataSet
            Dim invoiceDataSetFileName = mandateID.ToString & "-InvoiceDataSet.XML"
            Dim invoiceDataSetAutoBackupFileName = mandateID.ToString & "-InvoiceDataSet_SIC.XML"

            ' The invoice store has its own file names, for example "42-InvoiceDataSet.XML", and
            ' takes both its create and update callbacks from InvoiceDataSetManager.
            _invoiceXMLDBManager = New ixnoviaUniversal.xmlDBManager(xmlFolder, "", commandLinePath, InvoiceDataSet, invoiceDataSetFileName, "26.6.1", "EM3-DataLock.XML", AddressOf InvoiceDataSetManager.CreateDataBase, AddressOf InvoiceDataSetManager.UpdateDataBase)
            With _invoiceXMLDBManager
                .EnableProgressForms = enableProgressForms
                .ThrowExceptionWhenLocked = False
                .LoadWhenLocked = False
                .CreateIfDoesntExist = True
            End With
            _invoiceXMLDBManager.Load()

            _invoiceXMLDBManager.AutoBackupFileName = invoiceDataSetAutoBackupFileName
            _invoiceXMLDBManager.AutoBackUp()

            ' Both stores must be loaded here. Rows of the invoice store's tabZUSA are mirrored
            ' into the main store's tabZUSAShadows and matched by InvoiceID.
            SyncDataTables.Sync(_InvoiceDataSet.tabZUSA, _DataSet.tabZUSAShadows, "InvoiceID")
            ' Runs after loading so formats added to the parent since the last session appear in
            ' this store too.
            SyncInvoiceFormatsTable()

            ' The check sits inside the Try, so a mismatch is caught by the generic handler, which
            ' disposes the session and rethrows it as SessionInitFailedException with message 8.
            If DataBaseVersion <> "26.6.1" Then

                Throw New ApplicationException($"Datenbankversion der Session {DataBaseVersion} weicht von der angeforderen Datenbankversion 26.6.1 ab.")

            End If

        Catch ex As ixnoviaUniversal.xmlDBManager.DataBaseIsLockedException

            ' Dispose closes whichever managers were already created and marks the session
            ' disposed before the caller sees the exception.
            Dispose(True)
            Throw New MandateLockedException
        Catch ex1 As ixnoviaUniversal.xmlDBManager.DataBaseCanNotLockException

            Dispose(True)
            ' Message 5 is formatted with the mandate name and number read at the start, or "" and
            ' 0 if that read had not happened yet.
            Throw New SessionInitFailedException(Converter.Messenger.Message(5).Text(mandateName, mandateNo.ToString))
        Catch ex2 As ixnoviaUniversal.xmlDBManager.DataBaseCanNotUnlockException

            ' The unlock failure is rethrown with message 6 and the same mandate name and number;
            ' this branch does not call Dispose.
            Throw New SessionInitFailedException(Converter.Messenger.Message(6).Text(mandateName, mandateNo.ToString))
        Catch ex3 As ixnoviaUniversal.xmlDBManager.DataBaseCreateException

            Dispose(True)
            Throw New SessionInitFailedException(Converter.Messenger.Message(7).Text)
        Catch ex3 As ixnoviaUniversal.xmlDBManager.UserAbortedException

            ' das soll explizit die Anwendung abschiessen
            ' und nicht als Error abgehandelt werden.
            Dispose(True)
            ' A bare Throw rethrows the same UserAbortedException with its original stack, rather
            ' than wrapping it like the other handlers do.
            Throw
        Catch ex As Exception

            Dispose(True)
            ' As the last handler, this catches everything not matched above, including the
            ' version mismatch. It appends the inner message and stack trace to message 8.
            Throw New SessionInitFailedException(Converter.Messenger.Message(8).Text(mandateName, mandateNo.ToString, ex.Message & vbNewLine & ex.StackTrace))
        End Try
    End Sub
#End Region

#Region "Properties"
    Friend ReadOnly Property Parent() As Converter
        Get
            Return _Parent
        End Get
    End Property

    ''' <summary>
    ''' Lazy pattern shared by the properties below: the first call while not disposed creates the
    ''' object with this session, later calls return the same instance, and after Dispose the result
    ''' is Nothing.
    ''' </summary>
    Friend ReadOnly Property MandateZusa() As MandateZusa
        Get
            If Not _disposedValue AndAlso _mandateZusa Is Nothing Then _mandateZusa = New MandateZusa(Me)

            Return _mandateZusa
        End Get
    End Property

    Friend ReadOnly Property MandateSettings() As MandateSettings
        Get
            If Not _disposedValue AndAlso _mandateSettings Is Nothing Then _mandateSettings = New MandateSettings(Me)

            Return _mandateSettings
        End Get
    End Property
    Friend ReadOnly Property MandateImports() As MandateImports
        Get
            ' Unlike most siblings, MandateImports receives only the main data set, not the
            ' session.
            If Not _disposedValue AndAlso _mandateImports Is Nothing Then _mandateImports = New MandateImports(Me.DataSet)

            Return _mandateImports
        End Get
    End Property
    Friend ReadOnly Property MandateExports() As MandateExports
        Get
            If Not _disposedValue AndAlso _mandateExports Is Nothing Then _mandateExports = New MandateExports(Me)

            Return _mandateExports
        End Get
    End Property
    Friend ReadOnly Property Creditors() As Creditors
        Get
            If Not _disposedValue AndAlso _creditors Is Nothing Then _creditors = New Creditors(Me)

            Return _creditors
        End Get
    End Property
    Friend ReadOnly Property MandateBookingRules() As MandateBookingRules
        Get
            ' Reading Me.MandateSettings here also creates that object if it does not exist yet.
            ' The rules get both the session's and the parent's data set and the parent's parser
            ' manager.
            If Not _disposedValue AndAlso _mandateBookingRules Is Nothing Then _mandateBookingRules = New MandateBookingRules(Me.DataSet, Me.Parent.DataSet, Me.Parent.ParserManager, Me.MandateSettings)

            Return _mandateBookingRules
        End Get
    End Property
    Friend ReadOnly Property MappingTables() As MappingTables
        Get
            If Not _disposedValue AndAlso _mappingTables Is Nothing Then _mappingTables = New MappingTables(Me)

            Return _mappingTables
        End Get
    End Property
    Friend ReadOnly Property MandateBookings() As MandateBookings
        Get
            If Not _disposedValue AndAlso _mandateBookings Is Nothing Then _mandateBookings = New MandateBookings(Me)

            Return _mandateBookings
        End Get
    End Property
    Friend ReadOnly Property ErrorLog() As ErrorLog
        Get
            If Not _disposedValue AndAlso _errorLog Is Nothing Then _errorLog = New ErrorLog(Me)

            Return _errorLog
        End Get
    End Property
    Friend ReadOnly Property InvoicesWithoutAccountingBooking() As InvoicesWithoutAccountingBooking
        Get
            If Not _disposedValue AndAlso _invoicesWithoutAccountingBooking Is Nothing Then _invoicesWithoutAccountingBooking = New InvoicesWithoutAccountingBooking(Me)

            Return _invoicesWithoutAccountingBooking
        End Get
    End Property
    Friend ReadOnly Property BookingSetWriter() As BookingSetWriter
        Get
            If Not _disposedValue AndAlso _bookingSetWriter Is Nothing Then _bookingSetWriter = New BookingSetWriter(Me)

            Return _bookingSetWriter
        End Get
    End Property
    Friend ReadOnly Property DatevFormat2015Writer() As DatevFormat2018Writer
        Get
            ' The property is typed as DatevFormat2018Writer and builds one, cached in its own
            ' field apart from DatevFormat2018Writer's instance.
            If Not _disposedValue AndAlso _datevFormat2015Writer Is Nothing Then _datevFormat2015Writer = New DatevFormat2018Writer(Me)

            Return _datevFormat2015Writer
        End Get
    End Property
    Friend ReadOnly Property DatevFormat2018Writer() As DatevFormat2018Writer
        Get
            If Not _disposedValue AndAlso _datevFormat2018Writer Is Nothing Then _datevFormat2018Writer = New DatevFormat2018Writer(Me)

            Return _datevFormat2018Writer
        End Get
    End Property
    Friend ReadOnly Property Billing() As Billing
        Get
            If Not _disposedValue AndAlso _billing Is Nothing Then _billing = New Billing(Me)

            Return _billing
        End Get
    End Property
    Friend ReadOnly Property DatevLoad() As DatevLoad
        Get
            If Not _disposedValue AndAlso _datevLoad Is Nothing Then _datevLoad = New DatevLoad(Me)

            Return _datevLoad
        End Get
    End Property

    Friend ReadOnly Property DatevDocumentPackageWriter() As DatevDocumentPackageWriter
        Get
            If Not _disposedValue AndAlso _datevDocumentPackageWriter Is Nothing Then _datevDocumentPackageWriter = New DatevDocumentPackageWriter(Me)

            Return _datevDocumentPackageWriter
        End Get
    End Property

    Friend ReadOnly Property DatevDocumentPackage5Writer() As DatevDocumentPackage5Writer
        Get
            If Not _disposedValue AndAlso _datevDocumentPackage5Writer Is Nothing Then
                _datevDocumentPackage5Writer = New DatevDocumentPackage5Writer(Me)
            End If

            Return _datevDocumentPackage5Writer
        End Get
    End Property

    Friend ReadOnly Property ShowMatchingInvoiceItem() As ShowMatchingInvoiceItem
        Get
            If Not _disposedValue AndAlso _showMatchingInvoiceItem Is Nothing Then _showMatchingInvoiceItem = New ShowMatchingInvoiceItem(Me)

            Return _showMatchingInvoiceItem
        End Get
    End Property
    Friend ReadOnly Property DatevCreditorMasterDataWriter() As DatevCreditorMasterData2018Writer
        Get
            ' This also creates a DatevCreditorMasterData2018Writer, cached separately from the
            ' DatevCreditorMasterData2018Writer property's instance.
            If Not _disposedValue AndAlso _datevCreditorMasterDataWriter Is Nothing Then _datevCreditorMasterDataWriter = New DatevCreditorMasterData2018Writer(Me)

            Return _datevCreditorMasterDataWriter
        End Get
    End Property

    Friend ReadOnly Property DatevCreditorMasterData2018Writer() As DatevCreditorMasterData2018Writer
        Get
            If Not _disposedValue AndAlso _datevCreditorMasterData2018Writer Is Nothing Then
                _datevCreditorMasterData2018Writer = New DatevCreditorMasterData2018Writer(Me)
            End If

            Return _datevCreditorMasterData2018Writer
        End Get
    End Property

    Friend ReadOnly Property SessionLog() As Log
        Get
            ' The log is the only lazy object built without a reference to the session.
            If Not _disposedValue AndAlso _sessionLog Is Nothing Then _sessionLog = New Log

            Return _sessionLog
        End Get
    End Property

    Friend ReadOnly Property ImportArchivesLogic() As ImportArchivesLogic
        Get
            If Not _disposedValue AndAlso _importArchivesLogic Is Nothing Then _importArchivesLogic = New ImportArchivesLogic(Me)

            Return _importArchivesLogic
        End Get
    End Property

    Friend ReadOnly Property ExportLogLogic() As ExportLogLogic
        Get
            If Not _disposedValue AndAlso _exportLogLogic Is Nothing Then _exportLogLogic = New ExportLogLogic(Me)

            Return _exportLogLogic
        End Get
    End Property

    Friend ReadOnly Property StoreNoConverter() As StoreNoConverter
        Get
            If Not _disposedValue AndAlso _storeNoConverter Is Nothing Then _storeNoConverter = New StoreNoConverter(Me)

            Return _storeNoConverter
        End Get
    End Property


    ''' <summary>
    ''' Not lazy: assigned in the constructor and still returned after Dispose.
    ''' </summary>
    Friend ReadOnly Property DataSet() As DataSession
        Get
            Return _DataSet
        End Get
    End Property

    Friend ReadOnly Property InvoiceDataSet() As Global.EM3.V2.Base.InvoiceDataSet
        Get
            Return _InvoiceDataSet
        End Get
    End Property

    ''' <summary>
    ''' Reads row 0 of tabDataBaseVersion, so an empty table throws; CreateDataBase seeds exactly
    ''' one row. Trim makes padded stored values compare equal to the expected version.
    ''' </summary>
    Friend ReadOnly Property DataBaseVersion() As String
        Get
            Return Me.DataSet.tabDataBaseVersion.Rows(0).Item("Version").ToString.Trim
        End Get
    End Property
    Friend ReadOnly Property MandateID() As Integer
        Get
            Return _MandateID
        End Get
    End Property

    ''' <summary>
    ''' A new table and view are built on every call, so callers get a snapshot that later changes
    ''' to tabZUSA do not update.
    ''' </summary>
    Friend ReadOnly Property TimePeriodView As DataView
        Get
            Dim invoiceDateTimePeriodDataTable As New DataTable
            invoiceDateTimePeriodDataTable.Columns.Add("TimePeriod", GetType(String))
            invoiceDateTimePeriodDataTable.Columns.Add("TimePeriodDate", GetType(Date))

            ' Each valid invoice date is cut to the first of its month, and Distinct leaves one
            ' entry per month, however many invoices fall in it.
            Dim invoiceDateTimePeriods As List(Of Date) =
                (From currentRow In
                    Me.InvoiceDataSet.tabZUSA
                    Where currentRow.IsValidRow
                    Select New Date(currentRow.InvoiceDate.Year, currentRow.InvoiceDate.Month, 1)).Distinct.ToList

            ' ToList never yields Nothing. An empty list just leaves the table without rows, and
            ' the view is still returned.
            If Not invoiceDateTimePeriods Is Nothing AndAlso invoiceDateTimePeriods.Count > 0 Then

                For Each nextInvoiceDateTimePeriod In invoiceDateTimePeriods

                    Dim newRow As DataRow = invoiceDateTimePeriodDataTable.NewRow

                    With newRow

                        ' Year 1 means an unset default date, which gets the label "unbekannt"
                        ' instead of a month label.
                        If nextInvoiceDateTimePeriod.Year = 1 Then

                            .Item("TimePeriod") = "unbekannt"
                        Else

                            ' With the invariant culture, the "/" in "MM/yy" always renders as a
                            ' slash, whatever the user's date separator is.
                            .Item("TimePeriod") = nextInvoiceDateTimePeriod.ToString("MM/yy", CultureInfo.InvariantCulture)
                        End If

                        .Item("TimePeriodDate") = nextInvoiceDateTimePeriod
                    End With

                    invoiceDateTimePeriodDataTable.Rows.Add(newRow)
                Next
            End If

            ' Accepting changes marks the rows Unchanged; the CurrentRows filter below shows them
            ' either way.
            invoiceDateTimePeriodDataTable.AcceptChanges()

            ' Sorting by TimePeriodDate ascending puts the year-1 "unbekannt" row first, followed
            ' by the months in calendar order.
            Return New DataView(invoiceDateTimePeriodDataTable, "", "TimePeriodDate", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' The setter reaches only the main manager. The invoice manager gets the value when it is
    ''' saved.
    ''' </summary>
    Friend Property EnableProgressForms As Boolean
        Get
            Return _enableProgressForms
        End Get
        Set(ByVal value As Boolean)
            _enableProgressForms = value

            If Not _xmlDBManager Is Nothing Then
                _xmlDBManager.EnableProgressForms = _enableProgressForms
            End If
        End Set
    End Property

    ''' <summary>
    ''' Session itself neither sets nor reads this flag; it is left for the logic objects that share
    ''' the session.
    ''' </summary>
    Friend Property ProcessCancelled As Boolean
#End Region

#Region "Notifications"
    ''' <summary>
    ''' The parent's mandate list row is updated and accepted before the event fires, so listeners
    ''' see the new number and name without a pending change. A missing row throws before the event
    ''' is raised.
    ''' </summary>
    Friend Sub OnMandateSettingsChanged(mandateNo As Integer, mandateName As String)
        With Me.Parent.DataSet.tabMandateList.FindByMandateID(Me.MandateID)
            .MandateNo = mandateNo
            .MandateName = mandateName
            .AcceptChanges()
        End With

        RaiseEvent MandateSettingsChanged(Me, New SettingsChangedEventArgs(mandateNo, mandateName))
    End Sub
    ''' <summary>
    ''' Logic objects call these relay methods with the session they were given, and each forwards
    ''' its arguments unchanged as the matching event.
    ''' </summary>
    Friend Sub OnProgressInit(message As String, min As Integer, max As Integer, showCancelButton As Boolean)
        RaiseEvent ProgressInit(Me, New ProgressInitEventArgs(message, min, max, showCancelButton))
    End Sub
    Friend Sub OnProgressCurrent(message As String)
        RaiseEvent ProgressCurrent(Me, New ProgressCurrentEventArgs(message))
    End Sub
    Friend Sub OnProgressNext(message As String)
        RaiseEvent ProgressNext(Me, New ProgressNextEventArgs(message))
    End Sub
    Friend Sub OnProgressEnd()
        RaiseEvent ProgressEnd()
    End Sub

    Friend Sub OnShowZusa(timePeriod As Date)
        RaiseEvent ShowZusa(timePeriod)
    End Sub
    Friend Sub OnShowForm(formName As String)
        RaiseEvent ShowForm(formName)
    End Sub
    Friend Sub OnShowFormForLogicObject(logicObject As Object)
        RaiseEvent ShowFormForLogicObject(logicObject)
    End Sub
#End Region

#Region "Creates"
    ''' <summary>
    ''' The main manager calls this when it creates a new store. The argument is implicitly
    ''' converted to DataSession, so any other data set type fails here.
    ''' </summary>
    Friend Sub CreateDataBase(ByVal dataSetToFill As System.Data.DataSet)
        Dim TypedDataSetToFill As DataSession = dataSetToFill

        With TypedDataSetToFill.tabDataBaseVersion
            .Clear()
            ' Writing exactly one version row is what lets DataBaseVersion and the constructor's
            ' check succeed for a freshly created store.
            .AddtabDataBaseVersionRow("26.6.1")
            .AcceptChanges()
        End With

        ' Number and name are copied from the parent's mandate list; every other setting starts at
        ' zero, empty or False, except the values set explicitly below.
        With Me.Parent.DataSet.tabMandateList.FindByMandateID(Me.MandateID)
            TypedDataSetToFill.tabMandateSettings.Clear()

            Dim mandateSettings As DataSession.tabMandateSettingsRow = TypedDataSetToFill.tabMandateSettings.NewtabMandateSettingsRow

            mandateSettings.MandateID = .MandateID
            mandateSettings.MandateName = .MandateName
            mandateSettings.MandateNo = .MandateNo
            mandateSettings.DatevAdviserNo = 0
            mandateSettings.ImpersonalAccountsLength = 0
            mandateSettings.CreditorAccountFrom = 0
            mandateSettings.CreditorAccountTo = 0
            ' The allocation bound starts at 0.02, and the fiscal year starts on day 1 of month 1.
            mandateSettings.AllocateDifferenceUpperBound = 0.02D
            mandateSettings.FiscalYearDay = 1
            mandateSettings.FiscalYearMonth = 1
            mandateSettings.SetCreditorAccountAutomatically = False
            mandateSettings.CreditorAccountAutomaticallyFrom = 0
            mandateSettings.CreditorAccountAutomaticallyTo = 0
            mandateSettings.BasePath = ""

            TypedDataSetToFill.tabMandateSettings.AddtabMandateSettingsRow(mandateSettings)
            ' Accepting the row keeps the seed data from showing up as a pending change.
            mandateSettings.AcceptChanges()
        End With

        With TypedDataSetToFill.tabCreditors
            .Clear()
            ' Auto-increment is switched off so the placeholder creditor can keep the explicit ID
            ' -1.
            .CreditorIDColumn.AutoIncrement = False

            Dim creditorNothing As DataSession.tabCreditorsRow = TypedDataSetToFill.tabCreditors.NewtabCreditorsRow

            With creditorNothing
                .CreditorID = -1
                .CreditorName = "Keiner"
                .CreditorNo = 0
            End With

            .AddtabCreditorsRow(creditorNothing)
            ' With seed 0 and step 1 switched back on, creditors added later are numbered 0, 1, 2
            ' and so on, while the placeholder keeps -1.
            .CreditorIDColumn.AutoIncrement = True
            .CreditorIDColumn.AutoIncrementSeed = 0
            .CreditorIDColumn.AutoIncrementStep = 1
        End With
    End Sub

    ''' <summary>
    ''' Only adds rows, never removes them. A format deleted from the parent stays in the session,
    ''' and a format already present keeps its IsActive value.
    ''' </summary>
    Private Sub SyncInvoiceFormatsTable()
        ' Set difference of IDs: if the parent holds 1, 2 and 3 and the session holds 1 and 3,
        ' only 2 is copied.
        Dim missingInvoiceFormatIDs As IEnumerable(Of Integer) = (From InvoiceFormat In Me.Parent.DataSet.tabInvoiceFormats Select InvoiceFormat.ID).ToList.Except((From InvoiceFormat In Me.DataSet.tabInvoiceFormats Select InvoiceFormat.ID).ToList)

        For Each nextID In missingInvoiceFormatIDs

            Dim currentInvoiceFormat As DataBase.tabInvoiceFormatsRow = Me.Parent.DataSet.tabInvoiceFormats.FindByID(nextID)
            Dim newInvoiceFormat As DataSession.tabInvoiceFormatsRow = Me.DataSet.tabInvoiceFormats.NewtabInvoiceFormatsRow

            newInvoiceFormat.ID = nextID
            newInvoiceFormat.InvoiceFormatIxnoviaID = currentInvoiceFormat.InvoiceFormatIxnoviaID
            ' Newly copied formats always start active, whatever their state in the parent.
            newInvoiceFormat.IsActive = True

            Me.DataSet.tabInvoiceFormats.Rows.Add(newInvoiceFormat)
            ' Accepted immediately, so synced formats are not reported as user changes.
            newInvoiceFormat.AcceptChanges()
        Next
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' The main store is saved only if its manager exists and is neither read-only nor deleted. The
    ''' invoice store is saved only after the main store has been saved.
    ''' </summary>
    Friend Sub Save(ByVal emergency As Boolean)
        Dim save As Boolean = True

        If _xmlDBManager Is Nothing Then save = False
        If save AndAlso _xmlDBManager.IsReadonly Then save = False
        If save AndAlso _xmlDBManager.IsDeleted Then save = False

        If save Then
            _xmlDBManager.EnableProgressForms = _enableProgressForms
            _xmlDBManager.Save(emergency)

            SaveInvoiceDataSet(emergency)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same three guards to the invoice manager; when any of them fails, the save is
    ''' silently skipped.
    ''' </summary>
    Private Sub SaveInvoiceDataSet(emergency As Boolean)
        Dim save As Boolean = True

        If _invoiceXMLDBManager Is Nothing Then save = False
        If save AndAlso _invoiceXMLDBManager.IsReadonly Then save = False
        If save AndAlso _invoiceXMLDBManager.IsDeleted Then save = False

        If save Then
            _invoiceXMLDBManager.EnableProgressForms = _enableProgressForms
            _invoiceXMLDBManager.Save(emergency)
        End If
    End Sub

#End Region

#Region "Delete"
    ''' <summary>
    ''' After Delete, the manager is closed, disposed and cleared, so later Save, DeleteDataSet and
    ''' Dispose calls skip it. The invoice store is deleted only when the main one was.
    ''' </summary>
    Friend Sub DeleteDataSet()
        Dim delete As Boolean = True

        If _xmlDBManager Is Nothing Then delete = False
        If delete AndAlso _xmlDBManager.IsReadonly Then delete = False
        If delete AndAlso _xmlDBManager.IsDeleted Then delete = False

        If delete Then
            _xmlDBManager.Delete()
            _xmlDBManager.Close()
            _xmlDBManager.Dispose()
            _xmlDBManager = Nothing

            DeleteInvoiceDataSet()
        End If
    End Sub

    ''' <summary>
    ''' Also callable on its own, which removes only the invoice store and leaves the main store in
    ''' place.
    ''' </summary>
    Friend Sub DeleteInvoiceDataSet()
        Dim delete As Boolean = True

        If _invoiceXMLDBManager Is Nothing Then delete = False
        If delete AndAlso _invoiceXMLDBManager.IsReadonly Then delete = False
        If delete AndAlso _invoiceXMLDBManager.IsDeleted Then delete = False

        If delete Then
            _invoiceXMLDBManager.Delete()
            _invoiceXMLDBManager.Close()
            _invoiceXMLDBManager.Dispose()
            _invoiceXMLDBManager = Nothing
        End If
    End Sub

#End Region

#Region "Dispose"
    ' Dieses Codefragment fügt Visual Basic hinzu, um das Dispose-Muster 
    ' korrekt zu implementieren.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Managers are closed and cleared here but not disposed; of the logic objects, only
        ' MandateZusa and MandateSettings get Dispose called, and the rest are just released.
        If Not Me._disposedValue Then

            If disposing Then

                ' den XmlDBManager schließen
                If Not _xmlDBManager Is Nothing Then
                    _xmlDBManager.Close()
                    _xmlDBManager = Nothing
                End If

                If Not _invoiceXMLDBManager Is Nothing Then
                    _invoiceXMLDBManager.Close()
                    _invoiceXMLDBManager = Nothing
                End If

                ' andere disposeable Objekte dispose-n!!!
                If Not (_sessionLog Is Nothing) Then
                    _sessionLog = Nothing
                End If
                If Not (_mandateZusa Is Nothing) Then
                    _mandateZusa.Dispose()
                    _mandateZusa = Nothing
                End If

                If Not (_mandateSettings Is Nothing) Then
                    _mandateSettings.Dispose()
                    _mandateSettings = Nothing
                End If

                If Not (_mandateImports Is Nothing) Then
                    _mandateImports = Nothing
                End If

                If Not (_mandateExports Is Nothing) Then
                    _mandateExports = Nothing
                End If

                If Not (_creditors Is Nothing) Then
                    _creditors = Nothing
                End If

                If Not (_mandateBookingRules Is Nothing) Then
                    _mandateBookingRules = Nothing
                End If

                If Not (_mandateBookings Is Nothing) Then
                    _mandateBookings = Nothing
                End If

                If Not (_errorLog Is Nothing) Then
                    _errorLog = Nothing
                End If

                If Not (_invoicesWithoutAccountingBooking Is Nothing) Then
                    _invoicesWithoutAccountingBooking = Nothing
                End If

                If Not (_bookingSetWriter Is Nothing) Then
                    _bookingSetWriter = Nothing
                End If
                If Not (_datevFormat2015Writer Is Nothing) Then
                    _datevFormat2015Writer = Nothing
                End If
                If Not (_datevFormat2018Writer Is Nothing) Then
                    _datevFormat2018Writer = Nothing
                End If
                If Not (_billing Is Nothing) Then
                    _billing = Nothing
                End If

                If Not (_datevLoad Is Nothing) Then
                    _datevLoad = Nothing
                End If

                If Not (_datevDocumentPackageWriter Is Nothing) Then
                    _datevDocumentPackageWriter = Nothing
                End If
                If Not (_datevDocumentPackage5Writer Is Nothing) Then
                    _datevDocumentPackage5Writer = Nothing
                End If

                If Not (_showMatchingInvoiceItem Is Nothing) Then
                    _showMatchingInvoiceItem = Nothing
                End If

                If Not (_datevCreditorMasterDataWriter Is Nothing) Then
                    _datevCreditorMasterDataWriter = Nothing
                End If
                If Not (_importArchivesLogic Is Nothing) Then
                    _importArchivesLogic = Nothing
                End If

                If Not (_exportLogLogic Is Nothing) Then
                    _exportLogLogic = Nothing
                End If

                If Not (_storeNoConverter Is Nothing) Then
                    _storeNoConverter = Nothing
                End If

                If Not _compressedBookings Is Nothing Then
                    _compressedBookings = Nothing
                End If
            End If
        End If
        ' Set outside both checks, so even Dispose(False) makes later calls no-ops and stops the
        ' lazy getters from creating objects.
        Me._disposedValue = True
    End Sub

    ' Dieses Codefragment fügt Visual Basic hinzu, um das Dispose-Muster 
    ' korrekt zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Bereinigungscode hier nicht ändern. Fügen Sie Bereinigungscode oben 
        ' in der Überladung Dispose(ByVal disposing As Boolean) ein.
        Dispose(True)
        ' Suppresses finalization for this instance, since Dispose(True) has already run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
