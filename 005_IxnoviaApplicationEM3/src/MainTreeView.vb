' Builds and manages a tree view that serves as the navigation for two layouts: the global
' settings and the data of one client. BuildSettingsTree and BuildMandateTree each close and
' dispose the forms held by the current nodes, clear the tree and rebuild it. Every node's Tag is
' a NodeTagInfo that pairs a logic object with a form created for it while the tree is built.
' ShowForm finds a node by name and ShowFormForLogicObject finds one by logic object; both then
' select it. The shared _treeIsBuilding flag makes a build call that arrives while another build
' is running do nothing.
Option Strict On
Option Explicit On

''' <summary>
''' Die Properties, das Bilden des Einstellungsbaums und des Mandantenbaums
'''             sowie die Hilfsfunktionen zum Suchen und Anzeigen von Formularen.
''' </summary>
Public Class MainTreeView
    Inherits TreeView

    ''' <summary>
    ''' Wurzelknoten des Baums.
    ''' </summary>
    Friend _NodeRoot As System.Windows.Forms.TreeNode = Nothing

    ''' <summary>
    ''' Created once in the constructor and reused on every DrawNode call, so painting does not
    ''' allocate a brush per node.
    ''' </summary>
    Private ReadOnly _ixnoviaBrush As System.Drawing.Brush = Nothing
    Private ReadOnly _ixnoviaLightBrush As System.Drawing.Brush = Nothing

    ''' <summary>
    ''' Guard against re-entry: a build call that starts while this is True leaves the tree
    ''' untouched.
    ''' </summary>
    Private _treeIsBuilding As Boolean = False

    Friend Sub New()
        Me.HideSelection = False
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0F)
        Me.BorderStyle = BorderStyle.None
        ' With OwnerDrawText the control raises DrawNode for each node's text area. That handler
        ' paints both the background and the text.
        Me.DrawMode = TreeViewDrawMode.OwnerDrawText

        _ixnoviaBrush = New System.Drawing.SolidBrush(Universal.IxnoviaColor)
        _ixnoviaLightBrush = New System.Drawing.SolidBrush(Universal.IxnoviaColorLight)
    End Sub

    ''' <summary>
    ''' The selected node is painted in the strong colour with white text while the tree has focus,
    ''' and in the light colour with unchanged text when it does not. Unselected nodes get a white
    ''' background. Nodes named "Überschrift" use the brand colour for their text unless white
    ''' overrides it. The node's own bold font is used when it has one, otherwise the control font.
    ''' </summary>
    Private Sub SettingsTreeview_DrawNode(ByVal sender As Object, ByVal e As DrawTreeNodeEventArgs) Handles Me.DrawNode
        Dim fontColor As System.Drawing.Color = System.Drawing.Color.Black
        If e.Node.Name = "Überschrift" Then
            fontColor = Universal.IxnoviaColor
        End If
        If e.Node.IsSelected Then
            If e.Node.TreeView.Focused Then
                e.Graphics.FillRectangle(_ixnoviaBrush, e.Bounds)
                fontColor = System.Drawing.Color.White
            Else
                e.Graphics.FillRectangle(_ixnoviaLightBrush, e.Bounds)
            End If
        Else
            e.Graphics.FillRectangle(System.Drawing.Brushes.White, e.Bounds)
        End If
        ' TextRenderer treats a single "&" as a mnemonic prefix, which is why the build methods
        ' double every ampersand in the headline.
        TextRenderer.DrawText(e.Graphics, e.Node.Text, If(e.Node.NodeFont, Me.Font), e.Node.Bounds, fontColor)
    End Sub

    ''' <summary>
    ''' Bildet den Baum der globalen Einstellungen
    ''' </summary>
    Friend Sub BuildSettingsTree(ByVal logicObject As Converter)
        Dim ok As Boolean = True
        Dim logic As Converter = logicObject

        If _treeIsBuilding = True Then
            ok = False
        End If
        If ok Then
            _treeIsBuilding = True
            '---- Alt Baum entfernen ---------------
            RemoveForms(Nothing)
            ' With no logic object the tree stays empty and the flag is released. Nothing is
            ' rebuilt.
            If logic Is Nothing Then
                ok = False
                _treeIsBuilding = False
            End If
            Me.Nodes.Clear()
        End If

        If ok Then
            '-----------------------------------------------
            '--- ab hier wird der Standard Setzlisten Baum gebildet
            '-----------------------------------------------
            If _NodeRoot IsNot Nothing AndAlso _NodeRoot.NodeFont IsNot Nothing Then
                ' The old root's bold font is disposed because a new Font is created for every
                ' rebuild.
                _NodeRoot.NodeFont.Dispose()
            End If
            _NodeRoot = New System.Windows.Forms.TreeNode("Einstellungen")
            With _NodeRoot
                .Name = "Überschrift"
                .NodeFont = New System.Drawing.Font(Me.Font, FontStyle.Bold)
                .Tag = New NodeTagInfo("Überschrift", NodeTagInfo.NodeTypes.Info, Nothing, Nothing)
            End With
            Me.Nodes.Add(_NodeRoot)

            Dim Node1 As New TreeNode("Rechnungsformate")
            Node1.Name = "Rechnungsformate"
            Node1.Text = "Rechnungsformate"
            ' The form is constructed immediately for each node, so a rebuild creates every form
            ' up front.
            Node1.Tag = New NodeTagInfo("Rechnungsformate", NodeTagInfo.NodeTypes.Other, logic.GlobalBookingRules, New frmGlobalbookingRules(logic.GlobalBookingRules))
            Node1.EnsureVisible()
            _NodeRoot.Nodes.Add(Node1)

            Dim Node2 As New TreeNode("Allgemeine Einstellungen")
            Node2.Name = "Allgemeine Einstellungen"
            Node2.Text = "Allgemeine Einstellungen"
            Node2.Tag = New NodeTagInfo("Allgemeine Einstellungen", NodeTagInfo.NodeTypes.Settings, logic.GeneralSettings, New frmGeneralSettings(logic.GeneralSettings))
            Node2.EnsureVisible()
            _NodeRoot.Nodes.Add(Node2)


            Me.ExpandAll()
            Me.Refresh()
            _treeIsBuilding = False
        End If
    End Sub

    ''' <summary>
    ''' Bildet den Baum der Mandantenspezifischen Daten
    ''' </summary>
    Friend Sub BuildMandateTree(ByVal logicObject As Session)
        Dim ok As Boolean = True
        Dim logic As Session = logicObject

        If _treeIsBuilding = True Then
            ok = False
        End If
        If ok Then
            _treeIsBuilding = True
            '---- Alt Baum entfernen ---------------
            RemoveForms(Nothing)
            If logic Is Nothing Then
                ok = False
                _treeIsBuilding = False
            End If
            Me.Nodes.Clear()
        End If

        If ok Then
            '-----------------------------------------------
            '--- ab hier wird der Standard Setzlisten Baum gebildet
            '-----------------------------------------------
            Dim headline As String = "   " + logic.MandateSettings.MandateSettingsRow.MandateName.Replace("&", "&&") +
                                     " (" + logic.MandateSettings.MandateSettingsRow.MandateNo.ToString + ")   "
            If _NodeRoot IsNot Nothing AndAlso _NodeRoot.NodeFont IsNot Nothing Then
                _NodeRoot.NodeFont.Dispose()
            End If
            _NodeRoot = New System.Windows.Forms.TreeNode(headline)
            With _NodeRoot
                .Name = "Überschrift"
                .NodeFont = New System.Drawing.Font(Me.Font, FontStyle.Bold)
                .Tag = New NodeTagInfo("Überschrift", NodeTagInfo.NodeTypes.Info, Nothing, Nothing)
                .Text = headline
            End With
            Me.Nodes.Add(_NodeRoot)

            Dim Node1 As New TreeNode("ZUSA")
            ' This logic object exists only inside the node's Tag. ShowFormForLogicObject can
            ' therefore find its node only when it is given this same instance, or an object that
            ' Equals accepts.
            Dim oPeriodZusaLogic As New PeriodZusaLogic(logic)
            Node1.Name = "ZUSA"
            Node1.Tag = New NodeTagInfo("ZUSA", NodeTagInfo.NodeTypes.SessionZusa, oPeriodZusaLogic, New frmPeriodZUSA(oPeriodZusaLogic))
            _NodeRoot.Nodes.Add(Node1)

            Dim Node2 As New TreeNode("Rechnungsliste")
            Node2.Name = "Rechnungsliste"
            Node2.Tag = New NodeTagInfo("Rechnungsliste", NodeTagInfo.NodeTypes.SessionZusa, logic.MandateZusa, New FrmMandateZUSA(logic.MandateZusa))
            _NodeRoot.Nodes.Add(Node2)

            Dim Node3 As New TreeNode("Einstellungen")
            Node3.Name = "Einstellungen"
            ' Grouping node without a logic object or form. ShowFormForLogicObject skips it
            ' because its Form is Nothing.
            Node3.Tag = New NodeTagInfo("Einstellungen", NodeTagInfo.NodeTypes.Settings, Nothing, Nothing)
            _NodeRoot.Nodes.Add(Node3)

            Dim Node4 As New TreeNode("Allgemeine Einstellungen")
            Node4.Name = "Allgemeine Einstellungen"
            Node4.Tag = New NodeTagInfo("Allgemeine Einstellungen", NodeTagInfo.NodeTypes.Settings, logic.MandateSettings, New frmMandateSettings(logic.MandateSettings))
            Node3.Nodes.Add(Node4)

            Dim Node5 As New TreeNode("Import")
            Node5.Name = "Import"
            Node5.Tag = New NodeTagInfo("Import", NodeTagInfo.NodeTypes.Other, logic.MandateImports, New frmMandateImports(logic.MandateImports))
            Node3.Nodes.Add(Node5)

            Dim Node6 As New TreeNode("Export")
            Node6.Name = "Export"
            Node6.Tag = New NodeTagInfo("Export", NodeTagInfo.NodeTypes.Other, logic.MandateExports, New frmMandateExports(logic.MandateExports))
            Node3.Nodes.Add(Node6)

            Dim Node7 As New TreeNode("Kreditoren")
            Node7.Name = "Kreditoren"
            Node7.Tag = New NodeTagInfo("Kreditoren", NodeTagInfo.NodeTypes.Other, logic.Creditors, New frmCreditors(logic.Creditors))
            Node3.Nodes.Add(Node7)

            Dim Node8 As New TreeNode("Buchungsregeln")
            Node8.Name = "Buchungsregeln"
            Node8.Tag = New NodeTagInfo("Buchungsregeln", NodeTagInfo.NodeTypes.Other, logic.MandateBookingRules, New frmMandateBookingRules(logic.MandateBookingRules))
            Node3.Nodes.Add(Node8)

            Dim Node9 As New TreeNode("Umsetztabellen")
            Node9.Name = "Umsetztabellen"
            Node9.Tag = New NodeTagInfo("Umsetztabellen", NodeTagInfo.NodeTypes.Other, logic.MappingTables, New frmMappingTables(logic.MappingTables))
            Node3.Nodes.Add(Node9)

            Dim Node10 As New TreeNode("Archiv")
            Node10.Name = "Archiv"
            Node10.Tag = New NodeTagInfo("Archiv", NodeTagInfo.NodeTypes.Other, Nothing, Nothing)
            _NodeRoot.Nodes.Add(Node10)

            Dim Node101 As New TreeNode("Importe")
            Node101.Name = "Importe"
            Node101.Tag = New NodeTagInfo("Importe", NodeTagInfo.NodeTypes.Other, logic.ImportArchivesLogic, New frmImportArchives(logic.ImportArchivesLogic))
            Node10.Nodes.Add(Node101)

            Dim Node11 As New TreeNode("Abrechnungsdaten")
            Node11.Name = "Abrechnungsdaten"
            Node11.Tag = New NodeTagInfo("Abrechnungsdaten", NodeTagInfo.NodeTypes.Other, logic.ExportLogLogic, New frmExportLog(logic.ExportLogLogic))
            _NodeRoot.Nodes.Add(Node11)

            ' Every level is expanded, so all child nodes are visible immediately after a build.
            Me.ExpandAll()
            Me.Refresh()
            _treeIsBuilding = False
        End If
    End Sub

    ''' <summary>
    ''' Löscht alle Formulare im angegebenen Baum
    ''' </summary>
    Friend Sub RemoveForms(ByVal nodes As TreeNodeCollection)
        ' Passing Nothing means the whole tree. The recursion from RemoveForm passes a child
        ' collection instead.
        If nodes Is Nothing Then
            nodes = Me.Nodes
        End If
        If nodes IsNot Nothing Then
            For Each node As TreeNode In nodes
                RemoveForm(node)
            Next
            ' Nodes are cleared after the loop, because removing items from a collection while For
            ' Each walks it would break the iteration.
            nodes.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Löscht das Formular in diesem Knoten und rekursiv in den Childs
    ''' </summary>
    Private Sub RemoveForm(ByVal node As TreeNode)
        ' CType assumes every Tag is a NodeTagInfo, and another Tag type throws here. Child nodes
        ' are only visited when the parent has a Tag, which holds for every node the build methods
        ' create.
        If node IsNot Nothing AndAlso node.Tag IsNot Nothing Then
            Dim tagInfo As NodeTagInfo = CType(node.Tag, NodeTagInfo)
            If tagInfo.Form IsNot Nothing Then
                ' Close runs the form's closing handling before Dispose releases its resources.
                ' Setting Form to Nothing lets the search functions treat the node as formless.
                tagInfo.Form.Close()
                tagInfo.Form.Dispose()
                tagInfo.Form = Nothing
            End If
            If node.Nodes IsNot Nothing Then
                RemoveForms(node.Nodes)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Setzt den Text des Root nodes für den Mandantenbaum.
    ''' </summary>
    Friend Sub SetRootInfo(ByVal newMandateNo As Integer, ByVal newMandateName As String)
        ' Requires a tree to have been built, since _NodeRoot is dereferenced. The text is
        ' formatted exactly like the headline in BuildMandateTree.
        _NodeRoot.Text = "   " + newMandateName.Replace("&", "&&") + " (" + newMandateNo.ToString + ")   "
    End Sub

    ''' <summary>
    ''' Zeigt das Formular mit dem angegebenen Namen
    ''' </summary>
    ''' <returns>True: Formular ist angezeigt => (Node.Tag.Form ist initialisiert)</returns>
    Friend Function ShowForm(ByVal formName As String) As Boolean
        ' A blank name cannot match and returns False without searching.
        If String.IsNullOrWhiteSpace(formName) Then
            Return False
        End If
        ' Names are not unique across levels. In the mandate tree "Einstellungen" is a group node,
        ' and the search returns the first match in depth-first order.
        Dim node As TreeNode = FindNodeByName(formName, Me.Nodes)
        If node IsNot Nothing Then
            ' The method only selects the node; the True result means a matching node exists.
            ' Whether its form appears depends on what handles the selection change.
            Me.SelectedNode = node
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Pre-order depth-first search. A node is tested before its children, and a subtree is
    ''' searched fully before the next sibling.
    ''' </summary>
    Private Function FindNodeByName(ByVal name As String, ByVal nodes As TreeNodeCollection) As TreeNode
        If nodes Is Nothing OrElse nodes.Count = 0 Then
            Return Nothing
        End If
        For Each node As TreeNode In nodes
            If node.Name = name Then
                Return node
            End If
            Dim subNode As TreeNode = FindNodeByName(name, node.Nodes)
            If subNode IsNot Nothing Then Return subNode
        Next
        Return Nothing
    End Function

    Friend Function ShowFormForLogicObject(ByVal logicObject As Object) As Boolean
        Dim ok As Boolean = False
        Dim processNext As Boolean = True
        ' Nothing, or an empty tree, returns False without searching.
        If logicObject Is Nothing Then
            processNext = False
        End If
        If processNext Then
            If Me.Nodes Is Nothing OrElse Me.Nodes.Count = 0 Then
                processNext = False
            End If
        End If
        If processNext Then
            Dim node As TreeNode = Me.FindLogicObjectKeepingNode(Me.Nodes, logicObject)
            If node IsNot Nothing Then
                Me.SelectedNode = node
                ok = True
            End If
        End If
        Return ok
    End Function

    ''' <summary>
    ''' Searches depth first and stops at the first node whose form still exists and whose logic
    ''' object Equals the argument. Nodes without a form are rejected before Equals is called, so
    ''' group nodes whose LogicObject is Nothing are never dereferenced.
    ''' </summary>
    Private Function FindLogicObjectKeepingNode(ByVal startNodes As TreeNodeCollection, ByVal logicObject As Object) As TreeNode
        Dim node As TreeNode = Nothing
        For Each nodeStart As TreeNode In startNodes
            If nodeStart.Tag IsNot Nothing AndAlso TypeOf (nodeStart.Tag) Is NodeTagInfo Then
                Dim nodeTag As NodeTagInfo = CType(nodeStart.Tag, NodeTagInfo)
                ' Equals is the logic object's own. Unless its type overrides it, only the very
                ' same instance that the build methods stored in the Tag matches.
                If nodeTag.Form IsNot Nothing AndAlso nodeTag.LogicObject.Equals(logicObject) Then
                    node = nodeStart
                    Exit For
                End If
            End If
            ' Children are searched only when this node did not match, and the first hit ends the
            ' loop.
            If node Is Nothing AndAlso nodeStart.Nodes IsNot Nothing AndAlso nodeStart.Nodes.Count > 0 Then
                node = Me.FindLogicObjectKeepingNode(nodeStart.Nodes, logicObject)
                If node IsNot Nothing Then
                    Exit For
                End If
            End If
        Next
        Return node
    End Function

End Class
