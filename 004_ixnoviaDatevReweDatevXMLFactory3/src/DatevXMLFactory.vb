' Builds a DATEV XML package from one document plus either a list of invoices or a list of
' ledgers. A constructor validates the inputs and stores them in fields, and those fields are the
' only state that CreateDatevDocumentPackage and its helpers use. CreateDatevDocumentPackage first
' empties the working directory, then WriteDatevXML has each invoice or ledger write its own
' numbered XML file while it totals their amounts, and the document writes its own file last.
' CreateZip then packs the whole working directory into the target directory. Errors during
' writing or zipping are rethrown as DatevXMLValidationFailedException, with the inner message and
' stack trace added to the text.
Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Enthält alle Methoden, die die Ausgabe der XML-Daten übernimmt.
''' </summary>
Public Class DatevXMLFactory

    Private _Document As FactoryDocument = Nothing
    ''' <summary>
    ''' Only one of _Invoices and _Ledgers is set, by whichever constructor ran, and the other stays
    ''' Nothing; WriteDatevXML checks each one for Nothing before looping over it.
    ''' </summary>
    Private _Invoices As List(Of FactoryInvoice) = Nothing
    Private _Ledgers As List(Of FactoryLedger) = Nothing
    Private _WorkingPath As String = ""
    ''' <summary>
    ''' CreateZip may shorten this field by a trailing slash or backslash, so the FinalPath property
    ''' can differ from the value passed in once a package has been created.
    ''' </summary>
    Private _FinalPath As String = ""
    Private _ZipName As String = ""


    ''' <summary>
    ''' Konstruktur, der den Enstanz mit den geforderten Daten initialisiert.
    ''' </summary>
    ''' <param name="Document">Das FactoryDocument, das die Dokumenteninformationen enthält.</param>
    ''' <param name="Invoices">Liste mit FactoryInvoice. Kann sein.</param>
    ''' <param name="WorkingPath">Das Verzeichnis, in das das Arbeitsverzeichnis für die Einzelteile geschrieben wird.</param>
    ''' <param name="FinalPath">Das Verzeichnis, in das die gezippte Ausgabe übergeben.</param>
    ''' <param name="ZipName">Der Name, der der Zip-Datei gegeben wird.</param>
    ''' <remarks>Die Liste der Ledger-Objekte muss Nothing sein.</remarks>
    Public Sub New(ByVal Document As FactoryDocument, _
                   ByVal Invoices As List(Of FactoryInvoice), _
                   ByVal WorkingPath As String, _
                   ByVal FinalPath As String, _
                   ByVal ZipName As String)
        'Checkt Eingabe
        If Document Is Nothing Then
            ' The checks run in order and the first failing one throws, so no field is assigned
            ' unless every check passes.
            Throw New DatevXMLValidationFailedException("Das Objekt Document muss übergeben werden. Es darf nicht Nothing sein.")
        ElseIf (Invoices Is Nothing OrElse Invoices.Count = 0) Then
            ' A Nothing list and an empty list are both rejected, so WriteDatevXML always has at
            ' least one invoice to write when this constructor was used.
            Throw New DatevXMLValidationFailedException("Die Liste mit den Invoice-Objekten wurde entweder gar nicht oder leer übergeben." & vbCrLf & _
                                                  "Es muss mindestens ein Invoice-Objekt in der Liste sein.")
        ElseIf WorkingPath = "" Then
            ' In VB a Nothing string compares equal to "", so a Nothing path is also caught here
            ' before Directory.Exists is called.
            Throw New DatevXMLValidationFailedException("Das Arbeitsverzeichnis wurde nicht angegeben. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf Not (Directory.Exists(WorkingPath)) Then
            Throw New DatevXMLValidationFailedException("Das angegebene Arbeitsverzeichnis " & vbCrLf & _
                                                  WorkingPath & vbCrLf & _
                                                  "existiert nicht. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf FinalPath = "" Then
            Throw New DatevXMLValidationFailedException("Das Zielverzeichnis wurde nicht angegeben. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf Not (Directory.Exists(FinalPath)) Then
            Throw New DatevXMLValidationFailedException("Das angegebene Zielverzeichnis " & vbCrLf & _
                                                  FinalPath & vbCrLf & _
                                                  "existiert nicht. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf ZipName = "" Then
            Throw New DatevXMLValidationFailedException("Der Name für das zu erstellenden Zip-Archiv muss angegeben werden.")
        Else
            ' The fields are assigned only in this final branch, which runs after all the checks
            ' have passed; _Ledgers stays Nothing.
            _Document = Document
            _Invoices = Invoices
            _WorkingPath = WorkingPath
            _FinalPath = FinalPath
            _ZipName = ZipName
        End If
    End Sub

    ''' <summary>
    ''' Konstruktur, der den Enstanz mit den geforderten Daten initialisiert.
    ''' </summary>
    ''' <param name="Document">Das FactoryDocument, das die Dokumenteninformationen enthält</param>
    ''' <param name="Ledgers">Eine Liste mit FactoryLedger-Objekten.</param>
    ''' <param name="WorkingPath">Das Verzeichnis, in das das Arbeitsverzeichnis für die Einzelteile geschrieben wird.</param>
    ''' <param name="FinalPath">Das Verzeichnis, in das die gezippte Ausgabe übergeben.</param>
    ''' <param name="ZipName">Der Name, der der Zip-Datei gegeben wird.</param>
    ''' <remarks>Die Liste der Invoice-Objekte muss Nothing sein.</remarks>
    Public Sub New(ByVal Document As FactoryDocument, _
                   ByVal Ledgers As List(Of FactoryLedger), _
                   ByVal WorkingPath As String, _
                   ByVal FinalPath As String, _
                   ByVal ZipName As String)
        'Checkt Eingabe
        If Document Is Nothing Then
            ' The checks are the same as in the invoice constructor, except that the ledger list
            ' is the one required here.
            Throw New DatevXMLValidationFailedException("Das Objekt Document muss übergeben werden. Es darf nicht Nothing sein.")
        ElseIf (Ledgers Is Nothing OrElse Ledgers.Count = 0) Then
            Throw New DatevXMLValidationFailedException("Die Liste mit den Ledger-Objekten wurde entweder gar nicht oder leer übergeben." & vbCrLf & _
                                                  "Die Liste muss mindestens ein Ledger-Objekt enthalten.")
        ElseIf WorkingPath = "" Then
            Throw New DatevXMLValidationFailedException("Das Arbeitsverzeichnis wurde nicht angegeben. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf Not (Directory.Exists(WorkingPath)) Then
            Throw New DatevXMLValidationFailedException("Das angegebene Arbeitsverzeichnis " & vbCrLf & _
                                                  WorkingPath & vbCrLf & _
                                                  "existiert nicht. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf FinalPath = "" Then
            Throw New DatevXMLValidationFailedException("Das Zielverzeichnis wurde nicht angegeben. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf Not (Directory.Exists(FinalPath)) Then
            Throw New DatevXMLValidationFailedException("Das angegebene Zielverzeichnis " & vbCrLf & _
                                                  FinalPath & vbCrLf & _
                                                  "existiert nicht. Geben Sie ein gültiges Verzeichnis an.")
        ElseIf ZipName = "" Then
            Throw New DatevXMLValidationFailedException("Der Name für das zu erstellenden Zip-Archiv muss angegeben werden.")
        Else
            ' _Invoices stays Nothing, which makes WriteDatevXML skip the invoice loop.
            _Document = Document
            _Ledgers = Ledgers
            _WorkingPath = WorkingPath
            _FinalPath = FinalPath
            _ZipName = ZipName
        End If
    End Sub

    ''' <summary>
    ''' Used both for rejecting constructor input and for wrapping any runtime failure while writing
    ''' XML or zipping.
    ''' </summary>
    Public Class DatevXMLValidationFailedException
        Inherits ApplicationException

        Public Sub New(ByVal Message As String)
            MyBase.New(Message)
        End Sub
    End Class


    Public ReadOnly Property Document() As FactoryDocument
        Get
            Return _Document
        End Get
    End Property

    Public ReadOnly Property Invoices() As List(Of FactoryInvoice)
        Get
            Return _Invoices
        End Get
    End Property

    Public ReadOnly Property Ledgers() As List(Of FactoryLedger)
        Get
            Return _Ledgers
        End Get
    End Property

    Public ReadOnly Property WorkingPath() As String
        Get
            Return _WorkingPath
        End Get
    End Property

    Public ReadOnly Property FinalPath() As String
        Get
            Return _FinalPath
        End Get
    End Property

    Public ReadOnly Property ZipName() As String
        Get
            Return _ZipName
        End Get
    End Property

    Public Structure WriteDatevXMLResult
        Dim XMLInvoices As Integer
        Dim XMLCashLedgers As Integer
        ''' <summary>
        ''' Only vouchers that carry at least one file get an entry, so this can have fewer entries
        ''' than XMLInvoices plus XMLCashLedgers.
        ''' </summary>
        Dim VoucherFileCombinations As Dictionary(Of String, List(Of String)) 'Key: XML-Dateiname, Value: Liste mit Dateinamen aller Bilder
        ''' <summary>
        ''' Each sum is the total of the Decimal values returned by the WriteToDatevXML calls of the
        ''' invoices or ledgers.
        ''' </summary>
        Dim InvoiceBookingSetSumAmount As Decimal
        Dim CashLedgerSumAmount As Decimal
    End Structure

    ''' <summary>
    ''' Schreibt die Daten aus den Dokumenten, den Rechnungen und Kassenbücher ins XML und die Rechnungsbilder in das Arbeitsverzeichnis. Anschließend wird gezippt.
    ''' </summary>
    Public Function CreateDatevDocumentPackage() As WriteDatevXMLResult
        'Dateien löschen
        For Each CurrentFile As String In Directory.GetFiles(_WorkingPath)
            If File.Exists(CurrentFile) Then
                File.Delete(CurrentFile)
            End If
        Next
        ' Only one level of subdirectories is emptied. The non-recursive Directory.Delete throws
        ' if a folder still contains subfolders, and that IO exception is not wrapped because this
        ' loop is outside any Try.
        For Each CurrentDirectory As String In Directory.GetDirectories(_WorkingPath)
            For Each CurrentFile As String In Directory.GetFiles(CurrentDirectory)
                If File.Exists(CurrentFile) Then
                    File.Delete(CurrentFile)
                End If
            Next
            If Directory.Exists(CurrentDirectory) Then
                Directory.Delete(CurrentDirectory)
            End If
        Next
        'XML schreiben
        Dim WriteDatevXMLResult As WriteDatevXMLResult = WriteDatevXML()
        CreateZip()
        Return WriteDatevXMLResult
    End Function

    Private Function WriteDatevXML() As WriteDatevXMLResult
        Const XMLINVOICE As String = "Rechnung_"
        Const XMLCASHLEDGER As String = "Kassenbuch_"
        Const XMLEXTENSION As String = ".xml"

        ' The result starts with zero counts and sums, and its final values are copied in only
        ' after the Try block finishes without error.
        Dim WriteDatevXMLResult As WriteDatevXMLResult = New WriteDatevXMLResult
        WriteDatevXMLResult.XMLInvoices = 0
        WriteDatevXMLResult.XMLCashLedgers = 0
        WriteDatevXMLResult.VoucherFileCombinations = Nothing
        WriteDatevXMLResult.InvoiceBookingSetSumAmount = 0
        WriteDatevXMLResult.CashLedgerSumAmount = 0

        Dim MustWriteDokument As Boolean = True 'Document nur einmal schreiben!
        Dim i As Integer
        Dim CurrentXMLFilename As String
        Dim CurrentCashFilename As String
        Dim CurrentXMLAmount As Decimal
        Dim CurrentCashAmount As Decimal

        Dim InvoiceCounter As Integer = 0
        Dim CashCounter As Integer = 0
        Dim CurrentXMLSumAmount As Decimal = 0
        Dim CurrentCashSumAmount As Decimal = 0
        ' The keys combine a prefix with the loop index, so invoice and ledger names never collide
        ' and Add cannot meet a duplicate key.
        WriteDatevXMLResult.VoucherFileCombinations = New Dictionary(Of String, List(Of String))
        Try
            'Rechnungen übergeben. Können auch beliebig viele in einer Liste stehen.
            If _Invoices IsNot Nothing AndAlso _Invoices.Count > 0 Then
                For i = 0 To _Invoices.Count - 1
                    ' For example, with three invoices the names are Rechnung_0.xml,
                    ' Rechnung_1.xml and Rechnung_2.xml, following list order.
                    CurrentXMLFilename = XMLINVOICE & i.ToString & XMLEXTENSION
                    ' Each invoice writes its own file into the working directory and returns an
                    ' amount, which is added to the running invoice total.
                    CurrentXMLAmount = _Invoices(i).WriteToDatevXML(CurrentXMLFilename, _WorkingPath, _Document.GeneratingInfoProperty)
                    CurrentXMLSumAmount = CurrentXMLSumAmount + CurrentXMLAmount
                    InvoiceCounter = InvoiceCounter + 1
                    If _Invoices(i).Files IsNot Nothing AndAlso _Invoices(i).Files.Count > 0 Then
                        ' Reduces the invoice's file objects to a list of just their FileName
                        ' values, in their existing order.
                        Dim FileList As List(Of String) = Linq.Enumerable.ToList(Linq.Enumerable.Select(_Invoices(i).Files, Function(CurrentFile) CurrentFile.FileName))
                        WriteDatevXMLResult.VoucherFileCombinations.Add(CurrentXMLFilename, FileList)
                    End If
                Next
            End If
            If _Ledgers IsNot Nothing AndAlso _Ledgers.Count > 0 Then
                For i = 0 To _Ledgers.Count - 1
                    ' Ledgers are numbered from zero on their own, for example Kassenbuch_0.xml
                    ' and Kassenbuch_1.xml.
                    CurrentCashFilename = XMLCASHLEDGER & i.ToString & XMLEXTENSION
                    CurrentCashAmount = _Ledgers(i).WriteToDatevXML(CurrentCashFilename, _WorkingPath, Me.Document.GeneratingInfoProperty)
                    CurrentCashSumAmount = CurrentCashSumAmount + CurrentCashAmount
                    CashCounter = CashCounter + 1
                    If _Ledgers(i).Files IsNot Nothing AndAlso _Ledgers(i).Files.Count > 0 Then
                        Dim FileList As List(Of String) = Linq.Enumerable.ToList(Linq.Enumerable.Select(_Ledgers(i).Files, Function(CurrentFile) CurrentFile.FileName))
                        WriteDatevXMLResult.VoucherFileCombinations.Add(CurrentCashFilename, FileList)
                    End If
                Next
            End If
            ' The document is written after all vouchers and receives both lists, one of which is
            ' always Nothing depending on the constructor used.
            _Document.WriteToDatevXML(_WorkingPath, _Invoices, _Ledgers)
        Catch ex As Exception
            ' Every exception, including one from a single voucher, is rethrown as the validation
            ' exception, so the files already written stay in the working directory.
            Throw New DatevXMLValidationFailedException("Beim Erstellen der Datev-XML-Dateien ist ein Fehler aufgetreten." & vbCrLf & _
                                                 ex.Message & vbCrLf & _
                                                 ex.StackTrace)
        End Try
        ' Reached only when the Try block completed, so the counts equal the number of list items
        ' and are never partial.
        WriteDatevXMLResult.XMLInvoices = InvoiceCounter
        WriteDatevXMLResult.XMLCashLedgers = CashCounter
        WriteDatevXMLResult.InvoiceBookingSetSumAmount = CurrentXMLSumAmount
        WriteDatevXMLResult.CashLedgerSumAmount = CurrentCashSumAmount
        Return WriteDatevXMLResult
    End Function

    Private Sub CreateZip()
        Try
            'Entweder mit \ oder / abschneiden. Sonst gehts nicht weil ZIP-Datei nicht geschrieben werden kann!!!
            If _FinalPath.EndsWith("\") Or _FinalPath.EndsWith("/") Then
                ' This changes the stored field itself, not a local copy, and the FinalPath
                ' property reflects the change.
                _FinalPath = _FinalPath.Substring(0, _FinalPath.Length - 1)
            End If
            Dim ThePathAndFileName As String = _FinalPath & "\" & _ZipName
            ' The extension check ignores case, so "Paket.ZIP" is kept as it is. Trim is applied
            ' only when ".zip" is appended.
            If Not (ThePathAndFileName.ToLower.EndsWith(".zip")) Then
                ThePathAndFileName = ThePathAndFileName.Trim & ".zip"
            End If
            ' ZipFile.CreateFromDirectory throws if the target file already exists, so running the
            ' package twice with the same name fails here and the error is wrapped below.
            ZipFile.CreateFromDirectory(_WorkingPath, ThePathAndFileName)
        Catch ex As Exception
            Throw New DatevXMLValidationFailedException("Beim Zippen des Arbeitsverzeichnisses ist ein Fehler aufgetreten." & vbCrLf & _
                                                 ex.Message & vbCrLf & _
                                                 ex.StackTrace)
        End Try
    End Sub

End Class
