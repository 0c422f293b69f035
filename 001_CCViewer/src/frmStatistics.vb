' Builds and edits charts from three kinds of source: a saved SQL query, a script that fills the
' shared chart table, or a saved chart file shown in the tree. Selecting an entry creates or picks
' a clsChartItem and passes it to InitChartItem. InitChartItem loads the data into the chart's
' DataSource, lists the columns in both source combo boxes, then calls ShowChartItem and
' UpdateChart. mChartItem is the shared state: each edit handler copies one control's value into
' it and calls UpdateChart, which rebuilds the whole chart. The Shown handler has to run first,
' because it sets up the script engine, the chart type list, the query and script lists and the
' chart tree.
Imports System.IO
Imports System.Windows.Forms.DataVisualization.Charting
Imports CCViewerDb
Imports CCViewerUI
Imports System.Data
Imports System.IO.Path
Imports MSScriptControl

Public Class frmStatistics
    ''' <summary>
    ''' The chart currently shown and edited; Nothing until the user picks a query, script or saved
    ''' chart, which is why most handlers return early when it is Nothing.
    ''' </summary>
    Private mChartItem As clsChartItem
    ''' <summary>
    ''' Configured in frmStatistics_Shown; InitChartItem runs a chart item's script through it.
    ''' </summary>
    Private mScriptControl As New ScriptControlClass

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
    Private Sub frmStatistics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mDB.TranslateForm(Me, False)
    End Sub

    Private Sub chk3DView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk3DView.CheckedChanged
        If mChartItem Is Nothing Then Exit Sub
        mChartItem.Is3D = chk3DView.Checked
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub listSQLQueries_ItemSelectionChanged(ByVal sender As Object, _
                                                    ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) _
                                                    Handles listSQLQueries.ItemSelectionChanged
        ' The event also fires for the item losing selection, so only the newly selected item
        ' builds a chart.
        If e.IsSelected = False Then Exit Sub
        Dim SQLQuery As clsCCVSQLQuery
        SQLQuery = e.Item.Tag
        ' Each selection starts a new chart item, so edits made to the previous one are dropped
        ' unless it was saved.
        mChartItem = New clsChartItem
        mChartItem.SQLQuery = SQLQuery.Statement
        InitChartItem(mChartItem)
    End Sub

    ''' <summary>
    ''' Uses the SQL path when SQLQuery is non-empty, otherwise runs Script; on cancelled input or a
    ''' failing query or script it restores the cursor and returns, leaving the combo boxes empty
    ''' and the previous DataSource in place.
    ''' </summary>
    Private Sub InitChartItem(ByRef ChartItem As clsChartItem)
        Cursor = Cursors.WaitCursor
        comboSourceX.Items.Clear()
        comboSourceY.Items.Clear()
        ' Needed because the tree path passes a stored item directly instead of going through
        ' mChartItem.
        mChartItem = ChartItem
        If ChartItem.SQLQuery <> "" Then
            ' The rewritten statement is stored back into the item, so a later save keeps the
            ' converted form.
            Dim statement As String = ReplaceOldBoolInSQL(ChartItem.SQLQuery)
            ChartItem.SQLQuery = statement
            'Die Variablen im Statement müssen (sofern vorhanden) vorher vom Benutzer eingegeben werden
            Dim RetVal As Collection = UserInputSQLQuery(statement, Me)
            ' Nothing means the user cancelled the variable input, so no query is run.
            If RetVal Is Nothing Then Cursor = Cursors.Default : Exit Sub
            'RetVal (1) = Neues SQL-Statement, RetVal (2) = ArrayList der Variablen für die Tabelle

            statement = RetVal(1)
            Dim table As DataTable
            Try
                table = mDB.OpenRecordSet(statement)
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message)
                Exit Sub
            End Try
            chart.DataSource = table
            ' These are the values the user entered; UpdateChart substitutes them for %1, %2 and
            ' so on in the title and series names.
            ChartItem.Variables = RetVal(2)
        Else
            ' Cleared first so rows from an earlier script do not mix with this one; the script
            ' fills the table through the CCVDB object registered in Shown.
            mDB.ChartTable.Clear()
            Try
                mScriptControl.ExecuteStatement(ChartItem.Script)
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message)
                Exit Sub
            End Try
            chart.DataSource = mDB.ChartTable.GetDataTable
            ChartItem.Variables = mDB.ChartTable.GetVariables
        End If

        ' DataSource is typed Object, so Columns is resolved late-bound; both branches must leave
        ' a source whose Columns holds DataColumn items.
        For Each col As DataColumn In chart.DataSource.Columns
            comboSourceX.Items.Add(col.ColumnName)
            comboSourceY.Items.Add(col.ColumnName)
        Next col

        ' The explicit UpdateChart afterwards renders the chart even when no control value changed
        ' and so no handler fired.
        Me.ShowChartItem(ChartItem)
        Me.UpdateChart(ChartItem)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the chart area, title and every series from ChartItem on each call rather than
    ''' changing them in place; any failure is shown in labelError and leaves a single empty area
    ''' named ChartArea1.
    ''' </summary>
    Public Sub UpdateChart(ByRef ChartItem As clsChartItem)
        labelError.Text = ""
        Try
            chart.ChartAreas.Clear()
            chart.ChartAreas.Add("Chart1")
            chart.Titles.Clear()
            chart.Titles.Add(ReplaceVariablesInString(ChartItem.Title, ChartItem.Variables))

            chart.Series.Clear()
            chart.ChartAreas(0).Area3DStyle.Enable3D = ChartItem.Is3D
            If ChartItem.XAxisAllValues = True Then
                ' An interval of 1 puts a label at every X value, while 0 leaves the spacing to
                ' the chart control.
                chart.ChartAreas(0).AxisX.Interval = 1
            Else
                chart.ChartAreas(0).AxisX.Interval = 0
            End If

            For Each chartSeries As clsChartSeries In ChartItem.Series
                'Add series
                Dim currentSeries As Series = chart.Series.Add(ReplaceVariablesInString(chartSeries.Name, ChartItem.Variables))
                currentSeries.ChartType = chartSeries.ChartType
                ' A series is bound only when both the chart's X column and its own Y column are
                ' set; otherwise it is added empty.
                If ChartItem.SourceX <> "" And chartSeries.SourceY <> "" Then
                    currentSeries.XValueMember = ChartItem.SourceX
                    currentSeries.YValueMembers = chartSeries.SourceY
                End If
                currentSeries.IsValueShownAsLabel = chartSeries.LabelValue
            Next chartSeries

        Catch ex As InvalidOperationException
            ' Errors go to the label rather than a dialog, since this runs on every keystroke in
            ' the title and series name boxes.
            labelError.Text = ex.Message
            chart.ChartAreas.Clear()
            chart.ChartAreas.Add("ChartArea1")
        Catch ex As Exception
            labelError.Text = ex.Message
            chart.ChartAreas.Clear()
            chart.ChartAreas.Add("ChartArea1")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces %n with vars(n - 1), starting from %1; for example vars {"2020", "North"} turns
    ''' "Sales %1 in %2" into "Sales 2020 in North".
    ''' </summary>
    Private Function ReplaceVariablesInString(ByVal str As String, ByRef vars As List(Of String))
        For i = 0 To vars.Count - 1
            str = str.Replace("%" & i + 1, vars(i))
        Next
        Return str
    End Function

    ''' <summary>
    ''' Builds two root nodes: built-in charts from AppFolder, loaded with translation and shown
    ''' under translated names, and custom charts from DocFolder, loaded as saved. Each child node's
    ''' Tag holds its loaded clsChartItem for treeCharts_NodeMouseClick.
    ''' </summary>
    Public Sub UpdateTreeCharts()
        treeCharts.BeginUpdate()
        treeCharts.Nodes.Clear()

        'Build-In Charts
        Dim MainNode As TreeNode = treeCharts.Nodes.Add(GetString("Build-in"))
        If Directory.Exists(AppFolder & "Charts") Then
            For Each chartFile As String In Directory.GetFiles(AppFolder & "Charts", "*.ccv-c")
                Dim NodeQuery As TreeNode = MainNode.Nodes.Add(GetString(GetFileNameWithoutExtension(chartFile)))
                NodeQuery.Tag = LoadChart(chartFile, True)
                NodeQuery.ImageKey = "charts"
            Next chartFile
        End If

        'Custom Charts
        MainNode = treeCharts.Nodes.Add(GetString("Custom"))
        For Each chartFile As String In Directory.GetFiles(DocFolder & "Charts", "*.ccv-c")
            Dim NodeQuery As TreeNode = MainNode.Nodes.Add(GetFileNameWithoutExtension(chartFile))
            NodeQuery.Tag = LoadChart(chartFile, False)
            NodeQuery.ImageKey = "charts"
        Next chartFile
        treeCharts.ExpandAll()
        treeCharts.EndUpdate()

        ' Scrolls the tree back to its first root node after reloading.
        treeCharts.Nodes(0).EnsureVisible()
    End Sub

    ''' <summary>
    ''' Each assignment below can raise a change handler that writes the value back and calls
    ''' UpdateChart.
    ''' </summary>
    Public Sub ShowChartItem(ByRef ChartItem As clsChartItem)
        If mChartItem Is Nothing Then Exit Sub
        comboSourceX.Text = ChartItem.SourceX
        'Show options for first series
        If numSeries.Value > ChartItem.Series.Count Then
            ' Falls back to the first series when the current number is beyond the new item's
            ' count; for example, showing series 3 and switching to a two-series chart shows
            ' series 1.
            numSeries.Value = 1
        End If
        numSeries.Maximum = ChartItem.Series.Count
        ' The stored chart type doubles as the combo box index, so this relies on the combo
        ' listing the type names in the order of their values.
        comboChartType.SelectedIndex = ChartItem.Series(numSeries.Value - 1).ChartType
        comboSourceY.Text = ChartItem.Series(numSeries.Value - 1).SourceY
        textSeriesName.Text = ChartItem.Series(numSeries.Value - 1).Name
        chk3DView.Checked = ChartItem.Is3D
        textChartTitle.Text = ChartItem.Title
        chkLabelValue.Checked = ChartItem.Series(numSeries.Value - 1).LabelValue
        chkShowAllXValues.Checked = ChartItem.XAxisAllValues
    End Sub

    Private Sub comboChartType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboChartType.SelectedIndexChanged
        If mChartItem Is Nothing Then Exit Sub
        ' The selected index is stored as the series chart type, matching the way ShowChartItem
        ' reads it back.
        mChartItem.Series(numSeries.Value - 1).ChartType = comboChartType.SelectedIndex
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub textSeriesName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textSeriesName.TextChanged
        If mChartItem Is Nothing Then Exit Sub
        mChartItem.Series(numSeries.Value - 1).Name = textSeriesName.Text
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub comboSourceX_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSourceX.SelectedIndexChanged
        ' The X column belongs to the chart and is shared by all series.
        mChartItem.SourceX = comboSourceX.Text
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub comboSourceY_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSourceY.SelectedIndexChanged
        ' The Y column belongs only to the series selected in numSeries.
        mChartItem.Series(numSeries.Value - 1).SourceY = comboSourceY.Text
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub numSeries_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numSeries.ValueChanged
        ' Switching the series number reloads the series controls for that series.
        Me.ShowChartItem(mChartItem)
    End Sub

    Private Sub btAddSeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddSeries.Click
        If mChartItem Is Nothing Then Exit Sub
        ' Maximum is raised first so Value can move to the new series; with two series, the new
        ' one is named "Series 3" and becomes selected.
        numSeries.Maximum += 1
        mChartItem.Series.Add(New clsChartSeries(GetString("Series") & " " & numSeries.Maximum.ToString))
        ' Setting Value fires numSeries_ValueChanged, which shows the new series' settings.
        numSeries.Value = numSeries.Maximum
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub btSaveImageFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaveImageFile.Click
        If mChartItem Is Nothing Then Exit Sub
        Dim saveDialog As New SaveFileDialog
        saveDialog.Filter = GetString("PNG Image") & "|*.png|" & GetString("JPG Image") & "|*.jpg|" & GetString("BMP Image") & "|*.bmp"
        saveDialog.DefaultExt = ".png"
        saveDialog.OverwritePrompt = True
        If saveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Only these three extensions, in any letter case, produce a file.
            Select Case GetExtension(saveDialog.FileName).ToLower
                Case ".png"
                    chart.SaveImage(saveDialog.FileName, System.Drawing.Imaging.ImageFormat.Png)
                Case ".jpg"
                    chart.SaveImage(saveDialog.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                Case ".bmp"
                    chart.SaveImage(saveDialog.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
            End Select
        End If
    End Sub

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        If mChartItem Is Nothing Then Exit Sub
        ' Lists existing custom chart names so the user can pick one to overwrite or type a new
        ' name.
        Dim InputBox As New frmInputCombo(ComboBoxStyle.DropDown)
        For Each chartFile As String In Directory.GetFiles(DocFolder & "Charts", "*.ccv-c")
            InputBox.AddItem(GetFileNameWithoutExtension(chartFile))
        Next chartFile

        InputBox.Text = GetString("Name of chart")
        InputBox.LabelText = GetString("Enter name of chart...")
        If InputBox.ShowDialog = Windows.Forms.DialogResult.OK Then
            If InputBox.InputText = "" Then Exit Sub
            ' Characters not allowed in file names are removed, so the file name can differ from
            ' the text entered.
            Dim FilePath As String = DocFolder & "Charts\" & ReplaceInvalidFileCharacters(InputBox.InputText, "") & ".ccv-c"
            If File.Exists(FilePath) Then
                Dim Antwort As MsgBoxResult = MsgBox _
                            (GetString("Chart with this name already exists!") & vbNewLine & _
                             GetString("Overwrite?"), _
                             MsgBoxStyle.YesNoCancel, _
                             GetString("Chart already exists"))
                ' Only Yes overwrites; No and Cancel both leave the existing file untouched.
                If Antwort <> vbYes Then Exit Sub
            End If
            mChartItem.SaveToFile(FilePath)
            ' Reloads the tree so the saved chart appears under the custom node.
            Me.UpdateTreeCharts()
        End If
    End Sub

    Private Function LoadChart(ByVal FilePath As String, ByVal Translate As Boolean) As clsChartItem
        ' Translate is True only for the built-in charts, as passed by UpdateTreeCharts.
        LoadChart = New clsChartItem
        LoadChart.LoadFromFile(FilePath, Translate)
    End Function

    Private Sub treeCharts_NodeMouseClick(ByVal sender As System.Object, _
                                          ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) _
                                          Handles treeCharts.NodeMouseClick
        Dim node As TreeNode = e.Node
        ' Root nodes have no Tag, so clicking a group heading does nothing.
        If node.Tag Is Nothing Then Exit Sub
        ' The item stored in the Tag is passed on itself, so edits change the tree's copy until
        ' the tree is reloaded.
        Me.InitChartItem(node.Tag)
    End Sub

    Private Sub frmStatistics_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        mDB.TranslateForm(Me, False)

        'Init. ScriptControl
        mScriptControl.Language = "VBScript"
        ' Scripts reach mDB under the name CCVDB and write chart rows into its ChartTable, which
        ' InitChartItem reads back.
        mScriptControl.AddObject("CCVDB", mDB, True)
        ' A timeout of -1 removes the time limit on running scripts.
        mScriptControl.Timeout = -1

        'Add a empty series
        chart.Series.Clear()
        ' A placeholder series whose name tells the user how to begin.
        chart.Series.Add(GetString("Select a chart from the list on the right side"))

        'Combobox für Charttypen befüllen
        Dim seriesType As New Series 'Nur als Container für enumeration
        ' The Series instance only supplies the SeriesChartType type whose names fill the combo
        ' box.
        For Each item As String In [Enum].GetNames(seriesType.ChartType.GetType)
            comboChartType.Items.Add(item)
        Next item

        'ListSQL-Queries füllen
        Dim SQLQueries As clsCCVSQLQueries = mDB.GetSQLQueries
        For Each Query As clsCCVSQLQuery In SQLQueries
            ' Only statements containing "select ", in any letter case, are offered, since only
            ' they return rows to chart.
            If Query.Statement.ToLower.Contains("select ") = True Then
                Dim item As ListViewItem = listSQLQueries.Items.Add(Query.Name)
                item.Tag = Query
            End If
        Next Query

        'List Scripts
        Dim files() As String = Directory.GetFiles(DocFolder & "Scripts", "*.ccv-s")
        Dim scripts As New List(Of String) 'Name, script
        For Each scriptFile As String In files
            ' The whole file is read; scripts that mention ccvdb.charttable are listed, with their
            ' full text kept in the Tag and run later by InitChartItem.
            Dim header As String = File.ReadAllText(scriptFile)
            If header.ToLower.Contains("ccvdb.charttable") Then
                Dim item As ListViewItem = listScripts.Items.Add(Path.GetFileNameWithoutExtension(scriptFile))
                item.Tag = header
            End If
        Next scriptFile

        ' The tree is built last, after the script engine and lists are ready.
        UpdateTreeCharts()
    End Sub

    Private Sub textChartTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles textChartTitle.TextChanged
        If mChartItem Is Nothing Then Exit Sub
        mChartItem.Title = textChartTitle.Text
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub chkLabelValue_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLabelValue.CheckedChanged
        If mChartItem Is Nothing Then Exit Sub
        mChartItem.Series(numSeries.Value - 1).LabelValue = chkLabelValue.Checked
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub btRemoveSeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoveSeries.Click
        ' At least one series must always remain.
        If mChartItem Is Nothing OrElse mChartItem.Series.Count <= 1 Then Exit Sub
        Dim oldSeriesNumber As Integer = Me.numSeries.Value
        mChartItem.Series.RemoveAt(Me.numSeries.Value - 1)
        Me.ShowChartItem(mChartItem)
        ' ShowChartItem may have lowered Maximum, so the old number is kept only if still valid;
        ' removing series 2 of 3 stays on 2 (the former series 3), removing series 3 of 3 falls
        ' back to 1.
        If oldSeriesNumber <= Me.numSeries.Maximum Then Me.numSeries.Value = oldSeriesNumber
        Me.UpdateChart(mChartItem)
    End Sub

    Private Sub listScripts_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles listScripts.ItemSelectionChanged
        If e.IsSelected = False Then Exit Sub
        Dim script As String = e.Item.Tag
        mChartItem = New clsChartItem
        ' Only Script is set, so InitChartItem takes the script path as long as SQLQuery is empty.
        mChartItem.Script = script
        Me.InitChartItem(mChartItem)
    End Sub

    Private Sub chkShowAllXValues_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAllXValues.CheckedChanged
        If mChartItem Is Nothing Then Exit Sub
        ' Stored per chart; UpdateChart turns it into the X axis interval.
        mChartItem.XAxisAllValues = chkShowAllXValues.Checked
        Me.UpdateChart(mChartItem)
    End Sub
End Class
