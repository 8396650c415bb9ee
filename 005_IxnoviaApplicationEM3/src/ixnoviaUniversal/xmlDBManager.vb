Imports System.IO
Imports System.Text
Imports Microsoft.Win32

Namespace Global.ixnoviaUniversal

    ''' <summary>
    ''' Keeps a typed DataSet in an XML file of the data folder: finds the folder (command line or
    ''' registry), creates the file through the create callback, runs the update callback when the
    ''' stored version (tabDataBaseVersion.Version) differs from the required one, locks the file
    ''' for this computer and user in the folder's lock file (lines "file;computer;user", code page
    ''' 1252, as EM3Updater reads them), takes the automatic backup and saves.
    ''' </summary>
    Public Class xmlDBManager
        Implements IDisposable

        Public Delegate Sub CreateDataBaseCallback(dataSetToFill As DataSet)
        Public Delegate Function UpdateDataBaseCallback(dataSetFileName As String, currentDataBaseVersion As String, requiredDataBaseVersion As String) As Boolean

        Private Const DEFAULTREGISTRYVALUENAME As String = "DataPath"
        Private Const VERSIONTABLENAME As String = "tabDataBaseVersion"
        Private Const VERSIONCOLUMNNAME As String = "Version"

        Private ReadOnly _dataSet As DataSet
        Private ReadOnly _fileName As String
        Private ReadOnly _requiredVersion As String
        Private ReadOnly _lockFileName As String
        Private ReadOnly _createCallback As CreateDataBaseCallback
        Private ReadOnly _updateCallback As UpdateDataBaseCallback
        Private ReadOnly _dataPath As String
        Private _isLockedByMe As Boolean = False
        Private _disposed As Boolean = False

        Public Sub New(registryKeyPath As String, registryValueName As String, commandLinePath As String, dataSet As DataSet,
                       fileName As String, requiredVersion As String, lockFileName As String,
                       createCallback As CreateDataBaseCallback, updateCallback As UpdateDataBaseCallback)
            _dataSet = dataSet
            _fileName = fileName
            _requiredVersion = requiredVersion
            _lockFileName = lockFileName
            _createCallback = createCallback
            _updateCallback = updateCallback
            _dataPath = GetDataPath(registryKeyPath, registryValueName, commandLinePath)
        End Sub

#Region "Options"
        Public Property EnableProgressForms As Boolean = True
        Public Property ThrowExceptionWhenLocked As Boolean = True
        Public Property LoadWhenLocked As Boolean = False
        Public Property CreateIfDoesntExist As Boolean = True
        Public Property UnlockOtherFilesUsedByTheSameUser As Boolean = False
        Public Property AutoBackupFileName As String = ""
        Public Property MinimumShowTime As Integer = 0
#End Region

#Region "State"
        Public ReadOnly Property DataBaseCreated As Boolean
        Public ReadOnly Property IsReadonly As Boolean
        Public ReadOnly Property IsDeleted As Boolean

        Public ReadOnly Property DataPath As String
            Get
                Return _dataPath
            End Get
        End Property

        Public ReadOnly Property FullFileName As String
            Get
                Return Path.Combine(_dataPath, _fileName)
            End Get
        End Property

        Private ReadOnly Property LockFilePath As String
            Get
                Return Path.Combine(_dataPath, _lockFileName)
            End Get
        End Property
#End Region

#Region "Load, Save, Backup, Delete, Close"
        ''' <summary>
        ''' Loads the file into the DataSet. A missing file is created with the create callback when
        ''' CreateIfDoesntExist is set or the data folder holds no data yet; otherwise the user is asked.
        ''' A file locked by another computer or user is opened read-only when LoadWhenLocked is set
        ''' (and ThrowExceptionWhenLocked is not), else DataBaseIsLockedException is thrown.
        ''' </summary>
        Public Sub Load()
            Using New ProgressForm("Daten werden geladen ...", EnableProgressForms, MinimumShowTime)
                If Not Directory.Exists(_dataPath) Then
                    Try
                        Directory.CreateDirectory(_dataPath)
                    Catch ex As Exception
                        Throw New DataBaseCreateException("Das Datenverzeichnis " & _dataPath & " kann nicht angelegt werden: " & ex.Message)
                    End Try
                End If

                Dim lockOwners As List(Of String) = GetOtherLockOwners()
                If lockOwners.Count > 0 Then
                    If ThrowExceptionWhenLocked OrElse Not LoadWhenLocked Then
                        Throw New DataBaseIsLockedException("Die Datenbank " & FullFileName & " wird verwendet von: " & String.Join(", ", lockOwners))
                    End If
                    _IsReadonly = True
                End If

                If Not File.Exists(FullFileName) Then
                    If Not CreateIfDoesntExist AndAlso FolderHoldsData() Then
                        If MessageBox.Show("Die Datenbank " & FullFileName & " wurde nicht gefunden." & vbNewLine & "Soll eine neue, leere Datenbank angelegt werden?",
                                           "Datenbank", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                            Throw New UserAbortedException("Anlegen der Datenbank " & FullFileName & " abgebrochen.")
                        End If
                    End If
                    Create()
                End If

                If Not IsReadonly Then Lock()

                Dim fileVersion As String = ReadVersion(FullFileName)
                If _updateCallback IsNot Nothing AndAlso fileVersion <> _requiredVersion Then
                    Dim isUpdated As Boolean
                    Try
                        isUpdated = _updateCallback(FullFileName, fileVersion, _requiredVersion)
                    Catch ex As UserAbortedException
                        Throw
                    Catch ex As Exception
                        Throw New DataBaseUpdateException(ex.Message)
                    End Try
                    If Not isUpdated OrElse ReadVersion(FullFileName) <> _requiredVersion Then
                        Throw New DataBaseUpdateException("Die Datenbank " & FullFileName & " hat die Version " & fileVersion & " statt " & _requiredVersion & ".")
                    End If
                End If

                _dataSet.Clear()
                _dataSet.ReadXml(FullFileName, XmlReadMode.IgnoreSchema)
                _dataSet.AcceptChanges()
            End Using
        End Sub

        ''' <summary>
        ''' Writes the DataSet to its file (through a temporary file, so a failed write leaves the old
        ''' file). An emergency save (after a crash) shows nothing and lets no error out.
        ''' </summary>
        Public Sub Save(emergency As Boolean)
            If IsReadonly OrElse IsDeleted Then Exit Sub
            Try
                Using New ProgressForm("Daten werden gespeichert ...", EnableProgressForms AndAlso Not emergency, MinimumShowTime)
                    WriteDataSet(FullFileName)
                End Using
            Catch ex As Exception
                If Not emergency Then Throw
            End Try
        End Sub

        ''' <summary>Copies the loaded file to AutoBackupFileName in the data folder.</summary>
        Public Sub AutoBackUp()
            If String.IsNullOrEmpty(AutoBackupFileName) OrElse Not File.Exists(FullFileName) Then Exit Sub
            File.Copy(FullFileName, Path.Combine(_dataPath, AutoBackupFileName), True)
        End Sub

        ''' <summary>Deletes the file and its backup; the DataSet is not saved any more.</summary>
        Public Sub Delete()
            If IsReadonly Then Throw New DataBaseIsLockedException("Die Datenbank " & FullFileName & " ist schreibgeschützt geöffnet.")
            If File.Exists(FullFileName) Then File.Delete(FullFileName)
            If Not String.IsNullOrEmpty(AutoBackupFileName) AndAlso File.Exists(Path.Combine(_dataPath, AutoBackupFileName)) Then
                File.Delete(Path.Combine(_dataPath, AutoBackupFileName))
            End If
            _IsDeleted = True
        End Sub

        ''' <summary>Releases the lock of this file. Does not save.</summary>
        Public Sub Close()
            If _isLockedByMe Then Unlock()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not _disposed Then
                Close()
                _disposed = True
            End If
            GC.SuppressFinalize(Me)
        End Sub
