<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHTMLExport
    Inherits System.Windows.Forms.Form

    'Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.lblExportPath = New System.Windows.Forms.Label()
        Me.textExportPath = New System.Windows.Forms.TextBox()
        Me.btBrowseExportPath = New System.Windows.Forms.Button()
        Me.btStart = New System.Windows.Forms.Button()
        Me.btExit = New System.Windows.Forms.Button()
        Me.btSaveSettings = New System.Windows.Forms.Button()
        Me.frameDefaultSkin = New System.Windows.Forms.GroupBox()
        Me.comboDefaultSkin = New System.Windows.Forms.ComboBox()
        Me.frameEpisodeSkin = New System.Windows.Forms.GroupBox()
        Me.comboEpisodeSkin = New System.Windows.Forms.ComboBox()
        Me.chkGenerateEpisodes = New System.Windows.Forms.CheckBox()
        Me.frameCoverScans = New System.Windows.Forms.GroupBox()
        Me.chkUseThumbNail = New System.Windows.Forms.CheckBox()
        Me.opUseLocalCoverScans = New System.Windows.Forms.RadioButton()
        Me.opUseMyProfilerScans = New System.Windows.Forms.RadioButton()
        Me.opCopyLocalCoverScans = New System.Windows.Forms.RadioButton()
        Me.frameGeneral = New System.Windows.Forms.GroupBox()
        Me.chkGenerateCrosslinks = New System.Windows.Forms.CheckBox()
        Me.frameCollectionList = New System.Windows.Forms.GroupBox()
        Me.opSortByCollectionNumber = New System.Windows.Forms.RadioButton()
        Me.chkOmitCollectionNumber = New System.Windows.Forms.CheckBox()
        Me.opSortByTitle = New System.Windows.Forms.RadioButton()
        Me.frameCollectionListCriteria = New System.Windows.Forms.GroupBox()
        Me.opUseMediaType = New System.Windows.Forms.RadioButton()
        Me.opUseCollectionType = New System.Windows.Forms.RadioButton()
        Me.frameFormatTitle = New System.Windows.Forms.GroupBox()
        Me.chkAppendEdition = New System.Windows.Forms.CheckBox()
        Me.chkUseCustomTitle = New System.Windows.Forms.CheckBox()
        Me.opUseOriginalTitle = New System.Windows.Forms.RadioButton()
        Me.opUseTitle = New System.Windows.Forms.RadioButton()
        Me.frameFilter = New System.Windows.Forms.GroupBox()
        Me.comboFilter = New System.Windows.Forms.ComboBox()
        Me.frameIncludeInExport = New System.Windows.Forms.GroupBox()
        Me.btDown = New System.Windows.Forms.Button()
        Me.btUp = New System.Windows.Forms.Button()
        Me.listCollectionTypes = New System.Windows.Forms.CheckedListBox()
        Me.frameMediaType = New System.Windows.Forms.GroupBox()
        Me.listMediaTypes = New System.Windows.Forms.ListView()
        Me.clnSkin = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.checkIncrementalUpdate = New System.Windows.Forms.CheckBox()
        Me.frameDefaultSkin.SuspendLayout()
        Me.frameEpisodeSkin.SuspendLayout()
        Me.frameCoverScans.SuspendLayout()
        Me.frameGeneral.SuspendLayout()
        Me.frameCollectionList.SuspendLayout()
        Me.frameCollectionListCriteria.SuspendLayout()
        Me.frameFormatTitle.SuspendLayout()
        Me.frameFilter.SuspendLayout()
        Me.frameIncludeInExport.SuspendLayout()
        Me.frameMediaType.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExportPath
        '
        Me.lblExportPath.AutoSize = True
        Me.lblExportPath.Location = New System.Drawing.Point(20, 9)
        Me.lblExportPath.Name = "lblExportPath"
        Me.lblExportPath.Size = New System.Drawing.Size(62, 13)
        Me.lblExportPath.TabIndex = 0
        Me.lblExportPath.Text = "Export Path"
        '
        'textExportPath
        '
        Me.textExportPath.Location = New System.Drawing.Point(24, 27)
        Me.textExportPath.Name = "textExportPath"
        Me.textExportPath.Size = New System.Drawing.Size(622, 20)
        Me.textExportPath.TabIndex = 1
        '
        'btBrowseExportPath
        '
        Me.btBrowseExportPath.Location = New System.Drawing.Point(660, 27)
        Me.btBrowseExportPath.Name = "btBrowseExportPath"
        Me.btBrowseExportPath.Size = New System.Drawing.Size(91, 20)
        Me.btBrowseExportPath.TabIndex = 2
        Me.btBrowseExportPath.Text = "Browse..."
        Me.btBrowseExportPath.UseVisualStyleBackColor = True
        '
        'btStart
        '
        Me.btStart.Location = New System.Drawing.Point(514, 454)
        Me.btStart.Name = "btStart"
        Me.btStart.Size = New System.Drawing.Size(111, 29)
        Me.btStart.TabIndex = 3
        Me.btStart.Text = "Start"
        Me.btStart.UseVisualStyleBackColor = True
        '
        'btExit
        '
        Me.btExit.Location = New System.Drawing.Point(646, 454)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(104, 29)
        Me.btExit.TabIndex = 4
        Me.btExit.Text = "Exit"
        Me.btExit.UseVisualStyleBackColor = True
        '
        'btSaveSettings
        '
        Me.btSaveSettings.Location = New System.Drawing.Point(362, 454)
        Me.btSaveSettings.Name = "btSaveSettings"
        Me.btSaveSettings.Size = New System.Drawing.Size(139, 29)
        Me.btSaveSettings.TabIndex = 5
        Me.btSaveSettings.Text = "Save Settings"
        Me.btSaveSettings.UseVisualStyleBackColor = True
        '
        'frameDefaultSkin
        '
        Me.frameDefaultSkin.Controls.Add(Me.comboDefaultSkin)
        Me.frameDefaultSkin.Location = New System.Drawing.Point(24, 69)
        Me.frameDefaultSkin.Name = "frameDefaultSkin"
        Me.frameDefaultSkin.Size = New System.Drawing.Size(193, 51)
        Me.frameDefaultSkin.TabIndex = 6
        Me.frameDefaultSkin.TabStop = False
        Me.frameDefaultSkin.Text = "Default Skin"
        '
        'comboDefaultSkin
        '
        Me.comboDefaultSkin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDefaultSkin.FormattingEnabled = True
        Me.comboDefaultSkin.Location = New System.Drawing.Point(6, 19)
        Me.comboDefaultSkin.Name = "comboDefaultSkin"
        Me.comboDefaultSkin.Size = New System.Drawing.Size(181, 21)
        Me.comboDefaultSkin.TabIndex = 0
        '
        'frameEpisodeSkin
        '
        Me.frameEpisodeSkin.Controls.Add(Me.comboEpisodeSkin)
        Me.frameEpisodeSkin.Controls.Add(Me.chkGenerateEpisodes)
        Me.frameEpisodeSkin.Location = New System.Drawing.Point(24, 131)
        Me.frameEpisodeSkin.Name = "frameEpisodeSkin"
        Me.frameEpisodeSkin.Size = New System.Drawing.Size(193, 87)
        Me.frameEpisodeSkin.TabIndex = 7
        Me.frameEpisodeSkin.TabStop = False
        Me.frameEpisodeSkin.Text = "Episode Skin"
        '
        'comboEpisodeSkin
        '
        Me.comboEpisodeSkin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboEpisodeSkin.Enabled = False
        Me.comboEpisodeSkin.FormattingEnabled = True
        Me.comboEpisodeSkin.Location = New System.Drawing.Point(6, 48)
        Me.comboEpisodeSkin.Name = "comboEpisodeSkin"
        Me.comboEpisodeSkin.Size = New System.Drawing.Size(180, 21)
        Me.comboEpisodeSkin.TabIndex = 1
        '
        'chkGenerateEpisodes
        '
        Me.chkGenerateEpisodes.AutoSize = True
        Me.chkGenerateEpisodes.Location = New System.Drawing.Point(13, 20)
        Me.chkGenerateEpisodes.Name = "chkGenerateEpisodes"
        Me.chkGenerateEpisodes.Size = New System.Drawing.Size(163, 17)
        Me.chkGenerateEpisodes.TabIndex = 0
        Me.chkGenerateEpisodes.Text = "Generate HTML for episodes"
        Me.chkGenerateEpisodes.UseVisualStyleBackColor = True
        '
        'frameCoverScans
        '
        Me.frameCoverScans.Controls.Add(Me.chkUseThumbNail)
        Me.frameCoverScans.Controls.Add(Me.opUseLocalCoverScans)
        Me.frameCoverScans.Controls.Add(Me.opUseMyProfilerScans)
        Me.frameCoverScans.Controls.Add(Me.opCopyLocalCoverScans)
        Me.frameCoverScans.Location = New System.Drawing.Point(24, 228)
        Me.frameCoverScans.Name = "frameCoverScans"
        Me.frameCoverScans.Size = New System.Drawing.Size(192, 150)
        Me.frameCoverScans.TabIndex = 8
        Me.frameCoverScans.TabStop = False
        Me.frameCoverScans.Text = "Cover Scans"
        '
        'chkUseThumbNail
        '
        Me.chkUseThumbNail.AutoSize = True
        Me.chkUseThumbNail.Location = New System.Drawing.Point(34, 46)
        Me.chkUseThumbNail.Name = "chkUseThumbNail"
        Me.chkUseThumbNail.Size = New System.Drawing.Size(97, 17)
        Me.chkUseThumbNail.TabIndex = 3
        Me.chkUseThumbNail.Text = "Use Thumbnail"
        Me.chkUseThumbNail.UseVisualStyleBackColor = True
        '
        'opUseLocalCoverScans
        '
        Me.opUseLocalCoverScans.Location = New System.Drawing.Point(10, 94)
        Me.opUseLocalCoverScans.Name = "opUseLocalCoverScans"
        Me.opUseLocalCoverScans.Size = New System.Drawing.Size(166, 48)
        Me.opUseLocalCoverScans.TabIndex = 2
        Me.opUseLocalCoverScans.Text = "Link local cover scans and headshots (for offline use only)"
        Me.opUseLocalCoverScans.UseVisualStyleBackColor = True
        '
        'opUseMyProfilerScans
        '
        Me.opUseMyProfilerScans.Location = New System.Drawing.Point(10, 61)
        Me.opUseMyProfilerScans.Name = "opUseMyProfilerScans"
        Me.opUseMyProfilerScans.Size = New System.Drawing.Size(166, 37)
        Me.opUseMyProfilerScans.TabIndex = 1
        Me.opUseMyProfilerScans.Text = "Use ""My Profiler"" cover scans from Invelos"
        Me.opUseMyProfilerScans.UseVisualStyleBackColor = True
        '
        'opCopyLocalCoverScans
        '
        Me.opCopyLocalCoverScans.AutoSize = True
        Me.opCopyLocalCoverScans.Checked = True
        Me.opCopyLocalCoverScans.Location = New System.Drawing.Point(10, 24)
        Me.opCopyLocalCoverScans.Name = "opCopyLocalCoverScans"
        Me.opCopyLocalCoverScans.Size = New System.Drawing.Size(135, 17)
        Me.opCopyLocalCoverScans.TabIndex = 0
        Me.opCopyLocalCoverScans.TabStop = True
        Me.opCopyLocalCoverScans.Text = "Copy local cover scans"
        Me.opCopyLocalCoverScans.UseVisualStyleBackColor = True
        '
        'frameGeneral
        '
        Me.frameGeneral.Controls.Add(Me.checkIncrementalUpdate)
        Me.frameGeneral.Controls.Add(Me.chkGenerateCrosslinks)
        Me.frameGeneral.Location = New System.Drawing.Point(23, 389)
        Me.frameGeneral.Name = "frameGeneral"
        Me.frameGeneral.Size = New System.Drawing.Size(193, 75)
        Me.frameGeneral.TabIndex = 9
        Me.frameGeneral.TabStop = False
        Me.frameGeneral.Text = "General"
        '
        'chkGenerateCrosslinks
        '
        Me.chkGenerateCrosslinks.AutoSize = True
        Me.chkGenerateCrosslinks.Location = New System.Drawing.Point(13, 22)
        Me.chkGenerateCrosslinks.Name = "chkGenerateCrosslinks"
        Me.chkGenerateCrosslinks.Size = New System.Drawing.Size(120, 17)
        Me.chkGenerateCrosslinks.TabIndex = 0
        Me.chkGenerateCrosslinks.Text = "Generate Crosslinks"
        Me.chkGenerateCrosslinks.UseVisualStyleBackColor = True
        '
        'frameCollectionList
        '
        Me.frameCollectionList.Controls.Add(Me.opSortByCollectionNumber)
        Me.frameCollectionList.Controls.Add(Me.chkOmitCollectionNumber)
        Me.frameCollectionList.Controls.Add(Me.opSortByTitle)
        Me.frameCollectionList.Location = New System.Drawing.Point(234, 69)
        Me.frameCollectionList.Name = "frameCollectionList"
        Me.frameCollectionList.Size = New System.Drawing.Size(266, 89)
        Me.frameCollectionList.TabIndex = 10
        Me.frameCollectionList.TabStop = False
        Me.frameCollectionList.Text = "Sort collection list by"
        '
        'opSortByCollectionNumber
        '
        Me.opSortByCollectionNumber.AutoSize = True
        Me.opSortByCollectionNumber.Location = New System.Drawing.Point(12, 62)
        Me.opSortByCollectionNumber.Name = "opSortByCollectionNumber"
        Me.opSortByCollectionNumber.Size = New System.Drawing.Size(111, 17)
        Me.opSortByCollectionNumber.TabIndex = 2
        Me.opSortByCollectionNumber.Text = "Collection Number"
        Me.opSortByCollectionNumber.UseVisualStyleBackColor = True
        '
        'chkOmitCollectionNumber
        '
        Me.chkOmitCollectionNumber.AutoSize = True
        Me.chkOmitCollectionNumber.Location = New System.Drawing.Point(123, 23)
        Me.chkOmitCollectionNumber.Name = "chkOmitCollectionNumber"
        Me.chkOmitCollectionNumber.Size = New System.Drawing.Size(136, 17)
        Me.chkOmitCollectionNumber.TabIndex = 1
        Me.chkOmitCollectionNumber.Text = "Omit Collection Number"
        Me.chkOmitCollectionNumber.UseVisualStyleBackColor = True
        '
        'opSortByTitle
        '
        Me.opSortByTitle.AutoSize = True
        Me.opSortByTitle.Checked = True
        Me.opSortByTitle.Location = New System.Drawing.Point(12, 22)
        Me.opSortByTitle.Name = "opSortByTitle"
        Me.opSortByTitle.Size = New System.Drawing.Size(67, 17)
        Me.opSortByTitle.TabIndex = 0
        Me.opSortByTitle.TabStop = True
        Me.opSortByTitle.Text = "Sort Title"
        Me.opSortByTitle.UseVisualStyleBackColor = True
        '
        'frameCollectionListCriteria
        '
        Me.frameCollectionListCriteria.Controls.Add(Me.opUseMediaType)
        Me.frameCollectionListCriteria.Controls.Add(Me.opUseCollectionType)
        Me.frameCollectionListCriteria.Location = New System.Drawing.Point(234, 169)
        Me.frameCollectionListCriteria.Name = "frameCollectionListCriteria"
        Me.frameCollectionListCriteria.Size = New System.Drawing.Size(265, 86)
        Me.frameCollectionListCriteria.TabIndex = 11
        Me.frameCollectionListCriteria.TabStop = False
        Me.frameCollectionListCriteria.Text = "Collection List Criteria"
        '
        'opUseMediaType
        '
        Me.opUseMediaType.AutoSize = True
        Me.opUseMediaType.Location = New System.Drawing.Point(10, 54)
        Me.opUseMediaType.Name = "opUseMediaType"
        Me.opUseMediaType.Size = New System.Drawing.Size(81, 17)
        Me.opUseMediaType.TabIndex = 1
        Me.opUseMediaType.TabStop = True
        Me.opUseMediaType.Text = "Media Type"
        Me.opUseMediaType.UseVisualStyleBackColor = True
        '
        'opUseCollectionType
        '
        Me.opUseCollectionType.AutoSize = True
        Me.opUseCollectionType.Checked = True
        Me.opUseCollectionType.Location = New System.Drawing.Point(10, 22)
        Me.opUseCollectionType.Name = "opUseCollectionType"
        Me.opUseCollectionType.Size = New System.Drawing.Size(139, 17)
        Me.opUseCollectionType.TabIndex = 0
        Me.opUseCollectionType.TabStop = True
        Me.opUseCollectionType.Text = "Collection Type (default)"
        Me.opUseCollectionType.UseVisualStyleBackColor = True
        '
        'frameFormatTitle
        '
        Me.frameFormatTitle.Controls.Add(Me.chkAppendEdition)
        Me.frameFormatTitle.Controls.Add(Me.chkUseCustomTitle)
        Me.frameFormatTitle.Controls.Add(Me.opUseOriginalTitle)
        Me.frameFormatTitle.Controls.Add(Me.opUseTitle)
        Me.frameFormatTitle.Location = New System.Drawing.Point(234, 268)
        Me.frameFormatTitle.Name = "frameFormatTitle"
        Me.frameFormatTitle.Size = New System.Drawing.Size(265, 119)
        Me.frameFormatTitle.TabIndex = 12
        Me.frameFormatTitle.TabStop = False
        Me.frameFormatTitle.Text = "Format Title"
        '
        'chkAppendEdition
        '
        Me.chkAppendEdition.AutoSize = True
        Me.chkAppendEdition.Location = New System.Drawing.Point(10, 93)
        Me.chkAppendEdition.Name = "chkAppendEdition"
        Me.chkAppendEdition.Size = New System.Drawing.Size(98, 17)
        Me.chkAppendEdition.TabIndex = 3
        Me.chkAppendEdition.Text = "Append Edition"
        Me.chkAppendEdition.UseVisualStyleBackColor = True
        '
        'chkUseCustomTitle
        '
        Me.chkUseCustomTitle.AutoSize = True
        Me.chkUseCustomTitle.Location = New System.Drawing.Point(10, 70)
        Me.chkUseCustomTitle.Name = "chkUseCustomTitle"
        Me.chkUseCustomTitle.Size = New System.Drawing.Size(106, 17)
        Me.chkUseCustomTitle.TabIndex = 2
        Me.chkUseCustomTitle.Text = "Use Custom Title"
        Me.chkUseCustomTitle.UseVisualStyleBackColor = True
        '
        'opUseOriginalTitle
        '
        Me.opUseOriginalTitle.AutoSize = True
        Me.opUseOriginalTitle.Location = New System.Drawing.Point(10, 42)
        Me.opUseOriginalTitle.Name = "opUseOriginalTitle"
        Me.opUseOriginalTitle.Size = New System.Drawing.Size(105, 17)
        Me.opUseOriginalTitle.TabIndex = 1
        Me.opUseOriginalTitle.TabStop = True
        Me.opUseOriginalTitle.Text = "Use Original Title"
        Me.opUseOriginalTitle.UseVisualStyleBackColor = True
        '
        'opUseTitle
        '
        Me.opUseTitle.AutoSize = True
        Me.opUseTitle.Location = New System.Drawing.Point(10, 19)
        Me.opUseTitle.Name = "opUseTitle"
        Me.opUseTitle.Size = New System.Drawing.Size(67, 17)
        Me.opUseTitle.TabIndex = 0
        Me.opUseTitle.TabStop = True
        Me.opUseTitle.Text = "Use Title"
        Me.opUseTitle.UseVisualStyleBackColor = True
        '
        'frameFilter
        '
        Me.frameFilter.Controls.Add(Me.comboFilter)
        Me.frameFilter.Location = New System.Drawing.Point(234, 393)
        Me.frameFilter.Name = "frameFilter"
        Me.frameFilter.Size = New System.Drawing.Size(264, 50)
        Me.frameFilter.TabIndex = 13
        Me.frameFilter.TabStop = False
        Me.frameFilter.Text = "Filter"
        '
        'comboFilter
        '
        Me.comboFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFilter.FormattingEnabled = True
        Me.comboFilter.Location = New System.Drawing.Point(15, 16)
        Me.comboFilter.Name = "comboFilter"
        Me.comboFilter.Size = New System.Drawing.Size(243, 21)
        Me.comboFilter.TabIndex = 0
        '
        'frameIncludeInExport
        '
        Me.frameIncludeInExport.Controls.Add(Me.btDown)
        Me.frameIncludeInExport.Controls.Add(Me.btUp)
        Me.frameIncludeInExport.Controls.Add(Me.listCollectionTypes)
        Me.frameIncludeInExport.Location = New System.Drawing.Point(514, 69)
        Me.frameIncludeInExport.Name = "frameIncludeInExport"
        Me.frameIncludeInExport.Size = New System.Drawing.Size(236, 186)
        Me.frameIncludeInExport.TabIndex = 14
        Me.frameIncludeInExport.TabStop = False
        Me.frameIncludeInExport.Text = "Include in Export"
        '
        'btDown
        '
        Me.btDown.Location = New System.Drawing.Point(176, 70)
        Me.btDown.Name = "btDown"
        Me.btDown.Size = New System.Drawing.Size(54, 23)
        Me.btDown.TabIndex = 3
        Me.btDown.Text = "Down"
        Me.btDown.UseVisualStyleBackColor = True
        '
        'btUp
        '
        Me.btUp.Location = New System.Drawing.Point(176, 41)
        Me.btUp.Name = "btUp"
        Me.btUp.Size = New System.Drawing.Size(54, 23)
        Me.btUp.TabIndex = 1
        Me.btUp.Text = "Up"
        Me.btUp.UseVisualStyleBackColor = True
        '
        'listCollectionTypes
        '
        Me.listCollectionTypes.FormattingEnabled = True
        Me.listCollectionTypes.Location = New System.Drawing.Point(12, 20)
        Me.listCollectionTypes.Name = "listCollectionTypes"
        Me.listCollectionTypes.Size = New System.Drawing.Size(158, 154)
        Me.listCollectionTypes.TabIndex = 0
        '
        'frameMediaType
        '
        Me.frameMediaType.Controls.Add(Me.listMediaTypes)
        Me.frameMediaType.Location = New System.Drawing.Point(514, 268)
        Me.frameMediaType.Name = "frameMediaType"
        Me.frameMediaType.Size = New System.Drawing.Size(235, 159)
        Me.frameMediaType.TabIndex = 15
        Me.frameMediaType.TabStop = False
        Me.frameMediaType.Text = "Media Types"
        '
        'listMediaTypes
        '
        Me.listMediaTypes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnSkin, Me.clnName})
        Me.listMediaTypes.FullRowSelect = True
        Me.listMediaTypes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listMediaTypes.Location = New System.Drawing.Point(10, 20)
        Me.listMediaTypes.Name = "listMediaTypes"
        Me.listMediaTypes.Size = New System.Drawing.Size(219, 123)
        Me.listMediaTypes.TabIndex = 0
        Me.listMediaTypes.UseCompatibleStateImageBehavior = False
        Me.listMediaTypes.View = System.Windows.Forms.View.Details
        '
        'clnSkin
        '
        Me.clnSkin.Text = "Skin"
        Me.clnSkin.Width = 94
        '
        'clnName
        '
        Me.clnName.Text = "Name"
        Me.clnName.Width = 113
        '
        'checkIncrementalUpdate
        '
        Me.checkIncrementalUpdate.AutoSize = True
        Me.checkIncrementalUpdate.Checked = True
        Me.checkIncrementalUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkIncrementalUpdate.Location = New System.Drawing.Point(13, 45)
        Me.checkIncrementalUpdate.Name = "checkIncrementalUpdate"
        Me.checkIncrementalUpdate.Size = New System.Drawing.Size(119, 17)
        Me.checkIncrementalUpdate.TabIndex = 1
        Me.checkIncrementalUpdate.Text = "Incremental Update"
        Me.checkIncrementalUpdate.UseVisualStyleBackColor = True
        '
        'frmHTMLExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(766, 495)
        Me.Controls.Add(Me.frameMediaType)
        Me.Controls.Add(Me.frameIncludeInExport)
        Me.Controls.Add(Me.frameFilter)
        Me.Controls.Add(Me.frameFormatTitle)
        Me.Controls.Add(Me.frameCollectionListCriteria)
        Me.Controls.Add(Me.frameCollectionList)
        Me.Controls.Add(Me.frameGeneral)
        Me.Controls.Add(Me.frameCoverScans)
        Me.Controls.Add(Me.frameEpisodeSkin)
        Me.Controls.Add(Me.frameDefaultSkin)
        Me.Controls.Add(Me.btSaveSettings)
        Me.Controls.Add(Me.btExit)
        Me.Controls.Add(Me.btStart)
        Me.Controls.Add(Me.btBrowseExportPath)
        Me.Controls.Add(Me.textExportPath)
        Me.Controls.Add(Me.lblExportPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmHTMLExport"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "HTML Export"
        Me.frameDefaultSkin.ResumeLayout(False)
        Me.frameEpisodeSkin.ResumeLayout(False)
        Me.frameEpisodeSkin.PerformLayout()
        Me.frameCoverScans.ResumeLayout(False)
        Me.frameCoverScans.PerformLayout()
        Me.frameGeneral.ResumeLayout(False)
        Me.frameGeneral.PerformLayout()
        Me.frameCollectionList.ResumeLayout(False)
        Me.frameCollectionList.PerformLayout()
        Me.frameCollectionListCriteria.ResumeLayout(False)
        Me.frameCollectionListCriteria.PerformLayout()
        Me.frameFormatTitle.ResumeLayout(False)
        Me.frameFormatTitle.PerformLayout()
        Me.frameFilter.ResumeLayout(False)
        Me.frameIncludeInExport.ResumeLayout(False)
        Me.frameMediaType.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblExportPath As System.Windows.Forms.Label
    Friend WithEvents textExportPath As System.Windows.Forms.TextBox
    Friend WithEvents btBrowseExportPath As System.Windows.Forms.Button
    Friend WithEvents btStart As System.Windows.Forms.Button
    Friend WithEvents btExit As System.Windows.Forms.Button
    Friend WithEvents btSaveSettings As System.Windows.Forms.Button
    Friend WithEvents frameDefaultSkin As System.Windows.Forms.GroupBox
    Friend WithEvents comboDefaultSkin As System.Windows.Forms.ComboBox
    Friend WithEvents frameEpisodeSkin As System.Windows.Forms.GroupBox
    Friend WithEvents comboEpisodeSkin As System.Windows.Forms.ComboBox
    Friend WithEvents chkGenerateEpisodes As System.Windows.Forms.CheckBox
    Friend WithEvents frameCoverScans As System.Windows.Forms.GroupBox
    Friend WithEvents opUseMyProfilerScans As System.Windows.Forms.RadioButton
    Friend WithEvents opCopyLocalCoverScans As System.Windows.Forms.RadioButton
    Friend WithEvents opUseLocalCoverScans As System.Windows.Forms.RadioButton
    Friend WithEvents frameGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents chkGenerateCrosslinks As System.Windows.Forms.CheckBox
    Friend WithEvents frameCollectionList As System.Windows.Forms.GroupBox
    Friend WithEvents opSortByCollectionNumber As System.Windows.Forms.RadioButton
    Friend WithEvents chkOmitCollectionNumber As System.Windows.Forms.CheckBox
    Friend WithEvents opSortByTitle As System.Windows.Forms.RadioButton
    Friend WithEvents frameCollectionListCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents opUseMediaType As System.Windows.Forms.RadioButton
    Friend WithEvents opUseCollectionType As System.Windows.Forms.RadioButton
    Friend WithEvents frameFormatTitle As System.Windows.Forms.GroupBox
    Friend WithEvents chkAppendEdition As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseCustomTitle As System.Windows.Forms.CheckBox
    Friend WithEvents opUseOriginalTitle As System.Windows.Forms.RadioButton
    Friend WithEvents opUseTitle As System.Windows.Forms.RadioButton
    Friend WithEvents frameFilter As System.Windows.Forms.GroupBox
    Friend WithEvents comboFilter As System.Windows.Forms.ComboBox
    Friend WithEvents frameIncludeInExport As System.Windows.Forms.GroupBox
    Friend WithEvents btDown As System.Windows.Forms.Button
    Friend WithEvents btUp As System.Windows.Forms.Button
    Friend WithEvents listCollectionTypes As System.Windows.Forms.CheckedListBox
    Friend WithEvents frameMediaType As System.Windows.Forms.GroupBox
    Friend WithEvents listMediaTypes As System.Windows.Forms.ListView
    Friend WithEvents clnSkin As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkUseThumbNail As System.Windows.Forms.CheckBox
    Friend WithEvents checkIncrementalUpdate As System.Windows.Forms.CheckBox
End Class
