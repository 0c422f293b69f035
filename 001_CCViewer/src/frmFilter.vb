''' <summary>
''' Lets the user tick tags in the tag tree and choose whether all (AND) or any (OR) of them must
''' match. The result is read from Filters after ShowDialog returned OK.
''' </summary>
Public Class frmFilter

    Private mFilters As New clsFilters

    Public ReadOnly Property Filters() As clsFilters
        Get
            Return mFilters
        End Get
    End Property

    Private Sub frmFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mDB.TranslateForm(Me, False)
        DisplayTagsTree(treeTags)
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        mFilters = New clsFilters
        mFilters.ConditionAND = radioAND.Checked
        AddCheckedTags(treeTags.Nodes)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one tag filter per ticked node, walking the whole tree. A node's Name is the fully
    ''' qualified tag name (see DisplayTagsTree).
    ''' </summary>
    Private Sub AddCheckedTags(ByVal Nodes As TreeNodeCollection)
        For Each tNode As TreeNode In Nodes
            If tNode.Checked Then
                mFilters.Add(New clsFilter(clsFilter.enmFilterType.enuTags, tNode.Name))
            End If
            AddCheckedTags(tNode.Nodes)
        Next
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
