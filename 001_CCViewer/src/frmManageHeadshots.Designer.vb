<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManageHeadshots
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
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.comboFilterList = New System.Windows.Forms.ComboBox()
        Me.listFiles = New System.Windows.Forms.ListBox()
        Me.picHeadshotLeft = New System.Windows.Forms.PictureBox()
        Me.contextPicHeadshotLeft = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuMakePrimaryLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblImageDimLeft = New System.Windows.Forms.Label()
        Me.lblImageCount = New System.Windows.Forms.Label()
        Me.btRemoveDuplicates = New System.Windows.Forms.Button()
        Me.framePicCompare = New System.Windows.Forms.GroupBox()
        Me.btCopyWhereNone = New System.Windows.Forms.Button()
        Me.btReplaceImage = New System.Windows.Forms.Button()
        Me.btCopyImage = New System.Windows.Forms.Button()
        Me.lblImageDimRight = New System.Windows.Forms.Label()
        Me.picHeadshotRight = New System.Windows.Forms.PictureBox()
        Me.contextPicHeadshotRight = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuMakePrimary = New System.Windows.Forms.ToolStripMenuItem()
        Me.opManageHeadshots = New System.Windows.Forms.RadioButton()
        Me.opImportHeadshots = New System.Windows.Forms.RadioButton()
        Me.btBrowseImportFolder = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btUseCommonName = New System.Windows.Forms.Button()
        Me.cmnuEditHeadshotLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditHeadshotRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepRight = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuChangeEditorRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepLeft = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuChangeEditorLeft = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.picHeadshotLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextPicHeadshotLeft.SuspendLayout()
        Me.framePicCompare.SuspendLayout()
        CType(Me.picHeadshotRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextPicHeadshotRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'comboFilterList
        '
        Me.comboFilterList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFilterList.FormattingEnabled = True
        Me.comboFilterList.Items.AddRange(New Object() {"*", "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z"})
        Me.comboFilterList.Location = New System.Drawing.Point(8, 35)
        Me.comboFilterList.Name = "comboFilterList"
        Me.comboFilterList.Size = New System.Drawing.Size(56, 21)
        Me.comboFilterList.TabIndex = 0
        '
        'listFiles
        '
        Me.listFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listFiles.FormattingEnabled = True
        Me.listFiles.Location = New System.Drawing.Point(8, 62)
        Me.listFiles.Name = "listFiles"
        Me.listFiles.Size = New System.Drawing.Size(174, 342)
        Me.listFiles.Sorted = True
        Me.listFiles.TabIndex = 1
        '
        'picHeadshotLeft
        '
        Me.picHeadshotLeft.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHeadshotLeft.ContextMenuStrip = Me.contextPicHeadshotLeft
        Me.picHeadshotLeft.Location = New System.Drawing.Point(188, 88)
        Me.picHeadshotLeft.Name = "picHeadshotLeft"
        Me.picHeadshotLeft.Size = New System.Drawing.Size(217, 265)
        Me.picHeadshotLeft.TabIndex = 2
        Me.picHeadshotLeft.TabStop = False
        '
        'contextPicHeadshotLeft
        '
        Me.contextPicHeadshotLeft.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuMakePrimaryLeft, Me.cmnuEditHeadshotLeft, Me.sepLeft, Me.cmnuChangeEditorLeft})
        Me.contextPicHeadshotLeft.Name = "contextPicHeadshotLeft"
        Me.contextPicHeadshotLeft.Size = New System.Drawing.Size(213, 76)
        '
        'cmnuMakePrimaryLeft
        '
        Me.cmnuMakePrimaryLeft.Name = "cmnuMakePrimaryLeft"
        Me.cmnuMakePrimaryLeft.Size = New System.Drawing.Size(212, 22)
        Me.cmnuMakePrimaryLeft.Text = "Make primary"
        '
        'lblImageDimLeft
        '
        Me.lblImageDimLeft.AutoSize = True
        Me.lblImageDimLeft.Location = New System.Drawing.Point(190, 68)
        Me.lblImageDimLeft.Name = "lblImageDimLeft"
        Me.lblImageDimLeft.Size = New System.Drawing.Size(0, 13)
        Me.lblImageDimLeft.TabIndex = 3
        '
        'lblImageCount
        '
        Me.lblImageCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblImageCount.AutoSize = True
        Me.lblImageCount.Location = New System.Drawing.Point(5, 407)
        Me.lblImageCount.Name = "lblImageCount"
        Me.lblImageCount.Size = New System.Drawing.Size(41, 13)
        Me.lblImageCount.TabIndex = 4
        Me.lblImageCount.Text = "Images"
        '
        'btRemoveDuplicates
        '
        Me.btRemoveDuplicates.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btRemoveDuplicates.Location = New System.Drawing.Point(196, 383)
        Me.btRemoveDuplicates.Name = "btRemoveDuplicates"
        Me.btRemoveDuplicates.Size = New System.Drawing.Size(128, 23)
        Me.btRemoveDuplicates.TabIndex = 5
        Me.btRemoveDuplicates.Text = "Remove Duplicates"
        Me.btRemoveDuplicates.UseVisualStyleBackColor = True
        '
        'framePicCompare
        '
        Me.framePicCompare.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.framePicCompare.Controls.Add(Me.btCopyWhereNone)
        Me.framePicCompare.Controls.Add(Me.btReplaceImage)
        Me.framePicCompare.Controls.Add(Me.btCopyImage)
        Me.framePicCompare.Controls.Add(Me.lblImageDimRight)
        Me.framePicCompare.Controls.Add(Me.picHeadshotRight)
        Me.framePicCompare.Location = New System.Drawing.Point(434, 57)
        Me.framePicCompare.Name = "framePicCompare"
        Me.framePicCompare.Size = New System.Drawing.Size(361, 315)
        Me.framePicCompare.TabIndex = 6
        Me.framePicCompare.TabStop = False
        '
        'btCopyWhereNone
        '
        Me.btCopyWhereNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btCopyWhereNone.Location = New System.Drawing.Point(6, 250)
        Me.btCopyWhereNone.Name = "btCopyWhereNone"
        Me.btCopyWhereNone.Size = New System.Drawing.Size(114, 46)
        Me.btCopyWhereNone.TabIndex = 4
        Me.btCopyWhereNone.Text = "Copy Where None Exists"
        Me.btCopyWhereNone.UseVisualStyleBackColor = True
        '
        'btReplaceImage
        '
        Me.btReplaceImage.Location = New System.Drawing.Point(6, 89)
        Me.btReplaceImage.Name = "btReplaceImage"
        Me.btReplaceImage.Size = New System.Drawing.Size(114, 27)
        Me.btReplaceImage.TabIndex = 3
        Me.btReplaceImage.Text = "Replace >>"
        Me.btReplaceImage.UseVisualStyleBackColor = True
        '
        'btCopyImage
        '
        Me.btCopyImage.Location = New System.Drawing.Point(6, 51)
        Me.btCopyImage.Name = "btCopyImage"
        Me.btCopyImage.Size = New System.Drawing.Size(115, 29)
        Me.btCopyImage.TabIndex = 2
        Me.btCopyImage.Text = "Copy >>"
        Me.btCopyImage.UseVisualStyleBackColor = True
        '
        'lblImageDimRight
        '
        Me.lblImageDimRight.AutoSize = True
        Me.lblImageDimRight.Location = New System.Drawing.Point(140, 16)
        Me.lblImageDimRight.Name = "lblImageDimRight"
        Me.lblImageDimRight.Size = New System.Drawing.Size(0, 13)
        Me.lblImageDimRight.TabIndex = 1
        '
        'picHeadshotRight
        '
        Me.picHeadshotRight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHeadshotRight.ContextMenuStrip = Me.contextPicHeadshotRight
        Me.picHeadshotRight.Location = New System.Drawing.Point(127, 31)
        Me.picHeadshotRight.Name = "picHeadshotRight"
        Me.picHeadshotRight.Size = New System.Drawing.Size(224, 265)
        Me.picHeadshotRight.TabIndex = 0
        Me.picHeadshotRight.TabStop = False
        '
        'contextPicHeadshotRight
        '
        Me.contextPicHeadshotRight.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuMakePrimary, Me.cmnuEditHeadshotRight, Me.sepRight, Me.cmnuChangeEditorRight})
        Me.contextPicHeadshotRight.Name = "contextPicHeadshotRight"
        Me.contextPicHeadshotRight.Size = New System.Drawing.Size(213, 76)
        '
        'cmnuMakePrimary
        '
        Me.cmnuMakePrimary.Name = "cmnuMakePrimary"
        Me.cmnuMakePrimary.Size = New System.Drawing.Size(212, 22)
        Me.cmnuMakePrimary.Text = "Make primary"
        '
        'opManageHeadshots
        '
        Me.opManageHeadshots.AutoSize = True
        Me.opManageHeadshots.Checked = True
        Me.opManageHeadshots.Location = New System.Drawing.Point(13, 12)
        Me.opManageHeadshots.Name = "opManageHeadshots"
        Me.opManageHeadshots.Size = New System.Drawing.Size(150, 17)
        Me.opManageHeadshots.TabIndex = 7
        Me.opManageHeadshots.TabStop = True
        Me.opManageHeadshots.Text = "Manage Headshots Folder"
        Me.opManageHeadshots.UseVisualStyleBackColor = True
        '
        'opImportHeadshots
        '
        Me.opImportHeadshots.AutoSize = True
        Me.opImportHeadshots.Location = New System.Drawing.Point(234, 12)
        Me.opImportHeadshots.Name = "opImportHeadshots"
        Me.opImportHeadshots.Size = New System.Drawing.Size(108, 17)
        Me.opImportHeadshots.TabIndex = 8
        Me.opImportHeadshots.Text = "Import Headshots"
        Me.opImportHeadshots.UseVisualStyleBackColor = True
        '
        'btBrowseImportFolder
        '
        Me.btBrowseImportFolder.Location = New System.Drawing.Point(427, 11)
        Me.btBrowseImportFolder.Name = "btBrowseImportFolder"
        Me.btBrowseImportFolder.Size = New System.Drawing.Size(97, 23)
        Me.btBrowseImportFolder.TabIndex = 9
        Me.btBrowseImportFolder.Text = "Browse..."
        Me.btBrowseImportFolder.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btClose.Location = New System.Drawing.Point(698, 391)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(97, 23)
        Me.btClose.TabIndex = 10
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btUseCommonName
        '
        Me.btUseCommonName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btUseCommonName.Location = New System.Drawing.Point(342, 383)
        Me.btUseCommonName.Name = "btUseCommonName"
        Me.btUseCommonName.Size = New System.Drawing.Size(130, 23)
        Me.btUseCommonName.TabIndex = 11
        Me.btUseCommonName.Text = "Use Common Name"
        Me.btUseCommonName.UseVisualStyleBackColor = True
        '
        'cmnuEditHeadshotLeft
        '
        Me.cmnuEditHeadshotLeft.Name = "cmnuEditHeadshotLeft"
        Me.cmnuEditHeadshotLeft.Size = New System.Drawing.Size(212, 22)
        Me.cmnuEditHeadshotLeft.Text = "Edit Headshot"
        '
        'cmnuEditHeadshotRight
        '
        Me.cmnuEditHeadshotRight.Name = "cmnuEditHeadshotRight"
        Me.cmnuEditHeadshotRight.Size = New System.Drawing.Size(212, 22)
        Me.cmnuEditHeadshotRight.Text = "Edit Headshot"
        '
        'sepRight
        '
        Me.sepRight.Name = "sepRight"
        Me.sepRight.Size = New System.Drawing.Size(209, 6)
        '
        'cmnuChangeEditorRight
        '
        Me.cmnuChangeEditorRight.Name = "cmnuChangeEditorRight"
        Me.cmnuChangeEditorRight.Size = New System.Drawing.Size(212, 22)
        Me.cmnuChangeEditorRight.Text = "Change Headshot Editor..."
        '
        'sepLeft
        '
        Me.sepLeft.Name = "sepLeft"
        Me.sepLeft.Size = New System.Drawing.Size(209, 6)
        '
        'cmnuChangeEditorLeft
        '
        Me.cmnuChangeEditorLeft.Name = "cmnuChangeEditorLeft"
        Me.cmnuChangeEditorLeft.Size = New System.Drawing.Size(212, 22)
        Me.cmnuChangeEditorLeft.Text = "Change Headshot Editor..."
        '
        'frmManageHeadshots
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 426)
        Me.Controls.Add(Me.btUseCommonName)
        Me.Controls.Add(Me.btBrowseImportFolder)
        Me.Controls.Add(Me.opImportHeadshots)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.opManageHeadshots)
        Me.Controls.Add(Me.framePicCompare)
        Me.Controls.Add(Me.btRemoveDuplicates)
        Me.Controls.Add(Me.lblImageCount)
        Me.Controls.Add(Me.lblImageDimLeft)
        Me.Controls.Add(Me.picHeadshotLeft)
        Me.Controls.Add(Me.listFiles)
        Me.Controls.Add(Me.comboFilterList)
        Me.Name = "frmManageHeadshots"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Headshot Manager"
        CType(Me.picHeadshotLeft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextPicHeadshotLeft.ResumeLayout(False)
        Me.framePicCompare.ResumeLayout(False)
        Me.framePicCompare.PerformLayout()
        CType(Me.picHeadshotRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextPicHeadshotRight.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents comboFilterList As ComboBox
    Friend WithEvents listFiles As ListBox
    Friend WithEvents picHeadshotLeft As PictureBox
    Friend WithEvents lblImageDimLeft As Label
    Friend WithEvents lblImageCount As Label
    Friend WithEvents btRemoveDuplicates As Button
    Friend WithEvents framePicCompare As GroupBox
    Friend WithEvents lblImageDimRight As Label
    Friend WithEvents picHeadshotRight As PictureBox
    Friend WithEvents opManageHeadshots As RadioButton
    Friend WithEvents opImportHeadshots As RadioButton
    Friend WithEvents btBrowseImportFolder As Button
    Friend WithEvents btReplaceImage As Button
    Friend WithEvents btCopyImage As Button
    Friend WithEvents contextPicHeadshotRight As ContextMenuStrip
    Friend WithEvents cmnuMakePrimary As ToolStripMenuItem
    Friend WithEvents btClose As Button
    Friend WithEvents btUseCommonName As Button
    Friend WithEvents btCopyWhereNone As Button
    Friend WithEvents contextPicHeadshotLeft As ContextMenuStrip
    Friend WithEvents cmnuMakePrimaryLeft As ToolStripMenuItem
    Friend WithEvents cmnuEditHeadshotLeft As ToolStripMenuItem
    Friend WithEvents sepLeft As ToolStripSeparator
    Friend WithEvents cmnuChangeEditorLeft As ToolStripMenuItem
    Friend WithEvents cmnuEditHeadshotRight As ToolStripMenuItem
    Friend WithEvents sepRight As ToolStripSeparator
    Friend WithEvents cmnuChangeEditorRight As ToolStripMenuItem
End Class
