''' <summary>
''' Enthaelt die Informationen zum Kopf des Dokuments
''' </summary>
''' <remarks></remarks>
Public Class HeadInformation
    ''' <summary>
    ''' Gibt die Rechnungsnummer an. Die Formatierung muss in der Rechnungsnummer selbst bearbieitet werden
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InvoiceNo As String
        Get
            Return _InvoiceNo
        End Get
    End Property
    Private _InvoiceNo As String

    ''' <summary>
    ''' Gibt das Datum der Rechnung an.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InvoiceDate As Date
        Get
            Return _InvoiceDate
        End Get
    End Property
    Private _InvoiceDate As Date

    ''' <summary>
    ''' gibt die Währung an, in der das Dokument ausgestellt wurde.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrencyID As Base.CurrencyEnum
        Get
            Return _CurrencyID
        End Get
    End Property
    Private _CurrencyID As Base.CurrencyEnum

    ''' <summary>
    ''' gibt die Art des Dokuments an
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VoucherTypeID As Integer
        Get
            Return _VoucherTypeID
        End Get
    End Property
    Private _VoucherTypeID As Integer

    ''' <summary>
    ''' Gibt die Filialnummer an. Die Formatierung muss in der Filialnummer selbst bearbieitet werden
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property StoreNo As String
        Get
            Return _StoreNo
        End Get
        Set(value As String)
            _StoreNo = value
        End Set
    End Property
    Private _StoreNo As String

    ''' <summary>
    ''' Referenz oder Referenzdatum, auch als Bestellreferenz bekannt.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Reference As String
        Get
            Return _Reference
        End Get
        Set(value As String)
            _Reference = value
        End Set
    End Property
    Private _Reference As String

    ''' <summary>
    ''' gibt die Zahlungsart an, die im Invoice-File vorhanden ist.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property PaymentMethodID As Base.PaymentMethodEnum
        Get
            Return _PaymentMethodID
        End Get
        Set(value As Base.PaymentMethodEnum)
            _PaymentMethodID = value
        End Set
    End Property
    Private _PaymentMethodID As Base.PaymentMethodEnum

    ''' <summary>
    ''' Zahlungsbedingung. Beispiel: 8 Tage 3% Skonto oder 14 Tage netto
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Muss ungeparst sein, wie im Original</remarks>
    Property PaymentCondition As String
        Get
            Return _PaymentCondition
        End Get
        Set(value As String)
            _PaymentCondition = value
        End Set
    End Property
    Private _PaymentCondition As String
    ''' <summary>
    ''' Sprache der Rechnung. 
    ''' </summary>
    ''' <value>ISO 639</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Language As String
        Get
            Return _Language
        End Get
        Set(value As String)
            _Language = value
        End Set
    End Property
    Private _Language As String

    Property AdditionalStatusInfo As String
        Get
            Return _AdditionalStatusInfo
        End Get
        Set(value As String)
            _AdditionalStatusInfo = value
        End Set
    End Property
    Private _AdditionalStatusInfo As String

    Property Status As EM3.V2.Base.EM3Invoice.InvoiceStatus
        Get
            Return _Status
        End Get
        Set(value As EM3.V2.Base.EM3Invoice.InvoiceStatus)
            _Status = value
        End Set
    End Property
    Private _Status As EM3.V2.Base.EM3Invoice.InvoiceStatus


    ''' <summary>
    ''' Builds the header from the four values that identify a document; each must be given
    ''' unless the caller's type is named "unknown".
    ''' </summary>
    Sub New(ByVal invoiceNo As String, invoiceDate As Date, currencyID As Base.CurrencyEnum, voucherTypeID As Base.VoucherTypeEnum)
        ' A default Date marks "no invoice date given".
        Dim EmptyDate As New Date
        ' Frame 1 of the stack trace is the code that called this constructor.
        Dim SF As New StackTrace
        Dim UnknownCalled As String = SF.GetFrame(1).GetMethod.DeclaringType.Name

        ' A call from inside HeadInformation is skipped so the check looks one frame further,
        ' at the outer caller.
        If UnknownCalled = "HeadInformation" Then UnknownCalled = SF.GetFrame(2).GetMethod.DeclaringType.Name


        ' The checks apply unless the caller's type name, compared case-insensitively, is
        ' "unknown". With VB string equality, Nothing also equals "", so a missing number is
        ' rejected too.
        If invoiceNo = "" AndAlso UnknownCalled.ToLower <> "unknown" Then Throw New ApplicationException(My.Resources.General_InvoiceNoNotFoundMessage)
        If invoiceDate = EmptyDate AndAlso UnknownCalled.ToLower <> "unknown" Then Throw New ApplicationException(My.Resources.General_InvoiceDateNotFoundMessage)
        ' -1 is the "not given" marker for the voucher type and the currency.
        If voucherTypeID = -1 AndAlso UnknownCalled.ToLower <> "unknown" Then Throw New ApplicationException(My.Resources.General_InvoiceTypeNotFoundMessage)
        If currencyID = -1 AndAlso UnknownCalled.ToLower <> "unknown" Then Throw New ApplicationException(My.Resources.General_CurrencyNotFoundMessage)

        ' The four values are stored as given; there is no trimming or format check.
        _InvoiceNo = invoiceNo
        _InvoiceDate = invoiceDate
        _CurrencyID = currencyID
        _VoucherTypeID = voucherTypeID

        ' Optional fields start as "" rather than Nothing, so readers can test for empty
        ' without a null check.
        Me.StoreNo = ""
        Me.Reference = ""
        ' -1 means no payment method was read from the file.
        Me.PaymentMethodID = -1
        Me.PaymentCondition = ""
        Me.Language = ""
        Me.AdditionalStatusInfo = ""
        ' Every new header starts in the Open status.
        Me.Status = EM3.V2.Base.EM3Invoice.InvoiceStatus.Open
    End Sub
End Class
