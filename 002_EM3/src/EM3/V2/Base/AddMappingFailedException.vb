' Application exception type that carries only a caller-supplied message.
Namespace EM3.V2.Base
Public Class AddMappingFailedException
    Inherits ApplicationException

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
End Namespace
