''' <summary>
''' Edits the Alias table as a list of persons, each a common name plus a birth year with its alias
''' names, and rewrites the whole table when OK is clicked. On load, rows are grouped into clsPerson
''' objects, and each object is stored in the Tag of one row in listCommonNames. Selecting a row
''' fills listAliasNames and numBirthYear through ShowPerson. The alias and birth-year handlers then
''' change the person on the focused row, so focus must stay on the person being shown. OK deletes
''' every Alias row, inserts one row per alias and clears mDB.CrossLinks, while Cancel discards
''' every edit.
''' </summary>
Public Class frmEditCrosslinks

    Private Class clsPerson
        Private mCommonName As String = ""
        Private mBirthYear As Integer = 0
        Private mAliasNames As New List(Of String)
        Public Property CommonName() As String
            Get
                Return mCommonName
            End Get
            Set(ByVal value As String)
                mCommonName = value
            End Set
        End Property
        Public Property BirthYear() As Integer
            Get
                Return mBirthYear
            End Get
            Set(ByVal value As Integer)
                mBirthYear = value
            End Set
        End Property
        Public Property AliasNames() As List(Of String)
            Get
                Return mAliasNames
            End Get
            Set(ByVal value As List(Of String))
                mAliasNames = value
            End Set
        End Property
    End Class

    Private Sub frmEditCrosslinks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        mDB.TranslateForm(Me, False)

        ' Keys join the name and birth year, such as "Name_1950". The same common name with two
        ' birth years therefore becomes two persons and two list rows, and a NULL birth year
        ' counts as 0.
        Dim Persons As New Dictionary(Of String, clsPerson)
        ' Within each person, aliases are added in AliasName order because of this ORDER BY.
        Dim rsAlias As DataTable = mDB.OpenRecordSet("SELECT * FROM Alias ORDER BY CommonName, AliasName, BirthYear")
        Dim strAlias As String
        Dim lngBirthYear As Integer
        Dim strCommonName As String
        Dim NewPerson As clsPerson
        Dim Person As clsPerson
        Dim Item As ListViewItem

        ' Redrawing is suspended while the rows are added and resumes at EndUpdate.
        listCommonNames.BeginUpdate()


        'Load data
        For Each r As DataRow In rsAlias.Rows
            strCommonName = r("CommonName").ToString
            strAlias = r("AliasName").ToString
            lngBirthYear = 0
            If Not IsDBNull(r("BirthYear")) Then lngBirthYear = CInt(r("BirthYear"))

            'Zu Person gehört auch das Geburtsdatum!
            If Not Persons.ContainsKey(strCommonName & "_" & CStr(lngBirthYear)) Then
                'Neue Person
                NewPerson = New clsPerson
                NewPerson.CommonName = strCommonName
                NewPerson.AliasNames.Add(strAlias)
                NewPerson.BirthYear = lngBirthYear
                Persons.Add(strCommonName & "_" & CStr(lngBirthYear), NewPerson)

                Item = listCommonNames.Items.Add(strCommonName)
                Item.SubItems.Add(CStr(lngBirthYear))
                Item.Tag = NewPerson
            Else
                Person = Persons.Item(strCommonName & "_" & CStr(lngBirthYear))
                Person.AliasNames.Add(strAlias)
            End If
        Next

        listCommonNames.Sort()

        listCommonNames.EndUpdate()

    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        'Write data to database

        'Delete all entries, then write new
        mDB.ExecuteSQL("DELETE FROM Alias")

        Dim item As ListViewItem
        Dim Person As clsPerson
        Dim strAlias As String

        ' The table was emptied first, so only persons still in the list are kept. A person with
        ' no aliases writes no row and is dropped.
        For Each item In listCommonNames.Items
            Person = CType(item.Tag, clsPerson)


            For Each strAlias In Person.AliasNames
                ' BirthYear 0 is written as 0 rather than NULL. Both values load back as 0.
                mDB.ExecuteSQL("INSERT INTO Alias(CommonName, AliasName, BirthYear) VALUES ('" & ReplaceApos(Person.CommonName) & "', '" & ReplaceApos(strAlias) & "', " & Person.BirthYear & ")")
            Next
        Next

        ' This happens only on OK, so Cancel leaves CrossLinks as it was.
        mDB.CrossLinks = Nothing

        Me.Close()
    End Sub

    ''' <summary>
    ''' Setting numBirthYear.Value raises ValueChanged if the value differs, which writes the year
    ''' to the focused person. The control's range must include every stored year, 0 included, or
    ''' the assignment throws.
    ''' </summary>
    Private Sub ShowPerson(ByVal Person As clsPerson)
        listAliasNames.Items.Clear()

        Dim strAlias As String
        For Each strAlias In Person.AliasNames
            listAliasNames.Items.Add(strAlias)
        Next

        numBirthYear.Value = Person.BirthYear

    End Sub


    Private Sub listCommonNames_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listCommonNames.ItemSelectionChanged
        ' Deselecting a row fires this event too. Only a newly selected row refreshes the detail
        ' view.
        If e.IsSelected Then
            ShowPerson(CType(e.Item.Tag, clsPerson))
        End If
    End Sub

    Private Sub btAddAlias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddAlias.Click
        ' The focused row is used, not necessarily the selected one.
        If listCommonNames.FocusedItem Is Nothing Then Exit Sub
        Dim Person As clsPerson = CType(listCommonNames.FocusedItem.Tag, clsPerson)


        Dim strNewAlias As String = mTools.InputText(GetString("Enter new alias name:"), GetString("New Alias Name"), "", Me)
        ' A Nothing result and an empty string both end without any change.
        If strNewAlias Is Nothing Then Exit Sub
        If strNewAlias = "" Then Exit Sub

        ' The check uses this person's birth year. The same alias is accepted again under another
        ' birth year.
        If Not CheckNameExists(strNewAlias, Person.BirthYear) Then
            Person.AliasNames.Add(strNewAlias)
            listAliasNames.Items.Add(strNewAlias)
        End If

    End Sub

    ''' <summary>
    ''' Returns True on the first case-insensitive match among persons with the given birth year,
    ''' whether common name or alias, and shows a message. For example, adding "anna" for 1950 when
    ''' "Anna" 1950 exists returns True. The person being edited is checked too.
    ''' </summary>
    Private Function CheckNameExists(ByVal NewName As String, ByVal BirthYear As Integer) As Boolean
        'Same name with same birth year must not be used
        Dim Item As ListViewItem
        Dim Person As clsPerson
        Dim strAlias As String

        NewName = NewName.ToLower

        'Abort if already used as common name
        For Each Item In listCommonNames.Items
            Person = CType(Item.Tag, clsPerson)
            If Person.BirthYear = BirthYear Then
                'Check also common name
                If Person.CommonName.ToLower = NewName Then
                    MsgBox(GetString("Name already used as common name!"))
                    Return True
                End If

                For Each strAlias In Person.AliasNames
                    If strAlias.ToLower = NewName Then
                        MsgBox(GetString("Name already used as alias name!"))
                        Return True
                    End If
                Next
            End If
        Next

        Return False

    End Function

    Private Sub btRemoveAlias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveAlias.Click
        If listCommonNames.FocusedItem Is Nothing Then Exit Sub
        If listAliasNames.SelectedItem Is Nothing Then Exit Sub

        Dim Person As clsPerson = CType(listCommonNames.FocusedItem.Tag, clsPerson)

        ' Remove takes out the first alias equal to the selected text.
        Person.AliasNames.Remove(CStr(listAliasNames.SelectedItem))
        listAliasNames.Items.Remove(listAliasNames.SelectedItem)

    End Sub

    Private Sub btDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDeleteAll.Click
        ' Only Yes clears the list, and No and Cancel do nothing. The database changes only on OK,
        ' which would then leave Alias empty.
        If MessageBox.Show(GetString("Delete all entries?"), GetString("Delete all"), MessageBoxButtons.YesNoCancel) = Windows.Forms.DialogResult.Yes Then
            listCommonNames.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Swaps the selected alias with the common name. For example, common "A" with aliases "B" and
    ''' "C" becomes common "B" with aliases "C" and "A" when "B" is chosen.
    ''' </summary>
    Private Sub btSetAliasAsCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetAliasAsCommon.Click
        If listCommonNames.FocusedItem Is Nothing Then Exit Sub
        If listAliasNames.SelectedItem Is Nothing Then Exit Sub

        Dim Person As clsPerson = CType(listCommonNames.FocusedItem.Tag, clsPerson)

        'Actually the object is the entry in the listview
        Person.CommonName = CType(listAliasNames.SelectedItem, String)

        Person.AliasNames.Remove(CStr(listAliasNames.SelectedItem))

        Person.AliasNames.Add(listCommonNames.FocusedItem.Text)
        listCommonNames.FocusedItem.Text = Person.CommonName

        ShowPerson(Person)

    End Sub

    Private Sub numBirthYear_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numBirthYear.ValueChanged
        If listCommonNames.FocusedItem Is Nothing Then Exit Sub

        Dim Person As clsPerson = CType(listCommonNames.FocusedItem.Tag, clsPerson)

        ' This also runs when ShowPerson sets the value, and it always targets the focused row.
        Person.BirthYear = CInt(numBirthYear.Value)
        ' SubItems(1) is the birth-year column added when each row is created.
        listCommonNames.FocusedItem.SubItems(1).Text = CStr(numBirthYear.Value)

    End Sub

    Private Sub btRemoveCommonName_Click(sender As System.Object, e As System.EventArgs) Handles btRemoveCommonName.Click
        If listCommonNames.FocusedItem Is Nothing Then Exit Sub

        ' After removal, focus may move to another row or become Nothing. If it moves, that person
        ' is shown.
        listCommonNames.Items.Remove(listCommonNames.FocusedItem)

        If listCommonNames.FocusedItem Is Nothing Then Exit Sub
        ShowPerson(CType(listCommonNames.FocusedItem.Tag, clsPerson))

    End Sub

    Private Sub btAddCommonName_Click(sender As System.Object, e As System.EventArgs) Handles btAddCommonName.Click


        Dim strNewName As String = mTools.InputText(GetString("Enter new common name:"), GetString("New Common Name"), "", Me)
        If strNewName Is Nothing Then Exit Sub
        If strNewName = "" Then Exit Sub

        ' A new person starts with birth year 0, so the duplicate check uses 0. Without aliases
        ' added later, OK writes no row for this person.
        If Not CheckNameExists(strNewName, 0) Then
            Dim NewPerson As New clsPerson
            NewPerson.CommonName = strNewName

            Dim Item As ListViewItem

            Item = listCommonNames.Items.Add(strNewName)
            Item.SubItems.Add(CStr(NewPerson.BirthYear))
            Item.Tag = NewPerson
            Item.EnsureVisible()
            ' Focusing and selecting the row fires ItemSelectionChanged. ShowPerson then displays
            ' the new person, so the next alias edits go to it.
            listCommonNames.FocusedItem = Item
            Item.Selected = True

        End If

    End Sub
End Class
