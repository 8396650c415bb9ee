''' <summary>
''' Uploads exported booking files to Datev by running the KrStapV.exe import program, then checks
''' its protocol and archives the protocol files. UploadToDatev refuses to start while a KrStapV
''' process is running. It deletes old protocols in the export folder, launches the program and
''' waits, and pauses 60 seconds. It then requires the upload protocol, lets
''' ValidateAutoExportProtocol judge it, and copies both protocols to a dated archive folder via
''' ArchivDatevLogsFiles. The session supplies progress events, the log, the program path, the
''' timeout and the archive path.
''' </summary>
Friend Class DatevLoad
	''' <summary>
	''' Name der Protokoll-Datei beim Datev automatischen Upload
	''' </summary>
	Private Const DATEVAUTOEXPORTPROTFILENAME As String = "KRSVPROT.HTM"
	''' <summary>
	''' Name der Protokoll-Datei beim Datev Import
	''' </summary>
	Friend Const DATEVIMPORTPROTFILENAME As String = "IMPORT_PROT.HTM"

	Friend Const DATEVKREXPORTEXEFILENAME As String = "KrExport.exe"
	''' <summary>
	''' Appended to the configured DatevAutoImportProgrammPath to form the full program path used in
	''' the command line.
	''' </summary>
	Friend Const DATEVKRSTAPVEXEFILENAME As String = "KrStapV.exe"

#Region "Declaration"
	''' <summary>
	''' Session Objekt einer Sichtbarmachung eines Mandanten
	''' </summary>
	Private _session As Session = Nothing
#End Region

#Region "Constructors"
	''' <summary>
	''' Konstruktor der Klasse DatevLoad.
	''' </summary>
	''' <param name="parent">Session: Übergabe der Session einer Sichtbarmachung eines Mandanten</param>
	Friend Sub New(parent As Session)
		Me._session = parent
	End Sub 'New
