' A user control for editing a list of additional infos, where each list view row shows an info's
' name, type and category and its Tag holds the clsCCVInfo itself. Setting AdditionalInfos fills
' the rows, with type and category translated through the database's GetString. Reading
' AdditionalInfos rebuilds the collection from the row Tags, so it returns the edits made in the
' control. Clicking a type or category cell lays a combo box over it, filled from fixed entries
' and from values already stored in the database; confirming a choice writes the shown text to the
' cell and the GetRevString form to the info. The value text box follows the focused row, and a
' database must be supplied through CCVDB or the constructor before AdditionalInfos is set or a
' cell is clicked.
Imports System.ComponentModel
Imports CCViewerDb

Public Class ctlEditInfos
    Private mAdditionalInfos As New clsCCVInfos
    ''' <summary>
    ''' Used to translate display texts and to query stored values; stays Nothing after the
    ''' parameterless constructor until CCVDB is set.
    ''' </summary>
    Private mDB As clsCCVDB = Nothing
    ''' <summary>
    ''' Holds "InfoType" or "InfoCategory" while the combo box edits a cell; an empty string means
    ''' no edit is open, so combo events then write nothing.
    ''' </summary>
    Private mCurrentCellType As String = ""

    Public Property AdditionalInfos() As clsCCVInfos
        Get
            ' The same collection object is cleared and refilled from the row Tags, so removed
            ' rows drop out and added rows appear, and a reference returned earlier changes as
            ' well.
            mAdditionalInfos.Clear()
            Dim KeyValue As ListViewItem
            For Each KeyValue In listInfoNames.Items
                mAdditionalInfos.AddInfo(CType(KeyValue.Tag, clsCCVInfo))
            Next
            Return mAdditionalInfos
        End Get
        Set(ByVal Value As clsCCVInfos)
            ' A Nothing value leaves the current rows and collection as they are.
            If Value Is Nothing Then Return
            mAdditionalInfos = Value
            listInfoNames.Items.Clear()
            Dim CCVInfo As clsCCVInfo
            Dim new_item As ListViewItem
            For Each CCVInfo In mAdditionalInfos
                ' The name serves as both text and key, which the duplicate check in
                ' btAddInfo_Click relies on.
                new_item = listInfoNames.Items.Add(CCVInfo.Name, CCVInfo.Name)
                new_item.SubItems.Add(mDB.GetString(CCVInfo.Type))
                new_item.SubItems.Add(mDB.GetString(CCVInfo.Category))
                new_item.Tag = CCVInfo

            Next
        End Set
    End Property

    Public WriteOnly Property CCVDB() As clsCCVDB
        Set(ByVal Value As clsCCVDB)
            mDB = Value
        End Set
    End Property

    Private Sub listInfoNames_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles listInfoNames.MouseDown
        Dim dItem As ListViewItem = listInfoNames.GetItemAt(e.X, e.Y)
        If dItem Is Nothing Then Return

        Dim dSubItem As ListViewItem.ListViewSubItem = dItem.GetSubItemAt(e.X, e.Y)
        If dSubItem Is Nothing Then Return

        ' Column 0 holds the name, which is not edited here; only the type (1) and category (2)
        ' cells open the combo box.
        If dItem.SubItems.IndexOf(dSubItem) = 0 Then Return


        'this is the info we want to edit:
        Dim item_info As clsCCVInfo = CType(dItem.Tag, clsCCVInfo)

        ' Lays the combo box over the clicked cell, shifted 5 pixels right and down.
        cbox.SetBounds(dSubItem.Bounds.X + 5, dSubItem.Bounds.Y + 5, dSubItem.Bounds.Width, dSubItem.Bounds.Height)

        cbox.Items.Clear()
        ' The empty first entry lets the user clear the type or category.
        cbox.Items.Add("")

        If dItem.SubItems.IndexOf(dSubItem) = 1 Then
            cbox.Items.Add(mDB.GetString("Link"))
            ' Type choices are "Link" plus each non-empty type already stored, translated; the
            ' Contains check adds a text once even when several stored values translate to it.
            Dim t As DataTable = mDB.OpenRecordSet("SELECT DISTINCT InfoType FROM AdditionalInfo ORDER BY 1")
            For Each dr As DataRow In t.Rows
                If dr("InfoType").ToString <> "" Then
                    If cbox.Items.Contains(mDB.GetString((dr("InfoType")).ToString)) = False Then
                        cbox.Items.Add(mDB.GetString(dr("InfoType").ToString))
                    End If
                End If
            Next
            cbox.Text = mDB.GetString(item_info.Type)
            mCurrentCellType = "InfoType"
        ElseIf dItem.SubItems.IndexOf(dSubItem) = 2 Then
            ' Category choices start with seven fixed, translated names, followed by any stored
            ' category whose translation is not yet listed.
            cbox.Items.Add(mDB.GetString("Official Websites"))
            cbox.Items.Add(mDB.GetString("Fan Sites"))
            cbox.Items.Add(mDB.GetString("Trailers and Clips"))
            cbox.Items.Add(mDB.GetString("Reviews"))
            cbox.Items.Add(mDB.GetString("Ratings"))
            cbox.Items.Add(mDB.GetString("General Information"))
            cbox.Items.Add(mDB.GetString("Games"))

            Dim t As DataTable = mDB.OpenRecordSet("SELECT DISTINCT InfoCategory FROM AdditionalInfo ORDER BY 1")
            For Each dr As DataRow In t.Rows
                If dr("InfoCategory").ToString <> "" Then
                    If cbox.Items.Contains(mDB.GetString((dr("InfoCategory").ToString))) = False Then
                        cbox.Items.Add(mDB.GetString(dr("InfoCategory").ToString))
                    End If
                End If
            Next
            cbox.Text = mDB.GetString(item_info.Category)
            mCurrentCellType = "InfoCategory"
        End If

        cbox.Focus()
        cbox.Show()
    End Sub

    Private Sub cbox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbox.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter commits to the focused row: the cell gets the shown text, while the info
            ' stores GetRevString of it, the form that GetString translates back when the list is
            ' refilled.
            Dim item_info As clsCCVInfo = CType(listInfoNames.FocusedItem.Tag, clsCCVInfo)
            If mCurrentCellType = "InfoType" Then
                listInfoNames.FocusedItem.SubItems(1).Text = cbox.Text
                item_info.Type = mDB.GetRevString(cbox.Text)

            ElseIf mCurrentCellType = "InfoCategory" Then
                listInfoNames.FocusedItem.SubItems(2).Text = cbox.Text
                item_info.Category = mDB.GetRevString(cbox.Text)
            End If
            cbox.Hide()
            mCurrentCellType = ""
        ElseIf e.KeyCode = Keys.Escape Then
            cbox.Hide()
            mCurrentCellType = ""
        End If
    End Sub

    ''' <summary>
    ''' Leaving the combo box discards the edit, so only Enter or picking a list entry saves.
    ''' </summary>
    Private Sub cbox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox.LostFocus
        cbox.Hide()
        mCurrentCellType = ""
    End Sub

    ''' <summary>
    ''' Picking an entry from the list commits at once, just as Enter does, then closes the editor.
    ''' </summary>
    Private Sub cbox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbox.SelectedIndexChanged
        Dim item_info As clsCCVInfo = CType(listInfoNames.FocusedItem.Tag, clsCCVInfo)
        If mCurrentCellType = "InfoType" Then
            listInfoNames.FocusedItem.SubItems(1).Text = cbox.Text
            item_info.Type = mDB.GetRevString(cbox.Text)
        ElseIf mCurrentCellType = "InfoCategory" Then
            listInfoNames.FocusedItem.SubItems(2).Text = cbox.Text
            item_info.Category = mDB.GetRevString(cbox.Text)
        End If
        cbox.Hide()
        mCurrentCellType = ""
    End Sub


    Private Sub ctlEditInfos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbox.Hide()
        ' If no row has focus at load, the value box starts empty.
        DisplayItem(listInfoNames.FocusedItem)
    End Sub

    Private Sub listInfoNames_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listInfoNames.SelectedIndexChanged
        DisplayItem(listInfoNames.FocusedItem)
    End Sub
    ''' <summary>
    ''' Shows the Value of the given row's info, or clears the box when there is no row.
    ''' </summary>
    Private Sub DisplayItem(ByRef lItem As ListViewItem)
        If lItem Is Nothing Then
            textValue.Text = ""
        Else
            Dim item_info As clsCCVInfo = CType(lItem.Tag, clsCCVInfo)
            textValue.Text = item_info.Value
        End If
    End Sub

    ''' <summary>
    ''' Each change writes straight into the focused info; this also runs when DisplayItem fills the
    ''' box, writing back the same value.
    ''' </summary>
    Private Sub textValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textValue.TextChanged
        If listInfoNames.FocusedItem Is Nothing Then Return
        Dim item_info As clsCCVInfo = CType(listInfoNames.FocusedItem.Tag, clsCCVInfo)
        item_info.Value = textValue.Text
    End Sub

    Private Sub btAddInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddInfo.Click
        Dim CTools As New clsCCVTools
        ' Names already used anywhere in the database are offered as suggestions in the input
        ' combo.
        Dim dt As DataTable = mDB.OpenRecordSet("SELECT DISTINCT InfoName FROM AdditionalInfo WHERE InfoName <> '' ORDER BY 1")
        Dim newName As String = CTools.InputCombo(mDB.GetString("Please enter name of new info"), ComboBoxStyle.DropDown, dt, mDB.GetString("New Info"), Nothing, "")
        ' Cancelling returns Nothing, and an empty name is also ignored, so no row is added.
        If newName Is Nothing Then
            Return
        Else
            If newName = "" Then Return
            ' Row keys are the names, so a name may appear only once in the list.
            If listInfoNames.Items.ContainsKey(newName) Then
                MessageBox.Show(mDB.GetString("Info with this name already exists!"))
                Return
            End If

            Dim new_item As ListViewItem = listInfoNames.Items.Add(newName, newName)
            new_item.SubItems.Add("")
            new_item.SubItems.Add("")
            new_item.Tag = New clsCCVInfo(newName, "")
            ' Selecting and focusing the new row, then refreshing, lets the user type its value
            ' right away.
            new_item.Selected = True
            listInfoNames.FocusedItem = new_item
            DisplayItem(listInfoNames.FocusedItem)
            textValue.Focus()
        End If
    End Sub

    Private Sub btRemoveInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRemoveInfo.Click
        If listInfoNames.FocusedItem Is Nothing Then Return
        listInfoNames.Items.Remove(listInfoNames.FocusedItem)
        ' Refreshes the value box for whichever row now has focus, or clears it if none does.
        DisplayItem(listInfoNames.FocusedItem)

    End Sub

    Public Sub New()
        MyBase.New()
        'InitializeComponent() wird für den Windows Form-Designer benötigt.
        InitializeComponent()

        'Wenn der Db-Manager nicht vorhanden ist..
        If mDB Is Nothing Then Return


    End Sub

    ''' <summary>
    ''' A Nothing argument is replaced by a new clsCCVDB, so this constructor always leaves a
    ''' database set.
    ''' </summary>
    Public Sub New(ByRef CCVDB As clsCCVDB)
        MyBase.New()
        If CCVDB Is Nothing Then
            mDB = New clsCCVDB
        Else
            mDB = CCVDB
        End If

        'InitializeComponent() wird für den Windows Form-Designer benötigt.
        InitializeComponent()

    End Sub


End Class
