' Application exception type that only forwards its message text.
Namespace EM3.V2.Base
Public Class ReadInvoiceFailedException
    Inherits ApplicationException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
End Namespace
