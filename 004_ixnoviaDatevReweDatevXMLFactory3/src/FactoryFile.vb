''' <summary>
''' Describes one file attached to an invoice or cash ledger: the path to copy from and an optional
''' dictionary of signature settings. The constructor checks the path, and the SignatureProperties
''' setter checks every entry against its key before storing the whole dictionary. FactoryDocument
''' then turns each key and value into an XML file property and copies the file from the stored
''' path.
''' </summary>
Public Class FactoryFile
    Private _FileName As String = ""
    ''' <summary>
    ''' Stays Nothing unless the setter is used. The file is then written without a property list.
    ''' </summary>
    Private _SignatureProperties As Dictionary(Of SignatureInfo, Object) = Nothing

    ''' <summary>
    ''' Keys allowed in the signature dictionary. Each of the three non-negative keys has its own
    ''' value rule in the setter.
    ''' </summary>
    Public Enum SignatureInfo
        None = -1
        eInvoice = 0
        signatureFile = 1
        signatureType = 2
    End Enum
    Public Enum eInvoiceValue
        Rechnungskopie = 1
        SignaturErstellen = 2
        SignaturMitgeliefert = 3
    End Enum
    Public Enum signatureTypeValue
        integriert = 1
        abgesetzt = 2
        verbunden = 3
    End Enum

#Region "Properties"
    Friend ReadOnly Property FileName As String
        Get
            Return _FileName
        End Get
    End Property

    Public Property SignatureProperties As Dictionary(Of SignatureInfo, Object)
        Get
            Return _SignatureProperties
        End Get
        Set(value As Dictionary(Of SignatureInfo, Object))
            ' Setting signature info is all-or-nothing, so an empty dictionary is refused rather
            ' than treated as "no signature".
            If value Is Nothing OrElse value.Count = 0 Then
                Throw New DatevXMLFactory.DatevXMLValidationFailedException("Wenn die Infos zur Signatur gesetzt werden, muss mind. eine Information übergeben werden.")
            End If

            ' Every entry is checked before the assignment at the end, so one bad entry rejects
            ' the whole dictionary and keeps the previous one.
            For Each info In value
                Select Case info.Key
                    Case SignatureInfo.eInvoice
                        Dim e As eInvoiceValue
                        ' Any failure here is rethrown as the validation exception, including the
                        ' InvalidCastException raised for an undefined number. Values 1 to 3 pass,
                        ' whether given as the enum or as a plain integer.
                        Try
                            ' The cast only fails for values that cannot be converted to the
                            ' enum's integer type. An integer outside the defined members, such as
                            ' 7, is rejected by the following check.
                            e = CType(info.Value, eInvoiceValue)
                            If Not [Enum].IsDefined(GetType(eInvoiceValue), e) Then Throw New InvalidCastException()
                        Catch ex As Exception
                            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Für die Signatur-Info eInvoice muss ein Enum aus eInvoiceValue angegeben werden.")
                        End Try

                    Case SignatureInfo.signatureFile
                        ' IsNumeric also accepts numeric strings, so "123" is refused as a file
                        ' name while "sig.p7s" passes.
                        If IsNumeric(info.Value) Then
                            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Für die Signatur-Info signatureFile darf keine Zahl und kein Enum angegeben werden." & vbCrLf &
                                                                        "Es muss ein Dateiname angegeben werden.")
                        End If
                        If info.Value Is Nothing OrElse info.Value.ToString = "" OrElse
                            info.Value.ToString.Length > 255 Then
                            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Dateiname darf nicht leer und max. 255 Zeichen lang sein.")
                        End If

                    Case SignatureInfo.signatureType
                        Dim sT As signatureTypeValue
                        ' Same rule as eInvoice: only 1 (integriert), 2 (abgesetzt) or 3
                        ' (verbunden) are accepted.
                        Try
                            sT = CType(info.Value, signatureTypeValue)
                            If Not [Enum].IsDefined(GetType(signatureTypeValue), sT) Then Throw New InvalidCastException()
                        Catch ex As Exception
                            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Für die Signatur-Info signatureType muss ein Enum aus signatureTypeValue angegeben werden.")
                        End Try
                End Select
            Next

            _SignatureProperties = value
        End Set
    End Property

#End Region

#Region "Konstruktor"
    Public Sub New(ByVal FileName As String)
        ' Nothing compares equal to "" here, so a missing name throws. The full path is kept
        ' because FactoryDocument copies from it and writes only its last segment.
        If FileName = "" OrElse
            FileName.Length > 255 Then
            Throw New DatevXMLFactory.DatevXMLValidationFailedException("Der Dateiname muss angegeben werden und darf max. 255 Zeichen lang sein.")
        End If

        _FileName = FileName
    End Sub
#End Region

End Class
