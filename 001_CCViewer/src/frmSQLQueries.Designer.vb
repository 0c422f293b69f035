<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSQLQueries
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
        Me.btSendQuery = New System.Windows.Forms.Button()
        Me.btSaveQuery = New System.Windows.Forms.Button()
        Me.btListTables = New System.Windows.Forms.Button()
        Me.labelError = New System.Windows.Forms.Label()
        Me.listQueryResult = New System.Windows.Forms.ListView()
        Me.contextListResult = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopyListToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.listSQLQueries = New System.Windows.Forms.ListView()
        Me.clnSQLQueries = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextListQueries = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuDeleteQuery = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRenameSQLQuery = New System.Windows.Forms.ToolStripMenuItem()
        Me.btCharts = New System.Windows.Forms.Button()
        Me.textSQL = New System.Windows.Forms.RichTextBox()
        Me.chkIsFilter = New System.Windows.Forms.CheckBox()
        Me.contextListResult.SuspendLayout()
        Me.contextListQueries.SuspendLayout()
        Me.SuspendLayout()
        '
        'btSendQuery
        '
        Me.btSendQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSendQuery.Location = New System.Drawing.Point(350, 7)
        Me.btSendQuery.Name = "btSendQuery"
        Me.btSendQuery.Size = New System.Drawing.Size(136, 37)
        Me.btSendQuery.TabIndex = 1
        Me.btSendQuery.Text = "Send Query"
        Me.btSendQuery.UseVisualStyleBackColor = True
        '
        'btSaveQuery
        '
        Me.btSaveQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSaveQuery.Location = New System.Drawing.Point(351, 50)
        Me.btSaveQuery.Name = "btSaveQuery"
        Me.btSaveQuery.Size = New System.Drawing.Size(135, 36)
        Me.btSaveQuery.TabIndex = 2
        Me.btSaveQuery.Text = "Save Query"
        Me.btSaveQuery.UseVisualStyleBackColor = True
        '
        'btListTables
        '
        Me.btListTables.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btListTables.Location = New System.Drawing.Point(351, 92)
        Me.btListTables.Name = "btListTables"
        Me.btListTables.Size = New System.Drawing.Size(135, 40)
        Me.btListTables.TabIndex = 3
        Me.btListTables.Text = "List Database Tables"
        Me.btListTables.UseVisualStyleBackColor = True
        '
        'labelError
        '
        Me.labelError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.labelError.Location = New System.Drawing.Point(705, 10)
        Me.labelError.Name = "labelError"
        Me.labelError.Size = New System.Drawing.Size(197, 220)
        Me.labelError.TabIndex = 5
        Me.labelError.Text = "Usage:"
        '
        'listQueryResult
        '
        Me.listQueryResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listQueryResult.ContextMenuStrip = Me.contextListResult
        Me.listQueryResult.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listQueryResult.FullRowSelect = True
        Me.listQueryResult.GridLines = True
        Me.listQueryResult.HideSelection = False
        Me.listQueryResult.Location = New System.Drawing.Point(11, 242)
        Me.listQueryResult.MultiSelect = False
        Me.listQueryResult.Name = "listQueryResult"
        Me.listQueryResult.ShowItemToolTips = True
        Me.listQueryResult.Size = New System.Drawing.Size(890, 296)
        Me.listQueryResult.TabIndex = 6
        Me.listQueryResult.UseCompatibleStateImageBehavior = False
        Me.listQueryResult.View = System.Windows.Forms.View.Details
        '
        'contextListResult
        '
        Me.contextListResult.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyListToClipboard})
        Me.contextListResult.Name = "contextListResult"
        Me.contextListResult.Size = New System.Drawing.Size(170, 26)
        '
        'mnuCopyListToClipboard
        '
        Me.mnuCopyListToClipboard.Name = "mnuCopyListToClipboard"
        Me.mnuCopyListToClipboard.Size = New System.Drawing.Size(169, 22)
        Me.mnuCopyListToClipboard.Text = "Copy to clipboard"
        '
        'listSQLQueries
        '
        Me.listSQLQueries.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listSQLQueries.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnSQLQueries})
        Me.listSQLQueries.ContextMenuStrip = Me.contextListQueries
        Me.listSQLQueries.FullRowSelect = True
        Me.listSQLQueries.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listSQLQueries.HideSelection = False
        Me.listSQLQueries.Location = New System.Drawing.Point(497, 7)
        Me.listSQLQueries.Name = "listSQLQueries"
        Me.listSQLQueries.Size = New System.Drawing.Size(197, 224)
        Me.listSQLQueries.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listSQLQueries.TabIndex = 7
        Me.listSQLQueries.UseCompatibleStateImageBehavior = False
        Me.listSQLQueries.View = System.Windows.Forms.View.Details
        '
        'clnSQLQueries
        '
        Me.clnSQLQueries.Text = "Available SQL Queries"
        Me.clnSQLQueries.Width = 190
        '
        'contextListQueries
        '
        Me.contextListQueries.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuDeleteQuery, Me.cmnuRenameSQLQuery})
        Me.contextListQueries.Name = "contextListQueries"
        Me.contextListQueries.Size = New System.Drawing.Size(186, 48)
        '
        'cmnuDeleteQuery
        '
        Me.cmnuDeleteQuery.Name = "cmnuDeleteQuery"
        Me.cmnuDeleteQuery.Size = New System.Drawing.Size(185, 22)
        Me.cmnuDeleteQuery.Text = "Delete SQL Query"
        '
        'cmnuRenameSQLQuery
        '
        Me.cmnuRenameSQLQuery.Name = "cmnuRenameSQLQuery"
        Me.cmnuRenameSQLQuery.Size = New System.Drawing.Size(185, 22)
        Me.cmnuRenameSQLQuery.Text = "Rename SQL Query..."
        '
        'btCharts
        '
        Me.btCharts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCharts.Location = New System.Drawing.Point(351, 138)
        Me.btCharts.Name = "btCharts"
        Me.btCharts.Size = New System.Drawing.Size(134, 34)
        Me.btCharts.TabIndex = 8
        Me.btCharts.Text = "Charts"
        Me.btCharts.UseVisualStyleBackColor = True
        '
        'textSQL
        '
        Me.textSQL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textSQL.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textSQL.Location = New System.Drawing.Point(11, 4)
        Me.textSQL.Name = "textSQL"
        Me.textSQL.Size = New System.Drawing.Size(328, 226)
        Me.textSQL.TabIndex = 9
        Me.textSQL.Text = ""
        '
        'chkIsFilter
        '
        Me.chkIsFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsFilter.AutoSize = True
        Me.chkIsFilter.Location = New System.Drawing.Point(351, 178)
        Me.chkIsFilter.Name = "chkIsFilter"
        Me.chkIsFilter.Size = New System.Drawing.Size(81, 17)
        Me.chkIsFilter.TabIndex = 10
        Me.chkIsFilter.Text = "Use as filter"
        Me.chkIsFilter.UseVisualStyleBackColor = True
        '
        'frmSQLQueries
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(916, 550)
        Me.Controls.Add(Me.textSQL)
        Me.Controls.Add(Me.btCharts)
        Me.Controls.Add(Me.listSQLQueries)
        Me.Controls.Add(Me.listQueryResult)
        Me.Controls.Add(Me.labelError)
        Me.Controls.Add(Me.btListTables)
        Me.Controls.Add(Me.btSaveQuery)
        Me.Controls.Add(Me.btSendQuery)
        Me.Controls.Add(Me.chkIsFilter)
        Me.KeyPreview = True
        Me.Name = "frmSQLQueries"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SQL Queries"
        Me.contextListResult.ResumeLayout(False)
        Me.contextListQueries.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btSendQuery As System.Windows.Forms.Button
    Friend WithEvents btSaveQuery As System.Windows.Forms.Button
    Friend WithEvents btListTables As System.Windows.Forms.Button
    Friend WithEvents labelError As System.Windows.Forms.Label
    Friend WithEvents listQueryResult As System.Windows.Forms.ListView
    Friend WithEvents listSQLQueries As System.Windows.Forms.ListView
    Friend WithEvents clnSQLQueries As System.Windows.Forms.ColumnHeader
    Friend WithEvents btCharts As System.Windows.Forms.Button
    Friend WithEvents contextListResult As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopyListToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents textSQL As System.Windows.Forms.RichTextBox
    Friend WithEvents chkIsFilter As System.Windows.Forms.CheckBox
    Friend WithEvents contextListQueries As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuDeleteQuery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRenameSQLQuery As System.Windows.Forms.ToolStripMenuItem
End Class