#End Region

#Region "Private"
        Private Shared Function GetDataPath(registryKeyPath As String, registryValueName As String, commandLinePath As String) As String
            If Not String.IsNullOrEmpty(commandLinePath) Then Return Path.GetFullPath(commandLinePath)
            Dim valueName As String = If(String.IsNullOrEmpty(registryValueName), DEFAULTREGISTRYVALUENAME, registryValueName)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(registryKeyPath)
                Dim folder As String = TryCast(key.GetValue(valueName), String)
                If String.IsNullOrEmpty(folder) Then
                    ' First start: the data folder below the user's application data is remembered.
                    folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "ixnovia", "Daten")
                    key.SetValue(valueName, folder)
                End If
                Return folder
            End Using
        End Function

        ''' <summary>True when the data folder already holds XML data other than the lock file.</summary>
        Private Function FolderHoldsData() As Boolean
            Return Directory.GetFiles(_dataPath, "*.xml").Any(Function(f) Not String.Equals(Path.GetFileName(f), _lockFileName, StringComparison.OrdinalIgnoreCase)) _
                OrElse Directory.GetFiles(_dataPath, "*.XML").Any(Function(f) Not String.Equals(Path.GetFileName(f), _lockFileName, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Sub Create()
            Try
                _dataSet.Clear()
                If _createCallback IsNot Nothing Then _createCallback(_dataSet)
                _dataSet.AcceptChanges()
                WriteDataSet(FullFileName)
                _DataBaseCreated = True
            Catch ex As Exception
                Throw New DataBaseCreateException(ex.Message)
            End Try
        End Sub

        Private Sub WriteDataSet(target As String)
            Dim tempFile As String = target & ".tmp"
            _dataSet.WriteXml(tempFile, XmlWriteMode.IgnoreSchema)
            If File.Exists(target) Then File.Delete(target)
            File.Move(tempFile, target)
        End Sub

        ''' <summary>The stored version, or "" when the file has no version table.</summary>
        Private Shared Function ReadVersion(fileName As String) As String
            Dim plain As New DataSet()
            plain.ReadXml(fileName)
            Dim versionTable As DataTable = plain.Tables(VERSIONTABLENAME)
            If versionTable Is Nothing OrElse versionTable.Rows.Count = 0 OrElse Not versionTable.Columns.Contains(VERSIONCOLUMNNAME) Then Return ""
            Return Convert.ToString(versionTable.Rows(0)(VERSIONCOLUMNNAME)).Trim
        End Function

        Private Shared ReadOnly Property LockEncoding As Encoding
            Get
                Return Encoding.GetEncoding(1252)
            End Get
        End Property

        Private Shared ReadOnly Property ComputerName As String
            Get
                Return Global.Ixnovia.Application.EM3.My.Computer.Name
            End Get
        End Property

        Private Shared ReadOnly Property UserName As String
            Get
                Return Global.Ixnovia.Application.EM3.My.User.Name
            End Get
        End Property

        ''' <summary>Lock lines as (file, computer, user); a missing lock file gives none.</summary>
        Private Function ReadLockLines() As List(Of String())
            Dim lines As New List(Of String())
            If Not File.Exists(LockFilePath) Then Return lines
            For Each line As String In File.ReadAllLines(LockFilePath, LockEncoding)
                Dim parts As String() = line.Split(";"c)
                If parts.Length >= 3 Then lines.Add(parts)
            Next
            Return lines
        End Function

        Private Sub WriteLockLines(lines As List(Of String()))
            File.WriteAllLines(LockFilePath, lines.Select(Function(parts) String.Join(";", parts)).ToArray, LockEncoding)
        End Sub

        Private Function IsThisFile(lockedFile As String) As Boolean
            Return String.Equals(Path.GetFileName(lockedFile.Replace("\", "/")), _fileName, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function IsMine(parts As String()) As Boolean
            Return parts(1) = ComputerName AndAlso parts(2) = UserName
        End Function

        Private Function GetOtherLockOwners() As List(Of String)
            Return ReadLockLines().Where(Function(parts) IsThisFile(parts(0)) AndAlso Not IsMine(parts)).
                Select(Function(parts) parts(2) & " (" & parts(1) & ")").Distinct.ToList
        End Function

        Private Sub Lock()
            Try
                Dim lines As List(Of String()) = ReadLockLines()
                ' Left-over locks of this user on this computer (e.g. after a crash) are dropped.
                If UnlockOtherFilesUsedByTheSameUser Then lines.RemoveAll(Function(parts) IsMine(parts))
                lines.RemoveAll(Function(parts) IsThisFile(parts(0)) AndAlso IsMine(parts))
                lines.Add({_dataPath & "\" & _fileName, ComputerName, UserName})
                WriteLockLines(lines)
                _isLockedByMe = True
            Catch ex As Exception
                Throw New DataBaseCanNotLockException(ex.Message)
            End Try
        End Sub

        Private Sub Unlock()
            Try
                Dim lines As List(Of String()) = ReadLockLines()
                lines.RemoveAll(Function(parts) IsThisFile(parts(0)) AndAlso IsMine(parts))
                If lines.Count = 0 Then
                    If File.Exists(LockFilePath) Then File.Delete(LockFilePath)
                Else
                    WriteLockLines(lines)
                End If
                _isLockedByMe = False
            Catch ex As Exception
                Throw New DataBaseCanNotUnlockException(ex.Message)
            End Try
        End Sub

        ''' <summary>A small window with a text, shown while loading or saving (when enabled).</summary>
        Private NotInheritable Class ProgressForm
            Implements IDisposable
            Private ReadOnly _form As Form
            Private ReadOnly _shownAt As Date = Now
            Private ReadOnly _minimumShowTime As Integer

            Friend Sub New(text As String, enabled As Boolean, minimumShowTime As Integer)
                _minimumShowTime = minimumShowTime
                If Not enabled Then Exit Sub
                _form = New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .StartPosition = FormStartPosition.CenterScreen,
                    .Size = New Size(320, 90), .Text = "EM3", .ShowInTaskbar = False, .ControlBox = False}
                _form.Controls.Add(New Label With {.Text = text, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
                _form.Show()
                _form.Refresh()
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                If _form Is Nothing Then Exit Sub
                Dim rest As Integer = _minimumShowTime - CInt((Now - _shownAt).TotalMilliseconds)
                If rest > 0 Then Threading.Thread.Sleep(rest)
                _form.Close()
                _form.Dispose()
            End Sub
        End Class
#End Region

#Region "Exceptions"
        Public Class UserAbortedException
            Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class DataBaseCreateException
            Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class DataBaseCanNotLockException
            Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class DataBaseCanNotUnlockException
            Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class DataBaseUpdateException
            Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class

        Public Class DataBaseIsLockedException
            Inherits ApplicationException
            Public Sub New(message As String)
                MyBase.New(message)
            End Sub
        End Class
#End Region

    End Class
End Namespace
