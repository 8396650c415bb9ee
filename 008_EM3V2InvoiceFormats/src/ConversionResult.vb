''' <summary>
''' Counts from a conversion run; Add merges the result of another run into this one.
''' </summary>
Public Class ConversionResult
    ''' <summary>
    '''Id der angelegte Dokumente(-1 sind Beziehungen bzw. Anlagen zur vorherigen Id)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Ids As List(Of Integer)
    ''' <summary>
    ''' Anzahl der angelegten Dokumente
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CountInvoices As Integer
    ''' <summary>
    ''' Anzahl der Fehler
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CountErrors As Integer
    ''' <summary>
    ''' Anzahl Belegzeilen
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CountItems As Integer
    ''' <summary>
    ''' Betrag der Dokumente. Lieferschheine haben keine Beträge und werden deshalb nicht mitgerechnet.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TotalAmountEUR As Decimal

    ''' <summary>
    ''' A new result starts with an empty Ids list and all counts at zero.
    ''' </summary>
    Public Sub New()
        Me.Ids = New List(Of Integer)
        Me.CountInvoices = 0
        Me.CountErrors = 0
        Me.CountItems = 0
        Me.TotalAmountEUR = Decimal.Zero
    End Sub

    ''' <summary>
    ''' Fügt ein ConversionResult an das vorhandene an.
    ''' </summary>
    ''' <param name="another"></param>
    Public Sub Add(ByVal another As ConversionResult)
        ' AddRange keeps the order of the Ids, so each -1 entry still follows the Id it
        ' belongs to. Passing Nothing throws a NullReferenceException.
        Me.Ids.AddRange(another.Ids)
        Me.CountInvoices += another.CountInvoices
        Me.CountErrors += another.CountErrors
        Me.CountItems += another.CountItems
        Me.TotalAmountEUR += another.TotalAmountEUR
    End Sub

    ''' <summary>
    ''' Unlike New, the Ids list holds a single -1, and Add carries that -1 into any result it
    ''' is merged into.
    ''' </summary>
    Public Shared Function Empty() As ConversionResult
        Dim cr As New ConversionResult
        cr.Ids = New List(Of Integer) From {-1}
        cr.CountInvoices = 0
        cr.CountErrors = 0
        cr.CountItems = 0
        cr.TotalAmountEUR = Decimal.Zero

        Return cr
    End Function
End Class
