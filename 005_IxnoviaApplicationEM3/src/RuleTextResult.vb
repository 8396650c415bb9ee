''' <summary>
''' Two renderings of one rule: text for users and text for the parser.
''' </summary>
Public Structure RuleTextResult
    Public UserText As String
    Public ParserText As String

End Structure
