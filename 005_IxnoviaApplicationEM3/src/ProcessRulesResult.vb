''' <summary>
''' Declares a class with no members, so instances carry no data.
''' </summary>
Public Class ProcessRulesResult

End Class
