' Lists the import archives stored in an "Imports" subfolder of the mandate's archive path and
' exposes their contents as DataViews for binding. ArchivesView yields folder names, and each of
' those names is the archiveFolder argument that the other three methods take. ArchiveElementsView
' lists the elements of one archive. Its ElementId and IsFolder columns are the inputs that
' ArchiveElementView and ExtractElementToFolder expect. Each method builds a new
' FileSystemImportArchive from the path and the mandate number read from Parent at call time, so
' nothing is cached between calls and changed settings apply on the next call.
Imports System.IO
Imports Ixnovia.Framework.Archive


Public Class ImportArchivesLogic
	' ============================================================================================================================
	'   Felder und Properties
	' ============================================================================================================================
#Region "Felder und Properties"
	''' <summary>
	''' Session that supplies MandateSettings (archive path and mandate number); it is set once in
	''' the constructor and read by every method.
	''' </summary>
	Private _Parent As Session


	Friend Sub New(ByVal parent As Session)
		_Parent = parent
	End Sub

	Friend ReadOnly Property Parent As Session
		Get
			Return _Parent
		End Get
	End Property
#End Region


	' ============================================================================================================================
	'   Methoden
	' ============================================================================================================================
#Region "Methoden"
	' ----------------------------------------------------------------------------------------------------------------------------
	'   ArchivesView
	'
	'   Liefert eine DataView mit den Archiven, die im Importverzeichnis verfügbar sind
	' ----------------------------------------------------------------------------------------------------------------------------
	Friend Function ArchivesView() As DataView
		' Enumerates only the immediate subfolders of ArchivePath\Imports and keeps the last path
		' segment as the name; e.g. subfolders A and B yield "B", "A" because of the descending
		' sort. If the Imports folder does not exist, Directory.EnumerateDirectories throws
		' DirectoryNotFoundException to the caller.
		Dim archives As List(Of String) = (From e In Directory.EnumerateDirectories(Path.Combine(Parent.MandateSettings.ArchivePath, "Imports"))
										   Select folderName = e.Split(Path.DirectorySeparatorChar).Last
										   Order By folderName Descending).ToList

		Dim result As New DataTable("tabArchives")
		result.Columns.Add("Name", GetType(String))

		For Each element In archives
			Dim newRow As DataRow = result.NewRow
			newRow("Name") = element
			result.Rows.Add(newRow)
		Next

		' Marks the filled rows as Unchanged, so the table reports no pending changes while
		' DefaultView still lists every row as current.
		result.AcceptChanges()

		Return result.DefaultView
	End Function


	' ----------------------------------------------------------------------------------------------------------------------------
	'   ArchiveElementsView
	'
	'   Liefert eine DataView mit den Elementen, die im Archiv verfügbar sind
	'
	'	archiveFolder:		Dateiname des Archives
	' ----------------------------------------------------------------------------------------------------------------------------
	Friend Function ArchiveElementsView(ByVal archiveFolder As String) As DataView
		' The mandate number is read fresh from the settings row on each call and passed to the
		' archive together with the folder path.
		Dim mandateNumber As String = Parent.MandateSettings.MandateSettingsRow.MandateNo.ToString
		' The archive is opened at ArchivePath\Imports\archiveFolder, and its elements are sorted
		' so the most recently archived one comes first.
		Dim elements As List(Of ImportArchiveElementMetadata) = (From e In CType(New FileSystemImportArchive(Of InvoiceArchiveMetadata)(Path.Combine(Parent.MandateSettings.ArchivePath, "Imports", archiveFolder), mandateNumber), IImportArchive(Of InvoiceArchiveMetadata)).GetElements
																 Order By e.ArchiveDate Descending).ToList


		Dim result As New DataTable("tabArchiveElements")
		result.Columns.Add("ElementId", GetType(String))
		result.Columns.Add("ArchiveDate", GetType(Date))
		result.Columns.Add("FileName", GetType(String))
		result.Columns.Add("IsFolder", GetType(Boolean))
		result.Columns.Add("Comment", GetType(String))
		result.Columns.Add("VoucherCount", GetType(Integer))
		result.Columns.Add("VoucherDateFrom", GetType(Date))
		result.Columns.Add("VoucherDateTo", GetType(Date))

		' Copies each element's metadata one to one into a row; ElementId and IsFolder are the
		' values later handed to ExtractElementToFolder.
		For Each element In elements
			Dim newRow As DataRow = result.NewRow
			newRow("ElementId") = element.ElementId
			newRow("ArchiveDate") = element.ArchiveDate
			newRow("FileName") = element.FileName
			newRow("IsFolder") = element.IsFolder
			newRow("Comment") = element.Comment
			newRow("VoucherCount") = element.VoucherCount
			newRow("VoucherDateFrom") = element.VoucherDateFrom
			newRow("VoucherDateTo") = element.VoucherDateTo

			result.Rows.Add(newRow)
		Next

		' As in ArchivesView, accepting leaves the rows Unchanged so the returned view carries no
		' pending inserts.
		result.AcceptChanges()

		Return result.DefaultView
	End Function


	' ----------------------------------------------------------------------------------------------------------------------------
	'   ArchiveElementView
	'
	'   Liefert eine Data-View mit den Inhalten des angegebenen Archiv-Elements (Ordner, Datei)
	'
	'	archiveFolder:		Dateiname des Archives
	'	elementId:			ID des gewünschten Archiv-Elements
	' ----------------------------------------------------------------------------------------------------------------------------
	Friend Function ArchiveElementView(ByVal archiveFolder As String, ByVal elementId As String) As DataView
		Dim mandateNumber As String = Parent.MandateSettings.MandateSettingsRow.MandateNo.ToString
		' GetVoucherMetadata returns the vouchers of one element keyed by voucher ID; the key
		' becomes the Id column.
		Dim elementContents As Dictionary(Of String, InvoiceArchiveMetadata) = CType(New FileSystemImportArchive(Of InvoiceArchiveMetadata)(Path.Combine(Parent.MandateSettings.ArchivePath, "Imports", archiveFolder), mandateNumber), IImportArchive(Of InvoiceArchiveMetadata)).GetVoucherMetadata(elementId)

		Dim elementView As New DataTable("tabArchiveElementContents")
		elementView.Columns.Add("Id", GetType(String))
		elementView.Columns.Add("No", GetType(String))
		elementView.Columns.Add("InvoiceDate", GetType(Date))
		elementView.Columns.Add("TotalAmount", GetType(Decimal))
		elementView.Columns.Add("CreditorName", GetType(String))

		' Rows appear in the dictionary's enumeration order; unlike the two listing methods, no
		' sort is applied here.
		For Each element In elementContents
			Dim newRow As DataRow = elementView.NewRow
			newRow("Id") = element.Key
			newRow("No") = element.Value.No
			newRow("InvoiceDate") = element.Value.InvoiceDate
			newRow("TotalAmount") = element.Value.TotalAmount
			newRow("CreditorName") = element.Value.CreditorName

			elementView.Rows.Add(newRow)
		Next

		elementView.AcceptChanges()

		Return elementView.DefaultView
	End Function


	' ----------------------------------------------------------------------------------------------------------------------------
	'   ExtractElementToFolder
	'
	'   extrahiert das angegebene Archiv-Element in den angegebenen Ausgabe-Ordner
	'
	'	archiveFolder:		Dateiname des Archives
	'	elementId:			ID des gewünschten Archiv-Elements
	'	isFolder:			Gibt an, ob es sich bei elementId um eine Datei- oder Ordner-ID handelt
	' ----------------------------------------------------------------------------------------------------------------------------
	Friend Sub ExtractElementToFolder(ByVal archiveFolder As String, ByVal elementId As String, ByVal isFolder As Boolean, ByVal outputFolder As String)
		Dim mandateNumber As String = Parent.MandateSettings.MandateSettingsRow.MandateNo.ToString
		' Uses the same archive location as the view methods, so elementId must come from
		' ArchiveElementsView for the same archiveFolder.
		Dim archive As IImportArchive(Of InvoiceArchiveMetadata) = New FileSystemImportArchive(Of InvoiceArchiveMetadata)(Path.Combine(Parent.MandateSettings.ArchivePath, "Imports", archiveFolder), mandateNumber)

		' isFolder selects the extraction routine: True extracts a whole folder element, False a
		' single file element, both into outputFolder.
		If isFolder = True Then
			archive.ExtractFolder(elementId, outputFolder)
		Else
			archive.ExtractFile(elementId, outputFolder)
		End If
	End Sub


#End Region
End Class
