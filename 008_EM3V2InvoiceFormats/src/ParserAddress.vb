''' <summary>
''' Address of one business partner. Type, name, postal code and city are fixed when it is
''' built; the other fields can be set later.
''' </summary>
Public Class ParserAddress
    ''' <summary>
    ''' Art der Adresse(Lieferant,Empfänger,...)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AddressTypeID As Base.AddressTypeEnum
        Get
            Return _AddressTypeID
        End Get
    End Property
    Private _AddressTypeID As Base.AddressTypeEnum

    ''' <summary>
    ''' Name des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property AddressName As String
        Get
            Return _AddressName
        End Get
    End Property
    Private _AddressName As String

    ''' <summary>
    ''' Postleitzahl des Orts, an den geliefert werden soll 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PostalCode As String
        Get
            Return _PostalCode
        End Get
    End Property
    Private _PostalCode As String

    ''' <summary>
    ''' Ort, an den zu liefern ist
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property City As String
        Get
            Return _City
        End Get
    End Property
    Private _City As String

    ''' <summary>
    ''' Steuernummer des Leistungsempfängers
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TaxNumber As String
        Get
            Return _TaxNumber
        End Get
        Set(value As String)
            _TaxNumber = value
        End Set
    End Property
    Private _TaxNumber As String

    ''' <summary>
    ''' Umsatzsteuer-Identifikationsnummer des Leistungsempfängers
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property VATID As String
        Get
            Return _VATID
        End Get
        Set(value As String)
            _VATID = value
        End Set
    End Property
    Private _VATID As String

    ''' <summary>
    ''' Weiterer Name des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property AdditionalAddressName As String
        Get
            Return _AdditionalAddressName
        End Get
        Set(value As String)
            _AdditionalAddressName = value
        End Set
    End Property
    Private _AdditionalAddressName As String

    ''' <summary>
    ''' Straße, unter der der Geschäftspartner zu erreichen ist.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Address As String
        Get
            Return _Address
        End Get
        Set(value As String)
            _Address = value
        End Set
    End Property
    Private _Address As String

    ''' <summary>
    ''' Postfach des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Mailbox As String
        Get
            Return _Mailbox
        End Get
        Set(value As String)
            _Mailbox = value
        End Set
    End Property
    Private _Mailbox As String

    ''' <summary>
    ''' Telefonnummer des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TelephoneNo As String
        Get
            Return _TelephoneNo
        End Get
        Set(value As String)
            _TelephoneNo = value
        End Set
    End Property
    Private _TelephoneNo As String

    ''' <summary>
    ''' IBAN des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property IBAN As String
        Get
            Return _IBAN
        End Get
        Set(value As String)
            _IBAN = value
        End Set
    End Property
    Private _IBAN As String

    ''' <summary>
    ''' E-Mail-Adresse des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Email As String
        Get
            Return _Email
        End Get
        Set(value As String)
            _Email = value
        End Set
    End Property
    Private _Email As String

    ''' <summary>
    ''' Homepage des Geschäftspartners
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Website As String
        Get
            Return _Website
        End Get
        Set(value As String)
            _Website = value
        End Set
    End Property
    Private _Website As String

    ''' <summary>
    ''' Stored as free text with no format check; "" means no value was set.
    ''' </summary>
    Property GUID As String
        Get
            Return Me._GUID
        End Get
        Set(value As String)
            Me._GUID = value
        End Set
    End Property
    Private _GUID As String

    ''' <summary>
    ''' Only the address type is required. Name, postal code, city, tax number and VAT ID are
    ''' not checked and may be "" or Nothing.
    ''' </summary>
    Public Sub New(ByVal addressTypeID As Base.AddressTypeEnum, ByVal addressName As String, ByVal postalCode As String, city As String, taxNumber As String, vatID As String)

        ' -1 is the "not given" marker for the address type.
        If addressTypeID = -1 Then
            Throw New ApplicationException("Die Art der Adresse muss angegeben werden.")
        End If


        ' These four have no setter, so they cannot change after construction.
        _AddressTypeID = addressTypeID
        _AddressName = addressName
        _PostalCode = postalCode
        _City = city

        ' Tax number and VAT ID come from the constructor but stay settable, for example when
        ' they are found later in the file.
        Me.TaxNumber = taxNumber
        Me.VATID = vatID
        ' The remaining optional fields start as "" so readers get an empty string rather than
        ' Nothing, unless a caller later sets Nothing.
        Me.AdditionalAddressName = ""
        Me.Address = ""
        Me.Mailbox = ""
        Me.TelephoneNo = ""
        Me.IBAN = ""
        Me.Email = ""
        Me.Website = ""
        Me.GUID = ""

    End Sub

End Class
