''' <summary>
''' 005 the program's core: its XML data base (ixnoviaUniversal.xmlDBManager), the numbered messages, the validators,
''' its own encryption, the start on a new data folder with a new and a deleted mandate, the licence check and the data
''' base update. The program reads its files from its own folder (My.Application.Info.DirectoryPath, the entry
''' assembly's folder), so its scenarios run in an AppDomain based on the test folder, where EM3.exe lies. Windows need
''' a display: ProgramScenarios uses the one of DISPLAY or starts Xvfb.
''' </summary>
Public Class ProgramCoreTests

    Private Shared Function NewFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "em3-core-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>A small data set like the program's: a version table and one data table.</summary>
    Private Shared Function NewDataSet() As DataSet
        Dim data As New DataSet("TestDataBase")
        data.Tables.Add("tabDataBaseVersion").Columns.Add("Version", GetType(String))
        Dim items As DataTable = data.Tables.Add("tabItems")
        items.Columns.Add("ID", GetType(Integer))
        items.Columns.Add("Name", GetType(String))
        Return data
    End Function

    Private Shared Function NewManager(folder As String, data As DataSet, version As String,
                                      Optional update As ixnoviaUniversal.xmlDBManager.UpdateDataBaseCallback = Nothing) As ixnoviaUniversal.xmlDBManager
        Return New ixnoviaUniversal.xmlDBManager("", "", folder, data, "Test.XML", version, "EM3-DataLock.XML",
                                                 Sub(ds) ds.Tables("tabDataBaseVersion").Rows.Add(version), update) With {.EnableProgressForms = False}
    End Function

    <Xunit.Fact>
    Public Sub DataBaseIsCreatedSavedLoadedAndBackedUp()
        Dim folder As String = NewFolder()
        Dim first As DataSet = NewDataSet()
        Dim manager = NewManager(folder, first, "26.6.1")
        manager.Load()
        Xunit.Assert.True(manager.DataBaseCreated)
        first.Tables("tabItems").Rows.Add(1, "Bäko")
        manager.Save(False)
        manager.AutoBackupFileName = "Test_SIC.XML"
        manager.AutoBackUp()
        manager.Close()

        Dim second As DataSet = NewDataSet()
        Dim reopened = NewManager(folder, second, "26.6.1")
        reopened.Load()
        Xunit.Assert.False(reopened.DataBaseCreated)
        Xunit.Assert.Equal("Bäko", second.Tables("tabItems").Rows(0)("Name"))
        Dim backup As New DataSet()
        backup.ReadXml(IO.Path.Combine(folder, "Test_SIC.XML"))
        Xunit.Assert.Equal("Bäko", backup.Tables("tabItems").Rows(0)("Name"))
        reopened.Close()
    End Sub

    <Xunit.Fact>
    Public Sub DataBaseLockedByAnotherUserIsRefusedOrOpenedReadOnly()
        Dim folder As String = NewFolder()
        Dim creator = NewManager(folder, NewDataSet(), "26.6.1")
        creator.Load()
        creator.Close()
        Xunit.Assert.False(IO.File.Exists(IO.Path.Combine(folder, "EM3-DataLock.XML")))
        IO.File.WriteAllText(IO.Path.Combine(folder, "EM3-DataLock.XML"), folder & "\Test.XML;OTHER-PC;anderer" & vbCrLf)

        Dim refused = NewManager(folder, NewDataSet(), "26.6.1")
        refused.LoadWhenLocked = False
        Xunit.Assert.Throws(Of ixnoviaUniversal.xmlDBManager.DataBaseIsLockedException)(Sub() refused.Load())

        Dim data As DataSet = NewDataSet()
        Dim readOnlyManager = NewManager(folder, data, "26.6.1")
        readOnlyManager.ThrowExceptionWhenLocked = False
        readOnlyManager.LoadWhenLocked = True
        readOnlyManager.Load()
        Xunit.Assert.True(readOnlyManager.IsReadonly)
        data.Tables("tabItems").Rows.Add(2, "nicht gespeichert")
        readOnlyManager.Save(False)
        Dim onDisk As New DataSet()
        onDisk.ReadXml(IO.Path.Combine(folder, "Test.XML"))
        Xunit.Assert.Null(onDisk.Tables("tabItems"))
    End Sub

    <Xunit.Fact>
    Public Sub DataBaseOfAnotherVersionGoesThroughTheUpdateCallback()
        Dim folder As String = NewFolder()
        Dim creator = NewManager(folder, NewDataSet(), "26.3.2")
        creator.Load()
        creator.Close()

        Dim called As String = ""
        Dim updater = NewManager(folder, NewDataSet(), "26.6.1",
                                 Function(fileName, current, required)
                                     called = current & "->" & required
                                     Dim stored As New DataSet()
                                     stored.ReadXml(fileName)
                                     stored.Tables("tabDataBaseVersion").Rows(0)("Version") = required
                                     stored.WriteXml(fileName)
                                     Return True
                                 End Function)
        updater.Load()
        Xunit.Assert.Equal("26.3.2->26.6.1", called)

        Dim refusing = NewManager(NewFolderWithVersion("25.10.1"), NewDataSet(), "26.6.1", Function(fileName, current, required) False)
        Xunit.Assert.Throws(Of ixnoviaUniversal.xmlDBManager.DataBaseUpdateException)(Sub() refusing.Load())
    End Sub

    Private Shared Function NewFolderWithVersion(version As String) As String
        Dim folder As String = NewFolder()
        Dim creator = NewManager(folder, NewDataSet(), version)
        creator.Load()
        creator.Close()
        Return folder
    End Function

    <Xunit.Fact>
    Public Sub MessagesFillInTheirArgumentsAndNameAMissingId()
        Dim file As String = IO.Path.Combine(NewFolder(), "Msgs.xml")
        IO.File.WriteAllText(file, "<Messages><Message ID=""12"" Icon=""Exclamation"" Buttons=""OK"">Der Mandant {0} {1} ist gesperrt.</Message></Messages>")
        Dim messenger As New ixnoviaUniversal.Messenger()
        messenger.LoadMessageFile(file)
        Xunit.Assert.Equal("Der Mandant 7 Filiale Nord ist gesperrt.", messenger.Message(12).Text("7", "Filiale Nord"))
        Xunit.Assert.Equal("Der Mandant 7 Filiale Nord ist gesperrt.", messenger.Message(12).Text(New String() {"7", "Filiale Nord"}))
        Dim missing As String = messenger.Message(99).Text("Einzelheit")
        Xunit.Assert.Contains("99", missing)
        Xunit.Assert.Contains("Einzelheit", missing)
    End Sub

    <Xunit.Fact>
    Public Sub ShippedMessageFileHoldsTheStartMessages()
        Dim messenger As New ixnoviaUniversal.Messenger()
        messenger.LoadMessageFile(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ProgramCoreTests).Assembly.Location), "EM3-Msgs.xml"))
        Xunit.Assert.Contains("neue", messenger.Message(9).Text())
        Xunit.Assert.Contains("4711", messenger.Message(105).Text("4711"))
        Xunit.Assert.Contains("26.6.1", messenger.Message(EM3App.MessageIds.ConverterInitDataBaseErrorWhileUpdating).Text("26.6.1"))
    End Sub

    <Xunit.Fact>
    Public Sub IntegerValidatorChecksBoundsZeroAndEmpty()
        Dim port As New ixnoviaUniversal.Validators.IntegerValidator("Port") With {.LowerBound = 0, .UpperBound = 9999, .ZeroAllowed = True, .EmptyAllowed = False}
        Xunit.Assert.True(port.Validate("9999"))
        Xunit.Assert.True(port.Validate("0"))
        Xunit.Assert.False(port.Validate("10000"))
        Xunit.Assert.False(port.Validate("-1"))
        Xunit.Assert.False(port.Validate("21a"))
        Xunit.Assert.False(port.Validate(""))
        port.EmptyAllowed = True
        Xunit.Assert.True(port.Validate(" "))
        Dim account As New ixnoviaUniversal.Validators.IntegerValidator("Konto") With {.LowerBound = 0, .ZeroAllowed = False}
        Xunit.Assert.False(account.Validate("0"))
    End Sub

    <Xunit.Fact>
    Public Sub EncryptAndDecryptArePairsAndTheParameterFileDecrypts()
        Dim secret As String = "Kennwort für FTP äöü"
        Dim coded As String = EM3App.Universal.Encrypt(secret)
        Xunit.Assert.NotEqual(secret, coded)
        Xunit.Assert.NotEqual(coded, EM3App.Universal.Encrypt(secret))
        Xunit.Assert.Equal(secret, EM3App.Universal.Decrypt(coded))
        Xunit.Assert.ThrowsAny(Of Exception)(Function() EM3App.Universal.Decrypt("kein verschlüsselter Text"))

        Dim paramLines As String() = IO.File.ReadAllLines(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(ProgramCoreTests).Assembly.Location), "EM3_Param.DAT"))
        Xunit.Assert.False(String.IsNullOrEmpty(EM3App.Universal.Decrypt(paramLines(0))))
        Xunit.Assert.False(String.IsNullOrEmpty(EM3App.Universal.Decrypt(paramLines(1))))
    End Sub

    <Xunit.Fact>
    Public Sub BridgingCodesAreRejected()
        Xunit.Assert.ThrowsAny(Of Exception)(Function() Ixnovia.Strings.Stringfunctions.DecryptStringSimple("31.12.2099"))
    End Sub

    <Xunit.Fact>
    Public Sub NewDataFolderGetsItsDataBaseAMandateFromTheCentralServerAndLosesItAgain()
        Using scenarios As New ProgramScenarios()
            Dim result As String = scenarios.Run(NameOf(ProgramScenarioRunner.NewMandateAndDelete))
            Xunit.Assert.Equal("created;scopes=Einstellungen,Mandanten;formats>0;mandate=1;session=1.XML;deleted", result)
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub LicenceIsRefusedWithoutLicenceFileAndByTheCentralServer()
        Using scenarios As New ProgramScenarios()
            Dim result As String = scenarios.Run(NameOf(ProgramScenarioRunner.LicenceRefused))
            Xunit.Assert.Equal("nolicence:NoLicInfoAvailableException;damaged:LicenceFileDamagedException;unknown:UnknownCustomerException;bridging:LicenceBridgingCodeIsInvalidException", result)
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub NoAtTheLicenceQuestionEndsTheStartCleanly()
        Using scenarios As New ProgramScenarios()
            Xunit.Assert.Equal("(9),(104),(17);closed;unlocked", scenarios.Run(NameOf(ProgramScenarioRunner.LicenceQuestionAnsweredNo)))
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub QuitDisposesTheScreensOfTheTreeAndReleasesTheDataBase()
        Using scenarios As New ProgramScenarios()
            Xunit.Assert.Equal("(9),(104),(11);screens=10,disposed=10;closed;unlocked", scenarios.Run(NameOf(ProgramScenarioRunner.StartAndQuit)))
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub OlderDataBaseIsUpdatedOnStart()
        Using scenarios As New ProgramScenarios()
            Dim result As String = scenarios.Run(NameOf(ProgramScenarioRunner.UpdateOlderDataBase))
            Xunit.Assert.Equal("base=26.6.1;mandate=26.6.1;mandates=1", result)
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub OlderDataBaseOpenElsewhereIsUpdatedAfterRetry()
        Using scenarios As New ProgramScenarios()
            Dim result As String = scenarios.Run(NameOf(ProgramScenarioRunner.UpdateAfterRetry))
            Xunit.Assert.Equal("base=26.6.1;mandate=26.6.1;mandates=1;asked=(3190)", result)
        End Using
    End Sub

    <Xunit.Fact>
    Public Sub UnhandledExceptionIsWrittenToTheCrashLog()
        Using scenarios As New ProgramScenarios()
            Dim result As String = scenarios.Run(NameOf(ProgramScenarioRunner.CrashLog))
            Xunit.Assert.Equal("logged:Absturz im Test", result)
        End Using
    End Sub
End Class

''' <summary>
''' Runs program scenarios in an AppDomain based on the test folder (so My.Application.Info.DirectoryPath is the folder
''' of EM3.exe) with a display (DISPLAY, or an Xvfb started here), the central server stand-in on a new folder and the
''' data folder given through the registry key the program reads without /DATAPATH.
''' </summary>
Public NotInheritable Class ProgramScenarios
    Implements IDisposable

    Private ReadOnly _domain As AppDomain
    Private ReadOnly _registryLock As IO.FileStream

    Public Sub New()
        ' The data folder goes through the user's registry, which all test runs on this machine share: one
        ' ProgramScenarios at a time (a lock on a file of the temporary folder, held until Dispose).
        _registryLock = New IO.FileStream(IO.Path.Combine(IO.Path.GetTempPath(), "em3-program-scenarios.lock"), IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
        Dim waitUntil As Date = Now.AddMinutes(10)
        Do
            Try
                _registryLock.Lock(0, 1)
                Exit Do
            Catch ex As IO.IOException When Now < waitUntil
                Threading.Thread.Sleep(200)
            End Try
        Loop
        ' The display must not change during the test run (the native drawing library stays bound to the first one).
        ScreensScenarios.UseOneDisplay()
        Environment.SetEnvironmentVariable("EM3_CENTRALSERVER_FOLDER", IO.Path.Combine(IO.Path.GetTempPath(), "em3-central-" & Guid.NewGuid().ToString("N")))
        Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(GetType(ProgramScenarios).Assembly.Location)}
        _domain = AppDomain.CreateDomain("EM3-" & Guid.NewGuid().ToString("N"), Nothing, setup)
    End Sub

    Public Function Run(scenario As String) As String
        Dim runner = DirectCast(_domain.CreateInstanceAndUnwrap(GetType(ProgramScenarioRunner).Assembly.FullName, GetType(ProgramScenarioRunner).FullName), ProgramScenarioRunner)
        Return runner.Run(scenario)
    End Function

    ''' <summary>A runner of another part's scenarios, made in the program's AppDomain.</summary>
    Public Function CreateRunner(Of T As MarshalByRefObject)() As T
        Return DirectCast(_domain.CreateInstanceAndUnwrap(GetType(T).Assembly.FullName, GetType(T).FullName), T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        AppDomain.Unload(_domain)
        _registryLock.Unlock(0, 1)
        _registryLock.Dispose()
    End Sub
End Class

''' <summary>The scenarios, run inside the program's AppDomain. Each returns a short text of what it saw.</summary>
Public Class ProgramScenarioRunner
    Inherits MarshalByRefObject

    Private Const DataPathValueName As String = "DataPath"

    Public Function Run(scenario As String) As String
        Dim dataFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "em3-data-" & Guid.NewGuid().ToString("N"))
        Dim oldDataPath As Object = SetDataPath(dataFolder)
        ' A message box nobody expects would wait for ever: it is closed, so the scenario fails instead.
        Dim closer As New Threading.Thread(AddressOf CloseMessageBoxes) With {.IsBackground = True}
        closer.Start()
        Try
            Select Case scenario
                Case NameOf(NewMandateAndDelete) : Return NewMandateAndDelete(dataFolder)
                Case NameOf(LicenceRefused) : Return LicenceRefused(dataFolder)
                Case NameOf(UpdateOlderDataBase) : Return UpdateOlderDataBase(dataFolder)
                Case NameOf(UpdateAfterRetry) : Return UpdateAfterRetry(dataFolder)
                Case NameOf(CrashLog) : Return CrashLog(dataFolder)
                Case NameOf(LicenceQuestionAnsweredNo) : Return LicenceQuestionAnsweredNo(dataFolder)
                Case NameOf(StartAndQuit) : Return StartAndQuit(dataFolder)
                Case Else : Throw New ArgumentException(scenario)
            End Select
        Catch ex As Exception
            Return ex.ToString()
        Finally
            SetDataPath(oldDataPath)
        End Try
    End Function

    ''' <summary>Sets (Nothing: removes) the data folder value of the program's registry key; returns the value before.</summary>
    Friend Shared Function SetDataPath(value As Object) As Object
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(EM3App.Converter.REGISTRYPATH)
            Dim before As Object = key.GetValue(DataPathValueName)
            If value Is Nothing Then key.DeleteValue(DataPathValueName, False) Else key.SetValue(DataPathValueName, value)
            Return before
        End Using
    End Function

    ''' <summary>The program started on the data folder set, with a new mandate opened; its base folder (with Work) below folder.</summary>
    Friend Shared Function OpenNewMandate(folder As String) As EM3App.Converter
        Dim converter As New EM3App.Converter()
        converter.Init()
        converter.CreateNewSession(converter.AddMandate())
        Dim basePath As String = IO.Path.Combine(folder, "Mandant")
        IO.Directory.CreateDirectory(IO.Path.Combine(basePath, "Work"))
        converter.Session.MandateSettings.MandateSettingsRow.BasePath = basePath
        Return converter
    End Function

    ''' <summary>Start on a new data folder, new mandate (number from the central server stand-in), open it, delete it.</summary>
    Public Function NewMandateAndDelete(dataFolder As String) As String
        Dim parts As New List(Of String)
        Using converter As New EM3App.Converter()
            converter.Init()
            If converter.DataBaseCreated AndAlso IO.File.Exists(IO.Path.Combine(dataFolder, "EM3-DataBase.xml")) Then parts.Add("created")
            parts.Add("scopes=" & String.Join(",", converter.DataSet.tabScopeList.Select(Function(row) row.ScopeName)))
            If converter.DataSet.tabInvoiceFormats.Count > 0 Then parts.Add("formats>0")
            Dim mandateID As Integer = converter.AddMandate()
            parts.Add("mandate=" & mandateID.ToString)
            converter.CreateNewSession(mandateID)
            If IO.File.Exists(IO.Path.Combine(dataFolder, mandateID & ".XML")) Then parts.Add("session=" & mandateID & ".XML")
            converter.DeleteMandate()
            converter.Save(False, False)
            If converter.DataSet.tabMandateList.FindByMandateID(mandateID) Is Nothing AndAlso
               Not IO.File.Exists(IO.Path.Combine(dataFolder, mandateID & ".XML")) AndAlso
               Not IO.File.Exists(IO.Path.Combine(dataFolder, mandateID & "-InvoiceDataSet.XML")) Then parts.Add("deleted")
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>No licence file; a damaged one; a readable one the central server does not know; a bridging code.</summary>
    Public Function LicenceRefused(dataFolder As String) As String
        Dim parts As New List(Of String)
        Dim programFolder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim licenceFile As String = IO.Path.Combine(programFolder, "EM3.lic")
        Using converter As New EM3App.Converter()
            converter.Init()
            Dim licencer As EM3App.Licencer = converter.Licencer
            licencer.ReadParams()
            parts.Add("nolicence:" & ValidateError(licencer))
            Try
                IO.File.WriteAllText(licenceFile, "beschädigt" & vbCrLf)
                licencer.ReadLicfile()
                parts.Add("damaged:" & ValidateError(licencer))
                IO.File.WriteAllText(licenceFile, EM3App.Universal.Encrypt("Testkunde;4711") & vbCrLf)
                licencer.ReadLicfile()
                parts.Add("unknown:" & ValidateError(licencer))
            Finally
                IO.File.Delete(licenceFile)
            End Try
            Try
                licencer.LicenceBridgingCode = "31.12.2099"
                parts.Add("bridging:accepted")
            Catch ex As Exception
                parts.Add("bridging:" & ex.GetType().Name)
            End Try
        End Using
        Return String.Join(";", parts)
    End Function

    Private Shared Function ValidateError(licencer As EM3App.Licencer) As String
        Try
            licencer.Validate()
            Return "valid"
        Catch ex As Exception
            Return ex.GetType().Name
        End Try
    End Function

    ''' <summary>The start as the program makes it (its main window) on a new data folder, the licence question answered
    ''' with no (a message box closed, not answered with yes): message 17, the window closes by itself and the data base
    ''' lock is released.</summary>
    Public Function LicenceQuestionAnsweredNo(dataFolder As String) As String
        Dim main As New EM3App.Main()
        main.Show()
        Return WaitUntilClosed(main, dataFolder)
    End Function

    ''' <summary>The start with the licence question answered yes and the file dialog cancelled (the program goes on), the
    ''' mandates (a first one is made), its settings (not yet valid) and its import list, then "Beenden": the screens of
    ''' the tree are disposed with the main window (one left to the garbage collector fails in its Dispose on Mono, an
    ''' error box at the end) without checking the hidden settings again, and the data base lock is released.</summary>
    Public Function StartAndQuit(dataFolder As String) As String
        YesTo = "(104)"
        Dim main As New EM3App.Main()
        main.Show()
        ' The scope chosen as by the user (SelectionChangeCommitted is raised by the mouse or keys only).
        main.ToolStripComboBoxScope.SelectedIndex = 1
        main.GetType().GetMethod("_ScopeInnerComboBox_SelectionChangeCommitted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {Nothing, EventArgs.Empty})
        Dim tree = main.SplitContainer1.Panel1.Controls.OfType(Of EM3App.MainTreeView).Single()
        For Each screen In {"Allgemeine Einstellungen", "Import"}
            tree.SelectedNode = tree.Nodes(0).Nodes("Einstellungen").Nodes(screen)
        Next
        Dim screens = tree.Nodes.Cast(Of Windows.Forms.TreeNode).SelectMany(Function(node) {node}.Concat(node.Nodes.Cast(Of Windows.Forms.TreeNode).
            SelectMany(Function(child) {child}.Concat(child.Nodes.Cast(Of Windows.Forms.TreeNode))))).
            Select(Function(node) DirectCast(node.Tag, EM3App.NodeTagInfo).Form).Where(Function(form) form IsNot Nothing).ToList()
        main.ToolStripButtonQuit.PerformClick()
        Dim closed As String = WaitUntilClosed(main, dataFolder)
        Return closed.Insert(closed.IndexOf(";"c), $";screens={screens.Count},disposed={screens.Where(Function(form) form.IsDisposed).Count}")
    End Function

    ''' <summary>Pumps until the main window is gone; the messages closed, whether the window closed and the lock is released.</summary>
    Private Shared Function WaitUntilClosed(main As EM3App.Main, dataFolder As String) As String
        Dim waitUntil As Date = Now.AddSeconds(30)
        Do While Not main.IsDisposed AndAlso Now < waitUntil
            Windows.Forms.Application.DoEvents()
        Loop
        SyncLock ClosedMessages
            Return String.Join(",", ClosedMessages.Select(Function(caption) caption.Substring(caption.LastIndexOf("("c))).Distinct()) &
                   If(main.IsDisposed, ";closed", ";open") & If(IO.File.Exists(IO.Path.Combine(dataFolder, "EM3-DataLock.XML")), ";locked", ";unlocked")
        End SyncLock
    End Function

    ''' <summary>An exception nobody handles is written to EM3ExLog.txt beside the program (the handler Converter registers).</summary>
    Public Function CrashLog(dataFolder As String) As String
        Dim logFile As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EM3ExLog.txt")
        If IO.File.Exists(logFile) Then IO.File.Delete(logFile)
        Using converter As New EM3App.Converter()
            converter.EM3_UnhandledException(AppDomain.CurrentDomain, New UnhandledExceptionEventArgs(New InvalidOperationException("Absturz im Test"), False))
        End Using
        Try
            Dim text As String = IO.File.ReadAllText(logFile, System.Text.Encoding.GetEncoding(1252))
            Return If(text.Contains("Unhandled Exception") AndAlso text.Contains("Message:Absturz im Test"), "logged:Absturz im Test", text)
        Finally
            IO.File.Delete(logFile)
        End Try
    End Function

    ''' <summary>As UpdateOlderDataBase, while another user still has the mandate open: the update asks (3190), the other
    ''' user quits and Retry is answered; the update runs and the start goes on.</summary>
    Public Function UpdateAfterRetry(dataFolder As String) As String
        Dim lockFile As String = IO.Path.Combine(dataFolder, "EM3-DataLock.XML")
        RetryTo = "(3190)"
        RetryAfter = Sub() IO.File.WriteAllLines(lockFile, IO.File.ReadAllLines(lockFile).Where(Function(l) Not l.Contains("OTHER-PC")))
        Dim result As String = UpdateOlderDataBase(dataFolder, Sub(mandateFile) IO.File.WriteAllText(lockFile, mandateFile & ";OTHER-PC;anderer" & vbCrLf))
        SyncLock ClosedMessages
            Return result & ";asked=" & If(ClosedMessages.Any(Function(caption) caption.EndsWith(RetryTo)), RetryTo, "nothing")
        End SyncLock
    End Function

    ''' <summary>A data base of version 26.3.2 (with one mandate) is updated to 26.6.1 when the program starts.</summary>
    Public Function UpdateOlderDataBase(dataFolder As String, Optional beforeStart As Action(Of String) = Nothing) As String
        IO.Directory.CreateDirectory(dataFolder)
        Using converter As New EM3App.Converter()
            converter.Init()
            converter.AddMandate()
            converter.CreateNewSession(converter.DataSet.tabMandateList(0).MandateID)
            converter.LoadSettings()
        End Using
        Dim mandateFile As String = IO.Directory.GetFiles(dataFolder, "*.XML").Single(Function(f) IO.Path.GetFileName(f) Like "#*.XML" AndAlso Not f.Contains("_SIC") AndAlso Not f.Contains("Invoice"))
        SetVersion(IO.Path.Combine(dataFolder, "EM3-DataBase.xml"), "26.3.2")
        SetVersion(mandateFile, "26.3.2")
        If beforeStart IsNot Nothing Then beforeStart(mandateFile)

        Dim mandateCount As Integer
        Using converter As New EM3App.Converter()
            converter.Init()
            mandateCount = converter.DataSet.tabMandateList.Count
        End Using
        Dim result As String = "base=" & ReadVersion(IO.Path.Combine(dataFolder, "EM3-DataBase.xml")) & ";mandate=" & ReadVersion(mandateFile) &
                               ";mandates=" & mandateCount.ToString
        Return result
    End Function

    Private Shared Sub SetVersion(fileName As String, version As String)
        Dim data As New DataSet()
        data.ReadXml(fileName)
        data.Tables("tabDataBaseVersion").Rows(0)("Version") = version
        data.WriteXml(fileName)
    End Sub

    Private Shared Function ReadVersion(fileName As String) As String
        Dim data As New DataSet()
        data.ReadXml(fileName)
        Return data.Tables("tabDataBaseVersion").Rows(0)("Version").ToString
    End Function

    ''' <summary>The captions of the message boxes closed, e.g. "EM3 (17)".</summary>
    Friend Shared ReadOnly ClosedMessages As New List(Of String)
    ''' <summary>The message answered with yes, e.g. "(104)"; every other one is closed.</summary>
    Private Shared YesTo As String = "-"
    ''' <summary>The message answered with Retry, e.g. "(3190)", after RetryAfter ran (what the user waited for).</summary>
    Private Shared RetryTo As String = "-"
    Private Shared RetryAfter As Action = Nothing

    ''' <summary>Answers the message boxes a scenario shows (the update's closing message) as a user would, with OK (or yes,
    ''' see YesTo, or Retry, see RetryTo); a file dialog is cancelled.</summary>
    Friend Shared Sub CloseMessageBoxes()
        Do
            Threading.Thread.Sleep(300)
            For Each form As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                Dim box = form
                If box.GetType().Name = "DialogForm" Then box.BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf box.Close))
                If Not box.GetType().Name.Contains("MessageBox") Then Continue For
                SyncLock ClosedMessages
                    ClosedMessages.Add(box.Text)
                End SyncLock
                If box.Text.EndsWith(YesTo) Then
                    box.BeginInvoke(New Windows.Forms.MethodInvoker(Sub() InvoiceListScenarioRunner.ClickButton(box, "Yes", "Ja")))
                ElseIf box.Text.EndsWith(RetryTo) Then
                    RetryAfter?.Invoke()
                    box.BeginInvoke(New Windows.Forms.MethodInvoker(Sub() InvoiceListScenarioRunner.ClickButton(box, "Retry", "Wiederholen")))
                Else
                    box.BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf box.Close))
                End If
            Next
        Loop
    End Sub
End Class
