' Migrates the application's XML data files from the version stored on disk to a required version,
' one fixed step at a time. Update checks a shared lock file, loads the base dataset, writes lock
' entries, backs up the data folder and then runs the Update_X_TO_Y steps in ascending order.
' Steps edit mandate files on disk directly and the base dataset in memory, and each ends by
' stamping its new version into all of them through UpdateAllDatasetVersions. The base dataset is
' written only after the last step, then the backup is deleted and the lock is reduced to the
' caller's own entry. On any exception inside the main block, the backup, if one exists, is copied
' back and the lock file is rewritten before the exception is rethrown.
Imports ixnoviaUniversal.xmlDBManager
Imports EM3.V2.Base

Public Class EM3Updater

#Region "Variables"

    ''' <summary>
    ''' Owner that supplies DataPath, the progress callbacks and the develop-mode flag; every file
    ''' path in this class is built from its DataPath.
    ''' </summary>
    Private _converterBase As Converter = Nothing
    ''' <summary>
    ''' Starting version as passed to Update; BackupData combines it with _requiredVersion to name
    ''' the backup folder, so Update must set both before the backup is made.
    ''' </summary>
    Private _fromVersion As String = ""
    ''' <summary>
    ''' Target version; Update overwrites this initial value with its argument before BackupData
    ''' reads it.
    ''' </summary>
    Private _requiredVersion As String = "26.6.1"

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Stores the converter whose data folder and progress events the updater works with; apart
    ''' from the two version fields the updater keeps no state between calls.
    ''' </summary>
    Friend Sub New(parent As Converter)
        _converterBase = parent
    End Sub

#End Region

#Region "Internal API"

