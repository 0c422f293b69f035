<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCrosslinks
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
        Me.listCommonNames = New System.Windows.Forms.ListView()
        Me.clnCommonName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnBirthYear = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.listAliasNames = New System.Windows.Forms.ListBox()
        Me.lblAliasNames = New System.Windows.Forms.Label()
        Me.btAddAlias = New System.Windows.Forms.Button()
        Me.btRemoveAlias = New System.Windows.Forms.Button()
        Me.btDeleteAll = New System.Windows.Forms.Button()
        Me.btSetAliasAsCommon = New System.Windows.Forms.Button()
        Me.numBirthYear = New System.Windows.Forms.NumericUpDown()
        Me.lblBirthYear = New System.Windows.Forms.Label()
        Me.btAddCommonName = New System.Windows.Forms.Button()
        Me.btRemoveCommonName = New System.Windows.Forms.Button()
        CType(Me.numBirthYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'listCommonNames
        '
        Me.listCommonNames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listCommonNames.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnCommonName, Me.clnBirthYear})
        Me.listCommonNames.FullRowSelect = True
        Me.listCommonNames.GridLines = True
        Me.listCommonNames.HideSelection = False
        Me.listCommonNames.Location = New System.Drawing.Point(5, 3)
        Me.listCommonNames.MultiSelect = False
        Me.listCommonNames.Name = "listCommonNames"
        Me.listCommonNames.Size = New System.Drawing.Size(306, 474)
        Me.listCommonNames.TabIndex = 0
        Me.listCommonNames.UseCompatibleStateImageBehavior = False
        Me.listCommonNames.View = System.Windows.Forms.View.Details
        '
        'clnCommonName
        '
        Me.clnCommonName.Text = "Common Name"
        Me.clnCommonName.Width = 231
        '
        'clnBirthYear
        '
        Me.clnBirthYear.Text = "BirthYear"
        Me.clnBirthYear.Width = 68
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(501, 450)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(101, 27)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(379, 450)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(99, 27)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'listAliasNames
        '
        Me.listAliasNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.listAliasNames.FormattingEnabled = True
        Me.listAliasNames.Location = New System.Drawing.Point(323, 22)
        Me.listAliasNames.Name = "listAliasNames"
        Me.listAliasNames.Size = New System.Drawing.Size(279, 238)
        Me.listAliasNames.Sorted = True
        Me.listAliasNames.TabIndex = 3
        '
        'lblAliasNames
        '
        Me.lblAliasNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAliasNames.AutoSize = True
        Me.lblAliasNames.Location = New System.Drawing.Point(320, 3)
        Me.lblAliasNames.Name = "lblAliasNames"
        Me.lblAliasNames.Size = New System.Drawing.Size(65, 13)
        Me.lblAliasNames.TabIndex = 4
        Me.lblAliasNames.Text = "Alias Names"
        '
        'btAddAlias
        '
        Me.btAddAlias.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAddAlias.Location = New System.Drawing.Point(323, 266)
        Me.btAddAlias.Name = "btAddAlias"
        Me.btAddAlias.Size = New System.Drawing.Size(124, 32)
        Me.btAddAlias.TabIndex = 5
        Me.btAddAlias.Text = "Add Alias"
        Me.btAddAlias.UseVisualStyleBackColor = True
        '
        'btRemoveAlias
        '
        Me.btRemoveAlias.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btRemoveAlias.Location = New System.Drawing.Point(453, 267)
        Me.btRemoveAlias.Name = "btRemoveAlias"
        Me.btRemoveAlias.Size = New System.Drawing.Size(149, 30)
        Me.btRemoveAlias.TabIndex = 6
        Me.btRemoveAlias.Text = "Remove Alias"
        Me.btRemoveAlias.UseVisualStyleBackColor = True
        '
        'btDeleteAll
        '
        Me.btDeleteAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDeleteAll.Location = New System.Drawing.Point(473, 356)
        Me.btDeleteAll.Name = "btDeleteAll"
        Me.btDeleteAll.Size = New System.Drawing.Size(128, 28)
        Me.btDeleteAll.TabIndex = 7
        Me.btDeleteAll.Text = "Delete All Entries"
        Me.btDeleteAll.UseVisualStyleBackColor = True
        '
        'btSetAliasAsCommon
        '
        Me.btSetAliasAsCommon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSetAliasAsCommon.Location = New System.Drawing.Point(323, 310)
        Me.btSetAliasAsCommon.Name = "btSetAliasAsCommon"
        Me.btSetAliasAsCommon.Size = New System.Drawing.Size(277, 28)
        Me.btSetAliasAsCommon.TabIndex = 8
        Me.btSetAliasAsCommon.Text = "Set Alias Name as Common Name"
        Me.btSetAliasAsCommon.UseVisualStyleBackColor = True
        '
        'numBirthYear
        '
        Me.numBirthYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.numBirthYear.Location = New System.Drawing.Point(394, 356)
        Me.numBirthYear.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.numBirthYear.Name = "numBirthYear"
        Me.numBirthYear.Size = New System.Drawing.Size(73, 20)
        Me.numBirthYear.TabIndex = 9
        '
        'lblBirthYear
        '
        Me.lblBirthYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBirthYear.AutoSize = True
        Me.lblBirthYear.Location = New System.Drawing.Point(320, 358)
        Me.lblBirthYear.Name = "lblBirthYear"
        Me.lblBirthYear.Size = New System.Drawing.Size(53, 13)
        Me.lblBirthYear.TabIndex = 10
        Me.lblBirthYear.Text = "Birth Year"
        '
        'btAddCommonName
        '
        Me.btAddCommonName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAddCommonName.Location = New System.Drawing.Point(323, 398)
        Me.btAddCommonName.Name = "btAddCommonName"
        Me.btAddCommonName.Size = New System.Drawing.Size(123, 31)
        Me.btAddCommonName.TabIndex = 11
        Me.btAddCommonName.Text = "Add Common Name"
        Me.btAddCommonName.UseVisualStyleBackColor = True
        '
        'btRemoveCommonName
        '
        Me.btRemoveCommonName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btRemoveCommonName.Location = New System.Drawing.Point(452, 398)
        Me.btRemoveCommonName.Name = "btRemoveCommonName"
        Me.btRemoveCommonName.Size = New System.Drawing.Size(147, 31)
        Me.btRemoveCommonName.TabIndex = 12
        Me.btRemoveCommonName.Text = "Remove Common Name"
        Me.btRemoveCommonName.UseVisualStyleBackColor = True
        '
        'frmEditCrosslinks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 489)
        Me.Controls.Add(Me.btRemoveCommonName)
        Me.Controls.Add(Me.btAddCommonName)
        Me.Controls.Add(Me.lblBirthYear)
        Me.Controls.Add(Me.numBirthYear)
        Me.Controls.Add(Me.btSetAliasAsCommon)
        Me.Controls.Add(Me.btDeleteAll)
        Me.Controls.Add(Me.btRemoveAlias)
        Me.Controls.Add(Me.btAddAlias)
        Me.Controls.Add(Me.lblAliasNames)
        Me.Controls.Add(Me.listAliasNames)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.listCommonNames)
        Me.Name = "frmEditCrosslinks"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Edit Crosslinks"
        CType(Me.numBirthYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents listCommonNames As System.Windows.Forms.ListView
    Friend WithEvents clnCommonName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnBirthYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents listAliasNames As System.Windows.Forms.ListBox
    Friend WithEvents lblAliasNames As System.Windows.Forms.Label
    Friend WithEvents btAddAlias As System.Windows.Forms.Button
    Friend WithEvents btRemoveAlias As System.Windows.Forms.Button
    Friend WithEvents btDeleteAll As System.Windows.Forms.Button
    Friend WithEvents btSetAliasAsCommon As System.Windows.Forms.Button
    Friend WithEvents numBirthYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblBirthYear As System.Windows.Forms.Label
    Friend WithEvents btAddCommonName As System.Windows.Forms.Button
    Friend WithEvents btRemoveCommonName As System.Windows.Forms.Button
End Class
