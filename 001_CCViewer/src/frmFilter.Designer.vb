<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTags = New System.Windows.Forms.Label()
        Me.treeTags = New System.Windows.Forms.TreeView()
        Me.radioAND = New System.Windows.Forms.RadioButton()
        Me.radioOR = New System.Windows.Forms.RadioButton()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTags
        '
        Me.lblTags.AutoSize = True
        Me.lblTags.Location = New System.Drawing.Point(9, 9)
        Me.lblTags.Name = "lblTags"
        Me.lblTags.Size = New System.Drawing.Size(143, 13)
        Me.lblTags.TabIndex = 0
        Me.lblTags.Text = "Show profiles with these tags"
        '
        'treeTags
        '
        Me.treeTags.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeTags.CheckBoxes = True
        Me.treeTags.HideSelection = False
        Me.treeTags.Location = New System.Drawing.Point(12, 28)
        Me.treeTags.Name = "treeTags"
        Me.treeTags.Size = New System.Drawing.Size(320, 300)
        Me.treeTags.TabIndex = 1
        '
        'radioAND
        '
        Me.radioAND.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radioAND.AutoSize = True
        Me.radioAND.Checked = True
        Me.radioAND.Location = New System.Drawing.Point(12, 336)
        Me.radioAND.Name = "radioAND"
        Me.radioAND.Size = New System.Drawing.Size(110, 17)
        Me.radioAND.TabIndex = 2
        Me.radioAND.TabStop = True
        Me.radioAND.Text = "All tags (AND)"
        Me.radioAND.UseVisualStyleBackColor = True
        '
        'radioOR
        '
        Me.radioOR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radioOR.AutoSize = True
        Me.radioOR.Location = New System.Drawing.Point(150, 336)
        Me.radioOR.Name = "radioOR"
        Me.radioOR.Size = New System.Drawing.Size(110, 17)
        Me.radioOR.TabIndex = 3
        Me.radioOR.Text = "Any tag (OR)"
        Me.radioOR.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.Location = New System.Drawing.Point(176, 364)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 4
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(257, 364)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 5
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'frmFilter
        '
        Me.AcceptButton = Me.btOK
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(344, 399)
        Me.Controls.Add(Me.lblTags)
        Me.Controls.Add(Me.treeTags)
        Me.Controls.Add(Me.radioAND)
        Me.Controls.Add(Me.radioOR)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter by Tags"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTags As System.Windows.Forms.Label
    Friend WithEvents treeTags As System.Windows.Forms.TreeView
    Friend WithEvents radioAND As System.Windows.Forms.RadioButton
    Friend WithEvents radioOR As System.Windows.Forms.RadioButton
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
End Class