#Region "Update"

    ''' <summary>
    ''' Brings the base dataset file and every listed mandate file up to requiredDataBaseVersion and
    ''' returns True only if at least one step ran. Throws UserAbortedException when the user
    ''' declines because other users hold the lock, and ConverterInitFailedException when the chain
    ''' cannot end exactly at the required version; in that case any backup is restored first.
    ''' </summary>
    Friend Function Update(dataSetFileName As String, currentDataBaseVersion As String, requiredDataBaseVersion As String) As Boolean

        ' Set by each step block that runs; stays False when the stored version already equals the
        ' required one and no step runs.
        Dim UpdateWasDone As Boolean = False
        Dim GoOn As Boolean = True

        Dim DataBaseDataSet As DataSet = Nothing
        Dim BackupDirectoryName As String = ""
        ' First version from which a step actually ran; shown to the user at the end together with
        ' the version reached.
        Dim fromVersionWithUpdate As String = ""
        Dim MandateIDs As New List(Of Integer)
        Dim bkpDone As Boolean = False


        ' Kept in fields because BackupData builds the backup folder name from them.
        _fromVersion = currentDataBaseVersion
        _requiredVersion = requiredDataBaseVersion

        ' Anwendung nur aus einem Rechner starten
        Dim LockResult = GetApplicationLockStatus()
        ' Entries written by this computer and Windows user are ignored, so only other users count
        ' as holding the lock.
        If LockResult.Locked Then
            Dim UserNames As String = ""
            ' Joins one user name per lock entry, separated by line breaks; a user who locked the
            ' base file and several mandates appears once per locked file.
            For Each LockFileInfo As EM3Updater_LockFileInfo In LockResult.LockFileInfos
                If UserNames.Length > 0 Then UserNames &= vbCrLf
                UserNames &= LockFileInfo.WindowsUserName
            Next
            ' Die Anwendung ist gesperrt

            ' Als Klartext:
            ' Benutzer XXX, XXX, XXX haben EM3 gestartet.
            ' EM3 kann nur auf einem Client (PC) gestartet werden.
            ' Die Benutzer müssen zuerst EM3 beenden, bevor ein Update durchgeführt werden kann.
            ' Update beim nächsten Start von EM3 durchführen?

            Do While GoOn
                ' The dialog is shown again for any answer other than Abort, Ignore or Retry,
                ' because GoOn does not change inside the loop.
                Select Case Converter.Messenger.Message(MessageCodes.EM3Updater_0190).Show(UserNames)
                    Case MsgBoxResult.Abort
                        ' Beim nächsten Start updaten
                        Throw New UserAbortedException("Update durch Benutzer abgebrochen!")
                    ' Ignore needs a second confirmation; only Yes leaves the loop and proceeds
                    ' despite the other users' locks.
                    Case MsgBoxResult.Ignore
                        ' Trotzdem updaten?
                        Dim result = Converter.Messenger.Message(MessageCodes.EM3Updater_0191).Show
                        If result = MsgBoxResult.Yes Then
                            Exit Do
                        Else
                            ' Abbrechen
                            Throw New UserAbortedException("Update durch Benutzer abgebrochen!")
                        End If
                    ' Retry runs the whole method again, which rereads the lock file; its result
                    ' is returned as is, and nothing has been locked, loaded or backed up yet at
                    ' this point.
                    Case MsgBoxResult.Retry
                        ' Erneut versuchen
                        Return Update(dataSetFileName, currentDataBaseVersion, requiredDataBaseVersion)
                End Select
            Loop
        End If

        If GoOn Then

            ' Loaded before the Try block, so a read failure here propagates without restore or
            ' unlock, at a point where neither a lock nor a backup exists yet.
            DataBaseDataSet = New DataSet()
            DataBaseDataSet.ReadXml(dataSetFileName)

            MandateIDs = New List(Of Integer)
            ' Da _converterBase noch nicht initialisiert ist, die MandateIDs auf direktem Weg ermitteln
            Dim MandateListDataTable As DataTable = DataBaseDataSet.Tables("tabMandateList")
            ' Without a tabMandateList table the ID list stays empty: no lock file is written here
            ' and the steps change only the base dataset.
            If MandateListDataTable IsNot Nothing Then
                For Each DataRow As DataRow In MandateListDataTable.Rows
                    ' Each row must hold a MandateID that Convert.ToInt32 accepts; DBNull or
                    ' non-numeric text throws here, still outside the Try.
                    MandateIDs.Add(Convert.ToInt32(DataRow("MandateID")))
                Next
                ' Overwrites the lock file with one line for the base database and one per
                ' collected ID, including any ID of -1 that the migration steps skip.
                LockApplication(MandateIDs)
            End If

        End If

        If GoOn Then

            ' The range is the mandate count plus nine, e.g. three mandates give a maximum of 12,
            ' regardless of how many steps will actually run.
            _converterBase.OnProgressInit("Aktualisieren", 0, MandateIDs.Count + 9, False)
            _converterBase.OnProgressNext("Aktualisieren ... ")

        End If


        ' From here on every failure reaches the Catch, which restores the backup if one was made
        ' and rewrites the lock file.
        Try

            If GoOn Then
                ' Outside develop mode the whole data folder is copied before anything changes; in
                ' develop mode no backup is taken, so the Catch has nothing to restore.
                If Not _converterBase.IsInDevelopMode Then
                    _converterBase.OnProgressNext("Datensicherung...")
                    ' Returns the folder name later needed by ClearBackupData or
                    ' RestoreBackupData; bkpDone becomes True only after the copy finished, so a
                    ' half-made backup is never restored.
                    BackupDirectoryName = BackupData()
                    bkpDone = True
                Else
                    ' Versuche die Security In Code Datei zu löschen
                    Dim FileNames As String() = IO.Directory.GetFiles(_converterBase.DataPath)
                    ' Deletes every _SIC.XML file directly in the data folder, matched after
                    ' trimming and upper-casing; BackupData removes the same files after copying
                    ' them.
                    If FileNames IsNot Nothing AndAlso FileNames.Length > 0 Then
                        For Each FileName In FileNames
                            If FileName.Trim.ToUpper.EndsWith("_SIC.XML") Then
                                IO.File.Delete(FileName)
                            End If
                        Next
                    End If

                End If
            End If

            ' Darf nur ausgeführt werden wenn GoOn=True
            If GoOn Then


                '19.1.1
                If GoOn AndAlso currentDataBaseVersion = "19.1.1" Then
                    ' Only the first block that runs fills this, since later blocks find it
                    ' non-empty; a start at 20.3.3 leaves it at 20.3.3.
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.1.1 nach 19.1.2 ... ")
                    Update_19_1_1_TO_19_1_2(DataBaseDataSet, MandateIDs)
                    ' Setting the next version here is what makes the following block match, so
                    ' the blocks must stay in ascending order: starting at 19.1.1 runs all
                    ' seventeen steps, starting at 24.3.1 runs the last five.
                    currentDataBaseVersion = "19.1.2"
                    UpdateWasDone = True
                End If

                '19.1.2
                If GoOn AndAlso currentDataBaseVersion = "19.1.2" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.1.2 nach 19.2.1 ... ")
                    Update_19_1_2_TO_19_2_1(DataBaseDataSet, MandateIDs)
                    ' Version comparisons are exact string equality, so a stored value that
                    ' differs in any character matches no block and ends in the exception below.
                    currentDataBaseVersion = "19.2.1"
                    UpdateWasDone = True
                End If

                '19.2.1
                If GoOn AndAlso currentDataBaseVersion = "19.2.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.2.1 nach 19.4.2 ... ")
                    Update_19_2_1_TO_19_4_2(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "19.4.2"
                    UpdateWasDone = True
                End If

                '19.4.2
                If GoOn AndAlso currentDataBaseVersion = "19.4.2" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.4.2 nach 19.7.1 ... ")
                    Update_19_4_2_TO_19_7_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "19.7.1"
                    UpdateWasDone = True
                End If

                '19.7.1
                If GoOn AndAlso currentDataBaseVersion = "19.7.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.7.1 nach 19.11.1 ... ")
                    Update_19_7_1_TO_19_11_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "19.11.1"
                    UpdateWasDone = True
                End If

                '19.11.1
                If GoOn AndAlso currentDataBaseVersion = "19.11.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.11.1 nach 19.12.1 ... ")
                    Update_19_11_1_TO_19_12_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "19.12.1"
                    UpdateWasDone = True
                End If

                '19.12.1
                If GoOn AndAlso currentDataBaseVersion = "19.12.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 19.12.1 nach 20.3.3 ... ")
                    Update_19_12_1_TO_20_3_3(DataBaseDataSet, MandateIDs)
                    ' Each assigned string must equal the start version tested by the next block;
                    ' changing one without the other breaks the chain at that point.
                    currentDataBaseVersion = "20.3.3"
                    UpdateWasDone = True
                End If

                '20.3.3
                If GoOn AndAlso currentDataBaseVersion = "20.3.3" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 20.3.3 nach 20.12.1 ... ")
                    Update_20_3_3_TO_20_12_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "20.12.1"
                    UpdateWasDone = True
                End If

                '20.12.1
                If GoOn AndAlso currentDataBaseVersion = "20.12.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 20.12.1 nach 21.11.1 ... ")
                    Update_20_12_1_TO_21_11_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "21.11.1"
                    UpdateWasDone = True
                End If

                '21.11.1
                If GoOn AndAlso currentDataBaseVersion = "21.11.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 21.11.1 nach 23.8.1 ... ")
                    Update_21_11_1_TO_23_8_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "23.8.1"
                    UpdateWasDone = True
                End If

                '23.8.1
                If GoOn AndAlso currentDataBaseVersion = "23.8.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 23.8.1 nach 24.1.1 ... ")
                    Update_23_8_1_TO_24_1_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "24.1.1"
                    UpdateWasDone = True
                End If

                '24.1.1
                If GoOn AndAlso currentDataBaseVersion = "24.1.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 24.1.1 nach 24.3.1 ... ")
                    Update_24_1_1_TO_24_3_1(DataBaseDataSet, MandateIDs)
                    ' A step with no data changes still has to run, because only it moves the
                    ' version forward to where the next block starts.
                    currentDataBaseVersion = "24.3.1"
                    UpdateWasDone = True
                End If

                '24.3.1
                If GoOn AndAlso currentDataBaseVersion = "24.3.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 24.3.1 nach 25.10.1 ... ")
                    Update_24_3_1_To_25_10_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "25.10.1"
                    UpdateWasDone = True
                End If

                '25.10.1
                If GoOn AndAlso currentDataBaseVersion = "25.10.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 25.10.1 nach 26.2.2 ... ")
                    Update_25_10_1_To_26_2_2(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "26.2.2"
                    UpdateWasDone = True
                End If

                '26.2.2
                If GoOn AndAlso currentDataBaseVersion = "26.2.2" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 26.2.2 nach 26.3.1 ... ")
                    Update_26_2_2_To_26_3_1(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "26.3.1"
                    UpdateWasDone = True
                End If

                '26.3.1
                If GoOn AndAlso currentDataBaseVersion = "26.3.1" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 26.3.1 nach 26.3.2 ... ")
                    ' Must run before the next step, which removes the ExpenseAccount column this
                    ' step copies from.
                    Update_26_3_1_To_26_3_2(DataBaseDataSet, MandateIDs)
                    currentDataBaseVersion = "26.3.2"
                    UpdateWasDone = True
                End If

                '26.3.2
                If GoOn AndAlso currentDataBaseVersion = "26.3.2" Then
                    If fromVersionWithUpdate.Length = 0 Then
                        fromVersionWithUpdate = currentDataBaseVersion
                    End If
                    _converterBase.OnProgressNext("Aktualisiere von 26.3.2 nach 26.6.1 ... ")
                    Update_26_3_2_To_26_6_1(DataBaseDataSet, MandateIDs)
                    ' 26.6.1 is the last version in the chain; a required version beyond it always
                    ' ends in the exception below.
                    currentDataBaseVersion = "26.6.1"
                    UpdateWasDone = True
                End If

                '-->es folgt die nächste Version

                If GoOn AndAlso (currentDataBaseVersion <> requiredDataBaseVersion) Then
                    ' Reached when the stored version is not in the chain, or the required version
                    ' lies below or off it: with required 24.1.1 and stored 19.1.1 the chain runs
                    ' on to 26.6.1, the strings differ, and the Catch restores the backup.
                    Throw New ConverterInitFailedException("Die Datenbank konnte nicht von Version " & currentDataBaseVersion & " auf die Version " & requiredDataBaseVersion & " aktualisiert werden!")
                End If

                If GoOn Then

                    _converterBase.OnProgressNext("Speichern ...")
                    ' Commits the pending row changes the steps made in the base dataset before it
                    ' is written.
                    DataBaseDataSet.AcceptChanges()

                    ' The only write of the base dataset, including the version stamped by
                    ' UpdateAllDatasetVersions; it also happens when no step ran, because equal
                    ' versions do not throw.
                    DataBaseDataSet.WriteXml(dataSetFileName)
                    DataBaseDataSet.Dispose()

                End If

                ' Backup löschen

                If GoOn Then
                    If bkpDone Then
                        _converterBase.OnProgressNext("Datensicherung löschen ....")
                        ' The backup is deleted only after the base file was saved, so a failure
                        ' in any step or in saving can still be undone from it.
                        ClearBackupData(BackupDirectoryName)
                    End If
                End If

                If GoOn Then

                    ' Anwendung für andere Nutzer freigeben

                    _converterBase.OnProgressNext("Entsperren ....")
                    ' Leaves only this computer's and user's base-database line in the lock file;
                    ' GetApplicationLockStatus ignores that line for the same user on a later
                    ' start.
                    UnlockApplication()
                End If

                ' Ends the progress display on the success path; the Catch does the same on
                ' failure.
                _converterBase.OnProgressEnd()

                'Update was done
                If GoOn Then
                    ' Passes the first version a step ran from and the version reached; when no
                    ' step ran, the first argument is an empty string.
                    Converter.Messenger.Message(MessageCodes.EM3Updater_0005).Show(fromVersionWithUpdate, currentDataBaseVersion)
                End If

            End If

        Catch ex As Exception
            ' Cleanup order: end progress, copy the backup back over the data folder, then rewrite
            ' the lock file; Throw without an argument keeps the original stack trace.
            _converterBase.OnProgressEnd()
            ' Needed because earlier steps already saved mandate files to disk; copying the backup
            ' back is the only way those writes are undone.
            If bkpDone Then RestoreBackupData(BackupDirectoryName)
            ' Runs even when LockApplication was not called, and then creates a lock file holding
            ' only this user's own line.
            UnlockApplication()
            Throw
        End Try

        ' Reached after success; the Retry path returns earlier with its own result and every
        ' failure leaves by exception.
        Return UpdateWasDone

    End Function


#End Region

#End Region

#Region "Private"

#Region "Updates"


    ''' <summary>
    ''' Adds IsActive, True for existing rows, to the mandate export table and an empty
    ''' BookingRuleName to the booking set table of each mandate file, saving every file at once;
    ''' the base dataset only gets the new version.
    ''' </summary>
    Private Sub Update_19_1_1_TO_19_1_2(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.1.1 auf 19.1.2
        '================================

        'tabMandateExports: Spalte IsActive Boolean hinzufügen
        'tabDatevBookingSets: Spalte BookingRuleName String hinzufügen

        '--> 1. ab entpackte Version Spalte IsActive Boolean in den Mandaten-Datasets hinzufügen
        '--> 2. ab entpackte Version Spalte BookingRuleName String in den Mandaten-Datasets hinzufügen

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            ' Each mandate file is read into a fresh untyped DataSet; the helpers look tables and
            ' columns up by name and skip what is absent.
            Using MandateDs As New DataSet()
                ' Spalte hinzufügen
                MandateDs.ReadXml(mandateBaseDataSetFileName)

                ' Both helpers do nothing when the table is missing or the column already exists,
                ' so a rerun after a partial failure does not overwrite values already there.
                AddBooleanTableColumn(MandateDs, "tabMandateExports", "IsActive", True)
                AddStringTableColumn(MandateDs, "tabDatevBookingSets", "BookingRuleName", "")

                ' Speichern
                MandateDs.WriteXml(mandateBaseDataSetFileName)
            End Using
        Next


        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "19.1.2")
    End Sub

    ''' <summary>
    ''' Removes OriginalSubRuleID and OriginalWholeRuleID from the mandate sub-rule table of each
    ''' mandate file and from the global sub-rule table of the base dataset.
    ''' </summary>
    Private Sub Update_19_1_2_TO_19_2_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.1.2 auf 19.2.1
        '================================

        'tabMandateBookingSubRules: Spalte OriginalSubRuleID löschen
        'tabMandateBookingSubRules: Spalte OriginalWholeRuleID löschen
        'tabBookingSubRules: Spalte OriginalSubRuleID löschen
        'tabBookingSubRules: Spalte OriginalWholeRuleID löschen


        ' --> 1. ab entpackte Version die Spalte OriginalSubRuleID löschen
        ' --> 2. ab entpackte Version die Spalte OriginalWholeRuleID löschen
        ' --> 3. ab entpackte Version die Spalte OriginalSubRuleID löschen
        ' --> 4. ab entpackte Version die Spalte OriginalWholeRuleID löschen

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                RemoveTableColumn(mandateBaseDs, "tabMandateBookingSubRules", "OriginalSubRuleID")
                RemoveTableColumn(mandateBaseDs, "tabMandateBookingSubRules", "OriginalWholeRuleID")

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)
            End Using
        Next
        ' Changes to the base dataset stay in memory until Update writes it after the last step.
        RemoveTableColumn(baseDataset, "tabBookingSubRules", "OriginalSubRuleID")
        RemoveTableColumn(baseDataset, "tabBookingSubRules", "OriginalWholeRuleID")

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "19.2.1")
    End Sub


    ''' <summary>
    ''' Drops obsolete columns from creditors, mandate settings and import settings, fills null
    ''' export paths with empty strings in three export tables, and drops one column from the global
    ''' settings of the base dataset.
    ''' </summary>
    Private Sub Update_19_2_1_TO_19_4_2(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.2.1 auf 19.4.2
        '================================

        ' tabCreditors: Spalte ArchivePathName löschen
        ' tabMandateSettings: Spalte FiscalYearYear löschen
        ' tabGeneralSettings: Spalte DatevReweProgrammPath löschen
        ' tabFtpImportSettings: Spalte TextFilesUsed löschen
        ' tabFtpImportSettings: Spalte ZipFilesUsed löschen
        ' tabDatevFormat2015Export: ExportPath Leerstring vergeben, falls Leerstring enthalten
        ' tabDatevFormat2018Export: ExportPath Leerstring vergeben, falls Leerstring enthalten
        ' tabDatevDocumentPackageExport: ExportPath Leerstring vergeben, falls Leerstring enthalten

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            ' Spalten löschen
            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                RemoveTableColumn(mandateBaseDs, "tabCreditors", "ArchivePathName")
                RemoveTableColumn(mandateBaseDs, "tabMandateSettings", "FiscalYearYear")
                RemoveTableColumn(mandateBaseDs, "tabFtpImportSettings", "TextFilesUsed")
                RemoveTableColumn(mandateBaseDs, "tabFtpImportSettings", "ZipFilesUsed")

                ' SetDefault changes only DBNull cells; export paths already set are kept.
                SetDefault(mandateBaseDs, "tabDatevFormat2015Export", "ExportPath", "")
                SetDefault(mandateBaseDs, "tabDatevFormat2018Export", "ExportPath", "")
                SetDefault(mandateBaseDs, "tabDatevDocumentPackageExport", "ExportPath", "")

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next

        ' Globale Basisdaten

        RemoveTableColumn(baseDataset, "tabGeneralSettings", "DatevReweProgrammPath")

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "19.4.2")

    End Sub


    ''' <summary>
    ''' Removes two creditor columns from each mandate file and, in each mandate's invoice file,
    ''' replaces the numeric PriceUnitID of invoice items with the matching text code.
    ''' </summary>
    Private Sub Update_19_4_2_TO_19_7_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.4.2 auf 19.7.1
        '================================

        'tabCreditors: AccordingInvoiceFormatIxnoviaID Spalte löschen
        'tabCreditors: ExpenseAccount Spalte löschen

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                RemoveTableColumn(mandateBaseDs, "tabCreditors", "AccordingInvoiceFormatIxnoviaID")
                RemoveTableColumn(mandateBaseDs, "tabCreditors", "ExpenseAccount")

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using

            ' tabInvoiceItems: PriceUnit hinzufügen, PriceUnitID löschen

            Using mandateInvoiceDs As New DataSet
                ' The invoice file must exist for every listed mandate; ReadXml on a missing file
                ' throws and the whole update is rolled back.
                mandateInvoiceDs.ReadXml(mandateInvoiceDatasetFileName)

                ' Added before the conversion loop so every row has a PriceUnit cell to receive
                ' the code.
                AddStringTableColumn(mandateInvoiceDs, "tabInvoiceItems", "PriceUnit", "")

                Dim invoiceItemsDataTable As DataTable = mandateInvoiceDs.Tables("tabInvoiceItems")
                If invoiceItemsDataTable IsNot Nothing Then
                    ' Runs only while the old column exists; once removed, repeating this step
                    ' leaves PriceUnit untouched.
                    If invoiceItemsDataTable.Columns("PriceUnitID") IsNot Nothing Then
                        For Each invoiceItemsDataRow As DataRow In invoiceItemsDataTable.Rows
                            ' Example: PriceUnitID 11 becomes 'kg', -1 becomes the empty code of
                            ' None, and an ID missing from the table also gives an empty string;
                            ' each cell must hold a value CInt can convert.
                            invoiceItemsDataRow("PriceUnit") = GetPriceUnit(CInt(invoiceItemsDataRow("PriceUnitID")))
                        Next
                        ' The source column is removed only after every row has been converted.
                        invoiceItemsDataTable.Columns.Remove("PriceUnitID")

                        invoiceItemsDataTable.AcceptChanges()
                    End If
                End If

                mandateInvoiceDs.WriteXml(mandateInvoiceDatasetFileName)
            End Using
        Next

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "19.7.1")
    End Sub


    ''' <summary>
    ''' In both export tables of each mandate file DocumentLink values of 2 become 0, null Status
    ''' values in the invoice file become 0, and the base dataset loses DoArchive from its invoice
    ''' format table.
    ''' </summary>
    Private Sub Update_19_7_1_TO_19_11_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.7.1 auf 19.11.1
        '================================

        'tabDatevFormat2015Export: DocumentLink 2 auf 0 umsetzen
        'tabDatevFormat2018Export: DocumentLink 2 auf 0 umsetzen

        'tabInvoiceFormats: DoArchive löschen

        'tabZUSA: Status 0 bei 3 einfügen

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                Dim dt As DataTable = mandateBaseDs.Tables("tabDatevFormat2015Export")
                If dt IsNot Nothing Then
                    For Each dr As DataRow In dt.Rows
                        ' Every row must hold a DocumentLink that CInt accepts; values other than
                        ' 2 are kept.
                        If CInt(dr("DocumentLink")) = 2 Then dr("DocumentLink") = 0
                    Next
                    dt.AcceptChanges()
                End If

                dt = mandateBaseDs.Tables("tabDatevFormat2018Export")
                If dt IsNot Nothing Then
                    For Each dr As DataRow In dt.Rows
                        If CInt(dr("DocumentLink")) = 2 Then dr("DocumentLink") = 0
                    Next
                    dt.AcceptChanges()
                End If

                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)
            End Using

            Using mandateInvoiceDs As New DataSet
                mandateInvoiceDs.ReadXml(mandateInvoiceDatasetFileName)

                ' The Integer overload is chosen, so only null Status cells get 0 and existing
                ' statuses stay.
                SetDefault(mandateInvoiceDs, "tabZUSA", "Status", 0)
                mandateInvoiceDs.WriteXml(mandateInvoiceDatasetFileName)

            End Using
        Next
        ' Globale Basisdaten
        RemoveTableColumn(baseDataset, "tabInvoiceFormats", "DoArchive")

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "19.11.1")

    End Sub

    ''' <summary>
    ''' Fills null flags with False in booking sets and in the invoice table, and drops
    ''' tabExportInfos from each mandate file.
    ''' </summary>
    Private Sub Update_19_11_1_TO_19_12_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.11.1 auf 19.12.1
        '================================

        'tabDatevBookingSets: Spalte IsPayable von bool hinzufügen
        'tabDatevBookingSets: Spalte KeepInView als bool einfügen
        'tabExportInfos: Tabelle löschen
        'tabZUSA: Spalte MarkInvoice als bool hinzufügen
        'tabZUSA: Spalte IsPayable als bool hinzufügen
        'tabZUSA: Spalte KeepInView

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                ' SetDefault does nothing when a column is absent, so these flags are defaulted
                ' only where the column already exists in the file.
                SetDefault(mandateBaseDs, "tabDatevBookingSets", "IsPayable", False)
                SetDefault(mandateBaseDs, "tabDatevBookingSets", "KeepInView", False)

                ' Removes the whole table with all its rows; nothing happens when it is already
                ' gone.
                RemoveTable(mandateBaseDs, "tabExportInfos")

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using

            Using mandateInvoiceDs As New DataSet
                mandateInvoiceDs.ReadXml(mandateInvoiceDatasetFileName)

                SetDefault(mandateInvoiceDs, "tabZUSA", "IsPayable", False)
                SetDefault(mandateInvoiceDs, "tabZUSA", "KeepInView", False)
                SetDefault(mandateInvoiceDs, "tabZUSA", "MarkInvoice", False)

                ' Dataset speichern
                mandateInvoiceDs.WriteXml(mandateInvoiceDatasetFileName)

            End Using

        Next

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "19.12.1")

    End Sub

    ''' <summary>
    ''' Adds four proxy columns to the import settings of each mandate file: empty address and user
    ''' name, port 0 and an encrypted placeholder password.
    ''' </summary>
    Private Sub Update_19_12_1_TO_20_3_3(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 19.12.1 auf 20.3.3
        '================================

        'tabFtpImportSettings: Spalte ProxyIP einfügen, Spalte ProxyPort einfügen, Spalte ProxyUsername einfügen, Spalte ProxyPassword einfügen

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            ' Restliche Spalten hinzufügen
            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                AddStringTableColumn(mandateBaseDs, "tabFtpImportSettings", "ProxyIP", "")
                AddIntegerTableColumn(mandateBaseDs, "tabFtpImportSettings", "ProxyPort", 0)
                AddStringTableColumn(mandateBaseDs, "tabFtpImportSettings", "ProxyUserName", "")
                ' The default comes from Universal.Encrypt, called once per mandate file and
                ' written into all existing rows of that file.
                AddStringTableColumn(mandateBaseDs, "tabFtpImportSettings", "ProxyPassword", Universal.Encrypt("leer"))

                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "20.3.3")
    End Sub

    ''' <summary>
    ''' Adds ExpenseAccount2 with the same literal placeholder text to the booking rules of each
    ''' mandate file and to the global booking rules in the base dataset.
    ''' </summary>
    Private Sub Update_20_3_3_TO_20_12_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 20.3.3 auf 20.12.1
        '================================

        'tabMandateBookingRules: ExpenseAccount2 string '<Kreditornummer>'
        'tabGlobalBookingRules: ExpenseAccount2 string '<Kreditornummer>'

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                AddStringTableColumn(mandateBaseDs, "tabMandateBookingRules", "ExpenseAccount2", "<Kreditornummer>")
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)
            End Using
        Next

        AddStringTableColumn(baseDataset, "tabGlobalBookingRules", "ExpenseAccount2", "<Kreditornummer>")

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "20.12.1")
    End Sub

    ''' <summary>
    ''' Ensures four configuration keys exist with empty values in each mandate's invoice file; keys
    ''' already present keep their values.
    ''' </summary>
    Private Sub Update_20_12_1_TO_21_11_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 20.12.1 auf 21.11.1
        '================================

        'tabConfiguration: Datensatz Key AmazonAdvertising.InvoiceAddress.Name, Value '', hinzufügen wenn nicht vorhanden.
        'tabConfiguration: Datensatz Key AmazonAdvertising.InvoiceAddress.Address, Value '', hinzufügen wenn nicht vorhanden.
        'tabConfiguration: Datensatz Key AmazonAdvertising.InvoiceAddress.City, Value '', hinzufügen wenn nicht vorhanden.
        'tabConfiguration: Datensatz Key AmazonAdvertising.InvoiceAddress.PostalCode, Value '', hinzufügen wenn nicht vorhanden.

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"
            Dim mandateInvoiceDatasetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & "-InvoiceDataSet.XML"

            ' Konfiguration hinzufügen
            Using mandateInvoiceDs As New DataSet
                mandateInvoiceDs.ReadXml(mandateInvoiceDatasetFileName)

                ' InsertConfigValue creates tabConfiguration when the file has none, so the first
                ' call may add the table and the other three only add rows.
                InsertConfigValue(mandateInvoiceDs, "AmazonAdvertising.InvoiceAddress.Name", "")
                InsertConfigValue(mandateInvoiceDs, "AmazonAdvertising.InvoiceAddress.Address", "")
                InsertConfigValue(mandateInvoiceDs, "AmazonAdvertising.InvoiceAddress.City", "")
                InsertConfigValue(mandateInvoiceDs, "AmazonAdvertising.InvoiceAddress.PostalCode", "")

                mandateInvoiceDs.WriteXml(mandateInvoiceDatasetFileName)
            End Using

        Next

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "21.11.1")
    End Sub

    ''' <summary>
    ''' Touches only the base dataset: existing invoice formats get IsActive = True, and mandate
    ''' files receive just the new version.
    ''' </summary>
    Private Sub Update_21_11_1_TO_23_8_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 21.11.1. auf 23.8.1
        '================================

        'tabInvoiceFormats: Neue Spalte IsActive Boolean = True hinzufügen

        AddBooleanTableColumn(baseDataset, "tabInvoiceFormats", "IsActive", True)

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "23.8.1")
    End Sub

    ''' <summary>
    ''' Deletes every mandate export row whose ExportType is 3 and removes one archive export table
    ''' in each mandate file; invoice files are not opened here but still get the new version
    ''' afterwards.
    ''' </summary>
    Private Sub Update_23_8_1_TO_24_1_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 23.8.1 auf 24.1.1
        '================================

        'Entfernen der Kontierungszeilen, bei denen als Art der Buchung der Export als Archivdokument ausgewählt wurde.

        'Löschen der Tabelle tabDatevArchiveClassicExport


        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"

            Using mandateDs As New DataSet
                mandateDs.ReadXml(mandateBaseDataSetFileName)

                ' Art der Buchung = Export als Archivdokument

                Dim datatable As DataTable = mandateDs.Tables("tabMandateExports")
                If datatable IsNot Nothing Then

                    ' Walks backwards because RemoveAt shifts later rows down: with five rows
                    ' where rows 1 and 2 match, going from 4 to 0 removes row 2 and then row 1
                    ' without skipping either.
                    For i As Integer = datatable.Rows.Count - 1 To 0 Step -1
                        ' Every row must hold an ExportType that CInt accepts.
                        If CInt(datatable.Rows(i)("ExportType")) = 3 Then
                            datatable.Rows.RemoveAt(i)
                        End If
                    Next
                    datatable.AcceptChanges()
                End If


                RemoveTable(mandateDs, "tabDatevArchiveClassicExport")

                mandateDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "24.1.1")

    End Sub


    ''' <summary>
    ''' No data changes; only the version stamp moves forward.
    ''' </summary>
    Private Sub Update_24_1_1_TO_24_3_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        '================================
        'Update von Version 24.1.1 auf 24.3.1
        '================================

        'Keine Änderungen

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "24.3.1")
    End Sub

    ''' <summary>
    ''' Removes the invoice format selected by a fixed filter together with the booking rules for it
    ''' and their sub-rules, first in each mandate file and then in the base dataset.
    ''' </summary>
    Private Sub Update_24_3_1_To_25_10_1(baseDataset As DataSet, mandateIds As List(Of Integer))
        '================================
        'Update von Version 24.3.1 auf 25.10.1
        '================================

        ' tabInvoiceFormats Rechnungsformate löschen, die nur bei der Norrinor GmbH verwendet werden
        ' tabMandateBookingRules Kontierungsregeln löschen, die für die Formate verwendet werden. tabMandateBookingSubRules entsprechend bereinigen.
        ' tabGlobalBookingRules Kontierungsregeln löschen, die für die Formate verwendet werden.  tabBookingSubRules entsprechend bereinigen.

        Dim MandatesExportFilter As String = "InvoiceFormatIxnoviaID = '24'"

        ' Für alle Mandanten
        For Each MandateID In mandateIds.Where(Function(id) id <> -1)
            Dim MandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & MandateID.ToString.Trim & ".XML"

            Using MandateDs As New DataSet
                MandateDs.ReadXml(MandateBaseDataSetFileName)

                ' Rechnungsformate der Norrinor GmbH löschen
                RemoveRows(MandateDs, "tabInvoiceFormats", MandatesExportFilter)

                ' Kontierungsregeln der Norrinor GmbH löschen
                Dim tabMandateBookingRules As DataTable = MandateDs.Tables("tabMandateBookingRules")
                If tabMandateBookingRules IsNot Nothing Then
                    ' Select returns an array snapshot, so sub-rules can be deleted while
                    ' iterating; they go first because the parent rows supply the WholeRuleID that
                    ' finds them.
                    For Each DataRow As DataRow In tabMandateBookingRules.Select(MandatesExportFilter)
                        Dim WholeRuleID As Integer = CInt(DataRow("WholeRuleID"))

                        ' Unterkontierungen löschen
                        RemoveRows(MandateDs, "tabMandateBookingSubRules", String.Format("WholeRuleID = '{0}'", WholeRuleID))
                    Next
                End If
                ' The parent rules are deleted last, after all their sub-rules are gone.
                RemoveRows(MandateDs, "tabMandateBookingRules", MandatesExportFilter)

                MandateDs.WriteXml(MandateBaseDataSetFileName)
            End Using
        Next

        ' Global
        ' Rechnungsformate der Norrinor GmbH löschen
        RemoveRows(baseDataset, "tabInvoiceFormats", MandatesExportFilter)

        ' Kontierungsregeln der Norrinor GmbH löschen
        Dim tabGlobalBookingRules As DataTable = baseDataset.Tables("tabGlobalBookingRules")
        If tabGlobalBookingRules IsNot Nothing Then
            ' Same order for the base dataset, whose sub-rules are in tabBookingSubRules.
            For Each DataRow As DataRow In tabGlobalBookingRules.Select(MandatesExportFilter)
                Dim WholeRuleID As Integer = CInt(DataRow("WholeRuleID"))

                ' Unterkontierungen löschen
                RemoveRows(baseDataset, "tabBookingSubRules", String.Format("WholeRuleID = '{0}'", WholeRuleID))
            Next

        End If
        RemoveRows(baseDataset, "tabGlobalBookingRules", MandatesExportFilter)


        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "25.10.1")
    End Sub

    ''' <summary>
    ''' Adds an integer DebitorNo, 0 for existing rows, to the creditors of each mandate file.
    ''' </summary>
    Private Sub Update_25_10_1_To_26_2_2(baseDataset As DataSet, mandateIds As List(Of Integer))
        '================================
        'Update von Version 25.10.1 auf 26.2.2
        '================================

        'tabCreditors: Spalte DebitorNo ganzzahl hinzufügen

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                AddIntegerTableColumn(mandateBaseDs, "tabCreditors", "DebitorNo", 0)

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next


        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "26.2.2")
    End Sub

    ''' <summary>
    ''' Adds StoreNo, empty, to creditors and the integer range columns DebitorAccountFrom and
    ''' DebitorAccountTo, both 0, to mandate settings of each mandate file.
    ''' </summary>
    Private Sub Update_26_2_2_To_26_3_1(baseDataset As DataSet, mandateIds As List(Of Integer))
        '================================
        'Update von Version 26.2.2 auf 26.3.1
        '================================

        ' tabCreditors:  Feld StoreNo String
        ' tabMandateSettings: Feld “DebitorAccountFrom” Integer
        ' tabMandateSettings: Feld “DebitorAccountTo” Integer

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                AddStringTableColumn(mandateBaseDs, "tabCreditors", "StoreNo", "")
                AddIntegerTableColumn(mandateBaseDs, "tabMandateSettings", "DebitorAccountFrom", 0)
                AddIntegerTableColumn(mandateBaseDs, "tabMandateSettings", "DebitorAccountTo", 0)

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next


        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "26.3.1")
    End Sub

    ''' <summary>
    ''' Adds ExpenseAccountA to the booking rules of each mandate file and of the base dataset and
    ''' copies every row's ExpenseAccount into it; the next step removes ExpenseAccount, so this
    ''' copy is where the old values are carried forward.
    ''' </summary>
    Private Sub Update_26_3_1_To_26_3_2(baseDataset As DataSet, mandateIds As List(Of Integer))
        '================================
        'Update von Version 26.3.1 auf 26.3.2
        '================================

        ' Neue Spalte in tabMandateBookingRules: ExpenseAccountA String, und bei allen Kontierungen kopieren
        ' Neue Spalte in tabGlobalBookingRules: ExpenseAccountA String, und bei allen Kontierungen kopieren

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)

            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"

            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                AddStringTableColumn(mandateBaseDs, "tabMandateBookingRules", "ExpenseAccountA", "")
                Dim DT As DataTable = mandateBaseDs.Tables("tabMandateBookingRules")
                If DT IsNot Nothing Then
                    For Each DR As DataRow In DT.Rows
                        ' Overwrites every row, not only those with an empty new cell; each
                        ' ExpenseAccount must be non-null, because CStr on DBNull throws.
                        DR("ExpenseAccountA") = CStr(DR("ExpenseAccount"))
                    Next
                    DT.AcceptChanges()
                End If

                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next

        ' Same column and copy on the in-memory base dataset.
        AddStringTableColumn(baseDataset, "tabGlobalBookingRules", "ExpenseAccountA", "")

        Dim GlobalBookingRulesDataTable As DataTable = baseDataset.Tables("tabGlobalBookingRules")
        If GlobalBookingRulesDataTable IsNot Nothing Then
            For Each DR As DataRow In GlobalBookingRulesDataTable.Rows
                DR("ExpenseAccountA") = CStr(DR("ExpenseAccount"))
            Next
            GlobalBookingRulesDataTable.AcceptChanges()
        End If

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "26.3.2")
    End Sub


    ''' <summary>
    ''' Removes ExpenseAccount from mandate and global booking rules, and sets null StoreNo cells to
    ''' an empty string and null DebitorNo cells to 0 in the creditors of each mandate file.
    ''' </summary>
    Private Sub Update_26_3_2_To_26_6_1(baseDataset As DataSet, mandateIds As List(Of Integer))

        For Each mandateID In mandateIds.Where(Function(id) id <> -1)
            ' Datasets laden
            Dim mandateBaseDataSetFileName As String = _converterBase.DataPath & "\" & mandateID.ToString.Trim & ".XML"

            ' Spalten löschen
            Using mandateBaseDs As New DataSet
                mandateBaseDs.ReadXml(mandateBaseDataSetFileName)

                RemoveTableColumn(mandateBaseDs, "tabMandateBookingRules", "ExpenseAccount")

                ' Catches null cells in these columns; the steps that added them filled only the
                ' rows that existed at that time.
                SetDefault(mandateBaseDs, "tabCreditors", "StoreNo", "")
                SetDefault(mandateBaseDs, "tabCreditors", "DebitorNo", 0)


                ' Dataset speichern
                mandateBaseDs.WriteXml(mandateBaseDataSetFileName)

            End Using
        Next

        RemoveTableColumn(baseDataset, "tabGlobalBookingRules", "ExpenseAccount")

        ' Jetzt die Version der Datasets aktualisieren
        UpdateAllDatasetVersions(baseDataset, mandateIds, "26.6.1")
    End Sub

    ''' <summary>
    ''' Removes a column only when both table and column exist; otherwise it does nothing, so
    ''' repeated or partial runs do not fail here.
    ''' </summary>
    Private Sub RemoveTableColumn(ds As DataSet, tableName As String, columnName As String)
        ' Spalte einer Tabelle löschen
        ' falls vorhanden
        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) IsNot Nothing Then
                dt.Columns.Remove(columnName)
                dt.AcceptChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Drops a whole table when present; AcceptChanges on the dataset commits the row states of all
    ''' its tables.
    ''' </summary>
    Private Sub RemoveTable(ds As DataSet, tableName As String)
        ' falls vorhanden
        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            ds.Tables.Remove(dt)
            ds.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Adds a String column and writes defaultValue into every existing row; an absent table or an
    ''' existing column means no change, so earlier values are never replaced.
    ''' </summary>
    Private Sub AddStringTableColumn(ds As DataSet, tableName As String, columnName As String, defaultValue As String)

        ' String Spalte einer Tabelle hinzufügen
        ' falls nicht vorhanden

        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) Is Nothing Then
                dt.Columns.Add(columnName, GetType(String))
                For Each dr As DataRow In dt.Rows
                    dr(columnName) = defaultValue
                Next
                dt.AcceptChanges()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Boolean counterpart of AddStringTableColumn with the same skip rules.
    ''' </summary>
    Private Sub AddBooleanTableColumn(ds As DataSet, tableName As String, columnName As String, defaultValue As Boolean)

        ' Boolean Spalte einer Tabelle hinzufügen
        ' falls nicht vorhanden

        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) Is Nothing Then
                dt.Columns.Add(columnName, GetType(Boolean))
                For Each dr As DataRow In dt.Rows
                    dr(columnName) = defaultValue
                Next
                dt.AcceptChanges()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Integer counterpart with the same skip rules, e.g. 0 for the proxy port.
    ''' </summary>
    Private Sub AddIntegerTableColumn(ds As DataSet, tableName As String, columnName As String, defaultValue As Integer)

        ' Integer Spalte einer Tabelle hinzufügen
        ' falls nicht vorhanden

        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) Is Nothing Then
                dt.Columns.Add(columnName, GetType(Integer))
                For Each dr As DataRow In dt.Rows
                    dr(columnName) = defaultValue
                Next
                dt.AcceptChanges()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Replaces only DBNull cells and keeps filled ones; an absent table or column means no change.
    ''' The overload follows the type of the default, so an empty string selects this one and 0 or
    ''' False select the others.
    ''' </summary>
    Private Sub SetDefault(ds As DataSet, tableName As String, columnName As String, defaultValue As String)
        ' String Wengerl null durch defaultValue ersetzen
        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    If dr(columnName) Is DBNull.Value Then dr(columnName) = defaultValue
                Next
                dt.AcceptChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Integer overload; only DBNull cells are set.
    ''' </summary>
    Private Sub SetDefault(ds As DataSet, tableName As String, columnName As String, defaultValue As Integer)
        ' Integer Wengerl null durch defaultValue ersetzen
        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    If dr(columnName) Is DBNull.Value Then dr(columnName) = defaultValue
                Next
                dt.AcceptChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Boolean overload; only DBNull cells are set.
    ''' </summary>
    Private Sub SetDefault(ds As DataSet, tableName As String, columnName As String, defaultValue As Boolean)
        ' Boolean Wengerl null durch defaultValue ersetzen
        Dim dt As DataTable = ds.Tables(tableName)
        If dt IsNot Nothing Then
            If dt.Columns(columnName) IsNot Nothing Then
                For Each dr As DataRow In dt.Rows
                    If dr(columnName) Is DBNull.Value Then dr(columnName) = defaultValue
                Next
                dt.AcceptChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row matching an expression filter; the guard matters because Select with an
    ''' empty filter would return every row.
    ''' </summary>
    Private Sub RemoveRows(ds As DataSet, tableName As String, filter As String)
        ' Zeile bei Filter löschen
        If Not String.IsNullOrWhiteSpace(filter) Then
            Dim datatable As DataTable = ds.Tables(tableName)
            If datatable IsNot Nothing Then
                ' Delete only marks each row; the AcceptChanges after the loop removes them from
                ' the table, and iterating the Select array keeps the loop stable meanwhile.
                For Each DataRow As DataRow In datatable.Select(filter)
                    DataRow.Delete()
                Next
                datatable.AcceptChanges()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a Key/Value row to tabConfiguration unless that key already exists, creating the table
    ''' with two String columns when it is missing.
    ''' </summary>
    Private Sub InsertConfigValue(ds As DataSet, configKey As String, configValue As String)
        ' Konfiguration hinzufügen
        Dim datatable As DataTable = ds.Tables("tabConfiguration")
        If datatable Is Nothing Then
            datatable = ds.Tables.Add("tabConfiguration")
            datatable.Columns.Add("Key", GetType(String), "")
            datatable.Columns.Add("Value", GetType(String), "")
        End If
        ' Exact key match; for configKey A.B the filter text is Key = 'A.B'.
        If Not datatable.Select(String.Format("Key = '{0}'", configKey)).Any() Then
            Dim DataRow As DataRow = datatable.NewRow
            DataRow("Key") = configKey
            DataRow("Value") = configValue
            datatable.Rows.Add(DataRow)
            datatable.AcceptChanges()
        End If
    End Sub

    ''' <summary>
    ''' Stamps newVersion into every mandate file and mandate invoice file on disk and into the
    ''' in-memory base dataset; each step calls it last, so a step that fails earlier leaves the
    ''' version of its files unchanged.
    ''' </summary>
    Private Sub UpdateAllDatasetVersions(baseDataset As DataSet, mandateIds As List(Of Integer), newVersion As String)

        ' Jetzt muss noch für alle Datasets die Version neu geschrieben werden

        UpdateMandateDatasetVersions(mandateIds, newVersion)
        UpdateMandateInvoiceDatasetVersions(mandateIds, newVersion)

        ' Beign Base
        Dim dr As DataRow = baseDataset.Tables("tabDataBaseVersion").Rows(0)
        dr("Version") = newVersion

    End Sub

    ''' <summary>
    ''' Removes the session file's booking sets whose InvoiceID has no row in the invoice file's
    ''' tabZUSA, then saves the session file; the invoice file is only read.
    ''' </summary>
    Friend Sub DeleteOrphanedBookings(sessionDbFile As String, invoiceDbFile As String)

        Dim orphanedBookings As New List(Of DataSession.tabDatevBookingSetsRow)
        Dim sessionData As New DataSession()
        sessionData.ReadXml(sessionDbFile)

        Dim zusaDataSet As New InvoiceDataSet()
        zusaDataSet.ReadXml(invoiceDbFile)
        ' Rows for which IsValidRow is False are skipped and so never deleted.
        For Each memberBookingSet In sessionData.tabDatevBookingSets
            If Not memberBookingSet.IsValidRow Then Continue For
            If zusaDataSet.tabZUSA.FindByInvoiceID(memberBookingSet.InvoiceID) Is Nothing Then
                orphanedBookings.Add(memberBookingSet)
            End If
        Next


        ' Rows are collected first and deleted afterwards, keeping the enumeration of the booking
        ' set table free of changes; AcceptChanges then commits the deletions before writing.
        For Each item In orphanedBookings
            item.Delete()

        Next
        sessionData.tabDatevBookingSets.AcceptChanges()

        sessionData.WriteXml(sessionDbFile)

    End Sub

    ''' <summary>
    ''' Replaces nulls in CostCenter, CostUnit, EUInfo and VoucherNo2 of valid booking sets with
    ''' empty strings and saves the session file; filled values are kept.
    ''' </summary>
    Friend Sub CleanupNullValuesInBookings(sessionDbFile As String)

        Dim sessionData As New DataSession()
        sessionData.ReadXml(sessionDbFile)

        For Each memberBookingSet In sessionData.tabDatevBookingSets
            If memberBookingSet.IsValidRow Then
                If memberBookingSet.IsCostCenterNull Then
                    memberBookingSet.CostCenter = ""
                End If
                If memberBookingSet.IsCostUnitNull Then
                    memberBookingSet.CostUnit = ""
                End If
                If memberBookingSet.IsEUInfoNull Then
                    memberBookingSet.EUInfo = ""
                End If
                If memberBookingSet.IsVoucherNo2Null Then
                    memberBookingSet.VoucherNo2 = ""
                End If
            End If
        Next
        sessionData.tabDatevBookingSets.AcceptChanges()

        sessionData.WriteXml(sessionDbFile)

    End Sub

#End Region

    ''' <summary>
    ''' Stamps the version into the mandate base file for every ID except -1; ID 7 gives 7.XML in
    ''' the data folder.
    ''' </summary>
    Private Sub UpdateMandateDatasetVersions(mandateIds As List(Of Integer), newVersion As String)
        For Each MandateID In mandateIds
            If MandateID <> -1 Then
                Dim MandateBaseDataSetFileName As String = IO.Path.Combine(_converterBase.DataPath, MandateID.ToString.Trim & ".XML")
                UpdateDataBaseVersion(MandateBaseDataSetFileName, newVersion)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same for the invoice files; ID 7 gives 7-InvoiceDataSet.XML.
    ''' </summary>
    Private Sub UpdateMandateInvoiceDatasetVersions(mandateIds As List(Of Integer), newVersion As String)
        For Each MandateID In mandateIds
            If MandateID <> -1 Then
                Dim MandateInvoiceDataSetFileName As String = IO.Path.Combine(_converterBase.DataPath, MandateID.ToString.Trim & "-InvoiceDataSet.XML")
                UpdateDataBaseVersion(MandateInvoiceDataSetFileName, newVersion)
            End If
        Next
    End Sub

    Private Sub UpdateBaseInvoiceDatasetVersion(newVersion As String)
        Dim BaseInvoiceDataSetFileName As String = IO.Path.Combine(_converterBase.DataPath, "DataBase-InvoiceDataSet.xml")
        UpdateDataBaseVersion(BaseInvoiceDataSetFileName, newVersion)
    End Sub

    ''' <summary>
    ''' Writes newVersion into tabDataBaseVersion of the given file and replaces the file's _SIC.XML
    ''' companion with a fresh copy; a missing file is skipped without error.
    ''' </summary>
    Private Sub UpdateDataBaseVersion(dataSetFileName As String, newVersion As String)

        ' Die Datenbank laden
        Dim DataBaseDataSet As New DataSet()
        If IO.File.Exists(dataSetFileName) Then
            DataBaseDataSet.ReadXml(dataSetFileName)
            Dim DataBaseVersionTable As DataTable = DataBaseDataSet.Tables("tabDataBaseVersion")
            If DataBaseVersionTable IsNot Nothing Then
                ' Assumes that an existing version table has at least one row; a file without the
                ' table is still rewritten and copied.
                DataBaseVersionTable.Rows(0)("Version") = newVersion
                DataBaseVersionTable.AcceptChanges()
            End If
            ' Die Datenbank wieder als XML File speichern
            DataBaseDataSet.WriteXml(dataSetFileName)

            ' Das Security File entfernen
            Dim SecurityXMLFileName As String = IO.Path.GetFileNameWithoutExtension(dataSetFileName)
            ' The companion name comes from the file name without extension: 7-InvoiceDataSet.XML
            ' gives 7-InvoiceDataSet_SIC.XML in the data folder.
            Dim SecurityFileName As String = _converterBase.DataPath & "\" & SecurityXMLFileName & "_SIC.XML"
            ' The old companion is deleted first because File.Copy without the overwrite flag
            ' throws when the target exists.
            If IO.File.Exists(SecurityFileName) Then
                IO.File.Delete(SecurityFileName)
            End If

            ' Den Inhalt in die Securitydatei kopieren. Das wird bei der nächsten ANmeldung dann normal übernommen.
            IO.File.Copy(dataSetFileName, SecurityFileName)
        End If

    End Sub

    ''' <summary>
    ''' Reads all lock entries, drops those from this computer and Windows user, and reports Locked
    ''' with the rest; with no lock file or only own entries the result is unlocked and
    ''' LockFileInfos is Nothing.
    ''' </summary>
    Private Function GetApplicationLockStatus() As GetApplicationLockStatusResult
        ' Ermitteln, ob die Anwendung von anderen Benutzern gesperrt ist

        Dim Result As New GetApplicationLockStatusResult()
        Result.Locked = False
        Result.LockFileInfos = Nothing

        Dim FileLockInfos As List(Of EM3Updater_LockFileInfo) = GetFileLockInfos()
        If FileLockInfos IsNot Nothing AndAlso FileLockInfos.Count > 0 Then
            ' Eigene Sperren entfernen
            Dim Removed As Boolean = True
            ' Removes one own entry per pass and restarts, because removing from a List during For
            ' Each makes the enumerator throw; entries own, other, own need two passes that remove
            ' and a final pass that finds nothing.
            Do While Removed
                Removed = False
                For Each LockFileInfo As EM3Updater_LockFileInfo In FileLockInfos
                    ' Both computer name and user name must match; the same user on another
                    ' computer still counts as a foreign lock.
                    If LockFileInfo.ComputerName = My.Computer.Name AndAlso LockFileInfo.WindowsUserName = My.User.Name Then
                        FileLockInfos.Remove(LockFileInfo)
                        Removed = True
                        Exit For
                    End If
                Next
            Loop
        End If

        If FileLockInfos IsNot Nothing AndAlso FileLockInfos.Count > 0 Then
            Result.Locked = True
            Result.LockFileInfos = FileLockInfos
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Overwrites the lock file in the data folder with a line for the base database file and one
    ''' line per given ID, each followed by this computer and user.
    ''' </summary>
    Private Sub LockApplication(workListIDs As List(Of Integer))
        ' Anwendung Sperren

        Dim LockFileName As String = _converterBase.DataPath & "\EM3-DataLock.XML"
        Dim LockFileWriter As IO.StreamWriter = Nothing
        ' Code page 1252 is used for writing and reading the lock file alike, so the names read
        ' back match the ones written.
        Dim LockFileEncodingTyp As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
        Try
            ' Append is False, so entries written by other users are replaced rather than kept.
            LockFileWriter = New IO.StreamWriter(LockFileName, False, LockFileEncodingTyp)

            ' User lock:
            'computerName;WindowsUserName
            Dim ComputerName As String = My.Computer.Name & ";" & My.User.Name

            ' File Locks
            'fileName;computerName;WindowsUserName
            Dim FileLock As String = _converterBase.DataPath & "\" & "EM3-DataBase.xml" & ";" & ComputerName
            ' Line format is path;computer;user, e.g. the data folder path plus \7.XML, then the
            ' computer and user names.
            LockFileWriter.WriteLine(FileLock)
            For Each ID As Integer In workListIDs
                FileLock = _converterBase.DataPath & "\" & ID.ToString.Trim & ".XML" & ";" & ComputerName
                LockFileWriter.WriteLine(FileLock)
            Next

            LockFileWriter.Close()
            LockFileWriter.Dispose()

        Catch ex As Exception
            ' Closes the writer before rethrowing so the lock file is not left open.
            If LockFileWriter IsNot Nothing Then
                LockFileWriter.Close()
                LockFileWriter.Dispose()
            End If
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the lock file with only this computer's and user's base-database line;
    ''' GetApplicationLockStatus skips that line for the same user, while for another user or
    ''' computer it still counts as a lock.
    ''' </summary>
    Private Sub UnlockApplication()
        ' Sperre entfernen
        Dim LockFileName As String = _converterBase.DataPath & "\EM3-DataLock.XML"
        Dim LockFileWriter As IO.StreamWriter = Nothing
        Dim LockFileEncodingTyp As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
        Try
            ' Append is False, so the whole file, including entries of other users, is replaced by
            ' this single line.
            LockFileWriter = New IO.StreamWriter(LockFileName, False, LockFileEncodingTyp)

            ' User lock:
            'computerName;WindowsUserName
            Dim ComputerName As String = My.Computer.Name & ";" & My.User.Name

            Dim FileLock As String = _converterBase.DataPath & "\" & "EM3-DataBase.xml" & ";" & ComputerName
            LockFileWriter.WriteLine(FileLock)

            LockFileWriter.Close()
            LockFileWriter.Dispose()

        Catch ex As Exception
            If LockFileWriter IsNot Nothing Then
                LockFileWriter.Close()
                LockFileWriter.Dispose()
            End If

            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Parses the lock file into entries, one per line; when the file is absent the result is an
    ''' empty list, not Nothing.
    ''' </summary>
    Private Function GetFileLockInfos() As List(Of EM3Updater_LockFileInfo)
        ' Ermitteln ob die Applikation bereits verwendet wird

        Dim FileLockInfos As New List(Of EM3Updater_LockFileInfo)
        Dim LockFileName As String = _converterBase.DataPath & "\EM3-DataLock.XML"

        If IO.File.Exists(LockFileName) Then
            ' Wenn exisitert, ermitteln, wer die EM3-Datenbank und Mandanten gelockt hat
            Dim LockFileEncodingTyp As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
            Dim LockFileReader As IO.StreamReader = Nothing
            Try
                LockFileReader = New IO.StreamReader(LockFileName, LockFileEncodingTyp)
                Do Until LockFileReader.EndOfStream
                    ' fileName;computerName;windowsUsername
                    Dim FileLockParts As String() = LockFileReader.ReadLine.Split(System.Convert.ToChar(";"))
                    ' Each line must have at least three semicolon-separated parts or the indexing
                    ' throws; the upper-cased path is rebuilt from the FileName and Extension that
                    ' SplitFileName returns.
                    Dim SplitResult = ixnoviaUniversal.Files.SplitFileName(FileLockParts(0).ToUpper)
                    ' Computer and user names are kept exactly as written, which the own-entry
                    ' comparison in GetApplicationLockStatus depends on.
                    Dim NewFileLock As New EM3Updater_LockFileInfo(SplitResult.FileName & "." & SplitResult.Extension, FileLockParts(1), FileLockParts(2))
                    FileLockInfos.Add(NewFileLock)
                Loop
                LockFileReader.Close()
                LockFileReader.Dispose()
            Catch ex As Exception
                ' Closes the reader before rethrowing so the lock file is not held open.
                If LockFileReader IsNot Nothing Then
                    LockFileReader.Close()
                    LockFileReader.Dispose()
                End If

                Throw
            End Try
        End If

        Return FileLockInfos
    End Function

