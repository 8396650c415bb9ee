' Sets up and runs the converter's central state: it loads the shared XML database, makes a backup
' of it, loads the invoice parsers and keeps one open mandate session at a time. Init must run
' before anything else; only after it succeeds does Save write anything. The xmlDBManager calls
' back into CreateDatabase and UpdateDataBase when the database file has to be built or brought up
' to the required version. Switching mandates goes through CreateNewSession, which saves the
' converter's data, builds the new session and only then saves and disposes the old one. Usage
' counters are sent through an OpenTelemetry meter to Azure Monitor, and unhandled exceptions are
' written to a log file next to the program.
Imports OpenTelemetry
Imports OpenTelemetry.Metrics
Imports OpenTelemetry.Resources
Imports OpenTelemetry.Trace
Imports Azure.Monitor.OpenTelemetry.Exporter
Imports System.Diagnostics.Metrics
Imports System.IO

Friend Class Converter
    Implements IDisposable

#Region "Declarations"
    ''' <summary>
    ''' The main database file name is passed to the xmlDBManager in Init. The matching "_SIC" name
    ''' below is set as its AutoBackupFileName before AutoBackUp runs.
    ''' </summary>
    Friend Const DATABASEFILENAME As String = "EM3-DataBase.xml"
    Private Const DATABASEBACKUPFILENAME As String = "EM3-DataBase_SIC.xml"
    Friend Const DATAINVOICEFORMATSFILENAME As String = "DataBase-InvoiceDataSet.xml"
    Private Const DATAINVOICEFORMATSBACKUPFILENAME As String = "DataBase-InvoiceDataSet_SIC.xml"
    Private Const MESSAGESFILENAME As String = "EM3-Msgs.xml"
    Friend Const EM3EXLOGFILENAME As String = "EM3ExLog.txt"
    Friend Const IMPERATORPASSWORD As String = "<imperator-password>"
    Friend Const REGISTRYPATH As String = "Software\ixnovia\EM3_V2\Settings"

    ''' <summary>
    ''' The xmlDBManager compares this with the version stored in the file and calls UpdateDataBase
    ''' when they differ. CreateDatabase writes this value into a new database, and DataBaseVersion
    ''' returns it.
    ''' </summary>
    Friend Const REQUIREDDATABASEVERSION As String = "26.6.1"
    Friend Const LOCKFILENAME As String = "EM3-DataLock.XML"

    ''' <summary>
    ''' The value -1 marks a row that belongs to no mandate. MandateSelectionListView leaves such
    ''' rows out, and Save uses it as the starting mandate ID when no session is open.
    ''' </summary>
    Friend Const MANDATEIDNONE As Integer = -1
    Friend Const MESSAGEIDNONE As Integer = -1
    ''' <summary>
    ''' The length limits and angle-bracket tokens below are shared constants, exposed as Friend so
    ''' other classes can use them.
    ''' </summary>
    Friend Const VOUCHERNOMAXLENGTH As Integer = 12
    Friend Const EXPENSEACCOUNTPLACEHOLDERCREDITORNUMBER As String = "<Kreditornummer>"
    Friend Const EXPENSEACCOUNTPLACEHOLDERDEBITORNUMBER As String = "<Debitornummer>"
    Friend Const BOOKINGTEXTMAXLENGTH As Integer = 60
    Friend Const BOOKINGTEXTPLACEHOLDERCREDITORNAME As String = "<Kreditorname>"
    Friend Const BOOKINGTEXTPLACEHOLDERARTICLETEXT As String = "<Positionsbezeichnung>"
    Friend Const BOOKINGTEXTPLACEHOLDERQUANTITY As String = "<Menge>"
    Friend Const BOOKINGTEXTPLACEHOLDERPRICEUNIT As String = "<Preiseinheit>"
    Friend Const BOOKINGTEXTPLACEHOLDERDELIVERYDATE As String = "<Leistungsdatum>"
    Friend Const BOOKINGTEXTPLACEHOLDERDELIVERYCITY As String = "<LieferadresseOrt>"
    Friend Const BOOKINGTEXTPLACEHOLDERGROUPNAME As String = "<Gruppenname>"
    Friend Const BOOKINGTEXTPLACEHOLDERPERFORMANCEPERIOD As String = "<Leistungszeitraum>"
    Friend Const BOOKINGTEXTPLACEHOLDERPERFORMANCEPERIODSHORT As String = "<LeistungszeitraumKurz>"
    Friend Const DATEVKRSTAPVEXEFILENAME As String = "KrStapV.exe"
    Friend Const DATEVKREXPORTEXEFILENAME As String = "KrExport.exe"
    Friend Const COSTCENTERMAXLENGTH As Integer = 36
    Friend Const COSTCENTERPLACEHOLDERSTORENO As String = "<Filialnummer>"
    Friend Const COSTCENTERPLACEHOLDERSTORENOCONVERTED As String = "<FilialnummerUmgesetzt>"

    ''' <summary>
    ''' Raised again after a session reports new mandate settings, once the mandate list row has
    ''' been updated to match.
    ''' </summary>
    Friend Event MandateSettingsChanged(sender As Object, e As SettingsChangedEventArgs)
    ''' <summary>
    ''' The progress events are only raised through the OnProgress methods below, so other classes
    ''' can report progress through the converter.
    ''' </summary>
    Friend Event ProgressInit(sender As Object, e As ProgressInitEventArgs)
    Friend Event ProgressCurrent(sender As Object, e As ProgressCurrentEventArgs)
    Friend Event ProgressNext(sender As Object, e As ProgressNextEventArgs)
    Friend Event ProgressEnd()

    ''' <summary>
    ''' Shared across all Converter instances and filled lazily by the Messenger property on its
    ''' first use.
    ''' </summary>
    Private Shared s_messenger As ixnoviaUniversal.Messenger = Nothing

    Private _xmlDBManager As ixnoviaUniversal.xmlDBManager = Nothing
    ''' <summary>
    ''' The dataset the xmlDBManager loads into and saves from. Its mandate list holds one row per
    ''' mandate, while each Session works on its own data.
    ''' </summary>
    Private _dataSet As DataBase = Nothing
    Private _currentSession As Session = Nothing
    Private _invoiceParserManager As Global.EM3.V2.InvoiceFormats.InvoiceParserManager = Nothing
    ''' <summary>
    ''' The single parser whose InvoiceTypeName is "Unbekannt". Init fails unless exactly one such
    ''' parser is found.
    ''' </summary>
    Private _unknownInvoiceParser As Global.EM3.V2.InvoiceFormats.IInvoiceParser = Nothing
    Private _licencer As Licencer = Nothing
    Private ReadOnly _scope As EM3.Scope = Application.EM3.Scope.None
    Private _globalBookingRules As GlobalBookingRules = Nothing
    Private _generalSettings As GeneralSettings = Nothing

    'Webdienste
    Private ReadOnly _webServices As ixnoviaUniversal.Web.WebServices = Nothing

    ''' <summary>
    ''' Set to True by Init and exposed read-only through FirstMandateAutoLoad.
    ''' </summary>
    Private _firstMandateAutoLoad As Boolean = True
    ''' <summary>
    ''' Becomes True only at the end of a successful Init. Until then Save does nothing, so a
    ''' half-loaded database is never written.
    ''' </summary>
    Private _isInitialized As Boolean = False
    ''' <summary>
    ''' Once set by Dispose, the lazy properties stop creating new helper objects and return
    ''' Nothing.
    ''' </summary>
    Private _disposedValue As Boolean = False

    'Metrics
    Private ReadOnly _em3Meter As Meter = Nothing
    Private ReadOnly _formatCounter As Counter(Of Long) = Nothing
    Private ReadOnly _importErrorCounter As Counter(Of Long) = Nothing
    Private ReadOnly _exportFormatCounter As Counter(Of Long) = Nothing
    Private ReadOnly _billingCorrectionCounter As Counter(Of Long) = Nothing
