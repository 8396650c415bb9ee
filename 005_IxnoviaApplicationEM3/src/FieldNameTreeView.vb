Imports EM3.V2.Base
Imports System.Windows.Forms
Imports System.Drawing
Imports ixnovia

''' <summary>
''' TreeView WinForm
''' Eigenes Feldnamen Treeview mit Design für die Anzeige der Feldnamen
''' </summary>
Public Class FieldNameTreeView
    Inherits TreeView

    ''' <summary>
    ''' Über den Typ des Knotens, kann er unterschiedlich dargestellt werden.
    ''' Je nach Ziel ist auch nicht alles nötig, oder kann optimiert werden.
    ''' </summary>
    Public Class FieldNameNodeTagInfo
#Region "Konstruktor"
        ''' <summary>
        ''' New
        ''' </summary>
        ''' <param name="nameShown">Angezeigter Feldname</param>
        ''' <param name="nodeType">Art des Knotens</param>
        ''' <param name="em3Mapping">Einige Clases benötigen dieses Objekt, einige andere sind damit ausgestattet.
        ''' Dieser Parameter ist immer leer und je nach Klasse, in der dieser Knotentyp genutzt wird, wird das Mapping aufgeladen.
        ''' </param>
        Public Sub New(nameShown As String, nodeType As NodeTypes, em3Mapping As Global.EM3.V2.Base.EM3Mapping)
            ' Nothing is also rejected here, since VB's = treats a Nothing string as equal to
            ' "". The name later becomes both the node's Text and its Name key.
            If nameShown = "" Then
                Throw New ApplicationException("Der angezeigte Name wurde nicht übergeben!")
            End If

            ' Only the three declared values pass. Any other integer cast to NodeTypes throws
            ' before a field is set.
            If nodeType <> NodeTypes.None AndAlso
                nodeType <> NodeTypes.ColumName AndAlso
                nodeType <> NodeTypes.LevelName Then
                Throw New ApplicationException("Der Knotentyp muss angegeben werden.")
            Else
                Select Case nodeType
                    ' Only column nodes must carry a mapping. None and LevelName may pass
                    ' Nothing, and DataType then falls back to String.
                    Case NodeTypes.ColumName
                        'Bei Feldnamen sind noch ein paar andere Informationen auch bedeutsam
                        If IsNothing(em3Mapping) Then
                            Throw New ApplicationException("Das EM3Mapping zum Feld muss angegeben werden.")
                        End If
                    Case Else
                End Select

                Me._NameShown = nameShown
                Me._NodeType = nodeType
                Me._EM3Mapping = em3Mapping
            End If
        End Sub
#End Region
#Region "Properties"
        Friend ReadOnly Property NameShown As String
            Get
                Return Me._NameShown
            End Get
        End Property
        ''' <summary>
        ''' Je nach Typ des Nodes, kann sie unterschiedlich dargestellt werden.
        ''' </summary>
        Friend ReadOnly Property NodeType As NodeTypes
            Get
                Return Me._NodeType
            End Get
        End Property
        ''' <summary>
        ''' Der EM3Mapping Eintrag.
        ''' </summary>
        Friend ReadOnly Property EM3Mapping As Global.EM3.V2.Base.EM3Mapping
            Get
                Return Me._EM3Mapping
            End Get
        End Property
        ''' <summary>
        ''' Liefert anhand des Mapping Feldes, den Datentypen mit dem Feldnamen.
        ''' </summary>
        Friend ReadOnly Property DataType As System.Type
            Get
                If IsNothing(EM3Mapping) = True Then
                    Return GetType(String)
                Else
                    ' Type.GetType returns Nothing when the stored type name cannot be
                    ' resolved, so callers may receive Nothing here.
                    Return System.Type.GetType(EM3Mapping.DataType)
                End If
            End Get
        End Property
#End Region
        ''' <summary>
        ''' Welche Node Typen gibt es, gängig ist E.Fieldname oder E.Fieldname.Subfieldname
        ''' </summary>
        Enum NodeTypes
            None = 0
            ''' <summary>
            ''' E.Fieldname
            ''' </summary>
            ColumName = 10 'E.Fieldname
            ''' <summary>
            ''' E.Fieldname.Subfieldname
            ''' </summary>
            LevelName = 30 'E.Fieldname.Subfieldname
        End Enum

#Region "Private Variables"
        Private _NameShown As String 'Angezeigter Feldname
        Private _NodeType As NodeTypes 'Knotentyp
        Private _EM3Mapping As Global.EM3.V2.Base.EM3Mapping
#End Region

    End Class
#Region "Private Variables"
    Private _SubRules As ISubRules = Nothing
    Private _ixnoviaBrush As Brush = Nothing
    Private _ixnoviaLightBrush As Brush = Nothing
    ''' <summary>
    ''' This flag is True only while Build runs. A Build call made during that time adds
    ''' nothing.
    ''' </summary>
    Private _TreeIsBuilding As Boolean = False 'Kann es vorkommen, dass während Load mal Build aufgerufen wird?