#Region "Files"

    ''' <summary>
    ''' Copies every file directly in the data folder, without subfolders, into a version-named
    ''' backup folder and deletes the _SIC.XML originals after copying them.
    ''' </summary>
    Private Function BackupData() As String

        ' From 19.1.1 to 26.6.1 this gives BackUp_19_1_1_26_6_1 inside the data folder.
        Dim backupDirectoryName As String = _converterBase.DataPath & "\" & "BackUp_" & _fromVersion.Replace(".", "_") & "_" & _requiredVersion.Replace(".", "_")

        ' A folder left by an earlier run is emptied first, because File.Copy below does not
        ' overwrite and would fail on existing files.
        If Not IO.Directory.Exists(backupDirectoryName) Then
            IO.Directory.CreateDirectory(backupDirectoryName)
        Else
            'Backupverzeichnis leeren
            Dim ToDeleteFileNames As String() = IO.Directory.GetFiles(backupDirectoryName)
            For Each ToDeleteFileName In ToDeleteFileNames
                IO.File.Delete(ToDeleteFileName)
            Next
        End If

        Dim FileNames As String() = IO.Directory.GetFiles(_converterBase.DataPath)
        For Each FileName In FileNames

            Dim SourceFile As New IO.FileInfo(FileName)
            Dim DestinationFileName As String = backupDirectoryName & "\" & SourceFile.Name
            IO.File.Copy(FileName, DestinationFileName)

            ' Removed only after their copy exists, so a restore brings them back;
            ' UpdateDataBaseVersion writes fresh ones during the steps.
            If FileName.ToUpper.Trim.EndsWith("_SIC.XML") Then
                ' Die bleiben im Originalverzeichnis und werden gelöscht
                IO.File.Delete(FileName)
            End If
        Next
        Return backupDirectoryName
    End Function

    ''' <summary>
    ''' Deletes the backup folder's files and then the folder; Directory.Delete without recursion
    ''' needs the folder empty of subfolders too, and BackupData creates none.
    ''' </summary>
    Private Sub ClearBackupData(backUpDirectoryName As String)
        ' Inhalt löschen
        Dim FileNames As String() = System.IO.Directory.GetFiles(backUpDirectoryName)
        For Each FileName In FileNames
            IO.File.Delete(FileName)
        Next

        ' Verzeichnis löschen
        IO.Directory.Delete(backUpDirectoryName)

    End Sub

    ''' <summary>
    ''' Copies every backed-up file back into the data folder, deleting a current file of the same
    ''' name first since File.Copy does not overwrite, then removes the backup; files created in the
    ''' data folder after the backup stay in place.
    ''' </summary>
    Private Sub RestoreBackupData(backupDirectoryName As String)
        Dim FileNames As String() = IO.Directory.GetFiles(backupDirectoryName)
        For Each FileName In FileNames
            Dim SourceFile As New IO.FileInfo(FileName)
            Dim DestinationFileName As String = _converterBase.DataPath & "\" & SourceFile.Name
            If IO.File.Exists(DestinationFileName) Then
                IO.File.Delete(DestinationFileName)
            End If
            IO.File.Copy(FileName, DestinationFileName)
        Next

        ' Backup löschen
        Call ClearBackupData(backupDirectoryName)
    End Sub

#End Region

    ''' <summary>
    ''' Maps an old numeric price-unit ID to its text code; unknown IDs give an empty string.
    ''' </summary>
    Private Function GetPriceUnit(id As Integer) As String
        Return PriceUnit.CodeByID(id)
    End Function

