''' <summary>
''' An editor for a list of cast or crew credits, shown in a DataGridView that is bound through
''' gridSource, whose DataSource carries an IsCast flag. The host calls SetCast or SetCrewTypes to
''' remove the columns that don't apply, and SetSeriesID to turn on listing credits from the rest of
''' a series. Column 1 holds the role, and the role values "[DivEpisode]", "[DivGroup]" and
''' "[DivEnd]" mark divider rows, which ColorDividerRow tints. Buttons, F5–F8, Return, Delete and
''' Ctrl+Up/Down all call AddEntry, AddDivider, RemoveEntry, MoveUp or MoveDown, which change the
''' binding source rather than the grid rows.
''' </summary>
Public Class ctlEditCredits
	''' <summary>
	''' Crew mode removes the cast-only columns and fills the role combo column with the database's
	''' crew types. It then adds each divider marker that isn't already there, so divider rows hold
	''' a valid combo value. The three comboDivider entries must keep the order AddDivider expects:
	''' 0 episode, 1 group, 2 end.
	''' </summary>
	Public Sub SetCrewTypes(ByRef CCVDB As CCViewerDb.clsCCVDB)
		gridCredits.Columns.Remove("clnRoleCast")
		gridCredits.Columns.Remove("clnDubbingArtist")
		Dim crewRoleColumn As DataGridViewComboBoxColumn = gridCredits.Columns.Item("clnRoleCrew") 'Get the crewRoleColumn
		Dim role As String
		For Each role In CCVDB.GetCrewTypes
			crewRoleColumn.Items.Add(role)
		Next
		If crewRoleColumn.Items.Contains("[Divider]") = False Then
			crewRoleColumn.Items.Add("[Divider]")
		End If
		If crewRoleColumn.Items.Contains("[DivEpisode]") = False Then
			crewRoleColumn.Items.Add("[DivEpisode]")
		End If
		If crewRoleColumn.Items.Contains("[DivGroup]") = False Then
			crewRoleColumn.Items.Add("[DivGroup]")
		End If
		If crewRoleColumn.Items.Contains("[DivEnd]") = False Then
			crewRoleColumn.Items.Add("[DivEnd]")
		End If

		comboDivider.Items.Add(CCVDB.GetString("Episode [F6]"))
		comboDivider.Items.Add(CCVDB.GetString("Group [F7]"))
		comboDivider.Items.Add(CCVDB.GetString("End [F8]"))
		comboDivider.SelectedIndex = 0
	End Sub
	''' <summary>
	''' Cast mode removes only the crew role column. It fills comboDivider in the same order as
	''' SetCrewTypes, so indexes 0, 1 and 2 map to the same divider types.
	''' </summary>
	Public Sub SetCast(ByRef CCVDB As CCViewerDb.clsCCVDB)
		gridCredits.Columns.Remove("clnRoleCrew")
		comboDivider.Items.Add(CCVDB.GetString("Episode [F6]"))
		comboDivider.Items.Add(CCVDB.GetString("Group [F7]"))
		comboDivider.Items.Add(CCVDB.GetString("End [F8]"))
		comboDivider.SelectedIndex = 0
	End Sub
	''' <summary>
	''' Stores the series key that btListSeriesCredits_Click queries and shows the controls that
	''' only apply to series credits.
	''' </summary>
	Public Sub SetSeriesID(ByVal SeriesID As String)
		mSeriesID = SeriesID
		btListSeriesCredits.Visible = True
		clnIsRegular.Visible = True
	End Sub

	Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
		AddEntry()
	End Sub
	''' <summary>
	''' Adds a credit, or a divider when DividerType is non-empty, by writing the type into the role
	''' cell. With no current row the item is appended at the end. Otherwise a new credit is
	''' inserted directly below the current row, and in crew lists it first takes the role of the
	''' row above. For example, with current row 3 holding "Director", the new item lands at index 4
	''' with role "Director".
	''' </summary>
	Private Sub AddEntry(ByVal DividerType As String)
		If (gridCredits.CurrentRow Is Nothing) Then 'If no row selected add empty row
			gridSource.AddNew()
			Dim row As DataGridViewRow = gridCredits.Rows(gridCredits.Rows.Count - 1) 'get added row
			If DividerType <> "" Then
				row.Cells(1).Value = DividerType
			End If
			ColorDividerRow(row)
			row.Cells(0).Selected = True
			gridCredits.CurrentCell = row.Cells(0)
		Else 'Insert the new empty
			gridSource.Insert(gridCredits.CurrentRow.Index + 1, New CCViewerDb.clsCCVCredit)
			Dim row As DataGridViewRow = gridCredits.Rows(gridCredits.CurrentRow.Index + 1)
			If Not gridSource.DataSource.IsCast Then 'Copy role from row above if List is crew
				row.Cells(1).Value = gridCredits.Rows(gridCredits.CurrentRow.Index).Cells(1).Value
			End If
			If DividerType <> "" Then
				row.Cells(1).Value = DividerType
			End If
			ColorDividerRow(row)
			row.Cells(0).Selected = True
			gridCredits.CurrentCell = row.Cells(0)
		End If
		' End dividers open no edit; every other new row starts editing in column 0 at once.
		If DividerType <> "[DivEnd]" Then
			gridCredits.BeginEdit(False)
		End If
	End Sub
	''' <summary>
	''' Any value that isn't a divider resets the row to white, so a row whose role stops being a
	''' divider loses its tint.
	''' </summary>
	Private Sub ColorDividerRow(ByRef row As DataGridViewRow)
		Select Case row.Cells(1).Value
			Case "[DivEpisode]"
				row.DefaultCellStyle.BackColor = Color.LightGreen
			Case "[DivGroup]"
				row.DefaultCellStyle.BackColor = Color.LightSkyBlue
			Case "[DivEnd]"
				row.DefaultCellStyle.BackColor = Color.LightBlue
			Case Else
				row.DefaultCellStyle.BackColor = Color.White
		End Select
	End Sub
	Private Sub AddEntry()
		AddEntry("")
	End Sub

	Private Sub btRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemove.Click
		RemoveEntry()
	End Sub
	''' <summary>
	''' Removes the bound item of every selected row from the binding source, and the grid follows.
	''' </summary>
	Private Sub RemoveEntry()
		Dim row As DataGridViewRow
		For Each row In gridCredits.SelectedRows
			gridSource.Remove(row.DataBoundItem)
		Next
	End Sub

	Private Sub btMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoveUp.Click
		MoveUp()
	End Sub
	''' <summary>
	''' Sorts the selected indexes ascending and moves each row up by inserting its item at ix-1 and
	''' removing the original, which has shifted to ix+1. If row 0 is selected, the method returns
	''' before moving anything. Example: with rows 2 and 4 selected, item 2 goes to 1 and item 4 to
	''' 3, and the selection moves to rows 1 and 3.
	''' </summary>
	Private Sub MoveUp()
		Dim rowindexes As New List(Of Integer)
		Dim row As DataGridViewRow
		For Each row In gridCredits.SelectedRows
			rowindexes.Add(row.Index)
		Next
		rowindexes.Sort()
		Dim ix As Integer
		For Each ix In rowindexes
			If ix = 0 Then Exit Sub
			gridSource.Insert(ix - 1, gridSource.Item(ix))
			gridSource.RemoveAt(ix + 1)
		Next
		For Each row In gridCredits.SelectedRows
			row.Selected = False
		Next
		For Each ix In rowindexes
			If ix <> 0 Then gridCredits.Rows(ix - 1).Selected = True
		Next
	End Sub

	Private Sub btMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMoveDown.Click
		MoveDown()
	End Sub
	''' <summary>
	''' Walks the selected indexes from highest to lowest, so each move leaves the rows still to be
	''' moved where they were. Nothing happens if nothing is selected or the last row is selected.
	''' Example: in [a,b,c,d,e] with c at 2, inserting c at 4 gives [a,b,c,d,c,e]; removing index 2
	''' gives [a,b,d,c,e], so c ends at 3.
	''' </summary>
	Private Sub MoveDown()
		Dim rowindexes As New List(Of Integer)
		Dim row As DataGridViewRow
		For Each row In gridCredits.SelectedRows
			rowindexes.Add(row.Index)
		Next
		rowindexes.Sort()
		If rowindexes.Count = 0 OrElse rowindexes(rowindexes.Count - 1) = gridCredits.Rows.Count - 1 Then Exit Sub
		Dim ix As Integer
		For k As Integer = rowindexes.Count - 1 To 0 Step -1 'order of changes in dicession
			ix = rowindexes(k)
			gridSource.Insert(ix + 2, gridSource.Item(ix))
			gridSource.RemoveAt(ix)
		Next
		For Each row In gridCredits.SelectedRows
			row.Selected = False
		Next
		For Each ix In rowindexes
			If ix <= gridCredits.Rows.Count Then gridCredits.Rows(ix + 1).Selected = True
		Next

	End Sub
	''' <summary>
	''' Cancels a birth-year edit unless the text is numeric. Then, in crew lists only, when the
	''' edited column index equals the role column's display index, a role typed in that isn't
	''' listed yet is capitalized and added to the combo items so the cell accepts it.
	''' </summary>
	Private Sub gridCredits_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles gridCredits.CellValidating
		Dim cell As DataGridViewCell = gridCredits.Rows(e.RowIndex).Cells(e.ColumnIndex)
		If cell.OwningColumn IsNot Nothing AndAlso cell.OwningColumn.Name = "clnBirthYear" Then
			If e.FormattedValue Is Nothing Then
				e.Cancel = True
			Else
				If Not IsNumeric(e.FormattedValue) Then
					e.Cancel = True
				End If
			End If
		End If
		' Cast grids have no clnRoleCrew column, so the role handling below must stop here.
		If gridSource.DataSource.IsCast Then Exit Sub
		Dim roleColumn As DataGridViewComboBoxColumn = gridCredits.Columns.Item("clnRoleCrew")
		If e.ColumnIndex = roleColumn.DisplayIndex Then
			Dim value As String = e.FormattedValue
			' Only values longer than one character are capitalized, so "gaffer" becomes "Gaffer"
			' while "x" stays as it is.
			If value.Length > 1 Then value = value.Substring(0, 1).ToUpper & value.Substring(1, value.Length - 1)
			If roleColumn.Items.Contains(value) = False Then
				roleColumn.Items.Add(value)
				gridCredits.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = value
			End If
		End If
	
	End Sub
	''' <summary>
	''' After binding, clears roles that repeat their group's name, recolors every row and sizes the
	''' columns to their content.
	''' </summary>
	Private Sub gridCredits_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles gridCredits.DataBindingComplete
		RemoveGroupRoles()
		Dim row As DataGridViewRow
		For Each row In gridCredits.Rows
			ColorDividerRow(row)
		Next
		gridCredits.AutoResizeColumns()
	End Sub

	''' <summary>
	''' Shows the error text and blanks the failing cell.
	''' </summary>
	Private Sub gridCredits_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles gridCredits.DataError
		MessageBox.Show(e.Exception.Message)
		gridCredits.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
	End Sub
	''' <summary>
	''' Makes the crew role editor an editable drop-down with suggest-append autocomplete, so users
	''' can type roles that aren't listed; CellValidating then adds them to the list.
	''' </summary>
	Private Sub gridCredits_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles gridCredits.EditingControlShowing
		If gridSource.DataSource.IsCast Then Exit Sub
		If gridCredits.CurrentCellAddress.X = gridCredits.Columns("clnRoleCrew").DisplayIndex Then 'Role on crew list
			Dim combo As ComboBox = e.Control
			If combo IsNot Nothing Then
				combo.DropDownStyle = ComboBoxStyle.DropDown
				combo.AutoCompleteMode = AutoCompleteMode.SuggestAppend
			End If
		End If
	End Sub
	''' <summary>
	''' Walks the rows keeping the name (column 0) of the latest "[DivGroup]" row. Any row whose
	''' role starts with "[Div" resets the name first, so each group starts fresh. Roles equal to
	''' the group name are cleared: after a group row named "Camera", a row with role "Camera" gets
	''' an empty role.
	''' </summary>
	Private Sub RemoveGroupRoles()
		Dim GroupRole As String = ""
		For Each row As DataGridViewRow In gridCredits.Rows
			If Convert.ToString(row.Cells(1).Value).StartsWith("[Div") Then 'Is a version of a divider
				GroupRole = "" 'Reset GroupRole
			End If
			If row.Cells(1).Value = "[DivGroup]" Then 'The first value of the group
				GroupRole = row.Cells(0).Value
			End If
			If GroupRole <> "" And row.Cells(1).Value = GroupRole Then
				row.Cells(1).Value = ""
			End If
		Next
	End Sub
	''' <summary>
	''' Uses the given database object, or a new one when Nothing is passed. mDB is what
	''' btListSeriesCredits_Click queries.
	''' </summary>
	Public Sub New(ByRef CCVDB As CCViewerDb.clsCCVDB)

		If CCVDB Is Nothing Then
			mDB = New CCViewerDb.clsCCVDB
		Else
			mDB = CCVDB
		End If

		' This call is required by the designer.
		InitializeComponent()

	End Sub
	''' <summary>
	''' Leaves mDB as Nothing, so SetCCVDB must be called before the series list is used.
	''' </summary>
	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		If mDB Is Nothing Then
		Else
		End If

	End Sub
	Public Sub SetCCVDB(ByRef CCVDB As CCViewerDb.clsCCVDB)
		mDB = CCVDB
	End Sub

	Private Sub btAddDivider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddDivider.Click
		AddDivider(comboDivider.SelectedIndex)
	End Sub
	''' <summary>
	''' Maps a comboDivider index to a divider type. Any other index, such as -1 when nothing is
	''' selected, adds nothing.
	''' </summary>
	Private Sub AddDivider(ByVal index As Integer)
		Select Case index
			Case 0
				AddEntry("[DivEpisode]")
			Case 1
				AddEntry("[DivGroup]")
			Case 2
				AddEntry("[DivEnd]")
		End Select
	End Sub

	''' <summary>
	''' Return on the last row, or with no current row, appends an entry; on other rows it selects
	''' the first cell of the current row. Ctrl+Up/Down reorder the rows and suppress the key press,
	''' so the grid doesn't also move its current cell.
	''' </summary>
	Private Sub gridCredits_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridCredits.KeyDown
		Select Case e.KeyCode
			Case Keys.Return
				If gridCredits.CurrentRow Is Nothing Then
					AddEntry()
				Else
					If gridCredits.CurrentRow.Index = gridCredits.Rows.Count - 1 Then
						AddEntry()
					Else
						gridCredits.CurrentRow.Cells(0).Selected = True
					End If
				End If
			Case Keys.F5
				AddEntry()
			Case Keys.Delete
				RemoveEntry()
			Case Keys.F6
				AddDivider(0)
			Case Keys.F7
				AddDivider(1)
			Case Keys.F8
				AddDivider(2)
			Case Keys.Up
				If e.Control Then
					MoveUp()
					e.SuppressKeyPress = True
				End If
			Case Keys.Down
				If e.Control Then
					MoveDown()
					e.SuppressKeyPress = True
				End If

		End Select
	End Sub
	''' <summary>
	''' The same shortcuts apply when the control itself has focus, except the Ctrl+arrow
	''' reordering.
	''' </summary>
	Private Sub ctlEditCredits_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Select Case e.KeyCode
			Case Keys.Return
				If gridCredits.CurrentRow Is Nothing Then
					AddEntry()
				Else
					If gridCredits.CurrentRow.Index = gridCredits.Rows.Count - 1 Then
						AddEntry()
					Else
						gridCredits.CurrentRow.Cells(0).Selected = True
					End If
				End If
			Case Keys.F5
				AddEntry()
			Case Keys.Delete
				RemoveEntry()
			Case Keys.F6
				AddDivider(0)
			Case Keys.F7
				AddDivider(1)
			Case Keys.F8
				AddDivider(2)
		End Select
	End Sub
	''' <summary>
	''' Recolors the current row after validation, catching a role that changed to or from a divider
	''' value.
	''' </summary>
	Private Sub gridCredits_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridCredits.Validated
		If gridCredits.CurrentRow Is Nothing Then Exit Sub
		ColorDividerRow(gridCredits.CurrentRow)
	End Sub
	Private Sub cmnuClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuClearList.Click
		gridCredits.Rows.Clear()
	End Sub

	''' <summary>
	''' Queries the distinct name/role pairs across the stored series' episodes, single quotes
	''' doubled in the ID. The query picks crew if the crew role column exists and cast otherwise.
	''' Results fill a ListView in a small tool window owned by this control.
	''' </summary>
	Private Sub btListSeriesCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btListSeriesCredits.Click
		Dim SQL As String = "SELECT DISTINCT Name, Role FROM TVCastCrew c INNER JOIN Episodes e ON e.EpisodeID = c.EpisodeID WHERE e.SeriesID = '" & mSeriesID.Replace("'", "''") & "' AND IsCast = true ORDER BY Name, Role"
		If gridCredits.Columns.Contains("clnRoleCrew") Then SQL = "SELECT DISTINCT Name, Role FROM TVCastCrew c INNER JOIN Episodes e ON e.EpisodeID = c.EpisodeID WHERE e.SeriesID = '" & mSeriesID.Replace("'", "''") & "' AND IsCast = false ORDER BY Name, Role"
		Dim tbl As DataTable = mDB.OpenRecordSet(SQL)
		Dim frmcredits As New Form
		Dim listCredits As New ListView
		listCredits.Parent = frmcredits
		listCredits.Dock = DockStyle.Fill
		listCredits.FullRowSelect = True
		listCredits.View = View.Details
		listCredits.GridLines = True
		frmcredits.Size = New Size(300, 300)
		listCredits.Columns.Add(mDB.GetString("Name"), CInt(listCredits.ClientSize.Width / 2))
		listCredits.Columns.Add(mDB.GetString("Role"), CInt(listCredits.ClientSize.Width / 2))

		For Each row As DataRow In tbl.Rows
			Dim item As ListViewItem = listCredits.Items.Add(row.Item("Name").ToString)
			item.SubItems.Add(row.Item("Role").ToString)
		Next

		frmcredits.ShowInTaskbar = False
		frmcredits.StartPosition = FormStartPosition.CenterParent
		frmcredits.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
		AddHandler listCredits.ItemSelectionChanged, AddressOf SeriesCreditSelected
		frmcredits.Show(Me)
	End Sub
	''' <summary>
	''' Fires on both selection and deselection; only a selection adds an entry below the current
	''' row, filled with the item's name and role.
	''' </summary>
	Private Sub SeriesCreditSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
		If e.IsSelected Then
			AddEntry()
			gridCredits.CurrentRow.Cells(0).Value = e.Item.Text
			gridCredits.CurrentRow.Cells(1).Value = e.Item.SubItems(1).Text
		End If
	End Sub

	''' <summary>
	''' Fills the character picker with character codes 33 to 255 as converted by Chr.
	''' </summary>
	Private Sub ctlEditCredits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		For ch As Integer = 33 To 255
			listChars.Items.Add(Chr(ch))
		Next
	End Sub

	''' <summary>
	''' Appends the picked character to the current cell, but only in the name, cast role and
	''' dubbing columns.
	''' </summary>
	Private Sub listChars_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listChars.SelectedIndexChanged
		If gridCredits.CurrentCell Is Nothing Then Exit Sub
		If gridCredits.CurrentCell.OwningColumn.Name = "clnFullName" Or gridCredits.CurrentCell.OwningColumn.Name = "clnRoleCast" Or gridCredits.CurrentCell.OwningColumn.Name = "clnDubbingArtist" Then
			gridCredits.CurrentCell.Value &= listChars.SelectedItem
		End If
	End Sub

	''' <summary>
	''' Collects the bound credit of each selected row, in grid order, into a new collection with
	''' the same cast or crew flag, then passes it to the tools object for copying to the clipboard.
	''' </summary>
	Private Sub cmnuCopySelectedCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuCopySelectedCredits.Click
		Dim credits As New CCViewerDb.clsCCVCredits
		credits.IsCast = gridSource.DataSource.IsCast
		For Each row As DataGridViewRow In gridCredits.Rows
			If row.Selected Then
				credits.AddCredit(row.DataBoundItem)
			End If
		Next
		mTools.CopyCreditsToClipboard(credits, "Selected credits")
	End Sub

#Region "Member Variables"
	Private mDB As CCViewerDb.clsCCVDB = Nothing
	Private mSeriesID As String = ""
	Private mTools As New clsCCVTools
#End Region

End Class
