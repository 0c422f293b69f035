<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatistics
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatistics))
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.chart = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.listSQLQueries = New System.Windows.Forms.ListView()
        Me.clnSQLQueries = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.frameSeries = New System.Windows.Forms.GroupBox()
        Me.btRemoveSeries = New System.Windows.Forms.Button()
        Me.chkLabelValue = New System.Windows.Forms.CheckBox()
        Me.btAddSeries = New System.Windows.Forms.Button()
        Me.numSeries = New System.Windows.Forms.NumericUpDown()
        Me.comboSourceY = New System.Windows.Forms.ComboBox()
        Me.labelY = New System.Windows.Forms.Label()
        Me.textSeriesName = New System.Windows.Forms.TextBox()
        Me.labelSeriesName = New System.Windows.Forms.Label()
        Me.labelChartType = New System.Windows.Forms.Label()
        Me.comboChartType = New System.Windows.Forms.ComboBox()
        Me.frameChartValues = New System.Windows.Forms.GroupBox()
        Me.textChartTitle = New System.Windows.Forms.TextBox()
        Me.lblChartTitle = New System.Windows.Forms.Label()
        Me.comboSourceX = New System.Windows.Forms.ComboBox()
        Me.labelX = New System.Windows.Forms.Label()
        Me.chk3DView = New System.Windows.Forms.CheckBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.labelError = New System.Windows.Forms.Label()
        Me.btSaveImageFile = New System.Windows.Forms.Button()
        Me.btSave = New System.Windows.Forms.Button()
        Me.tabChartsMain = New System.Windows.Forms.TabControl()
        Me.tabCharts = New System.Windows.Forms.TabPage()
        Me.treeCharts = New System.Windows.Forms.TreeView()
        Me.tabSQLQueries = New System.Windows.Forms.TabPage()
        Me.tabScripts = New System.Windows.Forms.TabPage()
        Me.listScripts = New System.Windows.Forms.ListView()
        Me.clnScripts = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imagesCharts = New System.Windows.Forms.ImageList(Me.components)
        Me.chkShowAllXValues = New System.Windows.Forms.CheckBox()
        CType(Me.chart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameSeries.SuspendLayout()
        CType(Me.numSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameChartValues.SuspendLayout()
        Me.tabChartsMain.SuspendLayout()
        Me.tabCharts.SuspendLayout()
        Me.tabSQLQueries.SuspendLayout()
        Me.tabScripts.SuspendLayout()
        Me.SuspendLayout()
        '
        'chart
        '
        Me.chart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        ChartArea1.AxisX.LabelAutoFitStyle = CType(((((((System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.IncreaseFont Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.DecreaseFont) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.StaggeredLabels) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.LabelsAngleStep30) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.LabelsAngleStep45) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.LabelsAngleStep90) _
            Or System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles.WordWrap), System.Windows.Forms.DataVisualization.Charting.LabelAutoFitStyles)
        ChartArea1.Name = "ChartArea1"
        Me.chart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.chart.Legends.Add(Legend1)
        Me.chart.Location = New System.Drawing.Point(9, 12)
        Me.chart.Name = "chart"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Series2.ChartArea = "ChartArea1"
        Series2.Legend = "Legend1"
        Series2.Name = "Series2"
        Me.chart.Series.Add(Series1)
        Me.chart.Series.Add(Series2)
        Me.chart.Size = New System.Drawing.Size(594, 520)
        Me.chart.SuppressExceptions = True
        Me.chart.TabIndex = 0
        Me.chart.Text = "Chart1"
        '
        'listSQLQueries
        '
        Me.listSQLQueries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnSQLQueries})
        Me.listSQLQueries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listSQLQueries.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listSQLQueries.Location = New System.Drawing.Point(3, 3)
        Me.listSQLQueries.Name = "listSQLQueries"
        Me.listSQLQueries.Size = New System.Drawing.Size(252, 168)
        Me.listSQLQueries.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listSQLQueries.TabIndex = 1
        Me.listSQLQueries.UseCompatibleStateImageBehavior = False
        Me.listSQLQueries.View = System.Windows.Forms.View.Details
        '
        'clnSQLQueries
        '
        Me.clnSQLQueries.Text = "Create new chart based on SQL queries"
        Me.clnSQLQueries.Width = 216
        '
        'frameSeries
        '
        Me.frameSeries.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameSeries.Controls.Add(Me.btRemoveSeries)
        Me.frameSeries.Controls.Add(Me.chkLabelValue)
        Me.frameSeries.Controls.Add(Me.btAddSeries)
        Me.frameSeries.Controls.Add(Me.numSeries)
        Me.frameSeries.Controls.Add(Me.comboSourceY)
        Me.frameSeries.Controls.Add(Me.labelY)
        Me.frameSeries.Controls.Add(Me.textSeriesName)
        Me.frameSeries.Controls.Add(Me.labelSeriesName)
        Me.frameSeries.Controls.Add(Me.labelChartType)
        Me.frameSeries.Controls.Add(Me.comboChartType)
        Me.frameSeries.Location = New System.Drawing.Point(614, 365)
        Me.frameSeries.Name = "frameSeries"
        Me.frameSeries.Size = New System.Drawing.Size(266, 167)
        Me.frameSeries.TabIndex = 2
        Me.frameSeries.TabStop = False
        Me.frameSeries.Text = "Series"
        '
        'btRemoveSeries
        '
        Me.btRemoveSeries.Location = New System.Drawing.Point(32, 16)
        Me.btRemoveSeries.Name = "btRemoveSeries"
        Me.btRemoveSeries.Size = New System.Drawing.Size(21, 18)
        Me.btRemoveSeries.TabIndex = 7
        Me.btRemoveSeries.Text = "-"
        Me.btRemoveSeries.UseVisualStyleBackColor = True
        '
        'chkLabelValue
        '
        Me.chkLabelValue.AutoSize = True
        Me.chkLabelValue.Location = New System.Drawing.Point(16, 110)
        Me.chkLabelValue.Name = "chkLabelValue"
        Me.chkLabelValue.Size = New System.Drawing.Size(121, 17)
        Me.chkLabelValue.TabIndex = 6
        Me.chkLabelValue.Text = "Show value as label"
        Me.chkLabelValue.UseVisualStyleBackColor = True
        '
        'btAddSeries
        '
        Me.btAddSeries.Location = New System.Drawing.Point(6, 16)
        Me.btAddSeries.Name = "btAddSeries"
        Me.btAddSeries.Size = New System.Drawing.Size(23, 18)
        Me.btAddSeries.TabIndex = 5
        Me.btAddSeries.Text = "+"
        Me.btAddSeries.UseVisualStyleBackColor = True
        '
        'numSeries
        '
        Me.numSeries.Location = New System.Drawing.Point(6, 40)
        Me.numSeries.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSeries.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSeries.Name = "numSeries"
        Me.numSeries.Size = New System.Drawing.Size(49, 20)
        Me.numSeries.TabIndex = 4
        Me.numSeries.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'comboSourceY
        '
        Me.comboSourceY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSourceY.FormattingEnabled = True
        Me.comboSourceY.Location = New System.Drawing.Point(35, 134)
        Me.comboSourceY.Name = "comboSourceY"
        Me.comboSourceY.Size = New System.Drawing.Size(213, 21)
        Me.comboSourceY.TabIndex = 3
        '
        'labelY
        '
        Me.labelY.AutoSize = True
        Me.labelY.Location = New System.Drawing.Point(15, 137)
        Me.labelY.Name = "labelY"
        Me.labelY.Size = New System.Drawing.Size(14, 13)
        Me.labelY.TabIndex = 1
        Me.labelY.Text = "Y"
        '
        'textSeriesName
        '
        Me.textSeriesName.Location = New System.Drawing.Point(6, 80)
        Me.textSeriesName.Name = "textSeriesName"
        Me.textSeriesName.Size = New System.Drawing.Size(242, 20)
        Me.textSeriesName.TabIndex = 3
        '
        'labelSeriesName
        '
        Me.labelSeriesName.AutoSize = True
        Me.labelSeriesName.Location = New System.Drawing.Point(6, 64)
        Me.labelSeriesName.Name = "labelSeriesName"
        Me.labelSeriesName.Size = New System.Drawing.Size(35, 13)
        Me.labelSeriesName.TabIndex = 2
        Me.labelSeriesName.Text = "Name"
        '
        'labelChartType
        '
        Me.labelChartType.AutoSize = True
        Me.labelChartType.Location = New System.Drawing.Point(58, 16)
        Me.labelChartType.Name = "labelChartType"
        Me.labelChartType.Size = New System.Drawing.Size(59, 13)
        Me.labelChartType.TabIndex = 1
        Me.labelChartType.Text = "Chart Type"
        '
        'comboChartType
        '
        Me.comboChartType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboChartType.FormattingEnabled = True
        Me.comboChartType.Location = New System.Drawing.Point(61, 35)
        Me.comboChartType.Name = "comboChartType"
        Me.comboChartType.Size = New System.Drawing.Size(187, 21)
        Me.comboChartType.TabIndex = 0
        '
        'frameChartValues
        '
        Me.frameChartValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameChartValues.Controls.Add(Me.chkShowAllXValues)
        Me.frameChartValues.Controls.Add(Me.textChartTitle)
        Me.frameChartValues.Controls.Add(Me.lblChartTitle)
        Me.frameChartValues.Controls.Add(Me.comboSourceX)
        Me.frameChartValues.Controls.Add(Me.labelX)
        Me.frameChartValues.Location = New System.Drawing.Point(614, 244)
        Me.frameChartValues.Name = "frameChartValues"
        Me.frameChartValues.Size = New System.Drawing.Size(266, 113)
        Me.frameChartValues.TabIndex = 3
        Me.frameChartValues.TabStop = False
        Me.frameChartValues.Text = "Chart Values"
        '
        'textChartTitle
        '
        Me.textChartTitle.Location = New System.Drawing.Point(39, 20)
        Me.textChartTitle.Name = "textChartTitle"
        Me.textChartTitle.Size = New System.Drawing.Size(208, 20)
        Me.textChartTitle.TabIndex = 4
        '
        'lblChartTitle
        '
        Me.lblChartTitle.AutoSize = True
        Me.lblChartTitle.Location = New System.Drawing.Point(6, 23)
        Me.lblChartTitle.Name = "lblChartTitle"
        Me.lblChartTitle.Size = New System.Drawing.Size(27, 13)
        Me.lblChartTitle.TabIndex = 3
        Me.lblChartTitle.Text = "Title"
        '
        'comboSourceX
        '
        Me.comboSourceX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSourceX.FormattingEnabled = True
        Me.comboSourceX.Location = New System.Drawing.Point(33, 56)
        Me.comboSourceX.Name = "comboSourceX"
        Me.comboSourceX.Size = New System.Drawing.Size(215, 21)
        Me.comboSourceX.TabIndex = 2
        '
        'labelX
        '
        Me.labelX.AutoSize = True
        Me.labelX.Location = New System.Drawing.Point(13, 62)
        Me.labelX.Name = "labelX"
        Me.labelX.Size = New System.Drawing.Size(14, 13)
        Me.labelX.TabIndex = 0
        Me.labelX.Text = "X"
        '
        'chk3DView
        '
        Me.chk3DView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk3DView.AutoSize = True
        Me.chk3DView.Location = New System.Drawing.Point(614, 12)
        Me.chk3DView.Name = "chk3DView"
        Me.chk3DView.Size = New System.Drawing.Size(66, 17)
        Me.chk3DView.TabIndex = 4
        Me.chk3DView.Text = "3D View"
        Me.chk3DView.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.Location = New System.Drawing.Point(812, 538)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(68, 29)
        Me.btClose.TabIndex = 5
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'labelError
        '
        Me.labelError.AutoSize = True
        Me.labelError.ForeColor = System.Drawing.Color.Red
        Me.labelError.Location = New System.Drawing.Point(12, 483)
        Me.labelError.Name = "labelError"
        Me.labelError.Size = New System.Drawing.Size(0, 13)
        Me.labelError.TabIndex = 6
        '
        'btSaveImageFile
        '
        Me.btSaveImageFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSaveImageFile.Location = New System.Drawing.Point(614, 539)
        Me.btSaveImageFile.Name = "btSaveImageFile"
        Me.btSaveImageFile.Size = New System.Drawing.Size(112, 28)
        Me.btSaveImageFile.TabIndex = 7
        Me.btSaveImageFile.Text = "Save as image..."
        Me.btSaveImageFile.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSave.Location = New System.Drawing.Point(732, 538)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(74, 29)
        Me.btSave.TabIndex = 8
        Me.btSave.Text = "Save..."
        Me.btSave.UseVisualStyleBackColor = True
        '
        'tabChartsMain
        '
        Me.tabChartsMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabChartsMain.Controls.Add(Me.tabCharts)
        Me.tabChartsMain.Controls.Add(Me.tabSQLQueries)
        Me.tabChartsMain.Controls.Add(Me.tabScripts)
        Me.tabChartsMain.Location = New System.Drawing.Point(614, 35)
        Me.tabChartsMain.Name = "tabChartsMain"
        Me.tabChartsMain.SelectedIndex = 0
        Me.tabChartsMain.Size = New System.Drawing.Size(266, 203)
        Me.tabChartsMain.TabIndex = 10
        '
        'tabCharts
        '
        Me.tabCharts.Controls.Add(Me.treeCharts)
        Me.tabCharts.Location = New System.Drawing.Point(4, 22)
        Me.tabCharts.Name = "tabCharts"
        Me.tabCharts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCharts.Size = New System.Drawing.Size(258, 177)
        Me.tabCharts.TabIndex = 0
        Me.tabCharts.Text = "Charts"
        Me.tabCharts.UseVisualStyleBackColor = True
        '
        'treeCharts
        '
        Me.treeCharts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeCharts.Location = New System.Drawing.Point(3, 3)
        Me.treeCharts.Name = "treeCharts"
        Me.treeCharts.ShowPlusMinus = False
        Me.treeCharts.ShowRootLines = False
        Me.treeCharts.Size = New System.Drawing.Size(252, 171)
        Me.treeCharts.TabIndex = 0
        '
        'tabSQLQueries
        '
        Me.tabSQLQueries.Controls.Add(Me.listSQLQueries)
        Me.tabSQLQueries.Location = New System.Drawing.Point(4, 22)
        Me.tabSQLQueries.Name = "tabSQLQueries"
        Me.tabSQLQueries.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSQLQueries.Size = New System.Drawing.Size(258, 174)
        Me.tabSQLQueries.TabIndex = 1
        Me.tabSQLQueries.Text = "SQL Queries"
        Me.tabSQLQueries.UseVisualStyleBackColor = True
        '
        'tabScripts
        '
        Me.tabScripts.Controls.Add(Me.listScripts)
        Me.tabScripts.Location = New System.Drawing.Point(4, 22)
        Me.tabScripts.Name = "tabScripts"
        Me.tabScripts.Padding = New System.Windows.Forms.Padding(3)
        Me.tabScripts.Size = New System.Drawing.Size(258, 174)
        Me.tabScripts.TabIndex = 2
        Me.tabScripts.Text = "Scripts"
        Me.tabScripts.UseVisualStyleBackColor = True
        '
        'listScripts
        '
        Me.listScripts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnScripts})
        Me.listScripts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listScripts.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listScripts.Location = New System.Drawing.Point(3, 3)
        Me.listScripts.Name = "listScripts"
        Me.listScripts.Size = New System.Drawing.Size(252, 168)
        Me.listScripts.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listScripts.TabIndex = 2
        Me.listScripts.UseCompatibleStateImageBehavior = False
        Me.listScripts.View = System.Windows.Forms.View.Details
        '
        'clnScripts
        '
        Me.clnScripts.Text = "Create new chart based on scripts"
        Me.clnScripts.Width = 216
        '
        'imagesCharts
        '
        Me.imagesCharts.ImageStream = CType(resources.GetObject("imagesCharts.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesCharts.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesCharts.Images.SetKeyName(0, "charts")
        '
        'chkShowAllXValues
        '
        Me.chkShowAllXValues.AutoSize = True
        Me.chkShowAllXValues.Location = New System.Drawing.Point(16, 90)
        Me.chkShowAllXValues.Name = "chkShowAllXValues"
        Me.chkShowAllXValues.Size = New System.Drawing.Size(100, 17)
        Me.chkShowAllXValues.TabIndex = 5
        Me.chkShowAllXValues.Text = "Show all values"
        Me.chkShowAllXValues.UseVisualStyleBackColor = True
        '
        'frmStatistics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 579)
        Me.Controls.Add(Me.tabChartsMain)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btSaveImageFile)
        Me.Controls.Add(Me.labelError)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.chk3DView)
        Me.Controls.Add(Me.frameChartValues)
        Me.Controls.Add(Me.frameSeries)
        Me.Controls.Add(Me.chart)
        Me.Name = "frmStatistics"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Charts"
        CType(Me.chart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameSeries.ResumeLayout(False)
        Me.frameSeries.PerformLayout()
        CType(Me.numSeries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameChartValues.ResumeLayout(False)
        Me.frameChartValues.PerformLayout()
        Me.tabChartsMain.ResumeLayout(False)
        Me.tabCharts.ResumeLayout(False)
        Me.tabSQLQueries.ResumeLayout(False)
        Me.tabScripts.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents listSQLQueries As System.Windows.Forms.ListView
    Friend WithEvents clnSQLQueries As System.Windows.Forms.ColumnHeader
    Friend WithEvents frameSeries As System.Windows.Forms.GroupBox
    Friend WithEvents comboChartType As System.Windows.Forms.ComboBox
    Friend WithEvents frameChartValues As System.Windows.Forms.GroupBox
    Friend WithEvents labelY As System.Windows.Forms.Label
    Friend WithEvents labelX As System.Windows.Forms.Label
    Friend WithEvents chk3DView As System.Windows.Forms.CheckBox
    Friend WithEvents textSeriesName As System.Windows.Forms.TextBox
    Friend WithEvents labelSeriesName As System.Windows.Forms.Label
    Friend WithEvents labelChartType As System.Windows.Forms.Label
    Friend WithEvents comboSourceY As System.Windows.Forms.ComboBox
    Friend WithEvents comboSourceX As System.Windows.Forms.ComboBox
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents labelError As System.Windows.Forms.Label
    Friend WithEvents numSeries As System.Windows.Forms.NumericUpDown
    Friend WithEvents btAddSeries As System.Windows.Forms.Button
    Friend WithEvents btSaveImageFile As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents tabChartsMain As System.Windows.Forms.TabControl
    Friend WithEvents tabCharts As System.Windows.Forms.TabPage
    Friend WithEvents tabSQLQueries As System.Windows.Forms.TabPage
    Friend WithEvents treeCharts As System.Windows.Forms.TreeView
    Friend WithEvents textChartTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblChartTitle As System.Windows.Forms.Label
    Friend WithEvents chkLabelValue As System.Windows.Forms.CheckBox
    Friend WithEvents btRemoveSeries As System.Windows.Forms.Button
    Friend WithEvents imagesCharts As System.Windows.Forms.ImageList
    Friend WithEvents tabScripts As System.Windows.Forms.TabPage
    Friend WithEvents listScripts As System.Windows.Forms.ListView
    Friend WithEvents clnScripts As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkShowAllXValues As System.Windows.Forms.CheckBox

End Class
