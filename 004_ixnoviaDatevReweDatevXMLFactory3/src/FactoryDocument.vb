' Builds the archive description of an export and writes it as document.xml into a working
' directory. The archive holds a header with the creator, consultant and client numbers, client
' name, description and repository levels, plus one content document per invoice and per cash
' ledger. WriteToDatevXML is the only entry point. It calls the header and content builders, which
' turn the nested level and GeneratingInfo values and the invoice and ledger objects into the
' serializable archive types. Attached files are copied into the same directory while the content
' is built, so the XML and the files it names end up side by side. Values owned by this class are
' checked in its constructors and setters, which throw DatevXMLValidationFailedException, so the
' writers do no further checks on them.
Imports System.IO
Imports System.Xml.Serialization
Imports ixnovia.Datev.Rewe.DatevXMLFactory3_0.DatevCore
Imports System.Text
Imports System.Text.RegularExpressions

Public Class FactoryDocument
    ''' <summary>
    ''' Written unchanged into the archive's version attribute by WriteToDatevXML.
    ''' </summary>
    Private Const VERSION As String = "3.0"
    ''' <summary>
    ''' Captured once when the instance is created and exposed through CreationDate. The header date
    ''' is read separately from the clock at write time.
    ''' </summary>
    Private _Date As Date = Now
    Private _GeneratingInfo As GeneratingInfo = Nothing
    Private _Description As String = ""
    ''' <summary>
    ''' The -1 values are replaced by checked values in the constructor, the only place these two
    ''' fields are assigned.
    ''' </summary>
    Private _ConsultantNo As Integer = -1
    Private _ClientNo As Integer = -1
    Private _ClientName As String = ""
    ''' <summary>
    ''' Stays Nothing until the Repository setter is used, and the header then leaves out its
    ''' repository element.
    ''' </summary>
    Private _Repository As List(Of level) = Nothing

#Region "Properties"
    Friend ReadOnly Property CreationDate As Date
        Get
            Return _Date
        End Get
    End Property

    Friend ReadOnly Property GeneratingInfoProperty As GeneratingInfo
        Get
            Return _GeneratingInfo
        End Get
    End Property

    Friend ReadOnly Property ConsultantNo As Integer
        Get
            Return _ConsultantNo
        End Get
    End Property

    Friend ReadOnly Property ClientNo As Integer
        Get
            Return _ClientNo
        End Get
    End Property

#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Rejects a missing creator info and out-of-range numbers before storing anything, so every
    ''' instance carries valid values. For example, consultant number 999 or client number 100000
    ''' throws.
    ''' </summary>
    Public Sub New(ByVal GeneratingInfo As GeneratingInfo,
                   ByVal ConsultantNo As Integer,
                   ByVal ClientNo As Integer)
        If GeneratingInfo Is Nothing Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Info über den Ersteller der elektronischen Daten darf nicht Nothing sein.")
        End If

        If ConsultantNo < 1000 OrElse ConsultantNo > 9999999 Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Datev-Beraternummer muss zwischen 1000 und 9999999 liegen.")
        End If

        If ClientNo < 0 OrElse ClientNo > 99999 Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Mandantennummer muss zwischen 0 und 99999 liegen.")
        End If

        _GeneratingInfo = GeneratingInfo
        _ConsultantNo = ConsultantNo
        _ClientNo = ClientNo
    End Sub
#End Region

#Region "Unterklassen"
    ''' <summary>
    ''' Holds the creator's six-digit serial number and version. Both are checked in the constructor
    ''' and later combined into the archive's generating-system text.
    ''' </summary>
    Public Class GeneratingInfo
        Private Const WEBSITE As String = "www.ixnovia.de"
        Private Const NAME As String = "ixnovia GmbH"
        Private _SerialNo As String = ""
        Private _Version As String = ""