#End Region

#Region "Constructors, Init and Dispose"
    ''' <summary>
    ''' The unhandled-exception handler is registered first, so failures while the metrics are being
    ''' set up are logged too. Each counter created here is later added to only by the matching
    ''' Send...Metric method.
    ''' </summary>
    Friend Sub New()
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf EM3_UnhandledException
        _em3Meter = New Meter("Ixnovia.EM3.V2")
        _formatCounter = _em3Meter.CreateCounter(Of Long)("FormatCounter")
        _importErrorCounter = _em3Meter.CreateCounter(Of Long)("ImportErrorCounter")
        _exportFormatCounter = _em3Meter.CreateCounter(Of Long)("ExportFormatCounter")
        _billingCorrectionCounter = _em3Meter.CreateCounter(Of Long)("BillingCorrectionCounter")
        ' The resource attributes label every exported metric. service.instance.id carries the
        ' program version, so values from different versions can be told apart.
        Dim resourceAttributes = New Dictionary(Of String, Object) From {
        {"service.namespace", "Ixnovia"},
        {"service.name", "EM3.V2"},
        {"service.instance.id", ProgramVersion}
       }
        Dim meterResourceBuilder = ResourceBuilder.CreateDefault().AddAttributes(resourceAttributes)
        ' The provider listens to the same meter name the counters were created on; with any other
        ' name their values would not be exported.
        Sdk.CreateMeterProviderBuilder().AddMeter("Ixnovia.EM3.V2").SetResourceBuilder(meterResourceBuilder).AddAzureMonitorMetricExporter(Function(o)
                                                                                                                                                 o.ConnectionString = "InstrumentationKey=<instrumentation-key>;IngestionEndpoint=https://germanywestcentral-1.in.applicationinsights.azure.com/;LiveEndpoint=https://germanywestcentral.livediagnostics.monitor.azure.com/"
                                                                                                                                                 Return o
                                                                                                                                             End Function).Build()
    End Sub
    ''' <summary>
    ''' Runs the start-up sequence in order: pick the data path, load the database, back it up, load
    ''' the parsers, check for the unknown-invoice parser, then sync the invoice format table. Each
    ''' xmlDBManager failure becomes a ConverterInitFailedException with its own message. A user
    ''' abort becomes ConverterInitUserAbortedException, and any other exception a generic init
    ''' failure that carries the stack trace.
    ''' </summary>
    Friend Sub Init()
        Try
            _dataSet = New DataBase()
            ' A "/DATAPATH" argument wins over the registry. Clearing the registry key path below
            ' leaves the command-line path as the only location the manager gets.
            Dim pathFromCommandLine As String = GetCommandLinePath()
            'Pfad setzen
            Dim registryKeyPath As String = REGISTRYPATH
            If Not String.IsNullOrEmpty(pathFromCommandLine) Then
                registryKeyPath = ""
            End If
            _xmlDBManager = New ixnoviaUniversal.xmlDBManager(registryKeyPath, "", pathFromCommandLine, _dataSet, Converter.DATABASEFILENAME,
                                                      Converter.REQUIREDDATABASEVERSION, Converter.LOCKFILENAME,
                                                      AddressOf CreateDatabase, AddressOf UpdateDataBase)
            ' With these settings a locked database is loaded instead of raising an exception, a
            ' missing database is not created automatically, and no progress forms appear during
            ' start-up.
            With _xmlDBManager
                .EnableProgressForms = False
                .ThrowExceptionWhenLocked = False
                .LoadWhenLocked = True
                .CreateIfDoesntExist = False
                .UnlockOtherFilesUsedByTheSameUser = True
            End With
            ' Load may call CreateDatabase or UpdateDataBase through the delegates passed to the
            ' constructor above.
            _xmlDBManager.Load()

            'Backup
            _xmlDBManager.AutoBackupFileName = Converter.DATABASEBACKUPFILENAME
            ' The backup is taken right after loading, so it holds the database as it was found at
            ' start-up.
            _xmlDBManager.AutoBackUp()
            _firstMandateAutoLoad = True
            'Formate
            _invoiceParserManager = New Global.EM3.V2.InvoiceFormats.InvoiceParserManager
            ' Parsers are looked for in the program directory. The unknown-invoice check and
            ' LoadInvoiceFormats both depend on AvailableParsers being filled here.
            _invoiceParserManager.LoadParsers(My.Application.Info.DirectoryPath)
            Dim possibleUnknownParsers As List(Of Global.EM3.V2.InvoiceFormats.IInvoiceParser) = _invoiceParserManager.AvailableParsers.Where(Function(currentParser) currentParser.InvoiceTypeName = "Unbekannt").ToList
            ' Both zero matches and two or more matches fail here. Example: two parsers both named
            ' "Unbekannt" give Count = 2 and Init stops.
            If possibleUnknownParsers Is Nothing OrElse possibleUnknownParsers.Count <> 1 Then Throw New ApplicationException("Der Parser für unbekannte Rechnungen ist nicht vorhanden.")

            _unknownInvoiceParser = possibleUnknownParsers(0)
            LoadInvoiceFormats()

        Catch ex As ixnoviaUniversal.xmlDBManager.DataBaseCanNotLockException
            Throw New ConverterInitFailedException(Messenger.Message(MessageIds.ConverterInitDataBaseNotLocked).Text(ex.Message))
        Catch ex As ixnoviaUniversal.xmlDBManager.DataBaseCanNotUnlockException
            Throw New ConverterInitFailedException(Messenger.Message(MessageIds.ConverterInitDataBaseNotUnlocked).Text(ex.Message))
        Catch ex As ixnoviaUniversal.xmlDBManager.UserAbortedException
            Throw New ConverterInitUserAbortedException("")
        Catch ex As ixnoviaUniversal.xmlDBManager.DataBaseUpdateException
            Throw New ConverterInitFailedException(Messenger.Message(MessageIds.ConverterInitDataBaseErrorWhileUpdating).Text(REQUIREDDATABASEVERSION))
        Catch ex As ixnoviaUniversal.xmlDBManager.DataBaseCreateException
            Throw New ConverterInitFailedException(Messenger.Message(MessageIds.ConverterInitDataBaseCreateFailed).Text(ex.Message))
        Catch ex As Exception
            Throw New ConverterInitFailedException(Messenger.Message(MessageIds.ConverterInitFailed).Text(ex.Message & vbNewLine & ex.StackTrace))
        End Try
        ' Only reached when no exception was thrown, so a failed Init leaves _isInitialized False
        ' and later Save calls do nothing.
        _isInitialized = True
    End Sub

    ''' <summary>
    ''' Built on first access from the message file in the program directory. A missing file raises
    ''' an ApplicationException on every access, because s_messenger is assigned only when the file
    ''' exists.
    ''' </summary>
    Friend Shared ReadOnly Property Messenger As ixnoviaUniversal.Messenger
        Get
            If s_messenger Is Nothing Then
                s_messenger = New ixnoviaUniversal.Messenger()
                Dim messageFilePath As String = My.Application.Info.DirectoryPath & "\" & Converter.MESSAGESFILENAME
                If Not File.Exists(messageFilePath) Then Throw New ApplicationException("Meldungsdatei " & messageFilePath & " existiert nicht.")
                Try
                    s_messenger.LoadMessageFile(messageFilePath)
                Catch ex As Exception
                    Throw New ApplicationException("Laden der Meldungsdatei " & messageFilePath & " hat nicht funktioniert.")
                End Try
            End If
            Return s_messenger
        End Get
    End Property

    ''' <summary>
    ''' Created on first access and kept for the converter's lifetime. After Dispose it returns
    ''' Nothing.
    ''' </summary>
    Friend ReadOnly Property GeneralSettings As GeneralSettings
        Get
            If Not _disposedValue AndAlso _generalSettings Is Nothing Then _generalSettings = New GeneralSettings(Me)
            Return _generalSettings
        End Get
    End Property
    Friend ReadOnly Property GlobalBookingRules As GlobalBookingRules
        Get
            ' Built from the DataSet and ParserManager as they are on first access, so it needs
            ' Init to have run before it is read.
            If Not _disposedValue AndAlso _globalBookingRules Is Nothing Then _globalBookingRules = New GlobalBookingRules(DataSet, ParserManager)
            Return _globalBookingRules
        End Get
    End Property
    ''' <summary>
    ''' Nothing when no mandate is open: before the first CreateNewSession, after DeleteMandate, and
    ''' after LoadSettings.
    ''' </summary>
    Friend ReadOnly Property Session As Session
        Get
            Return _currentSession
        End Get
    End Property
    Friend ReadOnly Property Licencer As Licencer
        Get
            ' Also created on demand by AddMandate and the Send...Metric methods, which all go
            ' through this property.
            If Not _disposedValue AndAlso _licencer Is Nothing Then _licencer = New Licencer(Me)
            Return _licencer
        End Get
    End Property
    ''' <summary>
    ''' Reads from the xmlDBManager, so reading it before Init or after Dispose fails because the
    ''' manager is Nothing.
    ''' </summary>
    Friend ReadOnly Property DataBaseCreated As Boolean
        Get
            Return _xmlDBManager.DataBaseCreated
        End Get
    End Property
    Friend ReadOnly Property ParserManager As Global.EM3.V2.InvoiceFormats.InvoiceParserManager
        Get
            Return _invoiceParserManager
        End Get
    End Property
    Friend ReadOnly Property FirstMandateAutoLoad As Boolean
        Get
            Return _firstMandateAutoLoad
        End Get
    End Property

    Friend ReadOnly Property IsInDevelopMode As Boolean
        Get
            Return _IsInDevelopMode
        End Get
    End Property
    Friend Property DontDeleteFtpData As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>
    ''' The same instance that Init handed to the xmlDBManager, so row changes made through it are
    ''' written by Save.
    ''' </summary>
    Friend ReadOnly Property DataSet As DataBase
        Get
            Return _dataSet
        End Get
    End Property

    Friend ReadOnly Property DataPath As String
        Get
            Return _xmlDBManager.DataPath
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new, detached table from the scope list and returns it sorted by Entry.
    ''' Editing the view never changes the database.
    ''' </summary>
    Friend ReadOnly Property ScopeSelectionListView As DataView
        Get
            Dim tabSelectionList As New DataTable
            tabSelectionList.Columns.Add("ScopeID", GetType(Integer))
            tabSelectionList.Columns.Add("Entry", GetType(String))
            For Each currentRow As DataBase.tabScopeListRow In _dataSet.tabScopeList.Rows
                Dim newRow As DataRow = tabSelectionList.NewRow()
                newRow("ScopeID") = currentRow.ScopeID
                newRow("Entry") = currentRow.ScopeName
                tabSelectionList.Rows.Add(newRow)
            Next
            tabSelectionList.AcceptChanges()
            Return New DataView(tabSelectionList, "", "Entry", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' The view lists every mandate except the MANDATEIDNONE row, each labelled "Name (No)", for
    ''' example "Muster (4)". It is sorted by that label, not by number, so "B (1)" comes after "A
    ''' (9)".
    ''' </summary>
    Friend ReadOnly Property MandateSelectionListView As DataView
        Get
            Dim tabSelectionList As New DataTable
            tabSelectionList.Columns.Add("MandateID", GetType(Integer))
            tabSelectionList.Columns.Add("Entry", GetType(String))
            For Each currentRow As DataBase.tabMandateListRow In _dataSet.tabMandateList.Rows
                If currentRow.MandateID <> Converter.MANDATEIDNONE Then
                    Dim newRow As DataRow = tabSelectionList.NewRow()
                    newRow("MandateID") = currentRow.MandateID
                    newRow("Entry") = currentRow.MandateName & " (" & currentRow.MandateNo.ToString() & ")"
                    tabSelectionList.Rows.Add(newRow)
                End If
            Next
            tabSelectionList.AcceptChanges()
            Return New DataView(tabSelectionList, "", "Entry", DataViewRowState.CurrentRows)
        End Get
    End Property

    ''' <summary>
    ''' AcceptChanges runs first so rows marked as deleted are removed and not counted.
    ''' </summary>
    Friend ReadOnly Property HasMandates As Boolean
        Get
            Dim returnValue As Boolean = False
            Me.DataSet.tabMandateList.AcceptChanges()
            If Me.DataSet.tabMandateList.Count > 0 Then
                returnValue = True
            End If
            Return returnValue
        End Get
    End Property

#End Region

#Region "Methods"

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


    ''' <summary>
    ''' The next mandate number is the highest existing MandateNo plus one; for example, numbers 3
    ''' and 7 give 8. The ID itself comes from the licence web service, not from the local table.
    ''' The database is saved straight away so the new mandate is kept.
    ''' </summary>
    Friend Function AddMandate() As Integer
        Dim maxMandateNo As Integer = 1
        Try
            ' On an empty table, Max returns DBNull and CInt raises InvalidCastException. The
            ' catch below then keeps the starting value of 1.
            maxMandateNo = CInt(_dataSet.tabMandateList.Compute("Max(MandateNo)", ""))
            maxMandateNo += 1
        Catch ex As Exception
            ' Only the empty-table cast failure is absorbed here; any other error is passed on.
            If Not TypeOf ex Is InvalidCastException Then Throw
        End Try

        Dim newMandateRow As DataBase.tabMandateListRow = _dataSet.tabMandateList.NewtabMandateListRow()
        newMandateRow.MandateID = Me.Licencer.WebServices(False).GetNewMandateID()
        newMandateRow.MandateName = "Neuer Mandant"
        newMandateRow.MandateNo = maxMandateNo
        _dataSet.tabMandateList.AddtabMandateListRow(newMandateRow)
        _dataSet.tabMandateList.AcceptChanges()
        Save(False, False)
        Return newMandateRow.MandateID
    End Function

    ''' <summary>
    ''' Does nothing without an open session. The session deletes its own data and is disposed
    ''' before its row leaves the mandate list. The change is in memory only until the next Save.
    ''' </summary>
    Friend Sub DeleteMandate()
        If _currentSession Is Nothing Then Exit Sub
        Dim mandateID As Integer = _currentSession.MandateID
        _currentSession.DeleteDataSet()
        _currentSession.Dispose()
        _currentSession = Nothing
        ' Forces a collection after disposing the session, before the mandate row is removed.
        GC.Collect()
        Me.DataSet.tabMandateList.FindByMandateID(mandateID).Delete()
        Me.DataSet.tabMandateList.AcceptChanges()

        _currentSession = Nothing
    End Sub
    ''' <summary>
    ''' The converter's data is saved before the switch. The new session is built while the old one
    ''' still exists; only once construction succeeds is the old session saved, unhooked and
    ''' disposed. A user abort or a locked mandate leaves the previous session open and the call
    ''' returns normally. Any other error disposes both sessions and rethrows.
    ''' </summary>
    Friend Sub CreateNewSession(mandateID As Integer)
        Dim newSession As Session = Nothing
        ' The flag stays True only when no session is open yet, so only the first session opened
        ' is marked as the start mandate.
        Dim isStartMandate As Boolean = True
        Try
            Save(False, False)
            If Me.Session IsNot Nothing Then
                ' Progress forms of the outgoing session are turned off, so it shows none while it
                ' is saved and disposed below.
                Me.Session.EnableProgressForms = False
                isStartMandate = False
            End If
            newSession = New Session(Me, GetCommandLinePath(), mandateID, isStartMandate)
            If Me.Session IsNot Nothing Then
                ' The handler comes off before dispose so the old session can no longer update the
                ' mandate list.
                RemoveHandler Me.Session.MandateSettingsChanged, AddressOf _Session_MandateSettingsChanged
                _currentSession.Save(False)
                _currentSession.Dispose()
                _currentSession = Nothing
            End If
            _currentSession = newSession
            AddHandler Me.Session.MandateSettingsChanged, AddressOf _Session_MandateSettingsChanged
            ' Progress forms are turned on only after the switch has finished.
            Me.Session.EnableProgressForms = True
        Catch ex As Exception
            ' The partly built session is disposed so it holds no resources. _currentSession still
            ' points at the previous session at this point.
            If newSession IsNot Nothing Then
                newSession.EnableProgressForms = False
                newSession.Dispose()
                newSession = Nothing
            End If
            Dim isAbortOrLockedMandate As Boolean = False
            If TypeOf ex Is ixnoviaUniversal.xmlDBManager.UserAbortedException Then
                isAbortOrLockedMandate = True
            End If
            If TypeOf ex Is MandateLockedException Then
                isAbortOrLockedMandate = True
            End If
            ' For errors other than abort or lock, the previous session is closed too, so the
            ' caller is left with no open session.
            If Not isAbortOrLockedMandate Then
                If _currentSession IsNot Nothing Then
                    _currentSession.Dispose()
                    _currentSession = Nothing
                End If
                Throw
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Saves and closes the current session without opening another, leaving Session as Nothing.
    ''' Without a session it does nothing.
    ''' </summary>
    Friend Sub LoadSettings()
        Try
            If Me.Session IsNot Nothing Then
                RemoveHandler Me.Session.MandateSettingsChanged, AddressOf _Session_MandateSettingsChanged
                _currentSession.Save(False)
                _currentSession.Dispose()
                _currentSession = Nothing
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies the new number and name into the current mandate's row, then passes them on to the
    ''' converter's own listeners. It needs the current session's MandateID to exist in the mandate
    ''' list.
    ''' </summary>
    Private Sub _Session_MandateSettingsChanged(sender As Object, e As SettingsChangedEventArgs)
        Dim mandateRow As DataBase.tabMandateListRow = Me.DataSet.tabMandateList.FindByMandateID(_currentSession.MandateID)
        mandateRow.MandateNo = e.No
        mandateRow.MandateName = e.Name
        mandateRow.AcceptChanges()
        RaiseEvent MandateSettingsChanged(Me, New SettingsChangedEventArgs(e.No, e.Name))
    End Sub

    'Die routine nimmt an, dass die fehlermeldung nicht unterdrückt wurde und dass es sich um eine anwendung und nicht eine dll handelt
    Public Sub EM3_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        Dim logeintrag As Boolean = True
        Dim ex As Exception = Nothing
        ' Without an exception object nothing is logged, and ex stays Nothing for the terminating
        ' branch below.
        If e Is Nothing OrElse e.ExceptionObject Is Nothing Then logeintrag = False

        If logeintrag Then
            ex = CType(e.ExceptionObject, Exception)
            Const FNAME As String = EM3EXLOGFILENAME
            Dim logFilePath As String = My.Application.Info.DirectoryPath & "\" & FNAME
            ' The log is written with code page 1252, a single-byte Windows encoding, so German
            ' umlauts in messages are kept.
            Dim eEncoding As Text.Encoding = System.Text.Encoding.GetEncoding(1252)
            Dim sw As StreamWriter = Nothing

            Try
                ' A log larger than 10485760 bytes (10 MiB) is deleted first, so the file grows
                ' only to about that size before it starts again.
                If File.Exists(logFilePath) AndAlso New FileInfo(logFilePath).Length > 10485760 Then
                    File.Delete(logFilePath)
                End If
                ' The True argument opens the file for appending, so each new entry goes after the
                ' earlier ones.
                sw = New StreamWriter(logFilePath, True, eEncoding)
                sw.WriteLine("Unhandled Exception " & Format(Now, "dd.MM.yyyy"))
                sw.WriteLine("User " & My.User.Name)

                If Not ex Is Nothing Then
                    If Not ex.Message Is Nothing Then
                        sw.WriteLine("Message:" & ex.Message)
                        sw.WriteLine()
                    End If
                    If Not ex.Source Is Nothing Then
                        sw.WriteLine("Source:" & ex.Source.ToString())
                        sw.WriteLine()
                    End If
                    If Not ex.StackTrace Is Nothing Then
                        sw.WriteLine("Stacktrace:" & ex.StackTrace.ToString())
                        sw.WriteLine()
                    End If
                    ' The dashed line separates this entry from the next one in the same file.
                    sw.WriteLine("------------------------------------------------------------------------------------------------------------------------")
                End If

                If Not sw Is Nothing Then
                    sw.Close()
                    sw.Dispose()
                End If

            Catch exx As Exception
                If Not sw Is Nothing Then
                    sw.Close()
                    sw.Dispose()
                End If
                ' A failure to write the log is reported to the user and not rethrown, so the
                ' handler itself never raises a new exception.
                MsgBox("Logileeintrag für die unhandled Exception konnte nicht geschrieben werden!", MsgBoxStyle.Critical)
            End Try
        End If

        ' IsTerminating is True when the runtime will end the process after this handler returns.
        ' This is the last chance to save.
        If e.IsTerminating Then
            MsgBox("Schwerer Ausnahmefehler." & vbNewLine & "Das Programm muss beendet werden. " & vbNewLine & "Bitte verständigen Sie die ixnovia-Kundenbetreuung." & vbNewLine & vbNewLine & "Details:" & vbNewLine & ex.ToString(), MsgBoxStyle.Critical, "Fehler")
            ' After an access violation no save is tried. Otherwise Save runs with emergency and
            ' closing flags set, writing both the converter data and the open session.
            If TypeOf ex IsNot AccessViolationException Then
                Save(True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the invoice format table in step with the loaded parsers. An unknown parser ID gets a
    ''' new row with default settings. An existing single row gets its ID, description and
    ''' valid-from date refreshed. Rows for parsers that are no longer loaded stay untouched.
    ''' </summary>
    Public Sub LoadInvoiceFormats()
        ' A default Date is the no-date value. A parser whose ValidFrom equals it gets an empty
        ' ValidFrom string instead of a formatted date.
        Dim zeroDate As New Date()
        For Each currentInvoiceFormat As Global.EM3.V2.InvoiceFormats.IInvoiceParser In ParserManager.AvailableParsers
            ' The match list is built before any row is added, so a new parser gives Count = 0
            ' here and the Select below does nothing for it.
            Dim possibleFormatRows As List(Of DataBase.tabInvoiceFormatsRow) = DataSet.tabInvoiceFormats.Where(Function(currentRow) currentRow.InvoiceFormatIxnoviaID = currentInvoiceFormat.InvoiceTypeId).ToList
            If possibleFormatRows Is Nothing OrElse possibleFormatRows.Count = 0 Then
                Dim newFormatRow As DataBase.tabInvoiceFormatsRow = DataSet.tabInvoiceFormats.NewtabInvoiceFormatsRow
                With newFormatRow
                    .InvoiceFormatIxnoviaID = currentInvoiceFormat.InvoiceTypeId
                    .Description = currentInvoiceFormat.InvoiceTypeName
                    If currentInvoiceFormat.ValidFrom.Date = zeroDate Then
                        .ValidFrom = ""
                    Else
                        .ValidFrom = Format(currentInvoiceFormat.ValidFrom, "dd.MM.yyyy")
                    End If
                    ' New formats start with bookings merged and voucher numbers trimmed with the
                    ' FiveLeft mode. Once the row exists, these two settings are never overwritten
                    ' by the refresh below.
                    .MergeBookings = True
                    .VoucherNoTrimMode = Universal.VoucherNoTrimModes.FiveLeft
                End With
                DataSet.tabInvoiceFormats.Rows.Add(newFormatRow)
                ' AcceptChanges right away marks the new and refreshed rows as unchanged, so they
                ' are not reported as pending edits.
                newFormatRow.AcceptChanges()
            End If
            'Wenn der Name oder die gültig von nicht übereinstimmen, werden die Namen aktualisiert (dies dürfen nicht direkt übereinstimmen) 
            If possibleFormatRows IsNot Nothing Then
                Select Case possibleFormatRows.Count
                    ' Example: a parser whose ValidFrom is the 15th of March 2024 is stored as
                    ' "15.03.2024"; a parser with the default date is stored as "".
                    Case 1
                        With possibleFormatRows(0)
                            .InvoiceFormatIxnoviaID = currentInvoiceFormat.InvoiceTypeId
                            .Description = currentInvoiceFormat.InvoiceTypeName
                            If currentInvoiceFormat.ValidFrom.Date = zeroDate Then
                                .ValidFrom = ""
                            Else
                                .ValidFrom = Format(currentInvoiceFormat.ValidFrom, "dd.MM.yyyy")
                            End If
                            .AcceptChanges()
                        End With
                    ' Exactly two rows for one parser ID stop the sync with an
                    ' ApplicationException that names the ID.
                    Case 2
                        Throw New ApplicationException("Für das Rechnungsformat mit der ixnoviaID '" & currentInvoiceFormat.InvoiceTypeId.ToString & "' gibt es mehrere Einträge in der tabInvoiceFormats.")
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Called by the xmlDBManager to fill a new database. It writes the required version, the two
    ''' scope entries, one general-settings row with default values and the fixed code list.
    ''' Everything works on the dataset passed in, because the local _dataSet hides the field of the
    ''' same name.
    ''' </summary>
    Friend Sub CreateDatabase(dataSetToFill As DataSet)
        ' The parameter is cast to the typed DataBase so its typed tables can be used.
        Dim _dataSet As DataBase = dataSetToFill

        With _dataSet.tabDataBaseVersion
            .Clear()
            .AddtabDataBaseVersionRow(REQUIREDDATABASEVERSION)
            .AcceptChanges()
        End With

        With _dataSet.tabScopeList
            .Clear()
            ' The scope IDs come from the Scope enumeration, so they match the values used
            ' elsewhere through that enumeration.
            .AddtabScopeListRow(CInt(Scope.Einstellungen), "Einstellungen")
            .AddtabScopeListRow(CInt(Scope.Mandant), "Mandanten")
        End With

        With _dataSet.tabGeneralSettings
            .Clear()
            ' The password-like field is stored through Universal.Encrypt and not as plain text.
            .AddtabGeneralSettingsRow("", "", 0, "", Universal.Encrypt("leer"), 3000, 3)
        End With


        With _dataSet.tabDatev_L_L_Codes
            Dim zeroDate As New Date()
            ' The two negative codes come first as selection entries. The other entries carry
            ' either the no-date value or a start date.
            .AddtabDatev_L_L_CodesRow(-2, zeroDate, "wie eingestellt")
            .AddtabDatev_L_L_CodesRow(-1, zeroDate, "Keine")
            .AddtabDatev_L_L_CodesRow(1, zeroDate, "Bezogene Leistungen von im Ausland ansässigem Unternehmer (Nr. 1)")
            .AddtabDatev_L_L_CodesRow(2, zeroDate, "Lieferung sicherungsübereigneter Gegenstände (Nr. 2)")
            .AddtabDatev_L_L_CodesRow(3, zeroDate, "Umsätze, die unter das Grunderwerbsteuergesetz fallen (Nr. 3)")
            .AddtabDatev_L_L_CodesRow(4, zeroDate, "Bauleistungen eines im Inland anssässigen Unternehmers (Nr. 4)")
            .AddtabDatev_L_L_CodesRow(5, zeroDate, "Lieferungen von Gas und Elektrizität von im Ausland ansässigem Unternehmer (Nr. 5)")
            .AddtabDatev_L_L_CodesRow(7, Convert.ToDateTime("01.01.2010"), "Im Inland steuerpflichtige sonstige Leistungen von im übrigen Gemeinschaftsgebiet" & vbCrLf & "                                      ansässigem Unternehmer.")
            .AddtabDatev_L_L_CodesRow(8, Convert.ToDateTime("01.07.2010"), "Treibhausgasemissionszertifikate (Nr. 6)")
            .AddtabDatev_L_L_CodesRow(9, Convert.ToDateTime("01.01.2011"), "Altmetall/Schrott/Plastikabfälle o. Ähnliches (Nr. 7)")
            .AddtabDatev_L_L_CodesRow(10, Convert.ToDateTime("01.01.2011"), "Gebäudereinigung (Nr. 8)")
            .AddtabDatev_L_L_CodesRow(11, Convert.ToDateTime("01.01.2011"), "Lieferungen von Gold (Nr. 9)")
            .AddtabDatev_L_L_CodesRow(12, Convert.ToDateTime("01.07.2011"), "Lieferungen von Mobilfunkgeräten sowie von integrierten Schaltkreisen (Nr. 10)")
            .AcceptChanges()
        End With

        ' Accepting every change marks the new content as the saved state of the new database.
        _dataSet.AcceptChanges()
    End Sub


    ''' <summary>
    ''' Update callback for the xmlDBManager. It hands the file name and both version strings to
    ''' EM3Updater and returns whether the update succeeded, then forces a collection.
    ''' </summary>
    Private Function UpdateDataBase(datasetFileName As String, currentDataBaseVersion As String, requiredDataBaseVersion As String) As Boolean
        Dim isUpdated As Boolean = False
        Dim eUpdater As New EM3Updater(Me)
        isUpdated = eUpdater.Update(datasetFileName, currentDataBaseVersion, requiredDataBaseVersion)
        If eUpdater IsNot Nothing Then
            GC.Collect()
        End If
        Return isUpdated
    End Function

    ''' <summary>
    ''' Writes the converter database and then, when one is open, the current session. Nothing is
    ''' written while the manager is missing or read-only, or before Init has finished. The
    ''' emergency flag is passed through to both writes.
    ''' </summary>
    Friend Sub Save(emergency As Boolean, applicationIsClosing As Boolean)
        Dim doSave As Boolean = True
        If _xmlDBManager Is Nothing Then doSave = False
        If doSave AndAlso _xmlDBManager.IsReadonly Then doSave = False
        If Not _isInitialized Then doSave = False
        If doSave Then
            Dim currentMandateID As Integer = MANDATEIDNONE
            If Me.Session IsNot Nothing Then
                currentMandateID = Me.Session.MandateID
            End If
            _xmlDBManager.Save(emergency)
            ' The session is saved here on every call whenever one is open.
            If Me.Session IsNot Nothing Then
                'Session immer abspeichern (autoDataSave also egal)
                Session.Save(emergency)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the argument after "/DATAPATH", matched without regard to case, or "" if there is
    ''' none. Example: "EM3.exe /datapath D:\Daten" gives "D:\Daten". If "/DATAPATH" is the last
    ''' argument, the length check fails and "" is returned.
    ''' </summary>
    Private Function GetCommandLinePath() As String
        Dim parameters As String() = Environment.GetCommandLineArgs()
        Dim pathFromCommandLine As String = ""
        Dim datapathIndex As Integer = Array.FindIndex(parameters, Function(item) item.ToUpper = "/DATAPATH")
        If datapathIndex > -1 And parameters.Length > (datapathIndex + 1) Then
            pathFromCommandLine = parameters(datapathIndex + 1)
        End If
        Return pathFromCommandLine
    End Function

#Region "Metrics"
    ''' <summary>
    ''' Adds count to the format counter, tagged with customer number, format ID, format name and
    ''' program version.
    ''' </summary>
    Friend Sub SendInvoiceFormatMetric(count As Long, formatId As Integer, formatName As String)
        _formatCounter.Add(count, {
                                New KeyValuePair(Of String, Object)("Customer", Licencer.CustomerNo),
                                New KeyValuePair(Of String, Object)("FormatId", formatId),
                                New KeyValuePair(Of String, Object)("Format", formatName),
                                New KeyValuePair(Of String, Object)("Version", ProgramVersion)
                                 }
                           )
    End Sub
    ''' <summary>
    ''' Counts one import error per call, with the same tags as the format counter.
    ''' </summary>
    Friend Sub SendImportErrorMetric(formatId As Integer, formatName As String)
        _importErrorCounter.Add(1, {
                                New KeyValuePair(Of String, Object)("Customer", Licencer.CustomerNo),
                                New KeyValuePair(Of String, Object)("FormatId", formatId),
                                New KeyValuePair(Of String, Object)("Format", formatName),
                                New KeyValuePair(Of String, Object)("Version", ProgramVersion)
                                 }
                           )
    End Sub
    ''' <summary>
    ''' Uses the overload with three tags: customer, format name and version, without a format ID.
    ''' </summary>
    Friend Sub SendExportFormatMetric(count As Long, formatName As String)
        _exportFormatCounter.Add(count, New KeyValuePair(Of String, Object)("Customer", Licencer.CustomerNo),
                                New KeyValuePair(Of String, Object)("Format", formatName),
                                New KeyValuePair(Of String, Object)("Version", ProgramVersion)
                           )
    End Sub
    ''' <summary>
    ''' The correction value is added as given, tagged with mandate, data type, year and month, so
    ''' it can be summed per billing period.
    ''' </summary>
    Friend Sub SendBillingCorrectionMetric(correction As Long, mandateID As Integer, dataType As Integer, year As Integer, month As Integer)
        _billingCorrectionCounter.Add(correction, {
                                New KeyValuePair(Of String, Object)("Customer", Licencer.CustomerNo),
                                New KeyValuePair(Of String, Object)("MandateId", mandateID),
                                New KeyValuePair(Of String, Object)("WebObjectId", dataType),
                                New KeyValuePair(Of String, Object)("Year", year),
                                New KeyValuePair(Of String, Object)("Month", month),
                                New KeyValuePair(Of String, Object)("Version", ProgramVersion)
                                 }
                           )
    End Sub

#End Region
#End Region
    ''' <summary>
    ''' Returns the version constant the database must have, not the version read from the loaded
    ''' file.
    ''' </summary>
    Public ReadOnly Property DataBaseVersion As String
        Get
            Return REQUIREDDATABASEVERSION
        End Get
    End Property
    Public ReadOnly Property ProductName As String
        Get
            Return "EM3"
        End Get
    End Property

    Public ReadOnly Property ProgramVersion As String
        Get
            Return My.Application.Info.Version.ToString()
        End Get
    End Property
    Public ReadOnly Property ProgramVersionMajor As String
        Get
            Return $"{My.Application.Info.Version.Major}.{My.Application.Info.Version.Minor}.{My.Application.Info.Version.Build}"
        End Get
    End Property

    Public ReadOnly Property SerialNo As String
        Get
            Return "020150"
        End Get
    End Property

    Private _IsInDevelopMode As Boolean = True

    ''' <summary>
    ''' Closes the xmlDBManager and disposes the open session, then releases the lazily created
    ''' helpers so their properties return Nothing afterwards. _disposedValue is set even when
    ''' disposing is False, so any later call does nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposedValue Then
            If disposing Then
                If _xmlDBManager IsNot Nothing Then
                    _xmlDBManager.Close()
                    _xmlDBManager = Nothing
                End If
                If Not _currentSession Is Nothing Then _currentSession.Dispose()
                _currentSession = Nothing
                If Not _globalBookingRules Is Nothing Then
                    _globalBookingRules = Nothing
                End If
                If Not _generalSettings Is Nothing Then
                    _generalSettings = Nothing
                End If
                If Not _licencer Is Nothing Then
                    _licencer = Nothing
                End If
            End If
        End If
        _disposedValue = True
    End Sub
    ''' <summary>
    ''' Runs the full cleanup and tells the garbage collector not to call a finalizer for this
    ''' object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in der Methode "Dispose(disposing As Boolean)" ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