#End Region

    ''' <summary>
    ''' Konstruktor
    ''' Damit das Design funktioniert, sind einige Vorgaben nötig.
    ''' </summary>
    ''' <param name="Parent">Des Elternteils</param>
    Public Sub New(Parent As ISubRules)
        ' The selection stays marked when focus leaves, which the DrawNode handler paints with
        ' the light brush.
        MyBase.HideSelection = False
        ' Only the text area is owner drawn. Lines, plus/minus glyphs and indentation are
        ' still drawn by the control.
        MyBase.DrawMode = TreeViewDrawMode.OwnerDrawText
        Me._SubRules = Parent
        ' Both brushes are created once per control and reused on every paint.
        Me._ixnoviaBrush = New SolidBrush(Universal.IxnoviaColor)
        Me._ixnoviaLightBrush = New SolidBrush(Universal.IxnoviaColorLight)
    End Sub

    ''' <summary>
    ''' Farbliches Handling
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">Argumente</param>
    ''' <remarks>Standard, aus dem Ixnovia Mandates Treeview</remarks>
    Private Sub clsMandatesTreeview_DrawNode(sender As Object, e As DrawTreeNodeEventArgs) Handles Me.DrawNode
        ' White text is used only on the dark fill, when the node is selected and the tree has
        ' focus. It is black otherwise.
        Dim dec As Color = Color.Black
        If e.Node.IsSelected = True Then
            If e.Node.TreeView.Focused = True Then
                e.Graphics.FillRectangle(Me._ixnoviaBrush, e.Bounds)
                dec = Color.White
            Else
                e.Graphics.FillRectangle(Me._ixnoviaLightBrush, e.Bounds)
            End If
        Else
            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
        End If
        ' The text goes into the node's own bounds, while the fill above covers the event
        ' bounds.
        TextRenderer.DrawText(e.Graphics, e.Node.Text, If(e.Node.NodeFont, Me.Font), e.Node.Bounds, dec)
    End Sub

    ''' <summary>
    ''' Gibt den aktuell selektierten Knoten zurück.
    ''' </summary>
    ''' <returns>Knoten</returns>
    Friend Function GetNode() As TreeNode
        ' An empty tree returns Nothing without recursing.
        Dim Result As TreeNode = Nothing

        If Not IsNothing(MyBase.Nodes) Then
            If MyBase.Nodes.Count > 0 Then
                Result = Me.InnerGetNode(MyBase.Nodes)
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Getnode lief nur auf der ersten Ebene, GetNodes ist jetzt rekursiv und kann beliebig tief gehen.
    ''' </summary>
    ''' <param name="Nodes">Knoten unter der man hochiterieren will</param>
    Private Function InnerGetNode(Nodes As TreeNodeCollection) As TreeNode
        Dim Result As TreeNode = Nothing

        For Each Node As TreeNode In Nodes
            If Node.IsSelected Then Return Node
            If Not IsNothing(Node.Nodes) Then
                Result = InnerGetNode(Node.Nodes)
                If Result IsNot Nothing Then Return Result
            End If

        Next
        Return Result
    End Function

    ''' <summary>
    ''' Erstellt den Treeview komplett neu.
    ''' </summary>
    ''' <param name="FieldNames">Liste der Elternteile</param>
    ''' <remarks>Hinzufügenmit Prüfung nach Umbaumaßnahmen</remarks>
    Friend Sub Build(FieldNames As Dictionary(Of FieldNameNodeTagInfo, List(Of FieldNameNodeTagInfo)))
        ' Save stays True only when no build is running and FieldNames is not Nothing.
        ' Otherwise the tree is left untouched.
        Dim Save As Boolean = True

        'Wenn er noch aufbaut, kehrt man direkt zurück.
        If Me._TreeIsBuilding = True Then
            Save = False
        End If
        If Save = True Then
            Me._TreeIsBuilding = True

            If FieldNames Is Nothing Then
                Save = False
                ' The flag is reset here because the reset at the end of Build is skipped when
                ' Save is False.
                Me._TreeIsBuilding = False
            End If
        End If

        If Save = True Then
            ' Nodes are appended to the existing collection. Build itself removes nothing.
            For Each kvP In FieldNames
                Dim parentNode As New TreeNode(kvP.Key.NameShown)
                ' Name is set to the shown text so nodes can be found by key. Duplicate shown
                ' names give several nodes with the same key.
                parentNode.Name = kvP.Key.NameShown
                ' The tag info travels with the node, so type and mapping can be read back
                ' from a selected node.
                parentNode.Tag = kvP.Key
                MyBase.Nodes.Add(parentNode)

                ' A Nothing child list yields a parent without children. Only two levels are
                ' ever built.
                If kvP.Value IsNot Nothing Then
                    For Each le In kvP.Value
                        Dim ChildNode As New TreeNode(le.NameShown)
                        ChildNode.Name = le.NameShown
                        ChildNode.Tag = le
                        parentNode.Nodes.Add(ChildNode)
                    Next
                End If

            Next

            ' If adding a node throws, this line is not reached and the flag stays True, so
            ' later Build calls do nothing.
            Me._TreeIsBuilding = False
        End If
    End Sub

    ''' <summary>
    ''' Listet alle Node auf und entfernt die Controls, oder die Konfiguration. Leider ist später dann doch nicht mehr der Wiedereinstieg möglich!
    ''' </summary>
    ''' <param name="Nodes">Knoten unter der man hochiterieren will</param>
    Private Sub RemoveForms(Nodes As TreeNodeCollection)
        If IsNothing(Nodes) = True Then
            ' Passing Nothing starts the walk at the root collection.
            Nodes = MyBase.Nodes
        End If

        If IsNothing(Nodes) = False Then
            For Each Node As TreeNode In Nodes
                If Not IsNothing(Node) AndAlso Not IsNothing(Node.Tag) Then
                    Dim tag As FieldNameNodeTagInfo = Node.Tag
                    If Not IsNothing(Node.Nodes) Then
                        Me.RemoveForms(Node.Nodes)
                    End If
                End If

            Next
            ' Each collection is cleared only after its children were visited, so the tree is
            ' emptied bottom-up.
            Nodes.Clear()
        End If

    End Sub
End Class
