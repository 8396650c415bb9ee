Option Strict On
Option Explicit On
''' <summary>
''' One billable count for a client, data type and month.
''' </summary>
Public Class BillingInfo

    ''' <summary>
    ''' Definiert die Art
    ''' der abrechenbaren Daten. 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Enum PayableDataType
        ''' <summary>
        ''' These numeric values are exchanged with the licensing server: SourceObjectID is cast to
        ''' this enum when reading, and the enum is passed on when writing. Renumbering them changes
        ''' what is read and sent.
        ''' </summary>
        Bookings = 80
        Invoices = 81
        Stores = 84
    End Enum


    ''' <summary>
    ''' These defaults are always replaced, because the only constructor sets every field.
    ''' </summary>
    Private _MandateID As Integer = -1
    Private _PayableDataTypeProp As PayableDataType = PayableDataType.Bookings
    Private _BookingDate As DateTime = Date.MinValue

    ''' <summary>
    ''' Erzeugt ein Abrechnungsobjekt, welches
    ''' die Datenart und das Buchungsdatum (nur 
    ''' Monat ist Grundlage) enthält. 
    ''' </summary>
    ''' <param name="mandateID">ID des Mandanten, für den die Abrechnung gilt</param>
    ''' <param name="payableDataType">Art der Daten, die abgerechnet werden.</param>
    ''' <param name="bookingDate">Monat, in welchem die Daten gebucht wurden</param>
    ''' <remarks></remarks>
    Friend Sub New(mandateID As Integer, payableDataType As PayableDataType, bookingDate As DateTime, payableData As Integer)

        ' Zero is accepted; only negative IDs are rejected.
        If mandateID < 0 Then Throw New ApplicationException("Die MandantenID darf nicht kleiner 0 sein.")
        Me._MandateID = mandateID
        Me._PayableDataTypeProp = payableDataType
        ' The full date is kept, but callers use only its year and month.
        Me._BookingDate = bookingDate
        Me.PayableData = payableData
    End Sub
    ''' <summary>
    ''' Mandanten-ID des Mandanten, der die Abrechnung betrifft
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property MandateID As Integer
        Get
            Return Me._MandateID
        End Get
    End Property

    ''' <summary>
    ''' Art und Weise der buchbaren Daten.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property PayableDataTypeProp As PayableDataType
        Get
            Return Me._PayableDataTypeProp
        End Get
    End Property

    ''' <summary>
    ''' Buchungsdatum bzw. Datum der Abrechnung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property BookingDate As DateTime
        Get
            Return Me._BookingDate
        End Get
    End Property
    ''' <summary>
    ''' Anzahl der buchbaren Definitionsdaten.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property PayableData As Integer = 0

End Class