#Region "Properties"
        Friend ReadOnly Property SerialNo As String
            Get
                Return _SerialNo
            End Get
        End Property

        Friend ReadOnly Property Version As String
            Get
                Return _Version
            End Get
        End Property

        ''' <summary>
        ''' Joins the two fixed constants with a single space.
        ''' </summary>
        Friend ReadOnly Property WholeGeneratingInfo As String
            Get
                Return NAME & " " & WEBSITE
            End Get
        End Property

        ''' <summary>
        ''' Written as the archive's generatingSystem. For serial 123456 and version 15.4.1 the text
        ''' ends in "123456 15.4.1".
        ''' </summary>
        Friend ReadOnly Property WholeGeneratingSystemInfo As String
            Get
                Return WEBSITE & " " & SerialNo & " " & Version
            End Get
        End Property
#End Region

#Region "Konstruktor"
        Public Sub New(ByVal SerialNo As String,
                       ByVal Version As String)
            ' Requires exactly six digits with nothing before or after, so both "12345" and
            ' "1234567" are rejected.
            Dim SerialNoPatternRegex As New Regex("^\d{6}$")

            If Not SerialNoPatternRegex.IsMatch(SerialNo) Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Artikelnummer muss genau 6 numerische Zeichen haben.")
            End If

            ' Needs two digits, then one or two, then one to three, separated by dots. "15.4.1"
            ' and "15.12.100" pass, while "5.4.1" and "15.4" fail.
            Dim VersionPatternRegex As New Regex("^\d{2}\.\d{1,2}\.\d{1,3}$")

            If Not VersionPatternRegex.IsMatch(Version) Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Version muss folgendem Schema entsprechen: JJ.M oder MM.X oder XX oder XXX , Beispiel: 15.4.1")
            End If

            _SerialNo = SerialNo
            _Version = Version
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' One repository hierarchy level made of a number and a label. WriteRepositoryToDatevXML turns
    ''' it into a serializable level for the header, invoices and ledgers.
    ''' </summary>
    Public Class level
        Private _ID As Int16 = 0
        Private _Name As String = ""

#Region "Properties"
        Friend ReadOnly Property ID As Int16
            Get
                Return _ID
            End Get
        End Property

        Friend ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property
#End Region

#Region "Konstruktor"
        Public Sub New(ByVal ID As Int16,
                       ByVal Name As String)
            ' Only levels 1 through 99 are accepted.
            If ID < 1 OrElse ID > 99 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Wert der Hierarchieebene muss zwischen 1 und 99 liegen.")
            End If
            ' In Visual Basic a Nothing string compares equal to "", so a missing name is rejected
            ' here before Length is read. Names of 31 or more characters also throw.
            If Name = "" OrElse Name.Length > 30 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Bezeichnung der Hierarchieebene muss angegeben werden und darf höchstens 30 Zeichen lang sein.")
            End If

            _ID = ID
            _Name = Name
        End Sub
#End Region
    End Class

#End Region

#Region "Properties"

    Public Property Description As String
        Get
            Return _Description
        End Get
        Set(value As String)
            ' Nothing, empty and anything over 255 characters throw. So an empty value seen in
            ' WriteHeaderInfoToDatevXML can only mean the setter was never called.
            If value = "" OrElse value.Length > 255 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Beschreibung des Archivs darf nicht leer sein und max. 255 Zeichen haben.")
            End If
            _Description = value
        End Set
    End Property

    Public Property ClientName As String
        Get
            Return _ClientName
        End Get
        Set(value As String)
            ' Limit is 36 characters. A rejected value leaves the previous name in place.
            If value = "" OrElse value.Length > 36 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Mandantenname darf nicht leer sein und darf max. 36 Zeichen lang sein.")
            End If
            _ClientName = value
        End Set
    End Property

    Public Property Repository As List(Of level)
        Get
            Return _Repository
        End Get
        Set(value As List(Of level))
            ' Stores the caller's list itself, so items added to it later still appear when the
            ' header is written. Nothing and empty lists are refused.
            If value Is Nothing OrElse value.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Die Liste mit den Ablagestrukturen darf weder Nothing noch leer sein.")
            End If
            _Repository = value
        End Set
    End Property

#End Region

#Region "Methoden"
    ''' <summary>
    ''' Builds the header first, then the content, which copies attached files into WorkingPath as a
    ''' side effect, and finally writes document.xml there. WorkingPath must already exist, because
    ''' neither File.Copy nor StreamWriter creates directories.
    ''' </summary>
    Friend Sub WriteToDatevXML(ByVal WorkingPath As String,
                               ByVal Invoices As List(Of FactoryInvoice),
                               ByVal Ledgers As List(Of FactoryLedger))
        Dim DatevArchive As DatevDocument.archive = Nothing
        DatevArchive = New DatevDocument.archive

        With DatevArchive
            .version = VERSION
            .generatingSystem = GeneratingInfoProperty.WholeGeneratingSystemInfo
            .header = WriteHeaderInfoToDatevXML()
            ' Invoices come before ledgers, each group in its list order.
            .content = WriteContentDocumentsToDatevXML(Invoices, Ledgers, WorkingPath).ToArray()
        End With

        'XML-Datei serialisieren und schreiben
        If WorkingPath.EndsWith("\") Or WorkingPath.EndsWith("/") Then
            ' Drops one trailing separator so the fixed "\document.xml" suffix does not double it.
            ' For example, "out\" becomes "out\document.xml".
            WorkingPath = WorkingPath.Substring(0, WorkingPath.Length - 1)
        End If
        SerializeToXML(DatevArchive, WorkingPath & "\document.xml")
    End Sub

    Private Function WriteHeaderInfoToDatevXML() As DatevDocument.header
        Dim DatevHeader As New DatevDocument.header
        With DatevHeader
            ' The date is rebuilt from its parts to drop fractional seconds, so 10:15:30.742
            ' becomes 10:15:30.
            .date = New Date(Now.Year, Now.Month, Now.Day, Now.Hour, Now.Minute, Now.Second)
            If Description <> "" Then
                .description = Description
            End If
            ' The constructor guarantees ConsultantNo of at least 1000 and ClientNo of at least 0,
            ' so both numbers are always set. Their Specified flags are set too; these tell
            ' XmlSerializer to emit the optional values.
            If ConsultantNo > -1 Then
                .consultantNumber = ConsultantNo
                .consultantNumberSpecified = True
            End If
            If ClientNo > -1 Then
                .clientNumber = ClientNo
                .clientNumberSpecified = True
            End If
            If ClientName <> "" Then
                .clientName = ClientName
            End If
            If Repository IsNot Nothing AndAlso Repository.Count > 0 Then
                .repository = WriteRepositoryToDatevXML(Repository).ToArray
            End If
        End With

        Return DatevHeader
    End Function

    ''' <summary>
    ''' Maps each level one-to-one in list order. An empty input gives an empty list.
    ''' </summary>
    Private Function WriteRepositoryToDatevXML(ByVal Repositories As List(Of level)) _
                                                                As List(Of DatevDocument.level)
        Dim Result As New List(Of DatevDocument.level)
        Dim DatevRepositoryLevel As DatevDocument.level = Nothing
        For Each RepositoryLevel As level In Repositories
            DatevRepositoryLevel = New DatevDocument.level
            DatevRepositoryLevel.id = RepositoryLevel.ID
            DatevRepositoryLevel.name = RepositoryLevel.Name
            Result.Add(DatevRepositoryLevel)
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Nothing or empty lists add no documents. An archive with neither invoices nor ledgers
    ''' therefore gets an empty content array.
    ''' </summary>
    Private Function WriteContentDocumentsToDatevXML(ByVal Invoices As List(Of FactoryInvoice),
                                                     ByVal Ledgers As List(Of FactoryLedger),
                                                     ByVal WorkingPath As String) _
                                                                        As List(Of DatevDocument.document)
        Dim DatevDocuments As New List(Of DatevDocument.document)

        'Alle Rechnungen übernehmen
        If Invoices IsNot Nothing AndAlso Invoices.Count > 0 Then
            For Each Invoice As FactoryInvoice In Invoices
                DatevDocuments.Add(WriteInvoiceDocument(Invoice, WorkingPath))
            Next
        End If

        'Alle Kassenabschlüsse übernehmen
        If Ledgers IsNot Nothing AndAlso Ledgers.Count > 0 Then
            For Each Ledger As FactoryLedger In Ledgers
                DatevDocuments.Add(WriteLedgerDocument(Ledger, WorkingPath))
            Next
        End If

        Return DatevDocuments
    End Function

    Private Function WriteInvoiceDocument(ByVal Invoice As FactoryInvoice,
                                          ByVal WorkingPath As String) As DatevDocument.document
        Dim DatevInvoice As New DatevDocument.document

        With DatevInvoice
            .type = Invoice.InvoiceTypeProperty
            ' A ProcessID of -1 or lower is not copied, leaving the element at its default.
            If Invoice.ProcessID > -1 Then
                .processID = Invoice.ProcessID
            End If
            .description = Invoice.HeaderInfoProperty.InvoiceNo

            'Lieferant / Rechnungssteller fallweise festlegen
            Dim InvoicParty As String = ""
            ' Incoming invoices use the supplier's name and outgoing ones the invoice party's
            ' name. Any other type leaves the party empty, so the keywords then start with a
            ' space. Supplier "Alpha" with invoice number "R-17" gives "Alpha R-17".
            Select Case Invoice.InvoiceTypeProperty
                Case FactoryInvoice.InvoiceType.Incoming
                    InvoicParty = Invoice.SupplierPartyProperty.Name
                Case FactoryInvoice.InvoiceType.Outgoing
                    InvoicParty = Invoice.InvoicePartyProperty.Name
            End Select
            .keywords = InvoicParty & " " & Invoice.HeaderInfoProperty.InvoiceNo

            'Repository 
            If Invoice.Repository IsNot Nothing AndAlso Invoice.Repository.Count > 0 Then
                .repository = WriteRepositoryToDatevXML(Invoice.Repository).ToArray
            End If

            'Datei-Infos und die Rechnung selbst kommen als Extension 
            '-> das ganze Dokument kann nur eine Rechnung enthalten
            Dim Extensions As New List(Of DatevDocument.extension)
            ' The invoice extension always comes first, followed by one file extension per
            ' attached file.
            Extensions.Add(WriteInvoiceExtension(Invoice))

            If Invoice.Files IsNot Nothing AndAlso Invoice.Files.Count > 0 Then
                Extensions.AddRange(WriteFileExtensions(Invoice.Files, WorkingPath))
            End If

            .extension = Extensions.ToArray
        End With

        Return DatevInvoice
    End Function

    Private Function WriteInvoiceExtension(ByVal Invoice As FactoryInvoice) As DatevDocument.Invoice
        Dim DatevInvoice As New DatevDocument.Invoice
        ' The extension only names the invoice's XML data file. The type is added as a single
        ' property with key "InvoiceType" and value "Incoming" or "Outgoing"; any other type
        ' leaves the value unset.
        DatevInvoice.datafile = Invoice.XMLFileName
        Dim InvoiceProperty As New DatevDocument.InvoiceProperty
        InvoiceProperty.key = "InvoiceType"
        Select Case Invoice.InvoiceTypeProperty
            Case FactoryInvoice.InvoiceType.Incoming
                InvoiceProperty.value = "Incoming"
            Case FactoryInvoice.InvoiceType.Outgoing
                InvoiceProperty.value = "Outgoing"
        End Select
        DatevInvoice.property = InvoiceProperty

        Return DatevInvoice
    End Function

    Private Function WriteLedgerDocument(ByVal Ledger As FactoryLedger,
                                         ByVal WorkingPath As String) As DatevDocument.document
        Dim DatevLedger As New DatevDocument.document

        With DatevLedger
            'Periode anhand des ersten Eintrages festlegen
            .description = "Kassensätze " & Ledger.CashLedgerItems(0).VoucherDate.ToString("MMMM yyyy", Globalization.CultureInfo.CreateSpecificCulture("de-DE"))
            'Darstellung Kassenabschluss mit Periode in den Stichworten
            .keywords = "Kassenabschluss " & Format(Ledger.CashLedgerItems.Max(Function(CurrentLedger) CurrentLedger.VoucherDate), "ddMMyyyy")

            'Repository 
            If Ledger.Repository IsNot Nothing AndAlso Ledger.Repository.Count > 0 Then
                .repository = WriteRepositoryToDatevXML(Ledger.Repository).ToArray
            End If

            'Datei-Infos und den Kassenabschluss selbst kommen als Extension -> das ganze Dokument kann nur einen Kassenabschluss enthalten
            Dim Extensions As New List(Of DatevDocument.extension)
            Extensions.Add(WriteLedgerExtension(Ledger))

            If Ledger.Files IsNot Nothing AndAlso Ledger.Files.Count > 0 Then
                Extensions.AddRange(WriteFileExtensions(Ledger.Files, WorkingPath))
            End If

            .extension = Extensions.ToArray

        End With

        Return DatevLedger
    End Function

    ''' <summary>
    ''' Builds numbered properties. Key 1 is the period and is always present, followed by either
    ''' key 2 for the account or key 3 for the name.
    ''' </summary>
    Private Function WriteLedgerExtension(ByVal Ledger As FactoryLedger) As DatevDocument.cashLedger
        Dim At_Account As Boolean = False
        Dim DatevCashLedger As New DatevDocument.cashLedger

        DatevCashLedger.datafile = Ledger.XMLFileName

        Dim Properties As New List(Of DatevDocument.cashLedgerProperty)
        'Periode muss gegeben sein
        Dim Period As New DatevDocument.cashLedgerProperty
        Period.key = 1
        ' Year and month of item 0, e.g. a voucher in March of a year becomes that year followed
        ' by "-03".
        Period.value = Format(Ledger.CashLedgerItems(0).VoucherDate, "yyyy-MM")
        Properties.Add(Period)

        'Wenn ein Kassenkonto angegeben wurde
        If Ledger.Account > -1 Then
            Dim Account As New DatevDocument.cashLedgerProperty
            Account.key = 2
            Account.value = Ledger.Account.ToString
            Properties.Add(Account)
            At_Account = True
        End If

        'Wenn kein Kassenkonto angegeben wurde und ein Name vorhanden ist
        If Not At_Account AndAlso Ledger.Name <> "" Then
            Dim Name As New DatevDocument.cashLedgerProperty
            Name.key = 3
            Name.value = Ledger.Name
            Properties.Add(Name)
        End If

        DatevCashLedger.property = Properties.ToArray

        Return DatevCashLedger
    End Function

    Private Function WriteFileExtensions(ByVal Files As List(Of FactoryFile),
                                         ByVal WorkingPath As String) As List(Of DatevDocument.File)
        Dim DatevFiles As New List(Of DatevDocument.File)

        For Each FileItem As FactoryFile In Files
            Dim DatevFile As New DatevDocument.File
            ' Only the last path segment goes into the XML. It matches the name the copy below
            ' gives the file in WorkingPath.
            DatevFile.name = IO.Path.GetFileName(FileItem.FileName)

            'Eigenschaften der Signatur
            If FileItem.SignatureProperties IsNot Nothing AndAlso
                                FileItem.SignatureProperties.Count > 0 Then
                Dim SignatureProperties As New List(Of DatevDocument.FileProperty)
                Dim SignatureProperty As DatevDocument.FileProperty
                For Each Info In FileItem.SignatureProperties
                    SignatureProperty = New DatevDocument.FileProperty
                    ' Each known key becomes its enum member name as the XML key, with the value's
                    ' ToString. A boxed eInvoiceValue gives its member name, while a plain integer
                    ' gives its digits.
                    Select Case Info.Key
                        Case FactoryFile.SignatureInfo.eInvoice
                            SignatureProperty.key = "eInvoice"
                            SignatureProperty.value = Info.Value.ToString
                        Case FactoryFile.SignatureInfo.signatureFile
                            SignatureProperty.key = "signatureFile"
                            SignatureProperty.value = Info.Value.ToString
                        Case FactoryFile.SignatureInfo.signatureType
                            SignatureProperty.key = "signatureType"
                            SignatureProperty.value = Info.Value.ToString
                    End Select
                    SignatureProperties.Add(SignatureProperty)
                Next
                DatevFile.property = SignatureProperties.ToArray
            End If

            DatevFiles.Add(DatevFile)

            'Datei muss via Working-Path mitgesendet werden
            CopyFileToWorkingPath(FileItem.FileName, WorkingPath)
        Next
        Return DatevFiles
    End Function

    Private Sub CopyFileToWorkingPath(ByVal FileName As String,
                                      ByVal WorkingPath As String)
        If WorkingPath.EndsWith("\") Or WorkingPath.EndsWith("/") Then
            WorkingPath = WorkingPath.Substring(0, WorkingPath.Length - 1)
        End If

        ' A source path that does not exist is skipped silently, but its file entry is still
        ' listed in the XML. File.Copy without overwrite throws an IOException if a file of that
        ' name is already in WorkingPath, for example when two attachments share a file name.
        If File.Exists(FileName) Then
            'Datei kopieren
            File.Copy(FileName, WorkingPath & "\" & IO.Path.GetFileName(FileName))
        End If
    End Sub

    Private Sub SerializeToXML(ByVal SerializableObject As DatevDocument.archive,
                               ByVal DataPath As String)
        Dim FileEncoder As Encoding = Encoding.GetEncoding("utf-8")
        Dim Serializer As XmlSerializer = New XmlSerializer(GetType(DatevDocument.archive))
        ' False makes the writer replace an existing document.xml instead of appending to it.
        Dim TextWriter As StreamWriter = New StreamWriter(DataPath, False, FileEncoder)

        Serializer.Serialize(TextWriter, SerializableObject)

        TextWriter.Close()
        TextWriter.Dispose()
    End Sub

#End Region

End Class
