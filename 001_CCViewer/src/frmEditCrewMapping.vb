''' <summary>
''' Edits the crew mapping as a two-level tree where top-level nodes are categories and their
''' children are crew roles. Load groups each mapping entry under its category node. Drag-and-drop,
''' the context menu and label edits reshape the tree and set mHasChanges. On closing, that flag
''' decides whether to prompt, and saving flattens the tree back into one pipe-separated string of
''' "role=category" pairs for mDB.
''' </summary>
Public Class frmEditCrewMapping

    ''' <summary>
    ''' Set by every editing handler and read only in FormClosing, so the prompt appears only after
    ''' an edit.
    ''' </summary>
    Private mHasChanges As Boolean = False
    Private mCCVTools As New CCViewerUI.clsCCVTools

    Private Sub frmEditCrewMapping_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If mHasChanges Then
            ' Cancel keeps the form open, No closes it without writing, and only Yes rebuilds and
            ' stores the mapping.
            Dim answer As MsgBoxResult = MsgBox(GetString("Changes have been made. Save the changes?"), MsgBoxStyle.YesNoCancel, GetString("Save changes?"))
            If answer = MsgBoxResult.Cancel Then
                e.Cancel = True
            ElseIf answer = MsgBoxResult.Yes Then
                Dim mappingEntries As New List(Of String)

                ' Only top-level nodes and their direct children are read, so a category with no
                ' roles yields no entry and is not kept. Example: category "Camera" with roles
                ' "DoP" and "Grip" gives "DoP=Camera|Grip=Camera", with each text passed through
                ' GetRevString.
                For Each n As TreeNode In treeCrewMap.Nodes
                    For Each child As TreeNode In n.Nodes
                        mappingEntries.Add(GetRevString(child.Text) & "=" & GetRevString(n.Text))
                    Next
                Next

                Dim mapping As String = String.Join("|", mappingEntries.ToArray)
                ' The same string updates the live mapping and is also persisted under the
                ' "CrewMapping" info key.
                mDB.UpdateCrewMap(mapping)
                mDB.WriteDbInfo("CrewMapping", mapping, "")


            End If

        End If

    End Sub



    Private Sub frmEditCrewMapping_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        mDB.TranslateForm(Me, False)

        ' BeginUpdate/EndUpdate suppress redrawing while many nodes are added.
        treeCrewMap.BeginUpdate()
        ' Each key is a role and each value its category. The category node is keyed by the
        ' untranslated value, so later roles of that category find it through ContainsKey even
        ' though its text is translated. Role nodes get no key.
        For Each kvp As KeyValuePair(Of String, String) In mDB.CrewMapping
            Dim t As TreeNode
            If Not treeCrewMap.Nodes.ContainsKey(kvp.Value) Then
                t = treeCrewMap.Nodes.Add(kvp.Value, GetString(kvp.Value))
                t.ForeColor = Color.DarkGreen
            Else
                t = treeCrewMap.Nodes.Item(kvp.Value)
            End If
            t.Nodes.Add(GetString(kvp.Key))
        Next
        treeCrewMap.ExpandAll()
        treeCrewMap.EndUpdate()


        If treeCrewMap.Nodes.Count > 0 Then
            treeCrewMap.Nodes.Item(0).EnsureVisible()
        End If

    End Sub

    Private Sub treeCrewMap_AfterLabelEdit(sender As System.Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles treeCrewMap.AfterLabelEdit
        ' In VB, Nothing = "" is True, so both an emptied label and an edit ended without changes
        ' are cancelled here.
        If e.Label = "" Then
            e.CancelEdit = True
            Exit Sub
        End If

        If e.Label <> e.Node.Text Then
            mHasChanges = True
        End If
    End Sub

    Private Sub treeCrewMap_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles treeCrewMap.DragDrop

        ' Only a TreeNode payload, as started by ItemDrag, is accepted.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub


        Dim Dragged As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        Dim cTree As TreeView = CType(sender, TreeView)
        Dim p As Point
        p = cTree.PointToClient(New Point(e.X, e.Y))
        Dim Target As TreeNode = treeCrewMap.GetNodeAt(p)

        If Target Is Nothing Then
            Exit Sub
        End If

        ' Check that the user is not attempting to drop a node
        ' onto itself.
        If Dragged Is Target Then
            Exit Sub
        End If

        ' Remove the dragged item from the TreeView.
        If Dragged.Parent Is Nothing Then
            ' A dragged category stays top-level and is inserted at the target's index. DragOver
            ' already refuses dropping a category onto a role.
            Dragged.Remove()
            treeCrewMap.Nodes.Insert(Target.Index, Dragged)
        ElseIf Target.Parent Is Nothing Then
            ' A role dropped on a category becomes that category's last child.
            Dragged.Remove()
            Target.Nodes.Add(Dragged)
        Else
            ' A role dropped on another role is inserted before it in that role's category.
            ' Target.Index is read after the removal, so it reflects the shifted position.
            Dragged.Remove()
            Target.Parent.Nodes.Insert(Target.Index, Dragged)
        End If

        treeCrewMap.SelectedNode = Dragged

        mHasChanges = True

    End Sub

    Private Sub treeCrewMap_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles treeCrewMap.DragOver


        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub

        Dim Dragged As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        Dim cTree As TreeView = CType(sender, TreeView)
        Dim p As Point
        p = cTree.PointToClient(New Point(e.X, e.Y))
        Dim Target As TreeNode = treeCrewMap.GetNodeAt(p)

        If Target Is Nothing Then
            Exit Sub
        End If

        ' Check that the user is not attempting to drop a parent node
        ' onto a child node.
        If Dragged.Parent Is Nothing And Target.Parent IsNot Nothing Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' Check that the user is not attempting to drop a node
        ' onto itself.
        If Dragged Is Target Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        e.Effect = DragDropEffects.Move

    End Sub

    Private Sub treeCrewMap_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles treeCrewMap.ItemDrag
        ' The node itself is the drag data, matching the TreeNode format checked in DragOver and
        ' DragDrop.
        Me.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub contextTree_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles contextTree.Opening
        ' Adding a category needs no selection. Adding a role or removing an entry does, and
        ' cmnuAddCrewRole_Click relies on this.
        cmnuAddCategory.Enabled = True
        cmnuAddCrewRole.Enabled = False
        cmnuRemoveEntry.Enabled = False

        If treeCrewMap.SelectedNode Is Nothing Then
            Exit Sub
        End If

        cmnuAddCrewRole.Enabled = True
        cmnuRemoveEntry.Enabled = True
    End Sub

    Private Sub cmnuRemoveEntry_Click(sender As System.Object, e As System.EventArgs) Handles cmnuRemoveEntry.Click
        If treeCrewMap.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' Removing a category also removes all of its roles.
        treeCrewMap.SelectedNode.Remove()
        mHasChanges = True
    End Sub

    Private Sub cmnuAddCategory_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAddCategory.Click
        Dim catName As String = mCCVTools.InputText(GetString("Enter name of new category"), GetString("Category Name"), "", Me)

        If catName Is Nothing Then
            Exit Sub
        End If

        If catName = "" Then
            Exit Sub
        End If

        ' Compared against node keys, which are the untranslated category names from Load.
        If treeCrewMap.Nodes.ContainsKey(catName) Then
            MsgBox(GetString("Category already exists"))
            Exit Sub
        End If

        Dim nn As TreeNode = treeCrewMap.Nodes.Add(catName, catName)
        nn.ForeColor = Color.DarkGreen

        nn.EnsureVisible()
        mHasChanges = True
    End Sub

    Private Sub cmnuAddCrewRole_Click(sender As System.Object, e As System.EventArgs) Handles cmnuAddCrewRole.Click
        Dim crewRole As String = mCCVTools.InputText(GetString("Enter name of new role"), GetString("Role Name"), "", Me)

        If crewRole Is Nothing Then
            Exit Sub
        End If

        If crewRole = "" Then
            Exit Sub
        End If

        ' With a category selected, the role is appended to it. With a role selected, the new role
        ' is inserted before it in the same category.
        If treeCrewMap.SelectedNode.Parent Is Nothing Then
            treeCrewMap.SelectedNode.Nodes.Add(crewRole).EnsureVisible()
        Else
            treeCrewMap.SelectedNode.Parent.Nodes.Insert(treeCrewMap.SelectedNode.Index, crewRole).EnsureVisible()
        End If


        mHasChanges = True
    End Sub
End Class
