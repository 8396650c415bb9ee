''' <summary>
''' Bundles a description, a NodeTypes value, a form and a logic object that the constructor
''' supplies; the first three stay settable afterwards, while LogicObject cannot be reassigned from
''' outside.
''' </summary>
Friend Class NodeTagInfo

    Public Sub New(ByVal description As String, ByVal nodeType As NodeTagInfo.NodeTypes, ByVal logicObject As Object, ByVal form As Form)
        Me.Description = description
        Me.NodeType = nodeType
        Me.Form = form
        ' Writes the auto-property's backing field, since the read-only LogicObject has no setter
        ' to call.
        Me._LogicObject = logicObject
    End Sub

    Friend Enum NodeTypes
        Other = 0
        Info = 10
        Settings = 20
        SessionZusa = 61
    End Enum

    Friend Property Description() As String
    Friend Property NodeType() As NodeTagInfo.NodeTypes
    Friend Property Form() As Form
    Readonly Property LogicObject As Object


End Class
