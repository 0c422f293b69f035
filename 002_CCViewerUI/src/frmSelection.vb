''' <summary>
''' Shows a checklist dialog. The caller fills it with AddItem, where each item starts checked,
''' keeps its ID in Tag and carries a sort key in the second column. After the form closes, the
''' caller reads ListIDs and CheckBoxChecked. The list is sorted on the sort-key column, and a
''' context menu toggles every check at once.
''' </summary>
Public Class frmSelection

    ''' <summary>
    ''' Stays Nothing unless OK was clicked, so callers must check for Nothing after a cancel.
    ''' </summary>
    Private mListIDs As List(Of String)
    Private mTools As New clsCCVTools()

    Public ReadOnly Property ListIDs() As List(Of String)
        Get
            Return mListIDs
        End Get
    End Property

    Private Sub btOK_Click(sender As System.Object, e As System.EventArgs) Handles btOK.Click
        ' Rebuilt from scratch on every OK, holding the Tag IDs of the checked items.
        mListIDs = New List(Of String)
        Dim item As ListViewItem
        For Each item In listSelection.CheckedItems
            mListIDs.Add(CStr(item.Tag))
        Next
        Close()
    End Sub

    Public Function AddItem(ByVal ItemName As String, ByVal ItemID As String) As ListViewItem
        Return AddItem(ItemName, ItemID, "")
    End Function

    ''' <summary>
    ''' ItemSort fills column 1, which the constructor sets as the ascending sort column.
    ''' </summary>
    Public Function AddItem(ByVal ItemName As String, ByVal ItemID As String, ByVal ItemSort As String) As ListViewItem
        Dim item As ListViewItem
        item = listSelection.Items.Add(ItemName)
        item.SubItems.Add(ItemSort)
        item.Checked = True
        item.Tag = ItemID
        Return item
    End Function

    Private Sub btCancel_Click(sender As System.Object, e As System.EventArgs) Handles btCancel.Click
        Close()
    End Sub

    Private Sub contextList_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles contextList.Opening
        ' An empty list counts as fully checked, because 0 equals 0.
        If listSelection.Items.Count = listSelection.CheckedItems.Count Then
            mnuCheckAll.Checked = True
        Else
            mnuCheckAll.Checked = False
        End If
    End Sub

    Private Sub mnuCheckAll_Click(sender As System.Object, e As System.EventArgs) Handles mnuCheckAll.Click
        Dim item As ListViewItem
        For Each item In listSelection.Items
            ' If everything was checked, this unchecks everything; otherwise it checks everything.
            ' The menu tick then flips to match.
            item.Checked = Not mnuCheckAll.Checked
        Next
        mnuCheckAll.Checked = Not mnuCheckAll.Checked
    End Sub

    Private Sub frmSelection_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' Stretches the name column to the list's full client width.
        clnName.Width = listSelection.ClientSize.Width
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        listSelection.ListViewItemSorter = New ListViewColumnSorter()
        mTools.ListViewColumnSort(listSelection, 1, SortOrder.Ascending)
    End Sub

    ''' <summary>
    ''' The checkbox stays hidden until some text is assigned here.
    ''' </summary>
    Public Sub SetCheckboxText(ByVal Text As String)
        checkBox.Text = Text
        checkBox.Visible = True
    End Sub

    Public Property CheckBoxChecked() As Boolean
        Get
            Return checkBox.Checked
        End Get
        Set(ByVal value As Boolean)
            checkBox.Checked = value
        End Set
    End Property
End Class
