<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCrewMapping
    Inherits System.Windows.Forms.Form

    'Form-Überschreibungen bereinigen die Komponentenliste.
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
        Me.treeCrewMap = New System.Windows.Forms.TreeView()
        Me.contextTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAddCategory = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAddCrewRole = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRemoveEntry = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'treeCrewMap
        '
        Me.treeCrewMap.AllowDrop = True
        Me.treeCrewMap.ContextMenuStrip = Me.contextTree
        Me.treeCrewMap.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeCrewMap.LabelEdit = True
        Me.treeCrewMap.Location = New System.Drawing.Point(0, 0)
        Me.treeCrewMap.Name = "treeCrewMap"
        Me.treeCrewMap.ShowRootLines = False
        Me.treeCrewMap.Size = New System.Drawing.Size(316, 507)
        Me.treeCrewMap.TabIndex = 0
        '
        'contextTree
        '
        Me.contextTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAddCategory, Me.cmnuAddCrewRole, Me.cmnuRemoveEntry})
        Me.contextTree.Name = "contextTree"
        Me.contextTree.Size = New System.Drawing.Size(172, 70)
        '
        'cmnuAddCategory
        '
        Me.cmnuAddCategory.Name = "cmnuAddCategory"
        Me.cmnuAddCategory.Size = New System.Drawing.Size(171, 22)
        Me.cmnuAddCategory.Text = "Add Category..."
        '
        'cmnuAddCrewRole
        '
        Me.cmnuAddCrewRole.Name = "cmnuAddCrewRole"
        Me.cmnuAddCrewRole.Size = New System.Drawing.Size(171, 22)
        Me.cmnuAddCrewRole.Text = "Add Crew Role..."
        '
        'cmnuRemoveEntry
        '
        Me.cmnuRemoveEntry.Name = "cmnuRemoveEntry"
        Me.cmnuRemoveEntry.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.cmnuRemoveEntry.Size = New System.Drawing.Size(171, 22)
        Me.cmnuRemoveEntry.Text = "Remove Entry"
        '
        'frmEditCrewMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 507)
        Me.Controls.Add(Me.treeCrewMap)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmEditCrewMapping"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Crew Mapping"
        Me.contextTree.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents treeCrewMap As System.Windows.Forms.TreeView
    Friend WithEvents contextTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuAddCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddCrewRole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRemoveEntry As System.Windows.Forms.ToolStripMenuItem
End Class