#End Region


	''' <summary>
	''' Hochladen der Daten nach Datev
	''' </summary>
	Friend Function UploadToDatev(exportFiles As List(Of String), exportPath As String) As UploadToDatevResult
		Dim _Result As New UploadToDatevResult

		_Result.Result = False
		_Result.ProtocolFileName = ""

		Dim uploadProtFileName As String = ""
		Dim importProtFileName As String = ""

		Dim currentProgressbarValue As Integer = 1

		Me._session.OnProgressInit("Datev-Dateien nach Datev hochladen...", 0, currentProgressbarValue, False)

		'-- Testen, ob Datev von einer anderen Anwendung offen ist --
		Dim datevProcess() As Process = Process.GetProcessesByName("KrStapV")
		' This check runs before any protocol file is deleted, so a refused upload leaves the
		' previous protocols in place.
		If datevProcess IsNot Nothing AndAlso datevProcess.Count > 0 Then
			Throw New UploadToDatevFailedException(Converter.Messenger.Message(235).Text)
		End If

		Dim FilesParam As String = ""

		' Only each file's name with extension is passed, quoted and joined by semicolons; for
		' example C:\x\a.csv and C:\x\b.csv become "a.csv";"b.csv".
		For Each file As String In exportFiles
			If FilesParam.Length > 0 Then
				FilesParam &= ";"
			End If
			Dim splitFileNameResult As ixnoviaUniversal.Files.SplitFileNameResult = ixnoviaUniversal.Files.SplitFileName(file)
			FilesParam &= """" & splitFileNameResult.FileNameWithExtension & """"
		Next

		uploadProtFileName = exportPath & "\" & DATEVAUTOEXPORTPROTFILENAME
		importProtFileName = exportPath & "\" & DATEVIMPORTPROTFILENAME

		' Old protocols are removed so that the existence checks after the run only see files
		' written by this call.
		If System.IO.File.Exists(uploadProtFileName) Then
			System.IO.File.Delete(uploadProtFileName)
		End If
		If System.IO.File.Exists(importProtFileName) Then
			System.IO.File.Delete(importProtFileName)
		End If


		'-- Datev importieren --
		Dim datevImportProgramm As String = _session.Parent.GeneralSettings.GeneralSettingsRow.DatevAutoImportProgrammPath & "\" & DatevLoad.DATEVKRSTAPVEXEFILENAME
		' Builds the command as "<program>" -p"<exportPath>" -l"<exportPath>" -d followed by the
		' quoted file list.
		Dim comand As String = """" & datevImportProgramm & """ -p""" & exportPath & """ -l""" & exportPath & """ -d" & FilesParam

		_session.SessionLog.WriteEntry(ILog.ErrorLogTypes.Information, "Debug-Information. Aufruf Datev " & DatevLoad.DATEVKRSTAPVEXEFILENAME & "erfolgt mit folgenden Parametern:" & vbNewLine & comand)

		Try
			Me._session.OnProgressNext("Datev-Dateien nach Datev hochladen...")

			' With Wait set to True, Shell blocks until the program ends or the configured timeout
			' in milliseconds elapses.
			Shell(comand, AppWinStyle.NormalFocus, True, _session.Parent.GeneralSettings.GeneralSettingsRow.IxnoviaWebServicesTimeOut)

		Catch ex As Exception
			_session.SessionLog.WriteEntry(ILog.ErrorLogTypes.Failure, "Fehler bei der Übergabe von Buchungen nach Datev-Rewe" & ex.Message &
								 "Die Übergabekomponente KrStapV.exe hat einen unerwarteten Fehler verursacht.")
			' Any exception from Shell is logged and replaced, so callers only see
			' UploadToDatevFailedException.
			Throw New UploadToDatevFailedException("Fehler bei der Übergabe - KrStpaV.exe verursacht Exception")
		End Try


		System.Threading.Thread.Sleep(60000)

		' Without an upload protocol the call fails, and the archiving step is never reached.
		If Not System.IO.File.Exists(uploadProtFileName) Then
			Throw New UploadToDatevFailedException("Protokolldatei '" & uploadProtFileName & "' wurde nicht erzeugt!")
		End If

		Dim succedsReading As Boolean = Me.ValidateAutoExportProtocol(exportFiles, uploadProtFileName)

		_Result.Result = succedsReading
		' ProtocolFileName stays empty unless the import protocol exists.
		_Result.ProtocolFileName = ""
		If System.IO.File.Exists(importProtFileName) Then
			_Result.ProtocolFileName = importProtFileName
		End If

		'-- LogFiles archivieren --
		Me.ArchivDatevLogsFiles(uploadProtFileName, importProtFileName)

		Return _Result
	End Function

	''' <summary>
	''' Reads the protocol in code page 1252 and ignores every line before the first one containing
	''' "Verarbeitungsstatus". After that, each line naming an exported file (case-insensitive)
	''' counts once per matching file, and the following line must contain "wurde verarbeitet",
	''' otherwise the result is False. For example, with two files and only one named in the
	''' protocol, readedFiles is 1 and the count check throws.
	''' </summary>
	Private Function ValidateAutoExportProtocol(files As List(Of String), protFileName As String) As Boolean
		Dim Result As Boolean = True

		'-- Protokolldatei lesen --
		Dim reader As System.IO.StreamReader = Nothing
		Dim encodingIso1252 As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

		Dim readedFiles As Integer = 0

		Try
			reader = New System.IO.StreamReader(protFileName, encodingIso1252)
			Dim canStartFileCheck As Boolean = False
			While Not reader.EndOfStream
				Dim line As String = reader.ReadLine

				If line.Contains("Verarbeitungsstatus") Then
					canStartFileCheck = True
				End If

				If canStartFileCheck Then
					For Each file As String In files
						Dim fileName As String = ixnoviaUniversal.Files.SplitFileName(file).FileNameWithExtension.ToLower
						If line.ToLower.Contains(fileName) Then
							readedFiles += 1
							' This ReadLine consumes the status line, so it is not itself searched
							' for file names; at end of stream it returns Nothing and Trim throws,
							' which the Catch rethrows.
							If Not reader.ReadLine.Trim.ToLower.Contains("wurde verarbeitet") Then
								Result = False
							End If
						End If
					Next
				End If
			End While

			If Not files.Count = readedFiles Then
				Throw New UploadToDatevFailedException(Converter.Messenger.Message(236).Text(files.Count.ToString, readedFiles.ToString))
			End If

			reader.Close()
			reader.Dispose()
			reader = Nothing

		Catch ex As Exception
			' The reader is closed on any failure before rethrowing.
			If Not reader Is Nothing Then
				reader.Close()
				reader.Dispose()
				reader = Nothing
			End If
			Throw
		End Try

		Return Result
	End Function

	Private Sub ArchivDatevLogsFiles(uploadProtFileName As String, importProtFileName As String)
		If uploadProtFileName.Length > 0 And importProtFileName.Length > 0 Then
			' The logs go to <archive>\DatevLogs\<year>\<month>\<day>\<time> (ArchivePath is the
			' mandate's Archiv folder, without a trailing separator). Month and day have no leading zeros.
			Dim datevLogsPath As String = _session.MandateSettings.ArchivePath & "\" & "DatevLogs\" & Now.Year.ToString() & "\" & Now.Month.ToString() & "\" & Now.Day.ToString() & "\" & Format(Now, "HH_mm_ss")

			' CreateDirectory also creates missing year, month and day folders.
			If Not IO.Directory.Exists(datevLogsPath) Then
				IO.Directory.CreateDirectory(datevLogsPath)
			End If

			If uploadProtFileName.Length > 0 AndAlso System.IO.File.Exists(uploadProtFileName) Then
				Dim splitFileNameResult As ixnoviaUniversal.Files.SplitFileNameResult = ixnoviaUniversal.Files.SplitFileName(uploadProtFileName)
				Dim newUploadProtFileName As String = datevLogsPath & "\" & splitFileNameResult.FileNameWithExtension
				System.IO.File.Copy(uploadProtFileName, newUploadProtFileName, True)
			End If

			If importProtFileName.Length > 0 AndAlso System.IO.File.Exists(importProtFileName) Then
				Dim splitFileNameResult As ixnoviaUniversal.Files.SplitFileNameResult = ixnoviaUniversal.Files.SplitFileName(importProtFileName)
				Dim newImportProtFileName As String = datevLogsPath & "\" & splitFileNameResult.FileNameWithExtension
				' This copy does not overwrite, so it throws IOException if the file already
				' exists in the time-stamped folder.
				System.IO.File.Copy(importProtFileName, newImportProtFileName)
			End If
		End If
	End Sub

	Friend Class UploadToDatevFailedException : Inherits System.ApplicationException
		Public Sub New(ByVal message As String)
			MyBase.New(message)
		End Sub
	End Class

	Friend Structure UploadToDatevResult
		Dim Result As Boolean
		Dim ProtocolFileName As String
	End Structure
End Class
