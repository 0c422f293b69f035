<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.frameIncludeInOwned = New System.Windows.Forms.GroupBox()
        Me.listIncludeInOwned = New System.Windows.Forms.ListView()
        Me.clnIncludes = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.framePathSettings = New System.Windows.Forms.GroupBox()
        Me.btBrowseGalleryPath = New System.Windows.Forms.Button()
        Me.textGalleryPath = New System.Windows.Forms.TextBox()
        Me.labelGalleryPath = New System.Windows.Forms.Label()
        Me.btBrowseHeadshotPath = New System.Windows.Forms.Button()
        Me.lblHeadshotPath = New System.Windows.Forms.Label()
        Me.textHeadshotPath = New System.Windows.Forms.TextBox()
        Me.btBrowseCoverPath = New System.Windows.Forms.Button()
        Me.textCoverPath = New System.Windows.Forms.TextBox()
        Me.lblCoverPath = New System.Windows.Forms.Label()
        Me.frameGeneral = New System.Windows.Forms.GroupBox()
        Me.chkShowCollectionCount = New System.Windows.Forms.CheckBox()
        Me.chkIncludeCoversInExport = New System.Windows.Forms.CheckBox()
        Me.chkUseProfilerCollectionTypes = New System.Windows.Forms.CheckBox()
        Me.chkUseLastNameFirst = New System.Windows.Forms.CheckBox()
        Me.chkIncludeAwardsInProfilerExport = New System.Windows.Forms.CheckBox()
        Me.chkIncludeAdditionalInfosInProfilerExport = New System.Windows.Forms.CheckBox()
        Me.chkAutoExpandBoxsets = New System.Windows.Forms.CheckBox()
        Me.chkShowMediaTypeIcon = New System.Windows.Forms.CheckBox()
        Me.frameLoanSettings = New System.Windows.Forms.GroupBox()
        Me.chkLoanDueOnStartup = New System.Windows.Forms.CheckBox()
        Me.numLoanPeriod = New System.Windows.Forms.NumericUpDown()
        Me.lblLoanPeriod = New System.Windows.Forms.Label()
        Me.frameSearchSettings = New System.Windows.Forms.GroupBox()
        Me.chkIncludeBYinAwardsSearch = New System.Windows.Forms.CheckBox()
        Me.chkOnlyIncludeAssignedEpisodes = New System.Windows.Forms.CheckBox()
        Me.chkIncludeTVData = New System.Windows.Forms.CheckBox()
        Me.chkIncludeMovieData = New System.Windows.Forms.CheckBox()
        Me.frameFontSettings = New System.Windows.Forms.GroupBox()
        Me.btResetFont = New System.Windows.Forms.Button()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.numFontSize = New System.Windows.Forms.NumericUpDown()
        Me.comboFont = New System.Windows.Forms.ComboBox()
        Me.frameDisplayCurrency = New System.Windows.Forms.GroupBox()
        Me.comboDisplayCurrency = New System.Windows.Forms.ComboBox()
        Me.checkIncludeEpisodesInProfilerExport = New System.Windows.Forms.CheckBox()
        Me.frameIncludeInOwned.SuspendLayout()
        Me.framePathSettings.SuspendLayout()
        Me.frameGeneral.SuspendLayout()
        Me.frameLoanSettings.SuspendLayout()
        CType(Me.numLoanPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameSearchSettings.SuspendLayout()
        Me.frameFontSettings.SuspendLayout()
        CType(Me.numFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameDisplayCurrency.SuspendLayout()
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(358, 602)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 0
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(439, 602)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'frameIncludeInOwned
        '
        Me.frameIncludeInOwned.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameIncludeInOwned.Controls.Add(Me.listIncludeInOwned)
        Me.frameIncludeInOwned.Location = New System.Drawing.Point(319, 183)
        Me.frameIncludeInOwned.Name = "frameIncludeInOwned"
        Me.frameIncludeInOwned.Size = New System.Drawing.Size(195, 168)
        Me.frameIncludeInOwned.TabIndex = 2
        Me.frameIncludeInOwned.TabStop = False
        Me.frameIncludeInOwned.Text = "Include in Owned"
        '
        'listIncludeInOwned
        '
        Me.listIncludeInOwned.CheckBoxes = True
        Me.listIncludeInOwned.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnIncludes})
        Me.listIncludeInOwned.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listIncludeInOwned.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.listIncludeInOwned.Location = New System.Drawing.Point(3, 16)
        Me.listIncludeInOwned.Name = "listIncludeInOwned"
        Me.listIncludeInOwned.Size = New System.Drawing.Size(189, 149)
        Me.listIncludeInOwned.TabIndex = 0
        Me.listIncludeInOwned.UseCompatibleStateImageBehavior = False
        Me.listIncludeInOwned.View = System.Windows.Forms.View.Details
        '
        'clnIncludes
        '
        Me.clnIncludes.Width = 90
        '
        'framePathSettings
        '
        Me.framePathSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.framePathSettings.Controls.Add(Me.btBrowseGalleryPath)
        Me.framePathSettings.Controls.Add(Me.textGalleryPath)
        Me.framePathSettings.Controls.Add(Me.labelGalleryPath)
        Me.framePathSettings.Controls.Add(Me.btBrowseHeadshotPath)
        Me.framePathSettings.Controls.Add(Me.lblHeadshotPath)
        Me.framePathSettings.Controls.Add(Me.textHeadshotPath)
        Me.framePathSettings.Controls.Add(Me.btBrowseCoverPath)
        Me.framePathSettings.Controls.Add(Me.textCoverPath)
        Me.framePathSettings.Controls.Add(Me.lblCoverPath)
        Me.framePathSettings.Location = New System.Drawing.Point(5, 7)
        Me.framePathSettings.Name = "framePathSettings"
        Me.framePathSettings.Size = New System.Drawing.Size(505, 154)
        Me.framePathSettings.TabIndex = 3
        Me.framePathSettings.TabStop = False
        Me.framePathSettings.Text = "Path Settings"
        '
        'btBrowseGalleryPath
        '
        Me.btBrowseGalleryPath.Location = New System.Drawing.Point(405, 112)
        Me.btBrowseGalleryPath.Name = "btBrowseGalleryPath"
        Me.btBrowseGalleryPath.Size = New System.Drawing.Size(94, 23)
        Me.btBrowseGalleryPath.TabIndex = 8
        Me.btBrowseGalleryPath.Text = "Browse..."
        Me.btBrowseGalleryPath.UseVisualStyleBackColor = True
        '
        'textGalleryPath
        '
        Me.textGalleryPath.Location = New System.Drawing.Point(16, 115)
        Me.textGalleryPath.Name = "textGalleryPath"
        Me.textGalleryPath.Size = New System.Drawing.Size(382, 20)
        Me.textGalleryPath.TabIndex = 7
        '
        'labelGalleryPath
        '
        Me.labelGalleryPath.AutoSize = True
        Me.labelGalleryPath.Location = New System.Drawing.Point(13, 99)
        Me.labelGalleryPath.Name = "labelGalleryPath"
        Me.labelGalleryPath.Size = New System.Drawing.Size(64, 13)
        Me.labelGalleryPath.TabIndex = 6
        Me.labelGalleryPath.Text = "Gallery Path"
        '
        'btBrowseHeadshotPath
        '
        Me.btBrowseHeadshotPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btBrowseHeadshotPath.Location = New System.Drawing.Point(405, 73)
        Me.btBrowseHeadshotPath.Name = "btBrowseHeadshotPath"
        Me.btBrowseHeadshotPath.Size = New System.Drawing.Size(94, 23)
        Me.btBrowseHeadshotPath.TabIndex = 5
        Me.btBrowseHeadshotPath.Text = "Browse..."
        Me.btBrowseHeadshotPath.UseVisualStyleBackColor = True
        '
        'lblHeadshotPath
        '
        Me.lblHeadshotPath.AutoSize = True
        Me.lblHeadshotPath.Location = New System.Drawing.Point(13, 60)
        Me.lblHeadshotPath.Name = "lblHeadshotPath"
        Me.lblHeadshotPath.Size = New System.Drawing.Size(78, 13)
        Me.lblHeadshotPath.TabIndex = 4
        Me.lblHeadshotPath.Text = "Headshot Path"
        '
        'textHeadshotPath
        '
        Me.textHeadshotPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textHeadshotPath.Location = New System.Drawing.Point(16, 76)
        Me.textHeadshotPath.Name = "textHeadshotPath"
        Me.textHeadshotPath.Size = New System.Drawing.Size(383, 20)
        Me.textHeadshotPath.TabIndex = 3
        '
        'btBrowseCoverPath
        '
        Me.btBrowseCoverPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btBrowseCoverPath.Location = New System.Drawing.Point(405, 32)
        Me.btBrowseCoverPath.Name = "btBrowseCoverPath"
        Me.btBrowseCoverPath.Size = New System.Drawing.Size(94, 23)
        Me.btBrowseCoverPath.TabIndex = 2
        Me.btBrowseCoverPath.Text = "Browse..."
        Me.btBrowseCoverPath.UseVisualStyleBackColor = True
        '
        'textCoverPath
        '
        Me.textCoverPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textCoverPath.Location = New System.Drawing.Point(16, 34)
        Me.textCoverPath.Name = "textCoverPath"
        Me.textCoverPath.Size = New System.Drawing.Size(383, 20)
        Me.textCoverPath.TabIndex = 1
        '
        'lblCoverPath
        '
        Me.lblCoverPath.AutoSize = True
        Me.lblCoverPath.Location = New System.Drawing.Point(13, 18)
        Me.lblCoverPath.Name = "lblCoverPath"
        Me.lblCoverPath.Size = New System.Drawing.Size(60, 13)
        Me.lblCoverPath.TabIndex = 0
        Me.lblCoverPath.Text = "Cover Path"
        '
        'frameGeneral
        '
        Me.frameGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameGeneral.Controls.Add(Me.checkIncludeEpisodesInProfilerExport)
        Me.frameGeneral.Controls.Add(Me.chkShowCollectionCount)
        Me.frameGeneral.Controls.Add(Me.chkIncludeCoversInExport)
        Me.frameGeneral.Controls.Add(Me.chkUseProfilerCollectionTypes)
        Me.frameGeneral.Controls.Add(Me.chkUseLastNameFirst)
        Me.frameGeneral.Controls.Add(Me.chkIncludeAwardsInProfilerExport)
        Me.frameGeneral.Controls.Add(Me.chkIncludeAdditionalInfosInProfilerExport)
        Me.frameGeneral.Controls.Add(Me.chkAutoExpandBoxsets)
        Me.frameGeneral.Controls.Add(Me.chkShowMediaTypeIcon)
        Me.frameGeneral.Location = New System.Drawing.Point(5, 167)
        Me.frameGeneral.Name = "frameGeneral"
        Me.frameGeneral.Size = New System.Drawing.Size(302, 245)
        Me.frameGeneral.TabIndex = 4
        Me.frameGeneral.TabStop = False
        Me.frameGeneral.Text = "General Settings"
        '
        'chkShowCollectionCount
        '
        Me.chkShowCollectionCount.AutoSize = True
        Me.chkShowCollectionCount.Location = New System.Drawing.Point(16, 206)
        Me.chkShowCollectionCount.Name = "chkShowCollectionCount"
        Me.chkShowCollectionCount.Size = New System.Drawing.Size(138, 17)
        Me.chkShowCollectionCount.TabIndex = 8
        Me.chkShowCollectionCount.Text = "Show Collection Counts"
        Me.chkShowCollectionCount.UseVisualStyleBackColor = True
        '
        'chkIncludeCoversInExport
        '
        Me.chkIncludeCoversInExport.AutoSize = True
        Me.chkIncludeCoversInExport.Location = New System.Drawing.Point(16, 136)
        Me.chkIncludeCoversInExport.Name = "chkIncludeCoversInExport"
        Me.chkIncludeCoversInExport.Size = New System.Drawing.Size(141, 17)
        Me.chkIncludeCoversInExport.TabIndex = 7
        Me.chkIncludeCoversInExport.Text = "Include Covers in Export"
        Me.chkIncludeCoversInExport.UseVisualStyleBackColor = True
        '
        'chkUseProfilerCollectionTypes
        '
        Me.chkUseProfilerCollectionTypes.AutoSize = True
        Me.chkUseProfilerCollectionTypes.Location = New System.Drawing.Point(16, 183)
        Me.chkUseProfilerCollectionTypes.Name = "chkUseProfilerCollectionTypes"
        Me.chkUseProfilerCollectionTypes.Size = New System.Drawing.Size(182, 17)
        Me.chkUseProfilerCollectionTypes.TabIndex = 6
        Me.chkUseProfilerCollectionTypes.Text = "Use DVD Profiler collection types"
        Me.chkUseProfilerCollectionTypes.UseVisualStyleBackColor = True
        '
        'chkUseLastNameFirst
        '
        Me.chkUseLastNameFirst.AutoSize = True
        Me.chkUseLastNameFirst.Location = New System.Drawing.Point(16, 160)
        Me.chkUseLastNameFirst.Name = "chkUseLastNameFirst"
        Me.chkUseLastNameFirst.Size = New System.Drawing.Size(215, 17)
        Me.chkUseLastNameFirst.TabIndex = 5
        Me.chkUseLastNameFirst.Text = "Use 'LastName, FirstName MiddleName'"
        Me.chkUseLastNameFirst.UseVisualStyleBackColor = True
        '
        'chkIncludeAwardsInProfilerExport
        '
        Me.chkIncludeAwardsInProfilerExport.AutoSize = True
        Me.chkIncludeAwardsInProfilerExport.Location = New System.Drawing.Point(16, 92)
        Me.chkIncludeAwardsInProfilerExport.Name = "chkIncludeAwardsInProfilerExport"
        Me.chkIncludeAwardsInProfilerExport.Size = New System.Drawing.Size(178, 17)
        Me.chkIncludeAwardsInProfilerExport.TabIndex = 4
        Me.chkIncludeAwardsInProfilerExport.Text = "Include Awards in Profiler Export"
        Me.chkIncludeAwardsInProfilerExport.UseVisualStyleBackColor = True
        '
        'chkIncludeAdditionalInfosInProfilerExport
        '
        Me.chkIncludeAdditionalInfosInProfilerExport.AutoSize = True
        Me.chkIncludeAdditionalInfosInProfilerExport.Location = New System.Drawing.Point(16, 69)
        Me.chkIncludeAdditionalInfosInProfilerExport.Name = "chkIncludeAdditionalInfosInProfilerExport"
        Me.chkIncludeAdditionalInfosInProfilerExport.Size = New System.Drawing.Size(215, 17)
        Me.chkIncludeAdditionalInfosInProfilerExport.TabIndex = 3
        Me.chkIncludeAdditionalInfosInProfilerExport.Text = "Include Additional Infos in Profiler Export"
        Me.chkIncludeAdditionalInfosInProfilerExport.UseVisualStyleBackColor = True
        '
        'chkAutoExpandBoxsets
        '
        Me.chkAutoExpandBoxsets.AutoSize = True
        Me.chkAutoExpandBoxsets.Location = New System.Drawing.Point(16, 46)
        Me.chkAutoExpandBoxsets.Name = "chkAutoExpandBoxsets"
        Me.chkAutoExpandBoxsets.Size = New System.Drawing.Size(125, 17)
        Me.chkAutoExpandBoxsets.TabIndex = 2
        Me.chkAutoExpandBoxsets.Text = "Auto-expand boxsets"
        Me.chkAutoExpandBoxsets.UseVisualStyleBackColor = True
        '
        'chkShowMediaTypeIcon
        '
        Me.chkShowMediaTypeIcon.AutoSize = True
        Me.chkShowMediaTypeIcon.Location = New System.Drawing.Point(16, 23)
        Me.chkShowMediaTypeIcon.Name = "chkShowMediaTypeIcon"
        Me.chkShowMediaTypeIcon.Size = New System.Drawing.Size(136, 17)
        Me.chkShowMediaTypeIcon.TabIndex = 0
        Me.chkShowMediaTypeIcon.Text = "Show Media Type Icon"
        Me.chkShowMediaTypeIcon.UseVisualStyleBackColor = True
        '
        'frameLoanSettings
        '
        Me.frameLoanSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameLoanSettings.Controls.Add(Me.chkLoanDueOnStartup)
        Me.frameLoanSettings.Controls.Add(Me.numLoanPeriod)
        Me.frameLoanSettings.Controls.Add(Me.lblLoanPeriod)
        Me.frameLoanSettings.Location = New System.Drawing.Point(5, 418)
        Me.frameLoanSettings.Name = "frameLoanSettings"
        Me.frameLoanSettings.Size = New System.Drawing.Size(300, 77)
        Me.frameLoanSettings.TabIndex = 5
        Me.frameLoanSettings.TabStop = False
        Me.frameLoanSettings.Text = "Loan Settings"
        '
        'chkLoanDueOnStartup
        '
        Me.chkLoanDueOnStartup.AutoSize = True
        Me.chkLoanDueOnStartup.Location = New System.Drawing.Point(22, 19)
        Me.chkLoanDueOnStartup.Name = "chkLoanDueOnStartup"
        Me.chkLoanDueOnStartup.Size = New System.Drawing.Size(153, 17)
        Me.chkLoanDueOnStartup.TabIndex = 2
        Me.chkLoanDueOnStartup.Text = "Show Loan Due on startup"
        Me.chkLoanDueOnStartup.UseVisualStyleBackColor = True
        '
        'numLoanPeriod
        '
        Me.numLoanPeriod.Location = New System.Drawing.Point(18, 43)
        Me.numLoanPeriod.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.numLoanPeriod.Name = "numLoanPeriod"
        Me.numLoanPeriod.Size = New System.Drawing.Size(69, 20)
        Me.numLoanPeriod.TabIndex = 1
        '
        'lblLoanPeriod
        '
        Me.lblLoanPeriod.AutoSize = True
        Me.lblLoanPeriod.Location = New System.Drawing.Point(93, 44)
        Me.lblLoanPeriod.Name = "lblLoanPeriod"
        Me.lblLoanPeriod.Size = New System.Drawing.Size(102, 13)
        Me.lblLoanPeriod.TabIndex = 0
        Me.lblLoanPeriod.Text = "Loan Period in Days"
        '
        'frameSearchSettings
        '
        Me.frameSearchSettings.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameSearchSettings.Controls.Add(Me.chkIncludeBYinAwardsSearch)
        Me.frameSearchSettings.Controls.Add(Me.chkOnlyIncludeAssignedEpisodes)
        Me.frameSearchSettings.Controls.Add(Me.chkIncludeTVData)
        Me.frameSearchSettings.Controls.Add(Me.chkIncludeMovieData)
        Me.frameSearchSettings.Location = New System.Drawing.Point(5, 501)
        Me.frameSearchSettings.Name = "frameSearchSettings"
        Me.frameSearchSettings.Size = New System.Drawing.Size(299, 116)
        Me.frameSearchSettings.TabIndex = 6
        Me.frameSearchSettings.TabStop = False
        Me.frameSearchSettings.Text = "Search Settings"
        '
        'chkIncludeBYinAwardsSearch
        '
        Me.chkIncludeBYinAwardsSearch.AutoSize = True
        Me.chkIncludeBYinAwardsSearch.Location = New System.Drawing.Point(16, 87)
        Me.chkIncludeBYinAwardsSearch.Name = "chkIncludeBYinAwardsSearch"
        Me.chkIncludeBYinAwardsSearch.Size = New System.Drawing.Size(240, 17)
        Me.chkIncludeBYinAwardsSearch.TabIndex = 3
        Me.chkIncludeBYinAwardsSearch.Text = "Include BirthYear in award search for persons"
        Me.chkIncludeBYinAwardsSearch.UseVisualStyleBackColor = True
        '
        'chkOnlyIncludeAssignedEpisodes
        '
        Me.chkOnlyIncludeAssignedEpisodes.AutoSize = True
        Me.chkOnlyIncludeAssignedEpisodes.Location = New System.Drawing.Point(16, 64)
        Me.chkOnlyIncludeAssignedEpisodes.Name = "chkOnlyIncludeAssignedEpisodes"
        Me.chkOnlyIncludeAssignedEpisodes.Size = New System.Drawing.Size(225, 17)
        Me.chkOnlyIncludeAssignedEpisodes.TabIndex = 2
        Me.chkOnlyIncludeAssignedEpisodes.Text = "Only Include Assigned Episodes in Search"
        Me.chkOnlyIncludeAssignedEpisodes.UseVisualStyleBackColor = True
        '
        'chkIncludeTVData
        '
        Me.chkIncludeTVData.AutoSize = True
        Me.chkIncludeTVData.Location = New System.Drawing.Point(16, 41)
        Me.chkIncludeTVData.Name = "chkIncludeTVData"
        Me.chkIncludeTVData.Size = New System.Drawing.Size(184, 17)
        Me.chkIncludeTVData.TabIndex = 1
        Me.chkIncludeTVData.Text = "Include TV Series Data in Search"
        Me.chkIncludeTVData.UseVisualStyleBackColor = True
        '
        'chkIncludeMovieData
        '
        Me.chkIncludeMovieData.AutoSize = True
        Me.chkIncludeMovieData.Location = New System.Drawing.Point(16, 18)
        Me.chkIncludeMovieData.Name = "chkIncludeMovieData"
        Me.chkIncludeMovieData.Size = New System.Drawing.Size(167, 17)
        Me.chkIncludeMovieData.TabIndex = 0
        Me.chkIncludeMovieData.Text = "Include Movie Data in Search"
        Me.chkIncludeMovieData.UseVisualStyleBackColor = True
        '
        'frameFontSettings
        '
        Me.frameFontSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameFontSettings.Controls.Add(Me.btResetFont)
        Me.frameFontSettings.Controls.Add(Me.lblFontSize)
        Me.frameFontSettings.Controls.Add(Me.lblFont)
        Me.frameFontSettings.Controls.Add(Me.numFontSize)
        Me.frameFontSettings.Controls.Add(Me.comboFont)
        Me.frameFontSettings.Location = New System.Drawing.Point(322, 361)
        Me.frameFontSettings.Name = "frameFontSettings"
        Me.frameFontSettings.Size = New System.Drawing.Size(191, 134)
        Me.frameFontSettings.TabIndex = 7
        Me.frameFontSettings.TabStop = False
        Me.frameFontSettings.Text = "Font Settings"
        '
        'btResetFont
        '
        Me.btResetFont.Location = New System.Drawing.Point(6, 105)
        Me.btResetFont.Name = "btResetFont"
        Me.btResetFont.Size = New System.Drawing.Size(176, 23)
        Me.btResetFont.TabIndex = 4
        Me.btResetFont.Text = "Reset to default"
        Me.btResetFont.UseVisualStyleBackColor = True
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(6, 62)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(51, 13)
        Me.lblFontSize.TabIndex = 3
        Me.lblFontSize.Text = "Font Size"
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(6, 19)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(28, 13)
        Me.lblFont.TabIndex = 2
        Me.lblFont.Text = "Font"
        '
        'numFontSize
        '
        Me.numFontSize.DecimalPlaces = 2
        Me.numFontSize.Location = New System.Drawing.Point(6, 78)
        Me.numFontSize.Name = "numFontSize"
        Me.numFontSize.Size = New System.Drawing.Size(120, 20)
        Me.numFontSize.TabIndex = 1
        '
        'comboFont
        '
        Me.comboFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboFont.FormattingEnabled = True
        Me.comboFont.Location = New System.Drawing.Point(6, 36)
        Me.comboFont.Name = "comboFont"
        Me.comboFont.Size = New System.Drawing.Size(176, 21)
        Me.comboFont.Sorted = True
        Me.comboFont.TabIndex = 0
        '
        'frameDisplayCurrency
        '
        Me.frameDisplayCurrency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameDisplayCurrency.Controls.Add(Me.comboDisplayCurrency)
        Me.frameDisplayCurrency.Location = New System.Drawing.Point(324, 501)
        Me.frameDisplayCurrency.Name = "frameDisplayCurrency"
        Me.frameDisplayCurrency.Size = New System.Drawing.Size(185, 46)
        Me.frameDisplayCurrency.TabIndex = 8
        Me.frameDisplayCurrency.TabStop = False
        Me.frameDisplayCurrency.Text = "Display Currency"
        '
        'comboDisplayCurrency
        '
        Me.comboDisplayCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDisplayCurrency.FormattingEnabled = True
        Me.comboDisplayCurrency.Location = New System.Drawing.Point(12, 16)
        Me.comboDisplayCurrency.Name = "comboDisplayCurrency"
        Me.comboDisplayCurrency.Size = New System.Drawing.Size(167, 21)
        Me.comboDisplayCurrency.Sorted = True
        Me.comboDisplayCurrency.TabIndex = 0
        '
        'checkIncludeEpisodesInProfilerExport
        '
        Me.checkIncludeEpisodesInProfilerExport.AutoSize = True
        Me.checkIncludeEpisodesInProfilerExport.Location = New System.Drawing.Point(16, 114)
        Me.checkIncludeEpisodesInProfilerExport.Name = "checkIncludeEpisodesInProfilerExport"
        Me.checkIncludeEpisodesInProfilerExport.Size = New System.Drawing.Size(186, 17)
        Me.checkIncludeEpisodesInProfilerExport.TabIndex = 9
        Me.checkIncludeEpisodesInProfilerExport.Text = "Include Episodes in Profiler Export"
        Me.checkIncludeEpisodesInProfilerExport.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(526, 629)
        Me.Controls.Add(Me.frameDisplayCurrency)
        Me.Controls.Add(Me.frameFontSettings)
        Me.Controls.Add(Me.frameSearchSettings)
        Me.Controls.Add(Me.frameLoanSettings)
        Me.Controls.Add(Me.frameGeneral)
        Me.Controls.Add(Me.framePathSettings)
        Me.Controls.Add(Me.frameIncludeInOwned)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.frameIncludeInOwned.ResumeLayout(False)
        Me.framePathSettings.ResumeLayout(False)
        Me.framePathSettings.PerformLayout()
        Me.frameGeneral.ResumeLayout(False)
        Me.frameGeneral.PerformLayout()
        Me.frameLoanSettings.ResumeLayout(False)
        Me.frameLoanSettings.PerformLayout()
        CType(Me.numLoanPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameSearchSettings.ResumeLayout(False)
        Me.frameSearchSettings.PerformLayout()
        Me.frameFontSettings.ResumeLayout(False)
        Me.frameFontSettings.PerformLayout()
        CType(Me.numFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameDisplayCurrency.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents frameIncludeInOwned As System.Windows.Forms.GroupBox
    Friend WithEvents listIncludeInOwned As System.Windows.Forms.ListView
    Friend WithEvents clnIncludes As System.Windows.Forms.ColumnHeader
    Friend WithEvents framePathSettings As System.Windows.Forms.GroupBox
    Friend WithEvents lblCoverPath As System.Windows.Forms.Label
    Friend WithEvents btBrowseCoverPath As System.Windows.Forms.Button
    Friend WithEvents textCoverPath As System.Windows.Forms.TextBox
    Friend WithEvents frameGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowMediaTypeIcon As System.Windows.Forms.CheckBox
    Friend WithEvents btBrowseHeadshotPath As System.Windows.Forms.Button
    Friend WithEvents lblHeadshotPath As System.Windows.Forms.Label
    Friend WithEvents textHeadshotPath As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoExpandBoxsets As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeAwardsInProfilerExport As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeAdditionalInfosInProfilerExport As System.Windows.Forms.CheckBox
    Friend WithEvents frameLoanSettings As System.Windows.Forms.GroupBox
    Friend WithEvents numLoanPeriod As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblLoanPeriod As System.Windows.Forms.Label
    Friend WithEvents chkLoanDueOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseLastNameFirst As System.Windows.Forms.CheckBox
    Friend WithEvents frameSearchSettings As System.Windows.Forms.GroupBox
    Friend WithEvents chkOnlyIncludeAssignedEpisodes As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeTVData As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeMovieData As System.Windows.Forms.CheckBox
    Friend WithEvents frameFontSettings As System.Windows.Forms.GroupBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents numFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents comboFont As System.Windows.Forms.ComboBox
    Friend WithEvents btResetFont As System.Windows.Forms.Button
    Friend WithEvents chkUseProfilerCollectionTypes As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeCoversInExport As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCollectionCount As System.Windows.Forms.CheckBox
    Friend WithEvents frameDisplayCurrency As System.Windows.Forms.GroupBox
    Friend WithEvents comboDisplayCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents chkIncludeBYinAwardsSearch As System.Windows.Forms.CheckBox
    Friend WithEvents btBrowseGalleryPath As System.Windows.Forms.Button
    Friend WithEvents textGalleryPath As System.Windows.Forms.TextBox
    Friend WithEvents labelGalleryPath As System.Windows.Forms.Label
    Friend WithEvents checkIncludeEpisodesInProfilerExport As System.Windows.Forms.CheckBox
End Class
