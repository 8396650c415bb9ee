''' <summary>
''' 005 the settings and mandate screens, through the logic classes the screens work on (Converter, Session,
''' MandateSettings, GeneralSettings, GlobalBookingRules, MandateBookingRules, RuleExportImport, Creditors,
''' MappingTables, ImportArchivesLogic, ExportLogLogic, PeriodZUSALogic, MandateImports, MandateExports). Each job
''' runs in the program's AppDomain (ScreensScenarios) on a new data folder, saves as the program does and reads the
''' data back after a restart of the Converter.
''' </summary>
Public Class ScreensTests

    Private Shared Function Run(scenario As String) As String
        Using scenarios As New ScreensScenarios()
            Return scenarios.Run(scenario)
        End Using
    End Function

    <Xunit.Fact>
    Public Sub MandateSettingsBasePathCreatesFoldersAndSettingsSurviveRestart()
        Xunit.Assert.Equal("missing:113,kept;folders:Work,Archiv,Archiv/Imports,Archiv/Vouchers;no0:22;dupname:23;length4:70000-99999;creditor0:78,debitor0:ok;list=Filiale Nord (7);restart:Filiale Nord,7,base",
                           Run(NameOf(ScreensScenarioRunner.MandateSettings)))
    End Sub

    <Xunit.Fact>
    Public Sub GeneralSettingsCheckDatevFolderTimeoutAndPortAndSurviveRestart()
        Xunit.Assert.Equal("nokrstapv:90;krstapv:ok;timeout0:91;port10000:92;restart:proxy.local,8080,geheim,krstapv",
                           Run(NameOf(ScreensScenarioRunner.GeneralSettings)))
    End Sub

    <Xunit.Fact>
    Public Sub GlobalBookingRulesAreCopiedDeletedExportedAndImported()
        Xunit.Assert.Equal("copy:2 rules,4 subrules;deleted:1 rule,2 subrules;json:1;reimport:1 rule,2 subrules;format:inactive;restart:1 rule,2 subrules,inactive",
                           Run(NameOf(ScreensScenarioRunner.GlobalBookingRules)))
    End Sub

    <Xunit.Fact>
    Public Sub MandateBookingRulesAreImportedCopiedDeletedAndFormatsActivatedPerMandate()
        Xunit.Assert.Equal("import:1 rule,priority 105;copy:2;deleted:1;format:inactive;restart:1 rule,inactive",
                           Run(NameOf(ScreensScenarioRunner.MandateBookingRules)))
    End Sub

    <Xunit.Fact>
    Public Sub CreditorsAreImportedOnceFromDatevFileWithLog()
        Xunit.Assert.Equal("read:2;valid:0 wrong;wrong:161,162,311;again:2;log:Müller GmbH;header:refused;restart:2",
                           Run(NameOf(ScreensScenarioRunner.Creditors)))
    End Sub

    <Xunit.Fact>
    Public Sub MappingTablesAreImportedExportedRenamedAndDeleted()
        Xunit.Assert.Equal("add:True,again:False;import:0815->4711;export:""0815"";""4711"";renamed:True;restart:Filialen2;deleted:0",
                           Run(NameOf(ScreensScenarioRunner.MappingTables)))
    End Sub
    <Xunit.Fact>
    Public Sub ListScreensShowTheirRowsAgainDeleteTheRowsBehindAndOpenACopiedRule()
        Xunit.Assert.Equal("shown:2,2,2,1,1;again:2,2,2,1,1;after:FTP=none,DATEV=none,Es wurden 1 Kreditoren gelöscht. 0 Kreditoren werden noch verwendet und bleiben erhalten.;" &
                           "deleted:1 imports,1 exports,1 creditor;copy:Neue Buchungsregel,2 rules",
                           Run(NameOf(ScreensScenarioRunner.ListScreens)))
    End Sub
    <Xunit.Fact>
    Public Sub EveryScreenOfTheMainTreeOpensWithoutAnError()
        Xunit.Assert.Equal("Rechnungsformate,Allgemeine Einstellungen|ZUSA,Rechnungsliste,Allgemeine Einstellungen,Import,Export,Kreditoren,Buchungsregeln,Umsetztabellen,Importe,Abrechnungsdaten",
                           Run(NameOf(ScreensScenarioRunner.OpenEveryScreen)))
    End Sub
    <Xunit.Fact>
    Public Sub MonthsArchiveAndBillingLogShowWhatWasImportedAndExported()
        Xunit.Assert.Equal("periods:03/26=2 open,04/26=1 complete;doubleclick:2026-03;archives:2026-03;elements:1,2 vouchers;contents:R-1,R-2;filter:2->1;extracted:R-1.pdf;billing:2026/03,5 invoices;excel:2026/03",
                           Run(NameOf(ScreensScenarioRunner.MonthsArchiveAndBillingLog)))
    End Sub
    <Xunit.Fact>
    Public Sub ImportsAndExportsAreConfiguredInTheirDialogsWithEveryKindOfSettings()
        Xunit.Assert.Equal("opened:none;kinds:frmPriretroCreditorImport,frmDirectoryImport,frmExchangeImport,frmImapImport,frmExchangeOnlineImport,frmFtpImport;" &
                           "port99999:Der,Die,still open;test:nicht erfolgreich;import:FTP Lieferanten,127.0.0.1;exchange:OK,em3@example.org,messages none;" &
                           "exportopened:none;exportkinds:frmDatevFormat2018,frmDatevDocumentPackage,frmDatevDocumentPackage5,frmEloArchive,frmDatevFormat2015;" &
                           "nopath:still open;export:DATEV,path;restart:2 imports,127.0.0.1,geheim encrypted,1 export,path",
                           Run(NameOf(ScreensScenarioRunner.ImportsAndExports)))
    End Sub
    <Xunit.Fact>
    Public Sub CancelAndEscapeCloseNewImportExportAndRuleDialogsWithoutAMessage()
        Xunit.Assert.Equal("import:none,Cancel,0;export:none,Cancel,0;globalrule:none,Cancel,0;mandaterule:none,Cancel,0",
                           Run(NameOf(ScreensScenarioRunner.DialogsCancelled)))
    End Sub
    <Xunit.Fact>
    Public Sub GlobalRuleIsCreatedInItsDialogWithASubRule()
        Xunit.Assert.Equal("empty:refused,still open;nofield:refused,still open;created:Ware,1 subrule,'belegebene.rechnungsnummer' = 'R-1';cancelled:1 rule;trimmode:TrimStart;restart:Ware,1 subrule",
                           Run(NameOf(ScreensScenarioRunner.GlobalRuleDialogs)))
    End Sub
    <Xunit.Fact>
    Public Sub CancelInTheRuleDialogsLeavesTheRulesAsTheyWere()
        Xunit.Assert.Equal("global:Ware,Miete;global:Ware,Miete;mandate:Ware,Miete;mandate:Ware,Miete",
                           Run(NameOf(ScreensScenarioRunner.RuleDialogsCancel)))
    End Sub
    <Xunit.Fact>
    Public Sub CancelInTheMandateRuleDialogBringsBackASubRuleDeletedBeforeANewSubRuleWasCancelled()
        Xunit.Assert.Equal("A,B",
                           Run(NameOf(ScreensScenarioRunner.MandateRuleDialogCancelAfterSubRules)))
    End Sub
    <Xunit.Fact>
    Public Sub CancelInTheImportExportCreditorSubRuleAndBookingDialogsLeavesTheRowsAsTheyWere()
        Xunit.Assert.Equal("import:FTP Neu,ftp.example.org;export:DATEV Neu,path;creditor:Müller GmbH;subrule:R-1;booking:Ware",
                           Run(NameOf(ScreensScenarioRunner.EditDialogsCancel)))
    End Sub
    <Xunit.Fact>
    Public Sub Zugferd2OffersTheTaxRateAndRuleAndBookingMessagesFillTheirPlaceholders()
        Xunit.Assert.Equal("zugferd2:positionsebene.positions-steuersatz;59:ok;59:ok;219:ok;222:ok",
                           Run(NameOf(ScreensScenarioRunner.Zugferd2FieldsAndMessages)))
    End Sub
    <Xunit.Fact>
    Public Sub RulesOfOneNameAreReportedTogetherAndBracketsCountTheirOwnRuleOnly()
        Xunit.Assert.Equal("global:Ware=129+129;mandate:Ware=131+131;closing:Keine,)",
                           Run(NameOf(ScreensScenarioRunner.RulesOfOneNameAndBrackets)))
    End Sub
    <Xunit.Fact>
    Public Sub ExportKindChangedAndCancelledKeepsItsSettingsAndDeliveryDateComesFromAnyExport()
        Xunit.Assert.Equal("cancelled:Datev_Format_2015,1 with path,1/0/0/0/0,none;changed:ELO_Archiv,0/0/0/0/1;deliverydate:True,True,True;new:Cancel,1 deleted export,0/1/0/0/1",
                           Run(NameOf(ScreensScenarioRunner.ExportKindChanges)))
    End Sub
    <Xunit.Fact>
    Public Sub ImportKindChangedTwiceKeepsOnlyOneSettingsRowAndCancelledNewImportLeavesOtherChangesPending()
        Xunit.Assert.Equal("cancelled:VouchersFromFtp,1 with host,1/0/0/0/0/0;changed:VouchersFromDirectory,0/0/1/0/0/0;new:Cancel,1 deleted import,0/0/1/0/0/0",
                           Run(NameOf(ScreensScenarioRunner.ImportKindChanges)))
    End Sub
    <Xunit.Fact>
    Public Sub MappingValueWithQuotesComesBackFromItsCsvExport()
        Xunit.Assert.Equal("Filiale ""Nord""; Tor 2",
                           Run(NameOf(ScreensScenarioRunner.MappingTableQuotes)))
    End Sub
    <Xunit.Fact>
    Public Sub SettingsShowTheStoredMonthAndTheRangeMessageAndCreditorSearchKeepsKeinerHidden()
        Xunit.Assert.Equal("month:7;auto range:82;search 0:Müller GmbH",
                           Run(NameOf(ScreensScenarioRunner.SettingsAndCreditorsShown)))
    End Sub
End Class

''' <summary>
''' Runs ScreensScenarioRunner in an AppDomain based on the test folder (where EM3.exe lies, so the program finds its
''' message file), with the central server stand-in on a new folder and a display (DISPLAY, or an Xvfb started here).
''' </summary>
Public NotInheritable Class ScreensScenarios
    Implements IDisposable

    Private Shared s_xvfb As Process = Nothing
    Private ReadOnly _domain As AppDomain

    ''' <summary>
    ''' Without a DISPLAY, one Xvfb is started for the rest of the test run (and ended with it): the native drawing
    ''' library stays bound to the first display a window was shown on, so the display must not change between scenarios.
    ''' </summary>
    Public Sub New()
        UseOneDisplay()
        Environment.SetEnvironmentVariable("EM3_CENTRALSERVER_FOLDER", IO.Path.Combine(IO.Path.GetTempPath(), "em3-central-" & Guid.NewGuid().ToString("N")))
        Dim setup As New AppDomainSetup With {.ApplicationBase = IO.Path.GetDirectoryName(GetType(ScreensScenarios).Assembly.Location)}
        _domain = AppDomain.CreateDomain("EM3-" & Guid.NewGuid().ToString("N"), Nothing, setup)
    End Sub

    ''' <summary>The display of DISPLAY, or the one Xvfb of this test run (ProgramScenarios uses it too).</summary>
    Friend Shared Sub UseOneDisplay()
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) AndAlso s_xvfb Is Nothing Then
            Dim number As Integer = 500 + New Random().Next(0, 400)
            Do While IO.File.Exists("/tmp/.X11-unix/X" & number) OrElse IO.File.Exists("/tmp/.X" & number & "-lock")
                number += 1
            Loop
            s_xvfb = Process.Start(New ProcessStartInfo("Xvfb", ":" & number & " -screen 0 1280x1024x24") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() s_xvfb.Kill()
            Threading.Thread.Sleep(1500)
            Environment.SetEnvironmentVariable("DISPLAY", ":" & number)
        End If
    End Sub

    Public Function Run(scenario As String) As String
        Dim runner = DirectCast(_domain.CreateInstanceAndUnwrap(GetType(ScreensScenarioRunner).Assembly.FullName, GetType(ScreensScenarioRunner).FullName), ScreensScenarioRunner)
        Return runner.Run(scenario)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        AppDomain.Unload(_domain)
    End Sub
End Class

''' <summary>The scenarios, run inside the program's AppDomain on a new data folder. Each returns what it saw.</summary>
Public Class ScreensScenarioRunner
    Inherits MarshalByRefObject

    Private _dataFolder As String

    Public Function Run(scenario As String) As String
        _dataFolder = NewFolder("em3-data-")
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Dim oldDataPath As Object = ProgramScenarioRunner.SetDataPath(_dataFolder)
        Try
            Return CStr(GetType(ScreensScenarioRunner).GetMethod(scenario).Invoke(Me, Nothing))
        Catch ex As Reflection.TargetInvocationException
            Return ex.InnerException.ToString()
        Catch ex As Exception
            Return ex.ToString()
        Finally
            ProgramScenarioRunner.SetDataPath(oldDataPath)
        End Try
    End Function

    Private Shared Function NewFolder(prefix As String) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Starts the program's Converter on the data folder; with a mandate: opens (or first creates) it. The folder is set
    ''' again right before each data base is opened (the registry value is shared with other test runs on this machine).
    ''' </summary>
    Private Function Start(withMandate As Boolean) As EM3App.Converter
        Dim converter As New EM3App.Converter()
        ProgramScenarioRunner.SetDataPath(_dataFolder)
        converter.Init()
        If withMandate Then
            If converter.DataSet.tabMandateList.Count = 0 Then converter.AddMandate()
            ProgramScenarioRunner.SetDataPath(_dataFolder)
            converter.CreateNewSession(converter.DataSet.tabMandateList(0).MandateID)
        End If
        Return converter
    End Function

    ''' <summary>Saves as the toolbar's Save and the closing program do, and closes.</summary>
    Private Shared Sub SaveAndClose(converter As EM3App.Converter)
        converter.Save(False, True)
        converter.LoadSettings()
        converter.Dispose()
    End Sub

    Private Shared Function Check(result As EM3App.ValidateResult) As String
        Return If(result.IsValid, "ok", result.MessageID.ToString)
    End Function

    ''' <summary>Base path: a missing folder is refused and not stored; a valid one gets its sub folders. Name and number.</summary>
    Public Function MandateSettings() As String
        Dim parts As New List(Of String)
        Dim basePath As String = NewFolder("em3-base-")
        Using converter = Start(True)
            Dim settings = converter.Session.MandateSettings
            Dim missing As String = IO.Path.Combine(basePath, "fehlt", "nicht")
            parts.Add("missing:" & Check(settings.ValidateValue(missing, "BasePath")) &
                      If(IO.Directory.Exists(missing) OrElse settings.MandateSettingsRow.BasePath = missing, ",changed", ",kept"))
            Dim valid = settings.ValidateValue(basePath, "BasePath")
            If valid.IsValid Then settings.MandateSettingsRow.BasePath = basePath
            parts.Add("folders:" & String.Join(",", {"Work", "Archiv", "Archiv/Imports", "Archiv/Vouchers"}.Where(Function(f) IO.Directory.Exists(IO.Path.Combine(basePath, f)))))
            parts.Add("no0:" & Check(settings.ValidateValue("0", "MandateNo")))
            converter.DataSet.tabMandateList.AddtabMandateListRow(99, 9, "Andere Filiale")
            parts.Add("dupname:" & Check(settings.ValidateValue("Andere Filiale", "MandateName")))
            settings.MandateSettingsRow.ImpersonalAccountsLength = 4
            parts.Add("length4:" & settings.MandateSettingsRow.CreditorAccountFrom & "-" & settings.MandateSettingsRow.CreditorAccountTo)
            parts.Add("creditor0:" & Check(settings.ValidateValue("0", "CreditorAccountFrom")) & ",debitor0:" & Check(settings.ValidateValue("0", "DebitorAccountFrom")))
            converter.DataSet.tabMandateList.FindByMandateID(99).Delete()
            converter.DataSet.tabMandateList.AcceptChanges()
            settings.MandateSettingsRow.MandateName = "Filiale Nord"
            settings.MandateSettingsRow.MandateNo = 7
            parts.Add("list=" & String.Join(",", converter.MandateSelectionListView.Cast(Of DataRowView).Select(Function(r) r("Entry").ToString)))
            SaveAndClose(converter)
        End Using
        Using converter = Start(True)
            Dim row = converter.Session.MandateSettings.MandateSettingsRow
            parts.Add("restart:" & row.MandateName & "," & row.MandateNo & "," & If(row.BasePath = basePath, "base", row.BasePath))
            SaveAndClose(converter)
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>DATEV program folder must hold KrStapV.exe; timeout and port in range; the proxy password is stored encrypted.</summary>
    Public Function GeneralSettings() As String
        Dim parts As New List(Of String)
        Dim datevFolder As String = NewFolder("em3-datev-")
        Using converter = Start(False)
            Dim settings = converter.GeneralSettings
            parts.Add("nokrstapv:" & Check(settings.ValidateValue(datevFolder, "DatevAutoImportProgrammPath")))
            IO.File.WriteAllText(IO.Path.Combine(datevFolder, "KrStapV.exe"), "")
            parts.Add("krstapv:" & Check(settings.ValidateValue(datevFolder & "\", "DatevAutoImportProgrammPath")))
            parts.Add("timeout0:" & Check(settings.ValidateValue("0", "IxnoviaWebServicesTimeOut")))
            parts.Add("port10000:" & Check(settings.ValidateValue("10000", "ProxyPort")))
            With settings.GeneralSettingsRow
                .ProxyIP = "proxy.local"
                .ProxyPort = 8080
                .ProxyPassword = EM3App.Universal.Encrypt("geheim")
                .DatevAutoImportProgrammPath = datevFolder
            End With
            SaveAndClose(converter)
        End Using
        Using converter = Start(False)
            With converter.GeneralSettings.GeneralSettingsRow
                parts.Add("restart:" & .ProxyIP & "," & .ProxyPort & "," & EM3App.Universal.Decrypt(.ProxyPassword) & "," &
                          If(.DatevAutoImportProgrammPath = datevFolder, "krstapv", .DatevAutoImportProgrammPath))
                If .ProxyPassword.Contains("geheim") Then parts.Add("plain password")
            End With
            converter.Dispose()
        End Using
        Return String.Join(";", parts)
    End Function

    Private Shared Function NewRule(name As String, formatID As Integer, priority As Integer) As EM3App.RuleData
        Return New EM3App.RuleData With {
            .Name = name, .ExpenseAccountA = "4900", .ExpenseAccount2 = "", .BookingKey = 0, .BookingText = "<Kreditorname>",
            .InvoiceFormatIxnoviaID = formatID, .Comment = "", .Priority = priority, .CostCenter = "", .CostUnit = "", .IsActive = True,
            .SubRules = New List(Of EM3App.SubRuleData) From {
                New EM3App.SubRuleData With {.Name = "A", .Position = 1, .ForeRunnerOperator = "", .OpenBrackets = "", .FieldName = "InvoiceNo", .FieldOperator = "=", .FieldValue = "1", .ClosingBrackets = ""},
                New EM3App.SubRuleData With {.Name = "B", .Position = 2, .ForeRunnerOperator = "und", .OpenBrackets = "", .FieldName = "StoreNo", .FieldOperator = "=", .FieldValue = "7", .ClosingBrackets = ""}}}
    End Function

    ''' <summary>Takes a rule in as the screen's import does: the rule with its sub-rules, then its text.</summary>
    Private Shared Function ImportGlobalRule(rules As EM3App.GlobalBookingRules, rule As EM3App.RuleData) As Integer
        Dim ruleID As Integer = EM3App.RuleExportImport.GlobalBookingRuleFromRuleData(rules.BaseDataSet, rule)
        With rules.BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(ruleID)
            .WholeRuleText = rules.WholeRuleText(ruleID, True).UserText
            .AcceptChanges()
        End With
        Return ruleID
    End Function

    Private Shared Function ImportMandateRule(rules As EM3App.MandateBookingRules, rule As EM3App.RuleData) As Integer
        Dim ruleID As Integer = EM3App.RuleExportImport.MandateBookingRuleFromRuleData(rules.SessionDataSet, rule)
        With rules.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(ruleID)
            .WholeRuleText = rules.WholeRuleText(ruleID, True).UserText
            .AcceptChanges()
        End With
        Return ruleID
    End Function

    ''' <summary>Rules of a format: copy (with sub-rules), delete, JSON export and import (a same-named rule is replaced); format settings.</summary>
    Public Function GlobalBookingRules() As String
        Dim parts As New List(Of String)
        Dim jsonFile As String = IO.Path.Combine(NewFolder("em3-json-"), "regeln.json")
        Dim formatID As Integer
        Using converter = Start(False)
            Dim rules = converter.GlobalBookingRules
            Dim data = rules.BaseDataSet
            formatID = data.tabInvoiceFormats(0).InvoiceFormatIxnoviaID
            Dim ruleID As Integer = ImportGlobalRule(rules, NewRule("Ware", formatID, 10))
            Dim copyID As Integer = rules.CopyWholeRule(ruleID)
            parts.Add("copy:" & rules.GetBookingRules(formatID).Count & " rules," & data.tabBookingSubRules.Count & " subrules")
            rules.DeleteWholeRule(copyID)
            parts.Add("deleted:" & rules.GetBookingRules(formatID).Count & " rule," & data.tabBookingSubRules.Count & " subrules")
            EM3App.RuleExportImport.SaveRules(jsonFile, New List(Of EM3App.RuleData) From {EM3App.RuleExportImport.GlobalBookingRuleToRuleData(data, ruleID)})
            Dim loaded = EM3App.RuleExportImport.LoadRules(jsonFile)
            parts.Add("json:" & loaded.Count)
            ImportGlobalRule(rules, loaded(0))
            parts.Add("reimport:" & rules.GetBookingRules(formatID).Count & " rule," & data.tabBookingSubRules.Count & " subrules")
            Dim format = data.tabInvoiceFormats(0)
            format.IsActive = False
            format.AcceptChanges()
            parts.Add("format:" & If(rules.InvoiceFormatsView.Cast(Of DataRowView).First(Function(r) CInt(r("InvoiceFormatIxnoviaID")) = formatID)("IsActive"), "active", "inactive"))
            SaveAndClose(converter)
        End Using
        Using converter = Start(False)
            Dim data = converter.GlobalBookingRules.BaseDataSet
            parts.Add("restart:" & converter.GlobalBookingRules.GetBookingRules(formatID).Count & " rule," & data.tabBookingSubRules.Count & " subrules," &
                      If(data.tabInvoiceFormats.First(Function(r) r.InvoiceFormatIxnoviaID = formatID).IsActive, "active", "inactive"))
            converter.Dispose()
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>Rules of the mandate: JSON import (priorities into the mandate range), copy, delete; a format switched off for the mandate.</summary>
    Public Function MandateBookingRules() As String
        Dim parts As New List(Of String)
        Dim jsonFile As String = IO.Path.Combine(NewFolder("em3-json-"), "regeln.json")
        Dim formatID As Integer
        Using converter = Start(True)
            Dim rules = converter.Session.MandateBookingRules
            Dim data = rules.SessionDataSet
            formatID = data.tabInvoiceFormats(0).InvoiceFormatIxnoviaID
            EM3App.RuleExportImport.SaveRules(jsonFile, New List(Of EM3App.RuleData) From {NewRule("Miete", formatID, 5)})
            Dim ruleID As Integer = ImportMandateRule(rules, EM3App.RuleExportImport.LoadRules(jsonFile)(0))
            parts.Add("import:" & rules.GetBookingRules(formatID).Count & " rule,priority " & data.tabMandateBookingRules.FindByWholeRuleID(ruleID).Priority)
            Dim copyID As Integer = rules.CopyWholeRule(ruleID)
            parts.Add("copy:" & rules.GetBookingRules(formatID).Count)
            rules.DeleteWholeRule(copyID)
            parts.Add("deleted:" & rules.GetBookingRules(formatID).Count)
            rules.UpdateIsActive(data.tabInvoiceFormats(0).ID, False)
            parts.Add("format:" & If(data.tabInvoiceFormats(0).IsActive, "active", "inactive"))
            SaveAndClose(converter)
        End Using
        Using converter = Start(True)
            Dim data = converter.Session.DataSet
            parts.Add("restart:" & converter.Session.MandateBookingRules.GetBookingRules(formatID).Count & " rule," &
                      If(data.tabInvoiceFormats.First(Function(r) r.InvoiceFormatIxnoviaID = formatID).IsActive, "active", "inactive"))
            SaveAndClose(converter)
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>A DATEV creditor export (ANSI, DTVF header) is read once: a second read adds nothing; the log names the new ones.</summary>
    Public Function Creditors() As String
        Dim parts As New List(Of String)
        Dim folder As String = NewFolder("em3-creditors-")
        Dim file As String = IO.Path.Combine(folder, "Kreditoren.csv")
        IO.File.WriteAllText(file, """DTVF"";700;16;""Debitoren/Kreditoren"";5" & vbCrLf &
                             "Konto;Name (Adressattyp Unternehmen);EU-Land;EU-UStID" & vbCrLf &
                             "70001;""Müller GmbH"";DE;123456789" & vbCrLf &
                             "70002;Bäckerei Schmitz;;" & vbCrLf &
                             "70003;;;" & vbCrLf, Text.Encoding.GetEncoding(1252))
        Dim wrong As String = IO.Path.Combine(folder, "Falsch.csv")
        IO.File.WriteAllText(wrong, "Konto;Name" & vbCrLf & "70001;X" & vbCrLf)
        Using converter = Start(True)
            Dim logic = converter.Session.Creditors
            With converter.Session.MandateSettings.MandateSettingsRow
                .ImpersonalAccountsLength = 4
                .CreditorAccountFrom = 70000 : .CreditorAccountTo = 99999 : .DebitorAccountFrom = 10000 : .DebitorAccountTo = 69999
            End With
            Dim log As New EM3App.Log()
            logic.ReadCreditorMasterData(log, file)
            parts.Add("read:" & converter.Session.DataSet.tabCreditors.Where(Function(c) c.CreditorNo > 0).Count())
            parts.Add("valid:" & logic.ValidateAll().Count & " wrong")
            Dim unnamed = converter.Session.DataSet.tabCreditors.AddtabCreditorsRow("", 7, "", 5, "")
            parts.Add("wrong:" & String.Join(",", logic.ValidateAll().Values.Single().Select(Function(r) r.MessageID).OrderBy(Function(id) id)))
            unnamed.Delete()
            converter.Session.DataSet.tabCreditors.AcceptChanges()
            logic.ReadCreditorMasterData(New EM3App.Log(), file)
            parts.Add("again:" & converter.Session.DataSet.tabCreditors.Where(Function(c) c.CreditorNo > 0).Count())
            Dim logFile As String = IO.Path.Combine(folder, "Log", "Kreditorenimport.txt")
            log.LogToFile("Protokoll Kreditorenstammdaten", logFile)
            parts.Add("log:" & If(IO.File.ReadAllText(logFile, Text.Encoding.GetEncoding(1252)).Contains("Müller GmbH"), "Müller GmbH", "missing"))
            Try
                logic.ReadCreditorMasterData(New EM3App.Log(), wrong)
                parts.Add("header:read")
            Catch ex As EM3App.CreditorMasterDataReadFailedException
                parts.Add("header:refused")
            End Try
            SaveAndClose(converter)
        End Using
        Using converter = Start(True)
            parts.Add("restart:" & converter.Session.DataSet.tabCreditors.Where(Function(c) c.CreditorNo > 0).Count())
            SaveAndClose(converter)
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>A mapping table: added once, values from CSV, replacement, export to CSV, rename, delete.</summary>
    Public Function MappingTables() As String
        Dim parts As New List(Of String)
        Dim folder As String = NewFolder("em3-mapping-")
        Dim importFile As String = IO.Path.Combine(folder, "in.csv")
        IO.File.WriteAllText(importFile, """Wert"";""Umgesetzter Wert""" & vbCrLf & """0815"";""4711""" & vbCrLf)
        Dim exportFile As String = IO.Path.Combine(folder, "out.csv")
        Using converter = Start(True)
            Dim logic = converter.Session.MappingTables
            Dim fieldName As String = logic.FieldNamesView().Cast(Of DataRowView).Last()("FieldName").ToString
            parts.Add("add:" & logic.AddTable(fieldName, "Filialen") & ",again:" & logic.AddTable(fieldName, "Filialen"))
            logic.ImportTableFromCsv(importFile, fieldName, "Filialen")
            parts.Add("import:0815->" & logic.GetReplacementValue(fieldName, "Filialen", "0815"))
            logic.ExportTableToCsv(exportFile, fieldName, "Filialen")
            parts.Add("export:" & IO.File.ReadAllLines(exportFile).Last())
            logic.RenameTable(fieldName, "Filialen", fieldName, "Filialen2")
            parts.Add("renamed:" & logic.ExistsTable(fieldName, "Filialen2"))
            SaveAndClose(converter)
        End Using
        Using converter = Start(True)
            Dim logic = converter.Session.MappingTables
            parts.Add("restart:" & String.Join(",", logic.TablesView.Cast(Of DataRowView).Select(Function(r) r("TableName").ToString)))
            Dim fieldName As String = logic.TablesView(0)("FieldName").ToString
            logic.DeleteTable(fieldName, "Filialen2")
            parts.Add("deleted:" & logic.TablesView.Count)
            SaveAndClose(converter)
        End Using
        Return String.Join(";", parts)
    End Function
    ''' <summary>
    ''' Builds the settings tree and the mandate tree as Main does and shows the form of every node through Main.LoadPanel.
    ''' A node whose form shows a message (an error) is listed with the message's text.
    ''' </summary>
    Public Function OpenEveryScreen() As String
        Dim basePath As String = NewFolder("em3-base-")
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Dim trees As New List(Of String)
        Using converter = Start(True)
            converter.Session.MandateSettings.MandateSettingsRow.BasePath = basePath
            converter.Session.MandateSettings.ValidateValue(basePath, "BasePath")
            Using host As New Windows.Forms.Form With {.Width = 1400, .Height = 900}, main = MainPanel(host)
                Dim tree As New EM3App.MainTreeView()
                host.Controls.Add(tree)
                tree.BuildSettingsTree(converter)
                trees.Add(OpenNodes(main, tree.Nodes, seen))
                tree.BuildMandateTree(converter.Session)
                trees.Add(OpenNodes(main, tree.Nodes, seen))
                tree.RemoveForms(Nothing)
            End Using
            SaveAndClose(converter)
        End Using
        closer.Abort()
        Return String.Join("|", trees)
    End Function

    Private Shared Function OpenNodes(main As EM3App.Main, nodes As Windows.Forms.TreeNodeCollection, seen As List(Of String)) As String
        Dim opened As New List(Of String)
        For Each node As Windows.Forms.TreeNode In nodes
            Dim form As Windows.Forms.Form = DirectCast(node.Tag, EM3App.NodeTagInfo).Form
            If form IsNot Nothing Then
                SyncLock seen
                    seen.Clear()
                End SyncLock
                LoadPanel(main, form)
                Pump()
                SyncLock seen
                    opened.Add(node.Name & If(seen.Count = 0, "", "=" & String.Join(" / ", seen)))
                End SyncLock
            End If
            Dim inner As String = OpenNodes(main, node.Nodes, seen)
            If inner <> "" Then opened.Add(inner)
        Next
        Return String.Join(",", opened)
    End Function

    ''' <summary>Main with its panel in a plain window shown (Main's own start reads the data folder and the licence).</summary>
    Friend Shared Function MainPanel(host As Windows.Forms.Form) As EM3App.Main
        Dim main As New EM3App.Main()
        host.Controls.Add(main.SplitContainer1)
        host.Show()
        Return main
    End Function

    ''' <summary>Shows a screen as choosing its node does: Main.LoadPanel hides and removes the one before.</summary>
    Friend Shared Sub LoadPanel(main As EM3App.Main, form As Windows.Forms.Form)
        GetType(EM3App.Main).GetMethod("LoadPanel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {form})
        Pump()
    End Sub

    ''' <summary>
    ''' The list screens in Main's panel: each shows its rows again when its node is chosen a second time; the delete
    ''' buttons (answered Yes) delete the last import, export and creditor from the data, with no error after the question,
    ''' the info pane on the row left and the creditors' count message; a copied mandate rule is shown and opens in its
    ''' dialog (cancelled).
    ''' </summary>
    Public Function ListScreens() As String
        Dim parts As New List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Using converter = Start(True), host As New Windows.Forms.Form With {.Width = 1400, .Height = 900}, main = MainPanel(host)
            Dim session = converter.Session
            Dim data = session.DataSet
            For Each name In {"FTP", "FTP Zwei"}
                With session.MandateImports.ImportRow(-1)
                    .Description = name : .ImportType = EM3App.MandateImportTypes.VouchersFromFtp : .AcceptChanges()
                End With
                With session.MandateExports(-1)
                    .Description = name.Replace("FTP", "DATEV") : .ExportType = EM3App.MandateExportTypes.Datev_Format_2015 : .AcceptChanges()
                    session.MandateExports.DatevFormat2015Export(.ExportID).ExportPath = NewFolder("em3-export-")
                End With
            Next
            data.tabCreditors.AddtabCreditorsRow("Müller GmbH", 70001, "", 0, "")
            data.tabCreditors.AddtabCreditorsRow("Schmitz", 70002, "", 0, "")
            data.tabCreditors.AcceptChanges()
            Dim rules = session.MandateBookingRules
            ImportMandateRule(rules, NewRule("Miete", CInt(rules.InvoiceFormatsView(0)("InvoiceFormatIxnoviaID")), 5))
            session.MappingTables.AddTable(session.MappingTables.FieldNamesView().Cast(Of DataRowView).Last()("FieldName").ToString, "Filialen")
            Dim importsForm As New EM3App.frmMandateImports(session.MandateImports)
            Dim exportsForm As New EM3App.frmMandateExports(session.MandateExports)
            Dim creditorsForm As New EM3App.frmCreditors(session.Creditors)
            Dim rulesForm As New EM3App.frmMandateBookingRules(rules)
            Dim screens As Windows.Forms.Form() = {importsForm, exportsForm, creditorsForm, rulesForm, New EM3App.frmMappingTables(session.MappingTables)}
            Dim grids = {"DataGridViewMandateImports", "DataGridViewMandateExports", "DataGridViewCreditors", "DataGridviewBookingRules", "DataGridViewTables"}
            For Each pass In {"shown:", "again:"}
                Dim rows As New List(Of Integer)
                For i As Integer = 0 To screens.Length - 1
                    LoadPanel(main, screens(i))
                    rows.Add(Named(Of Windows.Forms.DataGridView)(screens(i), grids(i)).Rows.Count)
                Next
                parts.Add(pass & String.Join(",", rows))
            Next
            Dim deleteButtons = {importsForm.ToolStripButtonDeleteImport, exportsForm.ToolStripButtonDeleteExport, creditorsForm.ToolStripButtonDeleteCreditor}
            Dim infoLabels = {importsForm.ToolStripLabelImportInfo, exportsForm.ToolStripLabelExportInfo}
            Dim after As New List(Of String)
            For i As Integer = 0 To deleteButtons.Length - 1
                LoadPanel(main, screens(i))
                Dim grid = Named(Of Windows.Forms.DataGridView)(screens(i), grids(i))
                grid.CurrentCell = grid.Rows(grid.Rows.Count - 1).Cells(0)
                TakeMessages(seen)
                deleteButtons(i).PerformClick()
                Pump()
                ' The first message is the question (answered Yes); after it only the creditors' count may come.
                SyncLock seen
                    seen.RemoveAt(0)
                End SyncLock
                after.Add(If(i < infoLabels.Length, infoLabels(i).Text & "=", "") & TakeMessages(seen))
            Next
            parts.Add("after:" & String.Join(",", after))
            parts.Add("deleted:" & data.tabMandateImports.Where(Function(r) r.RowState <> DataRowState.Deleted).Count() & " imports," &
                      data.tabMandateExports.Where(Function(r) r.RowState <> DataRowState.Deleted).Count() & " exports," &
                      data.tabCreditors.Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.CreditorID <> -1).Count() & " creditor")
            LoadPanel(main, rulesForm)
            Dim opened As String = "no dialog"
            Using timer As New Windows.Forms.Timer With {.Interval = 200}
                AddHandler timer.Tick, Sub()
                                           For Each dialog In Windows.Forms.Application.OpenForms.OfType(Of EM3App.dlgMandateBookingRule).ToList
                                               opened = Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription").Text
                                               Named(Of Windows.Forms.Button)(dialog, "Cancel_Button").PerformClick()
                                           Next
                                       End Sub
                timer.Start()
                rulesForm.ToolStripButtonCopyRule.PerformClick()
            End Using
            parts.Add("copy:" & opened & "," & rulesForm.DataGridviewBookingRules.Rows.Count & " rules")
            SaveAndClose(converter)
            ' Disposed here: a screen left to the garbage collector fails in its Dispose on Mono and ends the test run.
            For Each screen In screens
                screen.Dispose()
            Next
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' The mandate settings screen shows the stored start month of the fiscal year; an automatic creditor range whose start
    ''' is not below its end gets message 82; the creditors screen's search does not bring back the built-in "Keiner" (0).
    ''' </summary>
    Public Function SettingsAndCreditorsShown() As String
        Dim parts As New List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Using converter = Start(True), host As New Windows.Forms.Form With {.Width = 1400, .Height = 900}, main = MainPanel(host)
            Dim session = converter.Session
            With session.MandateSettings.MandateSettingsRow
                .FiscalYearMonth = 7
                .ImpersonalAccountsLength = 4
                .SetCreditorAccountAutomatically = True
                .CreditorAccountAutomaticallyTo = 75000
            End With
            Dim settingsForm As New EM3App.frmMandateSettings(session.MandateSettings)
            LoadPanel(main, settingsForm)
            parts.Add("month:" & settingsForm.ComboBoxFiscalyearMonth.SelectedValue.ToString)
            parts.Add("auto range:" & Check(session.MandateSettings.ValidateValue("76000", "CreditorAccountAutomaticallyFrom")))
            session.DataSet.tabCreditors.AddtabCreditorsRow("Müller GmbH", 70001, "", 0, "")
            session.DataSet.tabCreditors.AcceptChanges()
            Dim creditorsForm As New EM3App.frmCreditors(session.Creditors)
            LoadPanel(main, creditorsForm)
            creditorsForm.ToolStripTextBoxFilter.Text = "0"
            Pump()
            parts.Add("search 0:" & String.Join(",", creditorsForm.DataGridViewCreditors.Rows.Cast(Of Windows.Forms.DataGridViewRow).
                                                          Select(Function(r) CType(r.DataBoundItem, DataRowView)("CreditorName").ToString)))
            SaveAndClose(converter)
            settingsForm.Dispose()
            creditorsForm.Dispose()
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function

    ''' <summary>Notes the text of each message box the program shows and answers it as a user would: Yes where asked, else OK.</summary>
    Private Shared Sub CloseMessageBoxes(seen As List(Of String))
        Do
            Threading.Thread.Sleep(200)
            For Each box As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
                If box.GetType().Name.Contains("MessageBox") Then
                    Dim textField = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    SyncLock seen
                        seen.Add(If(textField Is Nothing, box.Text, CStr(textField.GetValue(box))).Split(CChar(vbLf))(0))
                    End SyncLock
                    Dim yes = box.Controls.OfType(Of Windows.Forms.Button).FirstOrDefault(Function(b) b.DialogResult = Windows.Forms.DialogResult.Yes OrElse {"Yes", "Ja"}.Contains(b.Text.Replace("&", "")))
                    If yes IsNot Nothing Then
                        box.BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf yes.PerformClick))
                    Else
                        box.BeginInvoke(New Windows.Forms.MethodInvoker(AddressOf box.Close))
                    End If
                End If
            Next
        Loop
    End Sub
    Private Shared Function AddInvoice(data As Global.EM3.V2.Base.InvoiceDataSet, no As String, invoiceDate As Date, status As Global.EM3.V2.Base.EM3Invoice.InvoiceStatus) As Integer
        Dim row = data.tabZUSA.NewtabZUSARow
        row.InvoiceGUID = Guid.NewGuid.ToString : row.InvoiceTypeIxnoviaID = 0 : row.CreditorID = -1 : row.MandateID = -1
        row.Status = status : row.StatusInfo = "" : row.ImportDate = invoiceDate : row.ExportDate = Nothing : row.BookingPeriod = Nothing
        row.FibuEntryDate = Nothing : row.Comment = "" : row.TotalInvoiceAmount = 119D : row.StoreNo = "7" : row.InvoiceNo = no
        row.InvoiceDate = invoiceDate : row.CurrencyID = 0 : row.PaymentCondition = "" : row.Language = "" : row.VoucherTypeID = 0
        row.Reference = "" : row.PaymentMethodID = -1 : row.ArchivePath = "" : row.KeepInView = False : row.MarkInvoice = False
        row.IsPayable = False : row.CreditorName = "Müller GmbH" : row.VoucherPath = ""
        data.tabZUSA.Rows.Add(row)
        row.AcceptChanges()
        Return row.InvoiceID
    End Function

    ''' <summary>
    ''' Month overview of three invoices (a double click asks for the invoice list of its month), the import archive
    ''' of an imported file (browse, contents, extract the original) and the billing log of an export.
    ''' </summary>
    Public Function MonthsArchiveAndBillingLog() As String
        Dim parts As New List(Of String)
        Dim basePath As String = NewFolder("em3-base-")
        Dim source As String = IO.Path.Combine(NewFolder("em3-import-"), "Lieferung")
        IO.Directory.CreateDirectory(source)
        IO.File.WriteAllText(IO.Path.Combine(source, "R-1.pdf"), "%PDF-1.4")
        Dim output As String = NewFolder("em3-out-")
        Using converter = Start(True)
            Dim session = converter.Session
            session.MandateSettings.ValidateValue(basePath, "BasePath")
            session.MandateSettings.MandateSettingsRow.BasePath = basePath
            Dim invoices = session.InvoiceDataSet
            Dim ids As New List(Of Integer) From {
                AddInvoice(invoices, "R-1", New Date(2026, 3, 2), Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Complete),
                AddInvoice(invoices, "R-2", New Date(2026, 3, 20), Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Working)}
            AddInvoice(invoices, "R-3", New Date(2026, 4, 1), Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Complete)

            Dim periods As New EM3App.PeriodZusaLogic(session)
            parts.Add("periods:" & String.Join(",", periods.PeriodsView.Cast(Of DataRowView).Select(
                      Function(r) r("TimePeriod").ToString & "=" & r("VoucherCount").ToString & " " & If(CInt(r("Status")) = Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Complete, "complete", "open"))))
            Dim shown As String = "none"
            AddHandler session.ShowZusa, Sub(month As Date) shown = month.ToString("yyyy-MM")
            Using form As New EM3App.frmPeriodZUSA(periods) With {.TopLevel = True}
                form.Show()
                Windows.Forms.Application.DoEvents()
                Dim grid = DirectCast(form.Controls.Find("DataGridViewPeriods", True)(0), Windows.Forms.DataGridView)
                grid.CurrentCell = grid.Rows.Cast(Of Windows.Forms.DataGridViewRow).First(Function(r) r.Cells("TimePeriod").Value.ToString = "03/26").Cells("TimePeriod")
                grid.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
            End Using
            parts.Add("doubleclick:" & shown)

            EM3App.ImportArchive.ArchiveImport(session.MandateSettings.ArchivePath, source, New Date(2026, 3, 25), session.MandateSettings.MandateSettingsRow.MandateNo.ToString, ids, invoices)
            Dim archives = session.ImportArchivesLogic
            Dim folder As String = archives.ArchivesView()(0)("Name").ToString
            parts.Add("archives:" & folder)
            Dim element = archives.ArchiveElementsView(folder)(0)
            parts.Add("elements:" & archives.ArchiveElementsView(folder).Count & "," & element("VoucherCount").ToString & " vouchers")
            parts.Add("contents:" & String.Join(",", archives.ArchiveElementView(folder, element("ElementId").ToString).Cast(Of DataRowView).Select(Function(r) r("No").ToString).OrderBy(Function(n) n)))
            Using form As New EM3App.frmImportArchives(archives) With {.TopLevel = True}
                form.Show()
                Pump()
                Dim vouchers = Named(Of Windows.Forms.DataGridView)(form, "DataGridViewVouchers")
                Dim shownBefore As Integer = vouchers.Rows.Count
                Dim filter = FindControls(Of Windows.Forms.ToolStrip)(form).SelectMany(Function(t) t.Items.Cast(Of Windows.Forms.ToolStripItem)).First(Function(i) i.Name = "ToolStripTextBoxFilter")
                filter.Text = "R-2"
                Pump()
                parts.Add("filter:" & shownBefore & "->" & vouchers.Rows.Count)
            End Using
            archives.ExtractElementToFolder(folder, element("ElementId").ToString, CBool(element("IsFolder")), output)
            parts.Add("extracted:" & String.Join(",", IO.Directory.GetFiles(output, "*", IO.SearchOption.AllDirectories).Select(Function(f) IO.Path.GetFileName(f))))

            Dim exported As New EM3App.ExportResult With {.ExportedInvoiceCount = 5, .PayableInvoiceCount = 5}
            session.Billing.WriteBillingDataToTable(0, exported, New List(Of EM3App.BillingInfo) From {
                New EM3App.BillingInfo(session.MandateID, EM3App.BillingInfo.PayableDataType.Invoices, New Date(2026, 3, 31), 5)}, 1)
            Dim log = session.ExportLogLogic.ExportsView()(0)
            parts.Add("billing:" & log("InvoicingPeriod").ToString & "," & log("ExportedInvoices").ToString & " invoices")
            Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(New List(Of String))) With {.IsBackground = True}
            closer.Start()
            Dim excelFiles = IO.Directory.GetFiles(IO.Path.GetTempPath(), "EM3_DataGridViewExportLog_*.csv")
            Using form As New EM3App.frmExportLog(session.ExportLogLogic) With {.TopLevel = True}
                form.Show()
                Pump()
                FindControl(Of Windows.Forms.ToolStrip)(form).Items("ToolStripButtonExcelExport").PerformClick()
                Pump()
            End Using
            closer.Abort()
            Dim written = IO.Directory.GetFiles(IO.Path.GetTempPath(), "EM3_DataGridViewExportLog_*.csv").Except(excelFiles).ToList
            parts.Add("excel:" & If(written.Count = 1 AndAlso IO.File.ReadAllText(written(0)).Contains("2026/03"), "2026/03", written.Count & " files"))
            SaveAndClose(converter)
        End Using
        Return String.Join(";", parts)
    End Function
    Private Shared Function FindControl(Of T As Windows.Forms.Control)(parent As Windows.Forms.Control) As T
        For Each child As Windows.Forms.Control In parent.Controls
            If TypeOf child Is T Then Return DirectCast(child, T)
            Dim inner As T = FindControl(Of T)(child)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Shared Function FindControls(Of T As Windows.Forms.Control)(parent As Windows.Forms.Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Windows.Forms.Control In parent.Controls
            If TypeOf child Is T Then found.Add(DirectCast(child, T))
            found.AddRange(FindControls(Of T)(child))
        Next
        Return found
    End Function

    Private Shared Function Named(Of T As Windows.Forms.Control)(parent As Windows.Forms.Control, name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Friend Shared Sub Pump()
        For i As Integer = 1 To 10
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>Types into a box and leaves it, as a user does: its Validating runs, and unless refused its Validated (the binding).</summary>
    Friend Shared Sub Enter(box As Windows.Forms.TextBox, text As String)
        box.Text = text
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim validating As New ComponentModel.CancelEventArgs()
        GetType(Windows.Forms.Control).GetMethod("OnValidating", flags).Invoke(box, {validating})
        If Not validating.Cancel Then GetType(Windows.Forms.Control).GetMethod("OnValidated", flags).Invoke(box, {EventArgs.Empty})
        Pump()
    End Sub

    ''' <summary>Chooses an entry of a combo box as a user does (SelectionChangeCommitted).</summary>
    Private Shared Sub Choose(combo As Windows.Forms.ComboBox, value As Integer)
        combo.SelectedIndex = combo.Items.Cast(Of DataRowView).ToList.FindIndex(Function(item) CInt(item(combo.ValueMember)) = value)
        GetType(Windows.Forms.ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
        Pump()
    End Sub

    ''' <summary>
    ''' Shows a dialog modally, as the program does (on Mono a modal dialog closes differently), runs the steps inside its
    ''' modal loop and returns its result; a dialog the steps leave open is cancelled.
    ''' </summary>
    Private Shared Function ShowModal(dialog As Windows.Forms.Form, steps As Action) As Windows.Forms.DialogResult
        AddHandler dialog.Shown, Sub() dialog.BeginInvoke(New Windows.Forms.MethodInvoker(
            Sub()
                Pump()
                steps()
                If dialog.Visible Then Named(Of Windows.Forms.Button)(dialog, "Cancel_Button").PerformClick()
            End Sub))
        Return dialog.ShowDialog()
    End Function

    ''' <summary>The messages noted since the last call, and clears them.</summary>
    Private Shared Function TakeMessages(seen As List(Of String)) As String
        SyncLock seen
            Dim text As String = If(seen.Count = 0, "none", String.Join(" / ", seen))
            seen.Clear()
            Return text
        End SyncLock
    End Function

    ''' <summary>
    ''' A new import in its modal dialog: it opens without a message; every kind shows its settings form; a wrong FTP port is
    ''' refused and not stored; the connection test reports a server that does not answer; OK stores it. An Exchange import
    ''' (password box unbound) is stored by OK. A new export likewise; without an export folder its OK is refused. All survive a restart.
    ''' </summary>
    Public Function ImportsAndExports() As String
        Dim parts As New List(Of String)
        Dim exportPath As String = NewFolder("em3-export-")
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Using converter = Start(True)
            Dim session = converter.Session
            TakeMessages(seen)
            Using dialog As New EM3App.dlgMandateImport(session.MandateImports, -1)
                ShowModal(dialog, Sub()
                    parts.Add("opened:" & TakeMessages(seen))
                    Dim kind = Named(Of Windows.Forms.ComboBox)(dialog, "ComboBoxImportType")
                    Dim kinds As New List(Of String)
                    For Each importType In {EM3App.MandateImportTypes.CreditorsFromPriretro, EM3App.MandateImportTypes.VouchersFromDirectory, EM3App.MandateImportTypes.VouchersFromExchange,
                                            EM3App.MandateImportTypes.VouchersFromImap, EM3App.MandateImportTypes.VouchersFromExchangeOnline, EM3App.MandateImportTypes.VouchersFromFtp}
                        Choose(kind, CInt(importType))
                        Dim settings = FindControl(Of Windows.Forms.Form)(Named(Of Windows.Forms.SplitContainer)(dialog, "SplitContainer1").Panel2)
                        kinds.Add(If(settings Is Nothing, "none", settings.GetType().Name))
                    Next
                    parts.Add("kinds:" & String.Join(",", kinds))
                    Dim ftp = FindControl(Of EM3App.frmFtpImport)(dialog)
                    Dim ftpRow = DirectCast(ftp.FtpImportRow, EM3App.DataSession.tabFtpImportSettingsRow)
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "FTP Lieferanten")
                    Enter(Named(Of Windows.Forms.TextBox)(ftp, "TextBoxHostName"), "127.0.0.1")
                    SyncLock seen
                        seen.Clear()
                    End SyncLock
                    Enter(Named(Of Windows.Forms.TextBox)(ftp, "TextBoxPort"), "99999")
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                    Pump()
                    SyncLock seen
                        parts.Add("port99999:" & String.Join(",", seen.Select(Function(m) m.Split(" "c)(0)).Distinct()) & If(dialog.Visible, ",still open", ",closed"))
                    End SyncLock
                    Enter(Named(Of Windows.Forms.TextBox)(ftp, "TextBoxPort"), "1")
                    Enter(Named(Of Windows.Forms.TextBox)(ftp, "TextBoxUsername"), "em3")
                    Enter(Named(Of Windows.Forms.TextBox)(ftp, "TextBoxPassword"), "geheim")
                    SyncLock seen
                        seen.Clear()
                    End SyncLock
                    Named(Of Windows.Forms.Button)(ftp, "TestButton").PerformClick()
                    Pump()
                    SyncLock seen
                        parts.Add("test:" & If(seen.Any(Function(m) m.Contains("nicht erfolgreich")), "nicht erfolgreich", String.Join(" / ", seen)))
                    End SyncLock
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                End Sub)
            End Using
            Dim import = session.DataSet.tabMandateImports.Single()
            parts.Add("import:" & import.Description & "," & session.DataSet.tabFtpImportSettings.Single().HostName)
            Using dialog As New EM3App.dlgMandateImport(session.MandateImports, -1)
                Dim result = ShowModal(dialog, Sub()
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Postfach")
                    Choose(Named(Of Windows.Forms.ComboBox)(dialog, "ComboBoxImportType"), CInt(EM3App.MandateImportTypes.VouchersFromExchange))
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxEmailAdress"), "em3@example.org")
                    TakeMessages(seen)
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                    Pump()
                End Sub)
                parts.Add("exchange:" & result.ToString & "," & session.DataSet.tabExchangeImportSettings.Single(Function(r) r.ImportID = dialog.ImportID).EMailAdress & ",messages " & TakeMessages(seen))
            End Using

            Using dialog As New EM3App.dlgMandateExport(session.MandateExports, -1)
                ShowModal(dialog, Sub()
                    parts.Add("exportopened:" & TakeMessages(seen))
                    Dim kind = Named(Of Windows.Forms.ComboBox)(dialog, "ComboBoxExportType")
                    Dim kinds As New List(Of String)
                    For Each exportType In {EM3App.MandateExportTypes.Datev_Format_2018, EM3App.MandateExportTypes.Datev_Unternehmen_Online, EM3App.MandateExportTypes.Datev_Unternehmen_Online_5,
                                            EM3App.MandateExportTypes.ELO_Archiv, EM3App.MandateExportTypes.Datev_Format_2015}
                        Choose(kind, CInt(exportType))
                        Dim settings = FindControl(Of Windows.Forms.Form)(Named(Of Windows.Forms.SplitContainer)(dialog, "SplitContainer1").Panel2)
                        kinds.Add(If(settings Is Nothing, "none", settings.GetType().Name))
                    Next
                    parts.Add("exportkinds:" & String.Join(",", kinds))
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "DATEV")
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                    Pump()
                    parts.Add("nopath:" & If(dialog.Visible, "still open", "closed"))
                    Dim datev = FindControl(Of EM3App.frmDatevFormat2015)(dialog)
                    Enter(Named(Of Windows.Forms.TextBox)(datev, "TextBoxExportPath"), exportPath)
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                End Sub)
            End Using
            Dim export = session.DataSet.tabMandateExports.Single()
            parts.Add("export:" & export.Description & "," & If(session.DataSet.tabDatevFormat2015Export.Single().ExportPath = exportPath, "path", session.DataSet.tabDatevFormat2015Export.Single().ExportPath))
            SaveAndClose(converter)
        End Using
        Using converter = Start(True)
            Dim data = converter.Session.DataSet
            Dim ftpRow = data.tabFtpImportSettings.Single()
            parts.Add("restart:" & data.tabMandateImports.Count & " imports," & ftpRow.HostName & "," & EM3App.Universal.Decrypt(ftpRow.Password) &
                      If(ftpRow.Password.Contains("geheim"), " plain", " encrypted") & "," & data.tabMandateExports.Count & " export," &
                      If(data.tabDatevFormat2015Export.Single().ExportPath = exportPath, "path", "lost"))
            SaveAndClose(converter)
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' New import, export and rule dialogs closed with their boxes empty: a click on Cancel (focus on the button, then the
    ''' click) or Escape closes them without a message and stores nothing.
    ''' </summary>
    Public Function DialogsCancelled() As String
        Dim parts As New List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Dim cancel = Sub(dialog As Windows.Forms.Form) Named(Of Windows.Forms.Button)(dialog, "Cancel_Button").Focus()
        Dim escape = Sub(dialog As Windows.Forms.Form) GetType(Windows.Forms.Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog, {New Windows.Forms.KeyEventArgs(Windows.Forms.Keys.Escape)})
        Using converter = Start(True)
            Dim session = converter.Session
            TakeMessages(seen)
            Using dialog As New EM3App.dlgMandateImport(session.MandateImports, -1)
                Dim result = ShowModal(dialog, Sub()
                    Named(Of Windows.Forms.TextBox)(dialog, "TextBoxHostName").Focus()
                    cancel(dialog)
                End Sub)
                parts.Add("import:" & TakeMessages(seen) & "," & result.ToString & "," & session.DataSet.tabMandateImports.Count)
            End Using
            Using dialog As New EM3App.dlgMandateExport(session.MandateExports, -1)
                Dim result = ShowModal(dialog, Sub()
                    Choose(Named(Of Windows.Forms.ComboBox)(dialog, "ComboBoxExportType"), CInt(EM3App.MandateExportTypes.Datev_Format_2018))
                    Named(Of Windows.Forms.TextBox)(FindControl(Of EM3App.frmDatevFormat2018)(dialog), "TextBoxExportPath").Focus()
                    escape(dialog)
                End Sub)
                parts.Add("export:" & TakeMessages(seen) & "," & result.ToString & "," & session.DataSet.tabMandateExports.Count)
            End Using
            Using dialog As New EM3App.dlgGlobalBookingRules(converter.GlobalBookingRules, -1, 1)
                Dim result = ShowModal(dialog, Sub() cancel(dialog))
                parts.Add("globalrule:" & TakeMessages(seen) & "," & result.ToString & "," & converter.GlobalBookingRules.BaseDataSet.tabGlobalBookingRules.Count)
            End Using
            Using dialog As New EM3App.dlgMandateBookingRule(session.MandateBookingRules, -1, 1)
                Dim result = ShowModal(dialog, Sub() escape(dialog))
                parts.Add("mandaterule:" & TakeMessages(seen) & "," & result.ToString & "," & session.DataSet.tabMandateBookingRules.Count)
            End Using
            converter.Dispose()
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function
    ''' <summary>Chooses the entry of a combo box that shows the given text, as a user does.</summary>
    Private Shared Sub ChooseText(combo As Windows.Forms.ComboBox, text As String)
        combo.SelectedIndex = combo.Items.Cast(Of Object).ToList.FindIndex(Function(item) combo.GetItemText(item) = text)
        GetType(Windows.Forms.ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
        Pump()
    End Sub

    Private Shared Function FindNode(nodes As Windows.Forms.TreeNodeCollection, text As String) As Windows.Forms.TreeNode
        For Each node As Windows.Forms.TreeNode In nodes
            If node.Text = text Then Return node
            Dim inner = FindNode(node.Nodes, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A new global rule in its modal dialog: without a name it is refused; with name, contra account and a sub-rule (field,
    ''' operator, value chosen in the modal sub-rule dialog, which refuses OK without a field) OK stores it with its text. A second new rule cancelled leaves nothing.
    ''' </summary>
    Public Function GlobalRuleDialogs() As String
        Dim parts As New List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Dim formatID As Integer
        Using converter = Start(False)
            Dim rules = converter.GlobalBookingRules
            Dim data = rules.BaseDataSet
            formatID = 1 ' MeyerQS, whose fields include the invoice number
            Using dialog As New EM3App.dlgGlobalBookingRules(rules, -1, formatID)
                ShowModal(dialog, Sub()
                    SyncLock seen
                        seen.Clear()
                    End SyncLock
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                    Pump()
                    SyncLock seen
                        parts.Add("empty:" & If(seen.Count > 0, "refused", "accepted") & If(dialog.Visible, ",still open", ",closed"))
                    End SyncLock
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Ware")
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxContraAccount"), "4900")
                    Dim ruleID As Integer = data.tabGlobalBookingRules.Last().WholeRuleID
                    Using subRule As New EM3App.dlgAddAndEditSubRule(rules, -1, ruleID, formatID)
                        ShowModal(subRule, Sub()
                            TakeMessages(seen)
                            Named(Of Windows.Forms.Button)(subRule, "OK_Button").PerformClick()
                            Pump()
                            parts.Add("nofield:" & If(TakeMessages(seen) = "none", "accepted", "refused") & If(subRule.Visible, ",still open", ",closed"))
                            Dim tree = FindControl(Of EM3App.FieldNameTreeView)(subRule)
                            tree.SelectedNode = FindNode(tree.Nodes, "belegebene.rechnungsnummer")
                            Pump()
                            ChooseText(Named(Of Windows.Forms.ComboBox)(subRule, "ComboBoxFieldOperator"), "=")
                            Enter(Named(Of Windows.Forms.TextBox)(subRule, "TextBoxFieldValue"), "R-1")
                            Named(Of Windows.Forms.Button)(subRule, "OK_Button").PerformClick()
                        End Sub)
                    End Using
                    Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                End Sub)
            End Using
            Dim rule = data.tabGlobalBookingRules.Single()
            parts.Add("created:" & rule.WholeRuleName & "," & data.tabBookingSubRules.Count & " subrule," & rules.WholeRuleText(rule.WholeRuleID, False).UserText)
            Using dialog As New EM3App.dlgGlobalBookingRules(rules, -1, formatID)
                dialog.Show()
                Pump()
                Named(Of Windows.Forms.Button)(dialog, "Cancel_Button").PerformClick()
                Pump()
            End Using
            parts.Add("cancelled:" & data.tabGlobalBookingRules.Count & " rule")
            Using format As New EM3App.dlgInvoiceFormat With {.IsActive = True, .Description = "Format", .MergeBookings = True, .VoucherNoTrimMode = EM3App.VoucherNoTrimMode.TrimStart}
                format.Show()
                Pump()
                Named(Of Windows.Forms.Button)(format, "OK_Button").PerformClick()
                Pump()
                parts.Add("trimmode:" & format.VoucherNoTrimMode.ToString)
            End Using
            SaveAndClose(converter)
        End Using
        Using converter = Start(False)
            Dim data = converter.GlobalBookingRules.BaseDataSet
            parts.Add("restart:" & String.Join(",", data.tabGlobalBookingRules.Select(Function(r) r.WholeRuleName)) & "," & data.tabBookingSubRules.Count & " subrule")
            converter.Dispose()
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' Two existing rules of a format (with the new rule's defaults), each opened in its modal dialog, renamed as a user
    ''' types and cancelled: both keep their names, the first also after the second is cancelled. The same with two mandate rules.
    ''' </summary>
    Public Function RuleDialogsCancel() As String
        Dim parts As New List(Of String)
        Using converter = Start(True)
            Dim globalRules = converter.GlobalBookingRules
            Dim mandateRules = converter.Session.MandateBookingRules
            Dim globalRows As New List(Of EM3App.DataBase.tabGlobalBookingRulesRow)
            Dim mandateRows As New List(Of EM3App.DataSession.tabMandateBookingRulesRow)
            For Each name In {"Ware", "Miete"}
                globalRows.Add(globalRules(-1, 1))
                mandateRows.Add(mandateRules(-1, 1))
                For Each row As DataRow In {globalRows.Last(), mandateRows.Last()}
                    row("WholeRuleName") = name : row("ExpenseAccountA") = "4900" : row.AcceptChanges()
                Next
            Next
            For Each row In globalRows
                Using dialog As New EM3App.dlgGlobalBookingRules(globalRules, row.WholeRuleID, 1)
                    ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Kopie"))
                End Using
                parts.Add("global:" & String.Join(",", globalRows.Select(Function(r) r.WholeRuleName)))
            Next
            For Each row In mandateRows
                Using dialog As New EM3App.dlgMandateBookingRule(mandateRules, row.WholeRuleID, 1)
                    ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Kopie"))
                End Using
                parts.Add("mandate:" & String.Join(",", mandateRows.Select(Function(r) r.WholeRuleName)))
            Next
            converter.Dispose()
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' A mandate rule with the sub-rules A and B in its modal dialog: B deleted, a new sub-rule opened and cancelled, then
    ''' the rule's dialog cancelled: the rule has A and B again, and no new sub-rule.
    ''' </summary>
    Public Function MandateRuleDialogCancelAfterSubRules() As String
        Using converter = Start(True)
            Dim rules = converter.Session.MandateBookingRules
            Dim ruleID As Integer = ImportMandateRule(rules, NewRule("Ware", 1, 5))
            Using dialog As New EM3App.dlgMandateBookingRule(rules, ruleID, 1)
                ShowModal(dialog, Sub()
                    Dim grid = Named(Of Windows.Forms.DataGridView)(dialog, "DataGridViewSubRules")
                    grid.CurrentCell = grid.Rows.Cast(Of Windows.Forms.DataGridViewRow).First(Function(r) r.Cells("SubRuleName").Value.ToString = "B").Cells("SubRuleName")
                    dialog.ToolStripButtonDeleteSubRule.PerformClick()
                    Dim cancelSubRule As Windows.Forms.MethodInvoker = Nothing
                    cancelSubRule = Sub()
                                        Dim subRule = Windows.Forms.Application.OpenForms.OfType(Of EM3App.dlgAddAndEditSubRule).FirstOrDefault(Function(f) f.Visible)
                                        If subRule Is Nothing Then dialog.BeginInvoke(cancelSubRule) Else Named(Of Windows.Forms.Button)(subRule, "Cancel_Button").PerformClick()
                                    End Sub
                    dialog.BeginInvoke(cancelSubRule)
                    dialog.ToolStripButtonCreateSubRule.PerformClick()
                End Sub)
            End Using
            Dim names = String.Join(",", rules.SessionDataSet.tabMandateBookingSubRules.Where(Function(r) r.RowState <> DataRowState.Deleted AndAlso r.WholeRuleID = ruleID).
                                         OrderBy(Function(r) r.Position).Select(Function(r) r.SubRuleName))
            converter.Dispose()
            Return names
        End Using
    End Function

    ''' <summary>
    ''' An existing FTP import and export renamed, then a click into the settings form and on OK: they take the name. Then
    ''' the import renamed and its server changed, the export's folder, creditor's name, sub-rule's value and booking's text
    ''' changed, each in its modal dialog as a user types, and cancelled: they keep their values.
    ''' </summary>
    Public Function EditDialogsCancel() As String
        Dim parts As New List(Of String)
        Dim renameAndOk = Sub(dialog As Windows.Forms.Form, name As String, settingsBox As String)
                              ShowModal(dialog, Sub()
                                  Dim box = Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription")
                                  box.Focus() : box.Text = name
                                  Named(Of Windows.Forms.TextBox)(dialog, settingsBox).Focus()
                                  Pump()
                                  Named(Of Windows.Forms.Button)(dialog, "OK_Button").Focus()
                                  Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                              End Sub)
                          End Sub
        Using converter = Start(True)
            Dim session = converter.Session
            Dim import = session.MandateImports.ImportRow(-1)
            import.Description = "FTP" : import.ImportType = EM3App.MandateImportTypes.VouchersFromFtp : import.AcceptChanges()
            Dim ftp = session.MandateImports.FtpImport(import.ImportID)
            ftp.HostName = "ftp.example.org" : ftp.AcceptChanges()
            Using dialog As New EM3App.dlgMandateImport(session.MandateImports, import.ImportID)
                renameAndOk(dialog, "FTP Neu", "TextBoxHostName")
            End Using
            Using dialog As New EM3App.dlgMandateImport(session.MandateImports, import.ImportID)
                ShowModal(dialog, Sub()
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Kopie")
                    Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxHostName"), "127.0.0.1")
                End Sub)
            End Using
            parts.Add("import:" & import.Description & "," & ftp.HostName)
            Dim export = session.MandateExports(-1)
            export.Description = "DATEV" : export.ExportType = EM3App.MandateExportTypes.Datev_Format_2015 : export.AcceptChanges()
            Dim datev = session.MandateExports.DatevFormat2015Export(export.ExportID)
            Dim path As String = NewFolder("em3-export-")
            datev.ExportPath = path : datev.AcceptChanges()
            Using dialog As New EM3App.dlgMandateExport(session.MandateExports, export.ExportID)
                renameAndOk(dialog, "DATEV Neu", "TextBoxExportPath")
            End Using
            Using dialog As New EM3App.dlgMandateExport(session.MandateExports, export.ExportID)
                ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxExportPath"), NewFolder("em3-export-")))
            End Using
            parts.Add("export:" & export.Description & "," & If(datev.ExportPath = path, "path", datev.ExportPath))
            Dim creditor = session.DataSet.tabCreditors.AddtabCreditorsRow("Müller GmbH", 70001, "", 0, "")
            creditor.AcceptChanges()
            Using dialog As New EM3App.dlgCreditor(session.Creditors, creditor.CreditorID)
                ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxCreditorName"), "Kopie"))
            End Using
            parts.Add("creditor:" & creditor.CreditorName)
            Dim rules = converter.GlobalBookingRules
            Dim rule = rules(-1, 1)
            rule.WholeRuleName = "Ware" : rule.ExpenseAccountA = "4900" : rule.AcceptChanges()
            Dim subRule = DirectCast(rules, EM3App.ISubRules)(-1, rule.WholeRuleID, 1)
            subRule("FieldName") = "belegebene.rechnungsnummer" : subRule("FieldOperator") = "=" : subRule("FieldValue") = "R-1" : subRule.AcceptChanges()
            Using dialog As New EM3App.dlgAddAndEditSubRule(rules, CInt(subRule("SubRuleID")), rule.WholeRuleID, 1)
                ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxFieldValue"), "R-2"))
            End Using
            parts.Add("subrule:" & subRule("FieldValue").ToString)
            Dim invoiceID = AddInvoice(session.InvoiceDataSet, "R-1", New Date(2026, 3, 2), Global.EM3.V2.Base.EM3Invoice.InvoiceStatus.Working)
            Dim booking = session.MandateBookings.CreateBookingSet(invoiceID)
            booking.BookingText = "Ware" : booking.AcceptChanges()
            Using dialog As New EM3App.dlgBookingSet(session.MandateBookings, booking.BookingSetID, invoiceID)
                ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxBookingText"), "Kopie"))
            End Using
            parts.Add("booking:" & booking.BookingText)
            converter.Dispose()
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' The sub-rule fields of ZUGFeRD2 (106) include a tax rate; the messages for an empty rule name and an empty
    ''' (contra) account of a booking set show no unfilled placeholder.
    ''' </summary>
    Public Function Zugferd2FieldsAndMessages() As String
        Dim parts As New List(Of String)
        Using converter = Start(True)
            Dim fields = converter.Session.MandateBookingRules.FieldNameView(106).Values.Where(Function(l) l IsNot Nothing).SelectMany(Function(l) l)
            parts.Add("zugferd2:" & String.Join(",", fields.Select(Function(f) f.NameShown).Where(Function(n) n.Contains("steuersatz"))))
            Dim bookings = converter.Session.MandateBookings
            For Each result In {converter.GlobalBookingRules.ValidateValue("", "WholeRuleName"), converter.Session.MandateBookingRules.ValidateValue("", "WholeRuleName"),
                                bookings.ValidateValue("", "Account", -1), bookings.ValidateValue("", "ContraAccount", -1)}
                parts.Add(result.MessageID & If(EM3App.Converter.Messenger.Message(result.MessageID).Text(result.MsgParams).Contains("{"), ":unfilled", ":ok"))
            Next
            converter.Dispose()
        End Using
        Return String.Join(";", parts)
    End Function

    Private Shared Function Results(found As Dictionary(Of String, List(Of EM3App.ValidateResult))) As String
        Return String.Join(",", found.Select(Function(entry) entry.Key & "=" & String.Join("+", entry.Value.Select(Function(r) r.MessageID))))
    End Function

    ''' <summary>
    ''' A rule and its copy under the same name: the booking check reports both under that name (global rules with the
    ''' name's message, mandate rules with the later one). A sub-rule is offered the closing brackets of its own rule only,
    ''' not those of another rule of the format.
    ''' </summary>
    Public Function RulesOfOneNameAndBrackets() As String
        Dim parts As New List(Of String)
        Dim formatID As Integer = 1
        Using converter = Start(True)
            Dim globalRules = converter.GlobalBookingRules
            Dim ruleID As Integer = ImportGlobalRule(globalRules, NewRule("Ware", formatID, 10))
            globalRules.BaseDataSet.tabGlobalBookingRules.FindByWholeRuleID(globalRules.CopyWholeRule(ruleID)).WholeRuleName = "Ware"
            parts.Add("global:" & Results(globalRules.Validate(EM3App.ValidationLevel.Booking, New List(Of Integer) From {formatID})))
            Dim mandateRules = converter.Session.MandateBookingRules
            ruleID = ImportMandateRule(mandateRules, NewRule("Ware", formatID, 5))
            mandateRules.SessionDataSet.tabMandateBookingRules.FindByWholeRuleID(mandateRules.CopyWholeRule(ruleID)).WholeRuleName = "Ware"
            parts.Add("mandate:" & Results(mandateRules.ValidateAll(EM3App.ValidationLevel.Booking, New List(Of Integer) From {formatID})))
            Dim bracketed = NewRule("Klammern", formatID, 10)
            bracketed.SubRules(0).OpenBrackets = "((" : bracketed.SubRules(1).ClosingBrackets = "))"
            ImportGlobalRule(globalRules, bracketed)
            Dim other = NewRule("Eine", formatID, 10)
            other.SubRules(0).OpenBrackets = "(" : other.SubRules(1).ClosingBrackets = ")"
            Dim otherID As Integer = ImportGlobalRule(globalRules, other)
            Dim first = globalRules.BaseDataSet.tabBookingSubRules.Single(Function(r) r.WholeRuleID = otherID AndAlso r.Position = 1)
            parts.Add("closing:" & String.Join(",", DirectCast(globalRules, EM3App.ISubRules).ClosingBracketsView(first).Cast(Of DataRowView).Select(Function(r) r("Brackets").ToString)))
            converter.Dispose()
        End Using
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' A DATEV export's kind changed twice in its dialog and cancelled: it keeps its kind, its settings and folder, and no
    ''' other settings are left. Changed twice and OK: only the settings of the last kind are left. With a second active
    ''' export that uses the delivery date, the delivery date counts although the first does not use it.
    ''' A new export cancelled leaves an export deleted as the list does still pending.
    ''' </summary>
    Public Function ExportKindChanges() As String
        Dim parts As New List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Using converter = Start(True)
            Dim exports = converter.Session.MandateExports
            Dim data = converter.Session.DataSet
            Dim settings = Function() String.Join("/", New Integer() {data.tabDatevFormat2015Export.Count, data.tabDatevFormat2018Export.Count, data.tabDatevDocumentPackageExport.Count,
                                                                      data.tabDatevDocumentPackage5Export.Count, data.tabEloExport.Count})
            Dim export = exports(-1)
            export.Description = "DATEV" : export.ExportType = EM3App.MandateExportTypes.Datev_Format_2015 : export.AcceptChanges()
            Dim path As String = NewFolder("em3-export-")
            With exports.DatevFormat2015Export(export.ExportID)
                .ExportPath = path : .AcceptChanges()
            End With
            Dim changeKind = Sub(dialog As Windows.Forms.Form)
                                 Dim kind = Named(Of Windows.Forms.ComboBox)(dialog, "ComboBoxExportType")
                                 Choose(kind, CInt(EM3App.MandateExportTypes.Datev_Format_2018))
                                 Choose(kind, CInt(EM3App.MandateExportTypes.ELO_Archiv))
                             End Sub
            TakeMessages(seen)
            Using dialog As New EM3App.dlgMandateExport(exports, export.ExportID)
                ShowModal(dialog, Sub() changeKind(dialog))
            End Using
            parts.Add("cancelled:" & CType(export.ExportType, EM3App.MandateExportTypes).ToString & "," &
                      data.tabDatevFormat2015Export.Where(Function(r) r.ExportID = export.ExportID AndAlso r.ExportPath = path).Count() & " with path," & settings() & "," & TakeMessages(seen))
            Using dialog As New EM3App.dlgMandateExport(exports, export.ExportID)
                ShowModal(dialog, Sub()
                                      changeKind(dialog)
                                      Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                                  End Sub)
            End Using
            parts.Add("changed:" & CType(export.ExportType, EM3App.MandateExportTypes).ToString & "," & settings())
            Dim second = exports(-1)
            second.Description = "DATEV 2018" : second.ExportType = EM3App.MandateExportTypes.Datev_Format_2018 : second.AcceptChanges()
            With exports.DatevFormat2018Export.DatevFormat2018ExportRow(second.ExportID)
                .ExportPath = path : .UseDeliveryDate = True : .AdjustDeliveryDate = True : .AcceptChanges()
            End With
            Dim deliveryDate = exports.GetUseAndAdjustDeliveryDate()
            parts.Add("deliverydate:" & exports.GetDeliveryDateUseable() & "," & deliveryDate.UseDeliveryDate & "," & deliveryDate.AdjustDeliveryDate)
            second.Delete()
            Using dialog As New EM3App.dlgMandateExport(exports, -1)
                Dim result = ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Neu"))
                parts.Add("new:" & result.ToString & "," & data.tabMandateExports.Where(Function(r) r.RowState = DataRowState.Deleted).Count() & " deleted export," & settings())
            End Using
            converter.Dispose()
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function

    ''' <summary>
    ''' An FTP import whose kind is changed twice (the combo keeping the focus) and cancelled keeps its kind and its FTP
    ''' settings, with no settings row of another kind left; changed twice and confirmed, only the last kind's settings
    ''' remain. A new import cancelled leaves an import deleted as the list does still pending, and no settings row of its own.
    ''' </summary>
    Public Function ImportKindChanges() As String
        Dim parts As New List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Threading.Thread(Sub() CloseMessageBoxes(seen)) With {.IsBackground = True}
        closer.Start()
        Using converter = Start(True)
            Dim logic = converter.Session.MandateImports
            Dim data = converter.Session.DataSet
            Dim settings = Function() String.Join("/", New Integer() {data.tabFtpImportSettings.Count, data.tabPriretroCreditorImportSettings.Count, data.tabDirectoryImportSettings.Count,
                                                                      data.tabExchangeImportSettings.Count, data.tabImapImportSettings.Count, data.tabExchangeOnlineImportSettings.Count})
            Dim import = logic.ImportRow(-1)
            import.Description = "FTP" : import.ImportType = EM3App.MandateImportTypes.VouchersFromFtp : import.AcceptChanges()
            With logic.FtpImport(import.ImportID)
                .HostName = "ftp.example.org" : .AcceptChanges()
            End With
            Dim changeKind = Sub(dialog As Windows.Forms.Form)
                                 Dim kind = Named(Of Windows.Forms.ComboBox)(dialog, "ComboBoxImportType")
                                 Choose(kind, CInt(EM3App.MandateImportTypes.VouchersFromImap))
                                 Choose(kind, CInt(EM3App.MandateImportTypes.VouchersFromDirectory))
                             End Sub
            Using dialog As New EM3App.dlgMandateImport(logic, import.ImportID)
                ShowModal(dialog, Sub() changeKind(dialog))
            End Using
            parts.Add("cancelled:" & CType(import.ImportType, EM3App.MandateImportTypes).ToString & "," &
                      data.tabFtpImportSettings.Where(Function(r) r.ImportID = import.ImportID AndAlso r.HostName = "ftp.example.org").Count() & " with host," & settings())
            Using dialog As New EM3App.dlgMandateImport(logic, import.ImportID)
                ShowModal(dialog, Sub()
                                      changeKind(dialog)
                                      Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxImportPath"), NewFolder("em3-import-"))
                                      Named(Of Windows.Forms.Button)(dialog, "OK_Button").PerformClick()
                                  End Sub)
            End Using
            parts.Add("changed:" & CType(import.ImportType, EM3App.MandateImportTypes).ToString & "," & settings())
            import.Delete()
            Using dialog As New EM3App.dlgMandateImport(logic, -1)
                Dim result = ShowModal(dialog, Sub() Enter(Named(Of Windows.Forms.TextBox)(dialog, "TextBoxDescription"), "Neu"))
                parts.Add("new:" & result.ToString & "," & data.tabMandateImports.Where(Function(r) r.RowState = DataRowState.Deleted).Count() & " deleted import," & settings())
            End Using
            converter.Dispose()
        End Using
        closer.Abort()
        Return String.Join(";", parts)
    End Function

    ''' <summary>A mapped value with quotes and a semicolon, exported to CSV and imported from that file again.</summary>
    Public Function MappingTableQuotes() As String
        Dim folder As String = NewFolder("em3-mapping-")
        Dim importFile As String = IO.Path.Combine(folder, "in.csv")
        IO.File.WriteAllText(importFile, """Wert"";""Umgesetzter Wert""" & vbCrLf & """0815"";""Filiale """"Nord""""; Tor 2""" & vbCrLf)
        Dim exportFile As String = IO.Path.Combine(folder, "out.csv")
        Using converter = Start(True)
            Dim logic = converter.Session.MappingTables
            Dim fieldName As String = logic.FieldNamesView().Cast(Of DataRowView).Last()("FieldName").ToString
            logic.AddTable(fieldName, "Filialen")
            logic.ImportTableFromCsv(importFile, fieldName, "Filialen")
            logic.ExportTableToCsv(exportFile, fieldName, "Filialen")
            logic.ImportTableFromCsv(exportFile, fieldName, "Filialen")
            Dim value As String = logic.GetReplacementValue(fieldName, "Filialen", "0815")
            converter.Dispose()
            Return value
        End Using
    End Function
End Class
