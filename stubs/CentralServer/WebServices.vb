' Stand-in for ixnovia's central server (licence, billing, mandate numbers) and its client
' ixnoviaUniversal.Web.WebServices, which the program calls. The real server cannot be had.
' This stand-in keeps its state in a folder on this machine: the setting EM3_CENTRALSERVER_FOLDER
' (environment), else <local application data>/ixnovia/CentralServer.
' - Licence: every customer is unknown, so every licence check is refused.
' - Billing: nothing is paid; billing data is refused for an unknown customer, and no billing data is held.
' - Mandate numbers: a new mandate gets the next free number (one more than the highest given out).
Imports System.IO

''' <summary>Client of ixnovia's central server (stand-in working on a local folder).</summary>
Public Class WebServices

    Private Const MANDATEIDSFILENAME As String = "MandateIDs.txt"

    Private ReadOnly _customerNo As Integer
    Private ReadOnly _serialNo As String
    Private ReadOnly _programVersion As String

    Public Sub New(customerNo As Integer, serialNo As String, programVersion As String, user As String, password As String, proxy As Net.WebProxy, timeout As Integer)
        _customerNo = customerNo
        _serialNo = serialNo
        _programVersion = programVersion
    End Sub

    ''' <summary>The folder that holds the server's state.</summary>
    Public Shared ReadOnly Property ServerFolder As String
        Get
            Dim folder As String = Environment.GetEnvironmentVariable("EM3_CENTRALSERVER_FOLDER")
            If String.IsNullOrEmpty(folder) Then
                folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ixnovia", "CentralServer")
            End If
            Directory.CreateDirectory(folder)
            Return folder
        End Get
    End Property

    Public Structure AuthentificateCustomerResult
        Public ServerDateTime As DateTime
        Public ValidToVersion As String
        Public ValidToDate As DateTime
        Public ValidToDateExceeded As Boolean
        Public UnKnown As Boolean
    End Structure

    ''' <summary>Checks the customer's licence. The stand-in knows no customer: the answer is always "unknown".</summary>
    Public Function AuthentificateCustomer() As AuthentificateCustomerResult
        Return New AuthentificateCustomerResult With {
            .ServerDateTime = DateTime.Now,
            .ValidToVersion = "",
            .ValidToDate = DateTime.MinValue,
            .ValidToDateExceeded = False,
            .UnKnown = True}
    End Function

    ''' <summary>A new mandate number: the next free one after all numbers given out so far.</summary>
    Public Function GetNewMandateID() As Integer
        Dim file As String = Path.Combine(ServerFolder, MANDATEIDSFILENAME)
        Using stream As New FileStream(file, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
            Dim reader As New StreamReader(stream)
            Dim given As New List(Of Integer)
            Do
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Exit Do
                If line.Trim <> "" Then given.Add(Integer.Parse(line.Trim))
            Loop
            Dim newID As Integer = If(given.Count = 0, 1, given.Max + 1)
            stream.Seek(0, SeekOrigin.End)
            Dim writer As New StreamWriter(stream)
            writer.WriteLine(newID.ToString)
            writer.Flush()
            Return newID
        End Using
    End Function

    ''' <summary>The billing data held for a mandate and month: none is paid, so the list is empty.</summary>
    Public Function GetBillingInfo(year As Integer, month As Integer, mandateID As Integer, sourceObjectID As Integer) As List(Of BillingInfo)
        Return New List(Of BillingInfo)
    End Function

    ''' <summary>Sends billing data. Refused: the customer has no licence with ixnovia.</summary>
    Public Sub WriteBillingInfo(items As List(Of BillingInfo))
        Throw New InvalidOperationException("Die Abrechnungsdaten wurden vom ixnovia-Zentralrechner abgelehnt: Kunde " & _customerNo.ToString & " ist nicht lizenziert.")
    End Sub
End Class

''' <summary>Billing data of one mandate, data type and month.</summary>
Public Class BillingInfo
    Public Sub New(mandateID As Integer, sourceObjectID As Integer, year As Integer, month As Integer, bookingDate As DateTime, billingID As Integer, billingBookings As Integer)
        Me.MandateID = mandateID
        Me.SourceObjectID = sourceObjectID
        Me.Year = year
        Me.Month = month
        Me.BookingDate = bookingDate
        Me.BillingID = billingID
        Me.BillingBookings = billingBookings
    End Sub

    Public ReadOnly Property MandateID As Integer
    Public ReadOnly Property SourceObjectID As Integer
    Public ReadOnly Property Year As Integer
    Public ReadOnly Property Month As Integer
    Public ReadOnly Property BookingDate As DateTime
    Public ReadOnly Property BillingID As Integer
    Public ReadOnly Property BillingBookings As Integer
End Class
