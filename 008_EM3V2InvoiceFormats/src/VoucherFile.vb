''' <summary>
''' Describes one voucher file by its type and file name, both fixed at construction and exposed
''' read-only. The constructor checks both arguments before storing either, so every instance that
''' exists has a type other than -1 and a non-empty name.
''' </summary>
Public Class VoucherFile
    ''' <summary>
    ''' Art des Belegs(Rechnung, Lieferschein,...)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VoucherFileType As EM3.V2.Base.EM3Invoice.VoucherFileTypes
        Get
            Return Me._VoucherFileType
        End Get
    End Property
    Private _VoucherFileType As EM3.V2.Base.EM3Invoice.VoucherFileTypes

    ''' <summary>
    ''' Dateiname(muss ohne Pfad angegeben werden) 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property VoucherFileName As String
        Get
            Return Me._VoucherFileName
        End Get
    End Property
    Private _VoucherFileName As String

    Public Sub New(ByVal voucherFileType As EM3.V2.Base.EM3Invoice.VoucherFileTypes, ByVal voucherFileName As String)
        ' -1 stands for an unset type; the enum is compared by its underlying value.
        If voucherFileType = -1 Then
            Throw New ApplicationException("Die Art de Belegs muss angegeben werden.")
        End If
        ' Rejects both Nothing and "", but a name made only of spaces still passes.
        If String.IsNullOrEmpty(voucherFileName) Then
            Throw New ApplicationException("Der Dateiname darf nicht leer sein.")
        End If


        Me._VoucherFileType = voucherFileType
        Me._VoucherFileName = voucherFileName
    End Sub

End Class
