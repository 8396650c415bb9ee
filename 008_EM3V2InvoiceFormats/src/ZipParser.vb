''' <summary>
''' Base for ZIP parsers on InvoiceParser. GetAccountAssignments returns Nothing.
''' </summary>
Public MustInherit Class ZipParser
    Inherits InvoiceParser
    Implements IZipParser

#Region "IZipParser"

    Protected Overloads Overrides Function GetAccountAssignments() As List(Of AccountAssignment)
        Return Nothing
    End Function

#End Region

End Class