#End Region

    ''' <summary>
    ''' Fixed table of price units keyed by PriceUnitEnum, used here to turn stored IDs into codes
    ''' during the step to 19.7.1.
    ''' </summary>
    Private Class PriceUnit

        Public Property ID As PriceUnitEnum
        Public Property Name As String
        Public Property Code As String
        ''' <summary>
        ''' Quantity multiplier of the unit, e.g. 100 for 100 Stück, and 0 for units without one.
        ''' </summary>
        Public Property Factor As Integer

        ''' <summary>
        ''' Private, so instances are created only inside this class through None and All.
        ''' </summary>
        Private Sub New(id As PriceUnitEnum, code As String, name As String, factor As Integer)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Factor = factor
        End Sub

        ' Getters

        Public Shared ReadOnly Property None As PriceUnit
            Get
                Dim _codeName As String = ""
                ' A new instance on each access, with ID -1 and an empty code.
                Return (New PriceUnit(PriceUnitEnum.None, _codeName, "None", 0))
            End Get
        End Property

        ''' <summary>
        ''' Builds a new list on every access; None comes first and each enum value appears once, so
        ''' CodeByID finds at most one match.
        ''' </summary>
        Public Shared ReadOnly Property All As List(Of PriceUnit)
            Get

                ' BO-676
                ' Rechnungen mit VE in der Rechnung dürfen importiert werden


                Return New List(Of PriceUnit) From {
                    None,
                    New PriceUnit(PriceUnitEnum.HundertStück, "%St", "100 Stück", 100),
                    New PriceUnit(PriceUnitEnum.HundertMeter, "%m", "100 Meter", 100),
                    New PriceUnit(PriceUnitEnum.HundertQuadratmeter, "%qm", "100 Quadratmeter", 100),
                    New PriceUnit(PriceUnitEnum.TausendStück, "%o", "1000 Stück", 1000),
                    New PriceUnit(PriceUnitEnum.Satz, "Sz", "Satz", 0),
                    New PriceUnit(PriceUnitEnum.Stück, "St", "Stück", 0),
                    New PriceUnit(PriceUnitEnum.Stunden, "Std", "Stunden", 0),
                    New PriceUnit(PriceUnitEnum.Tage, "d", "Tage", 0),
                    New PriceUnit(PriceUnitEnum.Tonnen, "t", "Tonnen", 0),
                    New PriceUnit(PriceUnitEnum.Verpackungseinheit, "VE", "Verpackungseinheit", 0),
                    New PriceUnit(PriceUnitEnum.Gramm, "g", "Gramm", 0),
                    New PriceUnit(PriceUnitEnum.Kilogramm, "kg", "Kilogramm", 0),
                    New PriceUnit(PriceUnitEnum.Milliliter, "ml", "Milliliter", 0),
                    New PriceUnit(PriceUnitEnum.Liter, "l", "Liter", 0),
                    New PriceUnit(PriceUnitEnum.laufenderMeter, "lfm", "laufender Meter", 0),
                    New PriceUnit(PriceUnitEnum.Kubikmeter, "cbm", "Kubikmeter", 0),
                    New PriceUnit(PriceUnitEnum.Quadratmeter, "qm", "Quadratmeter", 0),
                    New PriceUnit(PriceUnitEnum.Millimeter, "mm", "Millimeter", 0),
                    New PriceUnit(PriceUnitEnum.Meter, "m", "Meter", 0),
                    New PriceUnit(PriceUnitEnum.Paar, "Pa", "Paar", 0),
                    New PriceUnit(PriceUnitEnum.Packung, "Pkg", "Packung", 0),
                    New PriceUnit(PriceUnitEnum.Rollen, "Rll", "Rollen", 0),
                    New PriceUnit(PriceUnitEnum.Box, "Box", "Box", 0),
                    New PriceUnit(PriceUnitEnum.Karton, "Krt", "Karton", 0),
                    New PriceUnit(PriceUnitEnum.Paket, "Pkt", "Paket", 0),
                    New PriceUnit(PriceUnitEnum.Sack, "Sac", "Sack", 0),
                    New PriceUnit(PriceUnitEnum.Kanister, "Kan", "Kanister", 0),
                    New PriceUnit(PriceUnitEnum.Beutel, "Btl", "Beutel", 0),
                    New PriceUnit(PriceUnitEnum.Flasche, "Fla", "Flasche", 0),
                    New PriceUnit(PriceUnitEnum.Einheit, "Ein", "Einheit", 0),
                    New PriceUnit(PriceUnitEnum.PCE, "PCE", "PCE Priretro", 0),
                    New PriceUnit(PriceUnitEnum.PCS, "PCS", "PCS Priretro", 0),
                    New PriceUnit(PriceUnitEnum.Prozent, "%", "Prozent", 0),
                    New PriceUnit(PriceUnitEnum.Lot, "Lot", "Lot", 0),
                    New PriceUnit(PriceUnitEnum.Hektar, "HAR", "Hektar", 0),
                    New PriceUnit(PriceUnitEnum.Kilometer, "km", "Kilometer", 0),
                    New PriceUnit(PriceUnitEnum.Kilowattstunde, "kwh", "Kilowattstunde", 0),
                    New PriceUnit(PriceUnitEnum.Pauschale, "LS", "Pauschale", 0),
                    New PriceUnit(PriceUnitEnum.Minute, "Min", "Minute", 0),
                    New PriceUnit(PriceUnitEnum.Quadratmillimeter, "qmm", "Quadratmillimeter", 0),
                    New PriceUnit(PriceUnitEnum.Anzahl_Artikel, "NAR", "Anzahl Artikel", 0),
                    New PriceUnit(PriceUnitEnum.Woche, "Wo", "Woche", 0),
                    New PriceUnit(PriceUnitEnum.Arbeitnehmer, "AN", "Arbeitnehmer", 0),
                    New PriceUnit(PriceUnitEnum.Kilowatt, "kwt", "Kilowatt", 0)
                }

            End Get
        End Property


        ' Public Functions

        Public Shared Function CodeByID(ByVal id As Integer) As String

            ' Linear search over the freshly built list, comparing each unit's enum value
            ' numerically with id; id 9 yields VE.
            Dim SearchResult = All.Where(Function(e) e.ID = id).Select(Function(e) e).FirstOrDefault

            ' No match, e.g. id 99, returns an empty string instead of throwing.
            If SearchResult Is Nothing Then
                Return ""
            Else
                Return SearchResult.Code
            End If

        End Function

    End Class

    ''' <summary>
    ''' Read-only record of one lock-file line: the locked file's name, the computer and the Windows
    ''' user.
    ''' </summary>
    Friend Class EM3Updater_LockFileInfo
        Private _LockedFileName As String = ""
        Private _ComputerName As String = ""
        Private _WindowsUserName As String = ""
        Friend Sub New(lockedFileName As String, computerName As String, windowsUserName As String)
            _LockedFileName = lockedFileName
            _ComputerName = computerName
            _WindowsUserName = windowsUserName
        End Sub
        Friend ReadOnly Property LockedFileName As String
            Get
                Return _LockedFileName
            End Get
        End Property
        Friend ReadOnly Property ComputerName As String
            Get
                Return _ComputerName
            End Get
        End Property
        Friend ReadOnly Property WindowsUserName As String
            Get
                Return _WindowsUserName
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result of GetApplicationLockStatus; LockFileInfos is Nothing whenever Locked is False.
    ''' </summary>
    Friend Structure GetApplicationLockStatusResult
        Friend Locked As Boolean
        Friend LockFileInfos As List(Of EM3Updater_LockFileInfo)
    End Structure

    ''' <summary>
    ''' Numeric values are the IDs stored in the old PriceUnitID column of invoice items and matched
    ''' by CodeByID.
    ''' </summary>
    Private Enum PriceUnitEnum
        ''' <summary>
        ''' -1 stands for no unit and maps to the empty code of None.
        ''' </summary>
        None = -1
        HundertStück = 0                        '%St
        HundertMeter = 1                        '%m
        HundertQuadratmeter = 2                 '%qm
        TausendStück = 3                        '%o
        Satz = 4                                'Sz
        Stück = 5                               'St
        Stunden = 6                             'Std
        Tage = 7                                'd
        Tonnen = 8                              't
        Verpackungseinheit = 9                  'VE
        Gramm = 10                              'g
        Kilogramm = 11                          'kg
        Milliliter = 12                         'ml
        Liter = 13                              'l
        laufenderMeter = 14                     'lfm
        Kubikmeter = 15                         'cbm
        Quadratmeter = 16                       'qm
        Millimeter = 17                         'mm
        Meter = 18                              'm
        Paar = 19                               'Pa
        Packung = 20                            'Pkg
        Rollen = 21                             'Rll
        Box = 22                                'Box
        Karton = 23                             'Krt
        Paket = 24                              'Pkt
        Sack = 25                               'Sac
        Kanister = 26                           'Kan
        Beutel = 27                             'Btl
        Flasche = 28                            'Fla
        Einheit = 29                            'Ein
        PCE = 30                                'PCE
        PCS = 31                                'PCS
        Prozent = 32                            '%
        Lot = 33                                'Lot
        Hektar = 34                             'HAR
        Kilometer = 35                          'km
        Kilowattstunde = 36                     'kwh
        Pauschale = 37                          'LS
        Minute = 38                             'Min
        Quadratmillimeter = 39                  'qmm
        Anzahl_Artikel = 40                     'NAR Anzahl Artikel
        Woche = 41                              'Wo Woche
        Arbeitnehmer = 42                       'AN Arbeitnehmer
        Kilowatt = 43                           'kwt Kilowatt
    End Enum

End Class
