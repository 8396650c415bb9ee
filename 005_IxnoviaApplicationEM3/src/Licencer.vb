' Keeps the converter's customer licence. It reads an encrypted licence file beside the executable
' for a customer name and number, reads encrypted web-service credentials from a parameter file,
' and confirms the licence online through a web services client that is built lazily and cached in
' _webServices. Validate is the central check. GetLicence turns its missing-licence and
' damaged-licence exceptions into GetLicenceFailedException with a user message, and GetNewLicence
' installs a replacement file behind a backup. The constructor reads the licence file, but
' ReadParams has to run before the client is first built, because the credentials and customer
' number are passed to the client as values at creation.
Imports EM3.V2
Friend Class Licencer
    ''' <summary>
    ''' Both file names are combined with the application directory. The backup licence exists only
    ''' while GetNewLicence is checking a new file.
    ''' </summary>
    Private Const CONVERTERPARAMFILENAME As String = "EM3_Param.DAT"
    Private Const CONVERTERLICFILENAME As String = "EM3.lic"
    Private Const CONVERTERBACKUPLICFILENAME As String = "EM3_Backup.lic"

    Private _converter As Converter = Nothing
    ''' <summary>
    ''' Zero or less means no usable licence; only ReadLicfile sets this field.
    ''' </summary>
    Private _customerNo As Integer = 0
    Private _customerName As String = ""
    Private _currentServerDateTime As DateTime
    Private _webServices As ixnoviaUniversal.Web.WebServices = Nothing
    Private _ixnoviaWebServiceUser As String = ""
    Private _ixnoviaWebServicePassword As String = ""
    ''' <summary>
    ''' Set only through LicenceBridgingCode; it keeps the default DateTime until then.
    ''' </summary>
    Private _bypassLicencingDateTime As DateTime
    Private ReadOnly _ixnoviaProxyPortValidator As ixnoviaUniversal.Validators.IntegerValidator _
        = Nothing
    Private _licFileIsDamaged As Boolean = False

    Private _IsToIgnore As Boolean
    Private _BypassLicencing As Boolean

    ''' <summary>
    ''' Builds the proxy port validator (0 to 9999, zero allowed, empty not) and reads the licence
    ''' file, so CustomerNo is known right after construction. The parameter file is not read here.
    ''' </summary>
    Friend Sub New(ByVal converter As Converter)
        _converter = converter
        _ixnoviaProxyPortValidator = New ixnoviaUniversal.Validators.IntegerValidator("ProxyPort")
        With _ixnoviaProxyPortValidator
            .BasicType = GetType(Integer)
            .GeneralMessage = 57 ' {0}: Bitte geben Sie eine Zahl größer oder gleich {1} und kleiner oder gleich {2} ein.
            .LowerBound = 0
            .UpperBound = 9999
            .EmptyAllowed = False
            .ZeroAllowed = True
        End With
        ' ReadLicfile catches its own errors, so a damaged file does not stop construction. The
        ' damage surfaces later as LicenceFileDamagedException from Validate.
        ReadLicfile
    End Sub

    ''' <summary>
    ''' Returns the first row of tabGeneralSettings; with an empty table the row indexer throws.
    ''' </summary>
    Friend ReadOnly Property LicenceSettingsRow As DataBase.tabGeneralSettingsRow
        Get
            Return _converter.DataSet.tabGeneralSettings.Rows(0)
        End Get
    End Property

    Friend ReadOnly Property CustomerNo As Integer
        Get
            Return _customerNo
        End Get
    End Property

    Friend ReadOnly Property CustomerName As String
        Get
            Return _customerName
        End Get
    End Property

    Friend Property IsToIgnore As Boolean
        Get
            Return _IsToIgnore
        End Get
        Set(Value As Boolean)
            _IsToIgnore = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds the client on first use, taking proxy and timeout from the converter's
    ''' GeneralSettings row. A proxy is set only when ProxyIP is not blank, and it gets credentials
    ''' when either username or password is not blank. This property shares _webServices with the
    ''' indexed WebServices property, so whichever builds the client first fixes its configuration;
    ''' Validate uses this one.
    ''' </summary>
    Private ReadOnly Property WebServices As ixnoviaUniversal.Web.WebServices
        Get
            If _webServices Is Nothing Then
                Dim Proxy As Net.WebProxy = Nothing
                If _converter.GeneralSettings.GeneralSettingsRow.ProxyIP.Trim.Length > 0 Then
                    Proxy = New Net.WebProxy(_converter.GeneralSettings.GeneralSettingsRow.ProxyIP.Trim, _converter.GeneralSettings.GeneralSettingsRow.ProxyPort)
                    If _converter.GeneralSettings.GeneralSettingsRow.ProxyUsername.Trim.Length > 0 _
                    Or _converter.GeneralSettings.GeneralSettingsRow.ProxyPassword.Trim.Length > 0 Then
                        Dim networkcredential As Net.NetworkCredential
                        networkcredential = New Net.NetworkCredential(_converter.GeneralSettings.GeneralSettingsRow.ProxyUsername, _converter.GeneralSettings.GeneralSettingsRow.ProxyPassword)
                        Proxy.Credentials = networkcredential
                    End If
                End If
                _webServices = New ixnoviaUniversal.Web.WebServices(CustomerNo, _converter.SerialNo, _converter.ProgramVersion, IxnoviaWebServiceUser, IxnoviaWebServicePassword, Proxy, _converter.GeneralSettings.GeneralSettingsRow.IxnoviaWebServicesTimeOut)
            End If
            Return _webServices
        End Get
    End Property

    Friend ReadOnly Property ByPassLicencingUntilDateTime As DateTime
        Get
            Return _bypassLicencingDateTime
        End Get
    End Property

    ''' <summary>
    ''' Decrypts the code, parses it as a date in the current culture and rejects a date before the
    ''' local current time. A decrypt failure or unparsable text gives
    ''' LicenceBridgingCodeIsInvalidException, and a past date gives
    ''' LicenceBridgingCodeTimeExceededException. Only an accepted date replaces
    ''' _bypassLicencingDateTime.
    ''' </summary>
    Friend WriteOnly Property LicenceBridgingCode As String
        Set(Value As String)
            Dim d As DateTime
            Try
                Value = Ixnovia.Strings.Stringfunctions.DecryptStringSimple(Value)
            Catch ex As Exception
                Throw New LicenceBridgingCodeIsInvalidException
            End Try

            If Not DateTime.TryParse(Value, d) Then
                Throw New LicenceBridgingCodeIsInvalidException
            End If

            If d < Now() Then
                Throw New LicenceBridgingCodeTimeExceededException
            End If

            _bypassLicencingDateTime = d
        End Set
    End Property

    Private ReadOnly Property IxnoviaWebServiceUser As String
        Get
            Return _ixnoviaWebServiceUser
        End Get
    End Property

    Private ReadOnly Property IxnoviaWebServicePassword As String
        Get
            Return _ixnoviaWebServicePassword
        End Get
    End Property
    Friend Property BypassLicencing As Boolean
        Get
            Return _BypassLicencing
        End Get
        Set(Value As Boolean)
            _BypassLicencing = Value
        End Set
    End Property
    ''' <summary>
    ''' With update True, a missing client is built without a proxy and with timeout 30000.
    ''' Otherwise proxy and timeout come from LicenceSettingsRow, with the same blank-field rules as
    ''' the parameterless property. An existing client is returned unchanged whatever update is.
    ''' </summary>
    Friend ReadOnly Property WebServices(ByVal update As Boolean) As ixnoviaUniversal.Web.WebServices
        Get
            Select Case update
                Case True
                    If _webServices Is Nothing Then
                        _webServices = New ixnoviaUniversal.Web.WebServices(CustomerNo,
                                                                           _converter.SerialNo,
                                                                           _converter.ProgramVersion,
                                                                           IxnoviaWebServiceUser,
                                                                           IxnoviaWebServicePassword,
                                                                           Nothing,
                                                                           30000)
                    End If
                Case Else
                    If _webServices Is Nothing Then
                        Dim Proxy As Net.WebProxy = Nothing
                        If LicenceSettingsRow.ProxyIP.Trim.Length > 0 Then
                            Proxy = New Net.WebProxy(LicenceSettingsRow.ProxyIP.Trim, LicenceSettingsRow.ProxyPort)
                            If LicenceSettingsRow.ProxyUsername.Trim.Length > 0 _
                            Or LicenceSettingsRow.ProxyPassword.Trim.Length > 0 Then
                                Dim networkcredential As Net.NetworkCredential
                                networkcredential =
                                    New Net.NetworkCredential(LicenceSettingsRow.ProxyUsername,
                                                              LicenceSettingsRow.ProxyPassword)
                                Proxy.Credentials = networkcredential
                            End If
                        End If

                        _webServices = New ixnoviaUniversal.Web.WebServices(CustomerNo,
                                                                           _converter.SerialNo, _converter.ProgramVersion, IxnoviaWebServiceUser,
                                                                           IxnoviaWebServicePassword, Proxy,
                                                                           LicenceSettingsRow.IxnoviaWebServicesTimeOut)
                    End If
            End Select

            Return _webServices
        End Get
    End Property

    ''' <summary>
    ''' LicenceIsValid is True only when Validate succeeds and triedLicenceFileName is not empty;
    ''' success with an empty name returns False without throwing. No-licence and damaged-licence
    ''' exceptions become GetLicenceFailedException, and the damaged case also sets IsToIgnore. Any
    ''' other exception is rethrown as is.
    ''' </summary>
    Friend Function GetLicence(ByVal triedLicenceFileName As String) As GetLicenceResult
        Dim r As New GetLicenceResult(
        ) With {
            .LicenceIsValid = False,
            .TriedLicenceFileName = ""
        }

        Try
            Validate
            If triedLicenceFileName.Length > 0 Then
                r.LicenceIsValid = True
                r.TriedLicenceFileName = triedLicenceFileName
            End If
        Catch ex As Exception
            Dim b As Boolean = False
            Dim message As String = ""
            If TypeOf ex Is NoLicInfoAvailableException Then
                b = True
                If triedLicenceFileName.Length = 0 Then
                    message = Converter.Messenger.Message(100).Text()
                Else
                    message = Converter.Messenger.Message(98).Text(triedLicenceFileName)
                End If
            End If
            If TypeOf ex Is LicenceFileDamagedException Then
                b = True
                message = Converter.Messenger.Message(97).Text()
                IsToIgnore = True
            End If

            ' If the message text comes back empty, neither throw runs and the default result with
            ' LicenceIsValid False is returned.
            If b And message <> "" Then
                Throw New GetLicenceFailedException(message)
            End If

            If Not b Then
                ' Throw without an operand rethrows the caught exception with its stack trace, so
                ' callers see, for example, WebAuthentificationException or
                ' UnknownCustomerException from Validate.
                Throw
            End If
        End Try

        Return r
    End Function

    ''' <summary>
    ''' Expects the user on the first line and the password on the second, each encrypted. A missing
    ''' file or a failing decrypt is rethrown as ApplicationException with the original message
    ''' appended. Call this before the client is first built, because the values are handed to the
    ''' client at creation.
    ''' </summary>
    Friend Sub ReadParams()
        Dim f As IO.StreamReader = Nothing

        Try
            f = New IO.StreamReader(My.Application.Info.DirectoryPath + "\" + CONVERTERPARAMFILENAME)
            _ixnoviaWebServiceUser = f.ReadLine
            _ixnoviaWebServicePassword = f.ReadLine
            f.Close
            f.Dispose
            _ixnoviaWebServiceUser = Universal.Decrypt(_ixnoviaWebServiceUser)
            _ixnoviaWebServicePassword = Universal.Decrypt(_ixnoviaWebServicePassword)
        Catch ex As Exception
            If f IsNot Nothing Then
                f.Close
                f.Dispose
            End If

            Throw New ApplicationException("Fehler beim Einlesen der Parameter-Datei: " + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Throws unless the licence checks out. Without a customer number it raises
    ''' LicenceFileDamagedException or NoLicInfoAvailableException, depending on how ReadLicfile
    ''' ended. Otherwise it authenticates online and wraps any call or version-parse error in
    ''' WebAuthentificationException, then rejects unknown customers and exceeded validity dates. On
    ''' success the result holds the validity date, the normalised version limit and the server
    ''' time.
    ''' </summary>
    Friend Function Validate() As LicenceValidateResult
        Dim limitDate As DateTime
        Dim limitVersion As String = ""

        Dim r As LicenceValidateResult

        r.LimitDate = limitDate
        r.ServerDateDateTime = limitDate
        r.LimitVersion = ""

        If CustomerNo <= 0 Then
            If _licFileIsDamaged Then
                Throw New LicenceFileDamagedException
            Else
                Throw New NoLicInfoAvailableException
            End If
        Else
            If _customerNo > 0 Then
                Dim authentificateCustomerResult As ixnoviaUniversal.Web.WebServices.AuthentificateCustomerResult
                Try
                    authentificateCustomerResult = WebServices.AuthentificateCustomer()
                    _currentServerDateTime = authentificateCustomerResult.ServerDateTime
                    ' Parsing and reformatting the version gives the limit in the form
                    ' ConvertVersionToString produces. A blank ValidToVersion leaves LimitVersion
                    ' empty.
                    If authentificateCustomerResult.ValidToVersion.Trim.Length > 0 Then _
                        limitVersion = _
                            ixnoviaUniversal.Versioning.ConvertVersionToString(
                                ixnoviaUniversal.Versioning.ConvertStringToVersion(authentificateCustomerResult.ValidToVersion))
                Catch ex As Exception
                    Throw New WebAuthentificationException(ex.Message)
                End Try

                If authentificateCustomerResult.UnKnown Then
                    Throw New UnknownCustomerException
                End If

                If authentificateCustomerResult.ValidToDateExceeded Then
                    Throw New LicenceDateExceededException(authentificateCustomerResult.ValidToDate)
                End If

                r.LimitDate = authentificateCustomerResult.ValidToDate
                r.LimitVersion = limitVersion
                r.ServerDateDateTime = authentificateCustomerResult.ServerDateTime
            Else
                Throw New NoLicInfoAvailableException
            End If
        End If

        Return r
    End Function

    ''' <summary>
    ''' Returns LicenceIsValid with a message and a MessageID; a missing source file stops the
    ''' method at once with nothing changed. Otherwise the current licence is copied to the backup,
    ''' the new file is copied over it and read, and Validate decides the outcome. Success deletes
    ''' the backup; failure picks a message by exception type, then restores and rereads the backup.
    ''' With no earlier licence file there is no backup, so the new file stays in place after a
    ''' failed check.
    ''' </summary>
    Friend Function GetNewLicence(ByVal newLicenceFileName As String) As GetLicenceResult
        Dim r As New GetLicenceResult() With {
            .LicenceIsValid = True,
            .TriedLicenceFileName = newLicenceFileName,
            .MessageID = 0,
            .MessageToShow = ""
        }

        Dim m As String = ""
        Dim e As Integer = 0
        Dim valid As Boolean = True
        If Not IO.File.Exists(newLicenceFileName) Then
            valid = False
            m = Converter.Messenger.Message(96).Text()
            e = 29
        End If

        If valid Then
            Dim licFileName As String = My.Application.Info.DirectoryPath + "\" + CONVERTERLICFILENAME
            Dim backupLicFileName As String = My.Application.Info.DirectoryPath + "\" + CONVERTERBACKUPLICFILENAME
            If IO.File.Exists(licFileName) Then IO.File.Copy(licFileName, backupLicFileName, True)
            IO.File.Copy(newLicenceFileName, licFileName, True)

            ReadLicfile()
            ' The cached client was built with the old customer number, so it is dropped to make
            ' Validate build one for the new licence.
            _webServices = Nothing
            Try
                Validate()

                If IO.File.Exists(backupLicFileName) Then IO.File.Delete(backupLicFileName)

            Catch ex As Exception
                valid = False
                Dim isKnownException As Boolean = False
                If TypeOf ex Is LicenceFileDamagedException Then
                    isKnownException = True
                    m = Converter.Messenger.Message(97).Text()
                    e = 27
                End If
                If TypeOf ex Is NoLicInfoAvailableException Then
                    isKnownException = True
                    m = Converter.Messenger.Message(98).Text()
                    e = 30
                End If
                If Not isKnownException Then
                    m = Converter.Messenger.Message(99).Text(ex.Message)
                    e = 31
                End If
            End Try

            If Not valid Then
                If IO.File.Exists(backupLicFileName) Then
                    IO.File.Copy(backupLicFileName, licFileName, True)
                    IO.File.Delete(backupLicFileName)

                    ReadLicfile()
                End If
            End If
        End If

        r.LicenceIsValid = valid
        r.MessageToShow = m
        r.MessageID = e
        r.TriedLicenceFileName = newLicenceFileName
        Return r
    End Function

    ''' <summary>
    ''' Resets the customer fields, reads only the first line, decrypts it and splits it on ';'.
    ''' Exactly two parts give the name, with double quotes removed, and the number: a decrypted
    ''' line "Customer";1234 gives Customer and 1234. A missing or empty file, or a different part
    ''' count, leaves the number at 0 without marking the file damaged; any exception marks it
    ''' damaged.
    ''' </summary>
    Friend Sub ReadLicfile()
        Dim licFileReader As IO.StreamReader = Nothing

        _customerName = ""
        _customerNo = 0
        _licFileIsDamaged = False
        Try
            Dim licFileName As String = My.Application.Info.DirectoryPath + "\" + CONVERTERLICFILENAME

            Dim licFileContent As String = ""
            If IO.File.Exists(licFileName) Then
                licFileReader = New IO.StreamReader(licFileName)
                ' ReadLine returns Nothing for an empty file, which the following check covers.
                licFileContent = licFileReader.ReadLine()
                licFileReader.Close()
                licFileReader.Dispose()
            End If
            If licFileContent IsNot Nothing _
            AndAlso licFileContent.Trim.Length > 0 Then
                licFileContent = Universal.Decrypt(licFileContent)
                Dim s() As String = licFileContent.Split(Convert.ToChar(";"))
                If s.Length = 2 Then
                    _customerName = s(0).Replace("""", "")
                    ' A non-numeric or out-of-range value throws here and lands in the Catch. A
                    ' negative number is kept, but Validate treats it as no licence.
                    _customerNo = Convert.ToInt32(s(1))
                End If
            End If

        Catch ex As Exception
            _licFileIsDamaged = True

            If licFileReader IsNot Nothing Then
                licFileReader.Close()
                licFileReader.Dispose()
            End If
            ' Cleared again because the name may already be set when the number fails to parse.
            _customerName = ""
            _customerNo = 0
        End Try
    End Sub


End Class
