Partial Class frmEditProfile
    Inherits System.Windows.Forms.Form

    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents gridDiscsSource As System.Windows.Forms.BindingSource
    Friend WithEvents gridAudioSource As System.Windows.Forms.BindingSource
    Friend WithEvents tabAdditionalInfos As System.Windows.Forms.TabPage
    Friend WithEvents ctlEditAdditionalInfos As CCViewerUI.ctlEditInfos
    Friend WithEvents tabPersonal As System.Windows.Forms.TabPage
    Friend WithEvents ctlPersonal As CCViewer.ctlEditPersonal
    Friend WithEvents tabDiscs As System.Windows.Forms.TabPage
    Friend WithEvents chkLockDiscs As System.Windows.Forms.CheckBox
    Friend WithEvents gridDiscs As System.Windows.Forms.DataGridView
    Friend WithEvents DescriptionADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DualLayeredADataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DiscIDADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DiscIDBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DualLayeredBDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LabelBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DualSidedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FlipperDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents LocationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SlotDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tabAudioVideo As System.Windows.Forms.TabPage
    Friend WithEvents chkLockVideo As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockAudio As System.Windows.Forms.CheckBox
    Friend WithEvents gridAudio As System.Windows.Forms.DataGridView
    Friend WithEvents tabEpisodes As System.Windows.Forms.TabPage
    Friend WithEvents ctlEpisodes As CCViewerUI.ctlAssignEpisodes
    Friend WithEvents tabEastereggs As System.Windows.Forms.TabPage
    Friend WithEvents chkLockEastereggs As System.Windows.Forms.CheckBox
    Friend WithEvents textEastereggs As System.Windows.Forms.TextBox
    Friend WithEvents tabOverview As System.Windows.Forms.TabPage
    Friend WithEvents chkLockOverview As System.Windows.Forms.CheckBox
    Friend WithEvents textOverview As System.Windows.Forms.TextBox
    Friend WithEvents tabCrew As System.Windows.Forms.TabPage
    Friend WithEvents chkLockCrew As System.Windows.Forms.CheckBox
    Friend WithEvents ctlEditCrew As CCViewerUI.ctlEditCredits
    Friend WithEvents tabCast As System.Windows.Forms.TabPage
    Friend WithEvents chkLockCast As System.Windows.Forms.CheckBox
    Friend WithEvents ctlEditCast As CCViewerUI.ctlEditCredits
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents chkLockEntire As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockCustomSortTitle As System.Windows.Forms.CheckBox
    Friend WithEvents labelCustomSortTitle As System.Windows.Forms.Label
    Friend WithEvents textCustomSortTitle As System.Windows.Forms.TextBox
    Friend WithEvents textCustomTitle As System.Windows.Forms.TextBox
    Friend WithEvents textOriginalSortTitle As System.Windows.Forms.TextBox
    Friend WithEvents textSortTitle As System.Windows.Forms.TextBox
    Friend WithEvents textOriginalTitle As System.Windows.Forms.TextBox
    Friend WithEvents textTitle As System.Windows.Forms.TextBox
    Friend WithEvents chkLockCustomTitle As System.Windows.Forms.CheckBox
    Friend WithEvents labelCustomTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockOriginalSortTitle As System.Windows.Forms.CheckBox
    Friend WithEvents labelOriginalSortTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockSortTitle As System.Windows.Forms.CheckBox
    Friend WithEvents labelSortTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockOriginalTitle As System.Windows.Forms.CheckBox
    Friend WithEvents labelOriginalTitle As System.Windows.Forms.Label
    Friend WithEvents chkLockTitle As System.Windows.Forms.CheckBox
    Friend WithEvents labelTitle As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents chkLockEdition As System.Windows.Forms.CheckBox
    Friend WithEvents lblEdition As System.Windows.Forms.Label
    Friend WithEvents textEdition As System.Windows.Forms.TextBox
    Friend WithEvents chkLockAdditionalInfo As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockProductionYear As System.Windows.Forms.CheckBox
    Friend WithEvents numProductionYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblProductionYear As System.Windows.Forms.Label
    Friend WithEvents frameVideo As System.Windows.Forms.GroupBox
    Friend WithEvents chkWidescreen As System.Windows.Forms.CheckBox
    Friend WithEvents chkFullFrame As System.Windows.Forms.CheckBox
    Friend WithEvents chkPanScan As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnamorphic As System.Windows.Forms.CheckBox
    Friend WithEvents textVideoFormatOther As System.Windows.Forms.TextBox
    Friend WithEvents radioFormatOther As System.Windows.Forms.RadioButton
    Friend WithEvents radioPAL As System.Windows.Forms.RadioButton
    Friend WithEvents radioNTSC As System.Windows.Forms.RadioButton
    Friend WithEvents lblAspectTo As System.Windows.Forms.Label
    Friend WithEvents comboAspectRatio As System.Windows.Forms.ComboBox
    Friend WithEvents lblAspectRatio As System.Windows.Forms.Label
    Friend WithEvents chkLockCollectionNumber As System.Windows.Forms.CheckBox
    Friend WithEvents textCollectionNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblCollectionNumber As System.Windows.Forms.Label
    Friend WithEvents numRunningTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblRunningTime As System.Windows.Forms.Label
    Friend WithEvents chkLockRunningTime As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockSeason As System.Windows.Forms.CheckBox
    Friend WithEvents comboSeason As System.Windows.Forms.ComboBox
    Friend WithEvents lblSeason As System.Windows.Forms.Label
    Friend WithEvents chkLockEpisodeNumber As System.Windows.Forms.CheckBox
    Friend WithEvents numEpisodeNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblEpisodeNumber As System.Windows.Forms.Label
    Friend WithEvents chkLockCollectionType As System.Windows.Forms.CheckBox
    Friend WithEvents lblCollectionType As System.Windows.Forms.Label
    Friend WithEvents comboCollectionType As System.Windows.Forms.ComboBox

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.labelTitle = New System.Windows.Forms.Label()
        Me.textTitle = New System.Windows.Forms.TextBox()
        Me.chkLockTitle = New System.Windows.Forms.CheckBox()
        Me.labelSortTitle = New System.Windows.Forms.Label()
        Me.textSortTitle = New System.Windows.Forms.TextBox()
        Me.chkLockSortTitle = New System.Windows.Forms.CheckBox()
        Me.labelOriginalTitle = New System.Windows.Forms.Label()
        Me.textOriginalTitle = New System.Windows.Forms.TextBox()
        Me.chkLockOriginalTitle = New System.Windows.Forms.CheckBox()
        Me.labelOriginalSortTitle = New System.Windows.Forms.Label()
        Me.textOriginalSortTitle = New System.Windows.Forms.TextBox()
        Me.chkLockOriginalSortTitle = New System.Windows.Forms.CheckBox()
        Me.labelCustomTitle = New System.Windows.Forms.Label()
        Me.textCustomTitle = New System.Windows.Forms.TextBox()
        Me.chkLockCustomTitle = New System.Windows.Forms.CheckBox()
        Me.labelCustomSortTitle = New System.Windows.Forms.Label()
        Me.textCustomSortTitle = New System.Windows.Forms.TextBox()
        Me.chkLockCustomSortTitle = New System.Windows.Forms.CheckBox()
        Me.lblEdition = New System.Windows.Forms.Label()
        Me.textEdition = New System.Windows.Forms.TextBox()
        Me.chkLockEdition = New System.Windows.Forms.CheckBox()
        Me.lblUPC = New System.Windows.Forms.Label()
        Me.textUPC = New System.Windows.Forms.TextBox()
        Me.chkLockUPC = New System.Windows.Forms.CheckBox()
        Me.lblMediaTypes = New System.Windows.Forms.Label()
        Me.comboMediaTypes = New System.Windows.Forms.ComboBox()
        Me.chkLockMediaTypes = New System.Windows.Forms.CheckBox()
        Me.lblProductionYear = New System.Windows.Forms.Label()
        Me.numProductionYear = New System.Windows.Forms.NumericUpDown()
        Me.chkLockProductionYear = New System.Windows.Forms.CheckBox()
        Me.lblCollectionNumber = New System.Windows.Forms.Label()
        Me.textCollectionNumber = New System.Windows.Forms.TextBox()
        Me.chkLockCollectionNumber = New System.Windows.Forms.CheckBox()
        Me.lblRunningTime = New System.Windows.Forms.Label()
        Me.numRunningTime = New System.Windows.Forms.NumericUpDown()
        Me.chkLockRunningTime = New System.Windows.Forms.CheckBox()
        Me.lblSeason = New System.Windows.Forms.Label()
        Me.comboSeason = New System.Windows.Forms.ComboBox()
        Me.chkLockSeason = New System.Windows.Forms.CheckBox()
        Me.lblEpisodeNumber = New System.Windows.Forms.Label()
        Me.numEpisodeNumber = New System.Windows.Forms.NumericUpDown()
        Me.chkLockEpisodeNumber = New System.Windows.Forms.CheckBox()
        Me.lblCollectionType = New System.Windows.Forms.Label()
        Me.comboCollectionType = New System.Windows.Forms.ComboBox()
        Me.chkLockCollectionType = New System.Windows.Forms.CheckBox()
        Me.chkLockEntire = New System.Windows.Forms.CheckBox()
        Me.lblLocality = New System.Windows.Forms.Label()
        Me.comboLocality = New System.Windows.Forms.ComboBox()
        Me.chkLockLocality = New System.Windows.Forms.CheckBox()
        Me.lblRatingSystem = New System.Windows.Forms.Label()
        Me.comboRatingSystem = New System.Windows.Forms.ComboBox()
        Me.lblRating = New System.Windows.Forms.Label()
        Me.comboRating = New System.Windows.Forms.ComboBox()
        Me.chkLockRating = New System.Windows.Forms.CheckBox()
        Me.lblRatingDetails = New System.Windows.Forms.Label()
        Me.textRatingDetails = New System.Windows.Forms.TextBox()
        Me.lblCountryOfOrigin = New System.Windows.Forms.Label()
        Me.comboCountryOfOrigin = New System.Windows.Forms.ComboBox()
        Me.chkLockCountryOfOrigin = New System.Windows.Forms.CheckBox()
        Me.lblReleaseDate = New System.Windows.Forms.Label()
        Me.dateReleaseDate = New System.Windows.Forms.DateTimePicker()
        Me.chkLockReleaseDate = New System.Windows.Forms.CheckBox()
        Me.lblCaseType = New System.Windows.Forms.Label()
        Me.comboCaseType = New System.Windows.Forms.ComboBox()
        Me.chkSlipCover = New System.Windows.Forms.CheckBox()
        Me.chkLockCaseType = New System.Windows.Forms.CheckBox()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.textDataSource = New System.Windows.Forms.TextBox()
        Me.chkLockDataSource = New System.Windows.Forms.CheckBox()
        Me.lblRegions = New System.Windows.Forms.Label()
        Me.listRegions = New System.Windows.Forms.CheckedListBox()
        Me.chkLockRegions = New System.Windows.Forms.CheckBox()
        Me.tabDetails = New System.Windows.Forms.TabPage()
        Me.frameGenres = New System.Windows.Forms.GroupBox()
        Me.listGenres = New System.Windows.Forms.ListBox()
        Me.comboGenres = New System.Windows.Forms.ComboBox()
        Me.btAddGenre = New System.Windows.Forms.Button()
        Me.btRemoveGenre = New System.Windows.Forms.Button()
        Me.chkLockGenres = New System.Windows.Forms.CheckBox()
        Me.frameFeatures = New System.Windows.Forms.GroupBox()
        Me.listFeatures = New System.Windows.Forms.ListBox()
        Me.comboFeatures = New System.Windows.Forms.ComboBox()
        Me.btAddFeature = New System.Windows.Forms.Button()
        Me.btRemoveFeature = New System.Windows.Forms.Button()
        Me.chkLockFeatures = New System.Windows.Forms.CheckBox()
        Me.frameSubtitles = New System.Windows.Forms.GroupBox()
        Me.listSubtitles = New System.Windows.Forms.ListBox()
        Me.comboSubtitle = New System.Windows.Forms.ComboBox()
        Me.btAddSubtitle = New System.Windows.Forms.Button()
        Me.btRemoveSubtitle = New System.Windows.Forms.Button()
        Me.chkLockSubtitles = New System.Windows.Forms.CheckBox()
        Me.frameStudios = New System.Windows.Forms.GroupBox()
        Me.listStudios = New System.Windows.Forms.ListView()
        Me.clnStudioName = New System.Windows.Forms.ColumnHeader()
        Me.clnStudioType = New System.Windows.Forms.ColumnHeader()
        Me.lblStudioName = New System.Windows.Forms.Label()
        Me.comboStudioNames = New System.Windows.Forms.ComboBox()
        Me.lblStudioType = New System.Windows.Forms.Label()
        Me.comboStudioTypes = New System.Windows.Forms.ComboBox()
        Me.btAddStudio = New System.Windows.Forms.Button()
        Me.btRemoveStudio = New System.Windows.Forms.Button()
        Me.chkLockStudios = New System.Windows.Forms.CheckBox()
        Me.frameSRPInfo = New System.Windows.Forms.GroupBox()
        Me.numSRPValue = New System.Windows.Forms.NumericUpDown()
        Me.comboSRPCurrency = New System.Windows.Forms.ComboBox()
        Me.chkLockSRPInfo = New System.Windows.Forms.CheckBox()
        Me.tabPersonal = New System.Windows.Forms.TabPage()
        Me.ctlPersonal = New CCViewer.ctlEditPersonal()
        Me.frameNotes = New System.Windows.Forms.GroupBox()
        Me.textNotes = New System.Windows.Forms.TextBox()
        Me.tabOverview = New System.Windows.Forms.TabPage()
        Me.textOverview = New System.Windows.Forms.TextBox()
        Me.chkLockOverview = New System.Windows.Forms.CheckBox()
        Me.tabEastereggs = New System.Windows.Forms.TabPage()
        Me.textEastereggs = New System.Windows.Forms.TextBox()
        Me.chkLockEastereggs = New System.Windows.Forms.CheckBox()
        Me.tabCast = New System.Windows.Forms.TabPage()
        Me.ctlEditCast = New CCViewerUI.ctlEditCredits()
        Me.chkLockCast = New System.Windows.Forms.CheckBox()
        Me.tabCrew = New System.Windows.Forms.TabPage()
        Me.ctlEditCrew = New CCViewerUI.ctlEditCredits()
        Me.chkLockCrew = New System.Windows.Forms.CheckBox()
        Me.tabDiscs = New System.Windows.Forms.TabPage()
        Me.gridDiscs = New System.Windows.Forms.DataGridView()
        Me.DescriptionADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DualLayeredADataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DiscIDADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescriptionBDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DualLayeredBDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DiscIDBDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelBDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DualSidedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FlipperDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LocationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SlotDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkLockDiscs = New System.Windows.Forms.CheckBox()
        Me.tabAudioVideo = New System.Windows.Forms.TabPage()
        Me.gridAudio = New System.Windows.Forms.DataGridView()
        Me.chkLockAudio = New System.Windows.Forms.CheckBox()
        Me.frameVideo = New System.Windows.Forms.GroupBox()
        Me.chkWidescreen = New System.Windows.Forms.CheckBox()
        Me.chkAnamorphic = New System.Windows.Forms.CheckBox()
        Me.chkFullFrame = New System.Windows.Forms.CheckBox()
        Me.chkPanScan = New System.Windows.Forms.CheckBox()
        Me.lblAspectRatio = New System.Windows.Forms.Label()
        Me.comboAspectRatio = New System.Windows.Forms.ComboBox()
        Me.lblAspectTo = New System.Windows.Forms.Label()
        Me.radioNTSC = New System.Windows.Forms.RadioButton()
        Me.radioPAL = New System.Windows.Forms.RadioButton()
        Me.radioFormatOther = New System.Windows.Forms.RadioButton()
        Me.textVideoFormatOther = New System.Windows.Forms.TextBox()
        Me.lblVideoColor = New System.Windows.Forms.Label()
        Me.comboVideoColor = New System.Windows.Forms.ComboBox()
        Me.chkVideo2D = New System.Windows.Forms.CheckBox()
        Me.chkVideo3DBluRay = New System.Windows.Forms.CheckBox()
        Me.chkVideo3DAnaglyph = New System.Windows.Forms.CheckBox()
        Me.chkLockVideo = New System.Windows.Forms.CheckBox()
        Me.tabEpisodes = New System.Windows.Forms.TabPage()
        Me.ctlEpisodes = New CCViewerUI.ctlAssignEpisodes()
        Me.tabBoxset = New System.Windows.Forms.TabPage()
        Me.listAvailableProfiles = New System.Windows.Forms.ListView()
        Me.clnTitle = New System.Windows.Forms.ColumnHeader()
        Me.clnYear = New System.Windows.Forms.ColumnHeader()
        Me.listBoxsetChilds = New System.Windows.Forms.ListView()
        Me.clnTitleChild = New System.Windows.Forms.ColumnHeader()
        Me.clnYearChild = New System.Windows.Forms.ColumnHeader()
        Me.btAssignBoxsetChild = New System.Windows.Forms.Button()
        Me.btRemoveBoxsetChild = New System.Windows.Forms.Button()
        Me.tabCovers = New System.Windows.Forms.TabPage()
        Me.frameFrontCover = New System.Windows.Forms.GroupBox()
        Me.picFrontCover = New System.Windows.Forms.PictureBox()
        Me.btPasteFrontCover = New System.Windows.Forms.Button()
        Me.btBrowseFrontCover = New System.Windows.Forms.Button()
        Me.frameBackCover = New System.Windows.Forms.GroupBox()
        Me.picBackCover = New System.Windows.Forms.PictureBox()
        Me.btPasteBackCover = New System.Windows.Forms.Button()
        Me.btBrowseBackCover = New System.Windows.Forms.Button()
        Me.chkLockCoverImages = New System.Windows.Forms.CheckBox()
        Me.tabAdditionalInfos = New System.Windows.Forms.TabPage()
        Me.ctlEditAdditionalInfos = New CCViewerUI.ctlEditInfos()
        Me.chkLockAdditionalInfo = New System.Windows.Forms.CheckBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.gridDiscsSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.gridAudioSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.numProductionYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numRunningTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numEpisodeNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSRPValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDiscs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridAudio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFrontCover, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackCover, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDiscsSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridAudioSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.frameGenres.SuspendLayout()
        Me.frameFeatures.SuspendLayout()
        Me.frameSubtitles.SuspendLayout()
        Me.frameStudios.SuspendLayout()
        Me.frameSRPInfo.SuspendLayout()
        Me.tabPersonal.SuspendLayout()
        Me.frameNotes.SuspendLayout()
        Me.tabOverview.SuspendLayout()
        Me.tabEastereggs.SuspendLayout()
        Me.tabCast.SuspendLayout()
        Me.tabCrew.SuspendLayout()
        Me.tabDiscs.SuspendLayout()
        Me.tabAudioVideo.SuspendLayout()
        Me.frameVideo.SuspendLayout()
        Me.tabEpisodes.SuspendLayout()
        Me.tabBoxset.SuspendLayout()
        Me.tabCovers.SuspendLayout()
        Me.frameFrontCover.SuspendLayout()
        Me.frameBackCover.SuspendLayout()
        Me.tabAdditionalInfos.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabGeneral)
        Me.tabMain.Controls.Add(Me.tabDetails)
        Me.tabMain.Controls.Add(Me.tabPersonal)
        Me.tabMain.Controls.Add(Me.tabOverview)
        Me.tabMain.Controls.Add(Me.tabEastereggs)
        Me.tabMain.Controls.Add(Me.tabCast)
        Me.tabMain.Controls.Add(Me.tabCrew)
        Me.tabMain.Controls.Add(Me.tabDiscs)
        Me.tabMain.Controls.Add(Me.tabAudioVideo)
        Me.tabMain.Controls.Add(Me.tabEpisodes)
        Me.tabMain.Controls.Add(Me.tabBoxset)
        Me.tabMain.Controls.Add(Me.tabCovers)
        Me.tabMain.Controls.Add(Me.tabAdditionalInfos)
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Location = New System.Drawing.Point(8, 8)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(784, 516)
        Me.tabMain.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.labelTitle)
        Me.tabGeneral.Controls.Add(Me.textTitle)
        Me.tabGeneral.Controls.Add(Me.chkLockTitle)
        Me.tabGeneral.Controls.Add(Me.labelSortTitle)
        Me.tabGeneral.Controls.Add(Me.textSortTitle)
        Me.tabGeneral.Controls.Add(Me.chkLockSortTitle)
        Me.tabGeneral.Controls.Add(Me.labelOriginalTitle)
        Me.tabGeneral.Controls.Add(Me.textOriginalTitle)
        Me.tabGeneral.Controls.Add(Me.chkLockOriginalTitle)
        Me.tabGeneral.Controls.Add(Me.labelOriginalSortTitle)
        Me.tabGeneral.Controls.Add(Me.textOriginalSortTitle)
        Me.tabGeneral.Controls.Add(Me.chkLockOriginalSortTitle)
        Me.tabGeneral.Controls.Add(Me.labelCustomTitle)
        Me.tabGeneral.Controls.Add(Me.textCustomTitle)
        Me.tabGeneral.Controls.Add(Me.chkLockCustomTitle)
        Me.tabGeneral.Controls.Add(Me.labelCustomSortTitle)
        Me.tabGeneral.Controls.Add(Me.textCustomSortTitle)
        Me.tabGeneral.Controls.Add(Me.chkLockCustomSortTitle)
        Me.tabGeneral.Controls.Add(Me.lblEdition)
        Me.tabGeneral.Controls.Add(Me.textEdition)
        Me.tabGeneral.Controls.Add(Me.chkLockEdition)
        Me.tabGeneral.Controls.Add(Me.lblUPC)
        Me.tabGeneral.Controls.Add(Me.textUPC)
        Me.tabGeneral.Controls.Add(Me.chkLockUPC)
        Me.tabGeneral.Controls.Add(Me.lblMediaTypes)
        Me.tabGeneral.Controls.Add(Me.comboMediaTypes)
        Me.tabGeneral.Controls.Add(Me.chkLockMediaTypes)
        Me.tabGeneral.Controls.Add(Me.lblProductionYear)
        Me.tabGeneral.Controls.Add(Me.numProductionYear)
        Me.tabGeneral.Controls.Add(Me.chkLockProductionYear)
        Me.tabGeneral.Controls.Add(Me.lblCollectionNumber)
        Me.tabGeneral.Controls.Add(Me.textCollectionNumber)
        Me.tabGeneral.Controls.Add(Me.chkLockCollectionNumber)
        Me.tabGeneral.Controls.Add(Me.lblRunningTime)
        Me.tabGeneral.Controls.Add(Me.numRunningTime)
        Me.tabGeneral.Controls.Add(Me.chkLockRunningTime)
        Me.tabGeneral.Controls.Add(Me.lblSeason)
        Me.tabGeneral.Controls.Add(Me.comboSeason)
        Me.tabGeneral.Controls.Add(Me.chkLockSeason)
        Me.tabGeneral.Controls.Add(Me.lblEpisodeNumber)
        Me.tabGeneral.Controls.Add(Me.numEpisodeNumber)
        Me.tabGeneral.Controls.Add(Me.chkLockEpisodeNumber)
        Me.tabGeneral.Controls.Add(Me.lblCollectionType)
        Me.tabGeneral.Controls.Add(Me.comboCollectionType)
        Me.tabGeneral.Controls.Add(Me.chkLockCollectionType)
        Me.tabGeneral.Controls.Add(Me.chkLockEntire)
        Me.tabGeneral.Controls.Add(Me.lblLocality)
        Me.tabGeneral.Controls.Add(Me.comboLocality)
        Me.tabGeneral.Controls.Add(Me.chkLockLocality)
        Me.tabGeneral.Controls.Add(Me.lblRatingSystem)
        Me.tabGeneral.Controls.Add(Me.comboRatingSystem)
        Me.tabGeneral.Controls.Add(Me.lblRating)
        Me.tabGeneral.Controls.Add(Me.comboRating)
        Me.tabGeneral.Controls.Add(Me.chkLockRating)
        Me.tabGeneral.Controls.Add(Me.lblRatingDetails)
        Me.tabGeneral.Controls.Add(Me.textRatingDetails)
        Me.tabGeneral.Controls.Add(Me.lblCountryOfOrigin)
        Me.tabGeneral.Controls.Add(Me.comboCountryOfOrigin)
        Me.tabGeneral.Controls.Add(Me.chkLockCountryOfOrigin)
        Me.tabGeneral.Controls.Add(Me.lblReleaseDate)
        Me.tabGeneral.Controls.Add(Me.dateReleaseDate)
        Me.tabGeneral.Controls.Add(Me.chkLockReleaseDate)
        Me.tabGeneral.Controls.Add(Me.lblCaseType)
        Me.tabGeneral.Controls.Add(Me.comboCaseType)
        Me.tabGeneral.Controls.Add(Me.chkSlipCover)
        Me.tabGeneral.Controls.Add(Me.chkLockCaseType)
        Me.tabGeneral.Controls.Add(Me.lblDataSource)
        Me.tabGeneral.Controls.Add(Me.textDataSource)
        Me.tabGeneral.Controls.Add(Me.chkLockDataSource)
        Me.tabGeneral.Controls.Add(Me.lblRegions)
        Me.tabGeneral.Controls.Add(Me.listRegions)
        Me.tabGeneral.Controls.Add(Me.chkLockRegions)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(776, 490)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'labelTitle
        '
        Me.labelTitle.AutoSize = True
        Me.labelTitle.Location = New System.Drawing.Point(8, 13)
        Me.labelTitle.Name = "labelTitle"
        Me.labelTitle.TabIndex = 0
        Me.labelTitle.Text = "Title"
        '
        'textTitle
        '
        Me.textTitle.Location = New System.Drawing.Point(150, 10)
        Me.textTitle.Name = "textTitle"
        Me.textTitle.Size = New System.Drawing.Size(220, 20)
        Me.textTitle.TabIndex = 1
        '
        'chkLockTitle
        '
        Me.chkLockTitle.AutoSize = True
        Me.chkLockTitle.Location = New System.Drawing.Point(378, 12)
        Me.chkLockTitle.Name = "chkLockTitle"
        Me.chkLockTitle.TabIndex = 2
        Me.chkLockTitle.Text = "Lock"
        Me.chkLockTitle.UseVisualStyleBackColor = True
        '
        'labelSortTitle
        '
        Me.labelSortTitle.AutoSize = True
        Me.labelSortTitle.Location = New System.Drawing.Point(8, 40)
        Me.labelSortTitle.Name = "labelSortTitle"
        Me.labelSortTitle.TabIndex = 3
        Me.labelSortTitle.Text = "Sort Title"
        '
        'textSortTitle
        '
        Me.textSortTitle.Location = New System.Drawing.Point(150, 37)
        Me.textSortTitle.Name = "textSortTitle"
        Me.textSortTitle.Size = New System.Drawing.Size(220, 20)
        Me.textSortTitle.TabIndex = 4
        '
        'chkLockSortTitle
        '
        Me.chkLockSortTitle.AutoSize = True
        Me.chkLockSortTitle.Location = New System.Drawing.Point(378, 39)
        Me.chkLockSortTitle.Name = "chkLockSortTitle"
        Me.chkLockSortTitle.TabIndex = 5
        Me.chkLockSortTitle.Text = "Lock"
        Me.chkLockSortTitle.UseVisualStyleBackColor = True
        '
        'labelOriginalTitle
        '
        Me.labelOriginalTitle.AutoSize = True
        Me.labelOriginalTitle.Location = New System.Drawing.Point(8, 67)
        Me.labelOriginalTitle.Name = "labelOriginalTitle"
        Me.labelOriginalTitle.TabIndex = 6
        Me.labelOriginalTitle.Text = "Original Title"
        '
        'textOriginalTitle
        '
        Me.textOriginalTitle.Location = New System.Drawing.Point(150, 64)
        Me.textOriginalTitle.Name = "textOriginalTitle"
        Me.textOriginalTitle.Size = New System.Drawing.Size(220, 20)
        Me.textOriginalTitle.TabIndex = 7
        '
        'chkLockOriginalTitle
        '
        Me.chkLockOriginalTitle.AutoSize = True
        Me.chkLockOriginalTitle.Location = New System.Drawing.Point(378, 66)
        Me.chkLockOriginalTitle.Name = "chkLockOriginalTitle"
        Me.chkLockOriginalTitle.TabIndex = 8
        Me.chkLockOriginalTitle.Text = "Lock"
        Me.chkLockOriginalTitle.UseVisualStyleBackColor = True
        '
        'labelOriginalSortTitle
        '
        Me.labelOriginalSortTitle.AutoSize = True
        Me.labelOriginalSortTitle.Location = New System.Drawing.Point(8, 94)
        Me.labelOriginalSortTitle.Name = "labelOriginalSortTitle"
        Me.labelOriginalSortTitle.TabIndex = 9
        Me.labelOriginalSortTitle.Text = "Original Sort Title"
        '
        'textOriginalSortTitle
        '
        Me.textOriginalSortTitle.Location = New System.Drawing.Point(150, 91)
        Me.textOriginalSortTitle.Name = "textOriginalSortTitle"
        Me.textOriginalSortTitle.Size = New System.Drawing.Size(220, 20)
        Me.textOriginalSortTitle.TabIndex = 10
        '
        'chkLockOriginalSortTitle
        '
        Me.chkLockOriginalSortTitle.AutoSize = True
        Me.chkLockOriginalSortTitle.Location = New System.Drawing.Point(378, 93)
        Me.chkLockOriginalSortTitle.Name = "chkLockOriginalSortTitle"
        Me.chkLockOriginalSortTitle.TabIndex = 11
        Me.chkLockOriginalSortTitle.Text = "Lock"
        Me.chkLockOriginalSortTitle.UseVisualStyleBackColor = True
        '
        'labelCustomTitle
        '
        Me.labelCustomTitle.AutoSize = True
        Me.labelCustomTitle.Location = New System.Drawing.Point(8, 121)
        Me.labelCustomTitle.Name = "labelCustomTitle"
        Me.labelCustomTitle.TabIndex = 12
        Me.labelCustomTitle.Text = "Custom Title"
        '
        'textCustomTitle
        '
        Me.textCustomTitle.Location = New System.Drawing.Point(150, 118)
        Me.textCustomTitle.Name = "textCustomTitle"
        Me.textCustomTitle.Size = New System.Drawing.Size(220, 20)
        Me.textCustomTitle.TabIndex = 13
        '
        'chkLockCustomTitle
        '
        Me.chkLockCustomTitle.AutoSize = True
        Me.chkLockCustomTitle.Location = New System.Drawing.Point(378, 120)
        Me.chkLockCustomTitle.Name = "chkLockCustomTitle"
        Me.chkLockCustomTitle.TabIndex = 14
        Me.chkLockCustomTitle.Text = "Lock"
        Me.chkLockCustomTitle.UseVisualStyleBackColor = True
        '
        'labelCustomSortTitle
        '
        Me.labelCustomSortTitle.AutoSize = True
        Me.labelCustomSortTitle.Location = New System.Drawing.Point(8, 148)
        Me.labelCustomSortTitle.Name = "labelCustomSortTitle"
        Me.labelCustomSortTitle.TabIndex = 15
        Me.labelCustomSortTitle.Text = "Custom Sort Title"
        '
        'textCustomSortTitle
        '
        Me.textCustomSortTitle.Location = New System.Drawing.Point(150, 145)
        Me.textCustomSortTitle.Name = "textCustomSortTitle"
        Me.textCustomSortTitle.Size = New System.Drawing.Size(220, 20)
        Me.textCustomSortTitle.TabIndex = 16
        '
        'chkLockCustomSortTitle
        '
        Me.chkLockCustomSortTitle.AutoSize = True
        Me.chkLockCustomSortTitle.Location = New System.Drawing.Point(378, 147)
        Me.chkLockCustomSortTitle.Name = "chkLockCustomSortTitle"
        Me.chkLockCustomSortTitle.TabIndex = 17
        Me.chkLockCustomSortTitle.Text = "Lock"
        Me.chkLockCustomSortTitle.UseVisualStyleBackColor = True
        '
        'lblEdition
        '
        Me.lblEdition.AutoSize = True
        Me.lblEdition.Location = New System.Drawing.Point(8, 175)
        Me.lblEdition.Name = "lblEdition"
        Me.lblEdition.TabIndex = 18
        Me.lblEdition.Text = "Edition"
        '
        'textEdition
        '
        Me.textEdition.Location = New System.Drawing.Point(150, 172)
        Me.textEdition.Name = "textEdition"
        Me.textEdition.Size = New System.Drawing.Size(220, 20)
        Me.textEdition.TabIndex = 19
        '
        'chkLockEdition
        '
        Me.chkLockEdition.AutoSize = True
        Me.chkLockEdition.Location = New System.Drawing.Point(378, 174)
        Me.chkLockEdition.Name = "chkLockEdition"
        Me.chkLockEdition.TabIndex = 20
        Me.chkLockEdition.Text = "Lock"
        Me.chkLockEdition.UseVisualStyleBackColor = True
        '
        'lblUPC
        '
        Me.lblUPC.AutoSize = True
        Me.lblUPC.Location = New System.Drawing.Point(8, 202)
        Me.lblUPC.Name = "lblUPC"
        Me.lblUPC.TabIndex = 21
        Me.lblUPC.Text = "UPC"
        '
        'textUPC
        '
        Me.textUPC.Location = New System.Drawing.Point(150, 199)
        Me.textUPC.Name = "textUPC"
        Me.textUPC.Size = New System.Drawing.Size(220, 20)
        Me.textUPC.TabIndex = 22
        '
        'chkLockUPC
        '
        Me.chkLockUPC.AutoSize = True
        Me.chkLockUPC.Location = New System.Drawing.Point(378, 201)
        Me.chkLockUPC.Name = "chkLockUPC"
        Me.chkLockUPC.TabIndex = 23
        Me.chkLockUPC.Text = "Lock"
        Me.chkLockUPC.UseVisualStyleBackColor = True
        '
        'lblMediaTypes
        '
        Me.lblMediaTypes.AutoSize = True
        Me.lblMediaTypes.Location = New System.Drawing.Point(8, 229)
        Me.lblMediaTypes.Name = "lblMediaTypes"
        Me.lblMediaTypes.TabIndex = 24
        Me.lblMediaTypes.Text = "Media Type"
        '
        'comboMediaTypes
        '
        Me.comboMediaTypes.Location = New System.Drawing.Point(150, 226)
        Me.comboMediaTypes.Name = "comboMediaTypes"
        Me.comboMediaTypes.Size = New System.Drawing.Size(220, 20)
        Me.comboMediaTypes.TabIndex = 25
        '
        'chkLockMediaTypes
        '
        Me.chkLockMediaTypes.AutoSize = True
        Me.chkLockMediaTypes.Location = New System.Drawing.Point(378, 228)
        Me.chkLockMediaTypes.Name = "chkLockMediaTypes"
        Me.chkLockMediaTypes.TabIndex = 26
        Me.chkLockMediaTypes.Text = "Lock"
        Me.chkLockMediaTypes.UseVisualStyleBackColor = True
        '
        'lblProductionYear
        '
        Me.lblProductionYear.AutoSize = True
        Me.lblProductionYear.Location = New System.Drawing.Point(8, 256)
        Me.lblProductionYear.Name = "lblProductionYear"
        Me.lblProductionYear.TabIndex = 27
        Me.lblProductionYear.Text = "Production Year"
        '
        'numProductionYear
        '
        Me.numProductionYear.Location = New System.Drawing.Point(150, 253)
        Me.numProductionYear.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numProductionYear.Name = "numProductionYear"
        Me.numProductionYear.Size = New System.Drawing.Size(220, 20)
        Me.numProductionYear.TabIndex = 28
        '
        'chkLockProductionYear
        '
        Me.chkLockProductionYear.AutoSize = True
        Me.chkLockProductionYear.Location = New System.Drawing.Point(378, 255)
        Me.chkLockProductionYear.Name = "chkLockProductionYear"
        Me.chkLockProductionYear.TabIndex = 29
        Me.chkLockProductionYear.Text = "Lock"
        Me.chkLockProductionYear.UseVisualStyleBackColor = True
        '
        'lblCollectionNumber
        '
        Me.lblCollectionNumber.AutoSize = True
        Me.lblCollectionNumber.Location = New System.Drawing.Point(8, 283)
        Me.lblCollectionNumber.Name = "lblCollectionNumber"
        Me.lblCollectionNumber.TabIndex = 30
        Me.lblCollectionNumber.Text = "Collection Number"
        '
        'textCollectionNumber
        '
        Me.textCollectionNumber.Location = New System.Drawing.Point(150, 280)
        Me.textCollectionNumber.Name = "textCollectionNumber"
        Me.textCollectionNumber.Size = New System.Drawing.Size(220, 20)
        Me.textCollectionNumber.TabIndex = 31
        '
        'chkLockCollectionNumber
        '
        Me.chkLockCollectionNumber.AutoSize = True
        Me.chkLockCollectionNumber.Location = New System.Drawing.Point(378, 282)
        Me.chkLockCollectionNumber.Name = "chkLockCollectionNumber"
        Me.chkLockCollectionNumber.TabIndex = 32
        Me.chkLockCollectionNumber.Text = "Lock"
        Me.chkLockCollectionNumber.UseVisualStyleBackColor = True
        '
        'lblRunningTime
        '
        Me.lblRunningTime.AutoSize = True
        Me.lblRunningTime.Location = New System.Drawing.Point(8, 310)
        Me.lblRunningTime.Name = "lblRunningTime"
        Me.lblRunningTime.TabIndex = 33
        Me.lblRunningTime.Text = "Running Time"
        '
        'numRunningTime
        '
        Me.numRunningTime.Location = New System.Drawing.Point(150, 307)
        Me.numRunningTime.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numRunningTime.Name = "numRunningTime"
        Me.numRunningTime.Size = New System.Drawing.Size(220, 20)
        Me.numRunningTime.TabIndex = 34
        '
        'chkLockRunningTime
        '
        Me.chkLockRunningTime.AutoSize = True
        Me.chkLockRunningTime.Location = New System.Drawing.Point(378, 309)
        Me.chkLockRunningTime.Name = "chkLockRunningTime"
        Me.chkLockRunningTime.TabIndex = 35
        Me.chkLockRunningTime.Text = "Lock"
        Me.chkLockRunningTime.UseVisualStyleBackColor = True
        '
        'lblSeason
        '
        Me.lblSeason.AutoSize = True
        Me.lblSeason.Location = New System.Drawing.Point(8, 337)
        Me.lblSeason.Name = "lblSeason"
        Me.lblSeason.TabIndex = 36
        Me.lblSeason.Text = "Season"
        '
        'comboSeason
        '
        Me.comboSeason.Location = New System.Drawing.Point(150, 334)
        Me.comboSeason.Name = "comboSeason"
        Me.comboSeason.Size = New System.Drawing.Size(220, 20)
        Me.comboSeason.TabIndex = 37
        '
        'chkLockSeason
        '
        Me.chkLockSeason.AutoSize = True
        Me.chkLockSeason.Location = New System.Drawing.Point(378, 336)
        Me.chkLockSeason.Name = "chkLockSeason"
        Me.chkLockSeason.TabIndex = 38
        Me.chkLockSeason.Text = "Lock"
        Me.chkLockSeason.UseVisualStyleBackColor = True
        '
        'lblEpisodeNumber
        '
        Me.lblEpisodeNumber.AutoSize = True
        Me.lblEpisodeNumber.Location = New System.Drawing.Point(8, 364)
        Me.lblEpisodeNumber.Name = "lblEpisodeNumber"
        Me.lblEpisodeNumber.TabIndex = 39
        Me.lblEpisodeNumber.Text = "Episode Number"
        '
        'numEpisodeNumber
        '
        Me.numEpisodeNumber.Location = New System.Drawing.Point(150, 361)
        Me.numEpisodeNumber.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numEpisodeNumber.Name = "numEpisodeNumber"
        Me.numEpisodeNumber.Size = New System.Drawing.Size(220, 20)
        Me.numEpisodeNumber.TabIndex = 40
        '
        'chkLockEpisodeNumber
        '
        Me.chkLockEpisodeNumber.AutoSize = True
        Me.chkLockEpisodeNumber.Location = New System.Drawing.Point(378, 363)
        Me.chkLockEpisodeNumber.Name = "chkLockEpisodeNumber"
        Me.chkLockEpisodeNumber.TabIndex = 41
        Me.chkLockEpisodeNumber.Text = "Lock"
        Me.chkLockEpisodeNumber.UseVisualStyleBackColor = True
        '
        'lblCollectionType
        '
        Me.lblCollectionType.AutoSize = True
        Me.lblCollectionType.Location = New System.Drawing.Point(8, 391)
        Me.lblCollectionType.Name = "lblCollectionType"
        Me.lblCollectionType.TabIndex = 42
        Me.lblCollectionType.Text = "Collection Type"
        '
        'comboCollectionType
        '
        Me.comboCollectionType.Location = New System.Drawing.Point(150, 388)
        Me.comboCollectionType.Name = "comboCollectionType"
        Me.comboCollectionType.Size = New System.Drawing.Size(220, 20)
        Me.comboCollectionType.TabIndex = 43
        '
        'chkLockCollectionType
        '
        Me.chkLockCollectionType.AutoSize = True
        Me.chkLockCollectionType.Location = New System.Drawing.Point(378, 390)
        Me.chkLockCollectionType.Name = "chkLockCollectionType"
        Me.chkLockCollectionType.TabIndex = 44
        Me.chkLockCollectionType.Text = "Lock"
        Me.chkLockCollectionType.UseVisualStyleBackColor = True
        '
        'chkLockEntire
        '
        Me.chkLockEntire.AutoSize = True
        Me.chkLockEntire.Location = New System.Drawing.Point(8, 419)
        Me.chkLockEntire.Name = "chkLockEntire"
        Me.chkLockEntire.TabIndex = 45
        Me.chkLockEntire.Text = "Lock entire profile"
        Me.chkLockEntire.UseVisualStyleBackColor = True
        '
        'lblLocality
        '
        Me.lblLocality.AutoSize = True
        Me.lblLocality.Location = New System.Drawing.Point(430, 13)
        Me.lblLocality.Name = "lblLocality"
        Me.lblLocality.TabIndex = 46
        Me.lblLocality.Text = "Locality"
        '
        'comboLocality
        '
        Me.comboLocality.Location = New System.Drawing.Point(540, 10)
        Me.comboLocality.Name = "comboLocality"
        Me.comboLocality.Size = New System.Drawing.Size(170, 20)
        Me.comboLocality.TabIndex = 47
        '
        'chkLockLocality
        '
        Me.chkLockLocality.AutoSize = True
        Me.chkLockLocality.Location = New System.Drawing.Point(716, 12)
        Me.chkLockLocality.Name = "chkLockLocality"
        Me.chkLockLocality.TabIndex = 48
        Me.chkLockLocality.Text = "Lock"
        Me.chkLockLocality.UseVisualStyleBackColor = True
        '
        'lblRatingSystem
        '
        Me.lblRatingSystem.AutoSize = True
        Me.lblRatingSystem.Location = New System.Drawing.Point(430, 40)
        Me.lblRatingSystem.Name = "lblRatingSystem"
        Me.lblRatingSystem.TabIndex = 49
        Me.lblRatingSystem.Text = "Rating System"
        '
        'comboRatingSystem
        '
        Me.comboRatingSystem.Location = New System.Drawing.Point(540, 37)
        Me.comboRatingSystem.Name = "comboRatingSystem"
        Me.comboRatingSystem.Size = New System.Drawing.Size(170, 20)
        Me.comboRatingSystem.TabIndex = 50
        '
        'lblRating
        '
        Me.lblRating.AutoSize = True
        Me.lblRating.Location = New System.Drawing.Point(430, 67)
        Me.lblRating.Name = "lblRating"
        Me.lblRating.TabIndex = 51
        Me.lblRating.Text = "Rating"
        '
        'comboRating
        '
        Me.comboRating.Location = New System.Drawing.Point(540, 64)
        Me.comboRating.Name = "comboRating"
        Me.comboRating.Size = New System.Drawing.Size(170, 20)
        Me.comboRating.TabIndex = 52
        '
        'chkLockRating
        '
        Me.chkLockRating.AutoSize = True
        Me.chkLockRating.Location = New System.Drawing.Point(716, 66)
        Me.chkLockRating.Name = "chkLockRating"
        Me.chkLockRating.TabIndex = 53
        Me.chkLockRating.Text = "Lock"
        Me.chkLockRating.UseVisualStyleBackColor = True
        '
        'lblRatingDetails
        '
        Me.lblRatingDetails.AutoSize = True
        Me.lblRatingDetails.Location = New System.Drawing.Point(430, 94)
        Me.lblRatingDetails.Name = "lblRatingDetails"
        Me.lblRatingDetails.TabIndex = 54
        Me.lblRatingDetails.Text = "Rating Details"
        '
        'textRatingDetails
        '
        Me.textRatingDetails.Location = New System.Drawing.Point(540, 91)
        Me.textRatingDetails.Name = "textRatingDetails"
        Me.textRatingDetails.Size = New System.Drawing.Size(170, 20)
        Me.textRatingDetails.TabIndex = 55
        '
        'lblCountryOfOrigin
        '
        Me.lblCountryOfOrigin.AutoSize = True
        Me.lblCountryOfOrigin.Location = New System.Drawing.Point(430, 121)
        Me.lblCountryOfOrigin.Name = "lblCountryOfOrigin"
        Me.lblCountryOfOrigin.TabIndex = 56
        Me.lblCountryOfOrigin.Text = "Country of Origin"
        '
        'comboCountryOfOrigin
        '
        Me.comboCountryOfOrigin.Location = New System.Drawing.Point(540, 118)
        Me.comboCountryOfOrigin.Name = "comboCountryOfOrigin"
        Me.comboCountryOfOrigin.Size = New System.Drawing.Size(170, 20)
        Me.comboCountryOfOrigin.TabIndex = 57
        '
        'chkLockCountryOfOrigin
        '
        Me.chkLockCountryOfOrigin.AutoSize = True
        Me.chkLockCountryOfOrigin.Location = New System.Drawing.Point(716, 120)
        Me.chkLockCountryOfOrigin.Name = "chkLockCountryOfOrigin"
        Me.chkLockCountryOfOrigin.TabIndex = 58
        Me.chkLockCountryOfOrigin.Text = "Lock"
        Me.chkLockCountryOfOrigin.UseVisualStyleBackColor = True
        '
        'lblReleaseDate
        '
        Me.lblReleaseDate.AutoSize = True
        Me.lblReleaseDate.Location = New System.Drawing.Point(430, 148)
        Me.lblReleaseDate.Name = "lblReleaseDate"
        Me.lblReleaseDate.TabIndex = 59
        Me.lblReleaseDate.Text = "Release Date"
        '
        'dateReleaseDate
        '
        Me.dateReleaseDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dateReleaseDate.Location = New System.Drawing.Point(540, 145)
        Me.dateReleaseDate.Name = "dateReleaseDate"
        Me.dateReleaseDate.Size = New System.Drawing.Size(170, 20)
        Me.dateReleaseDate.TabIndex = 60
        '
        'chkLockReleaseDate
        '
        Me.chkLockReleaseDate.AutoSize = True
        Me.chkLockReleaseDate.Location = New System.Drawing.Point(716, 147)
        Me.chkLockReleaseDate.Name = "chkLockReleaseDate"
        Me.chkLockReleaseDate.TabIndex = 61
        Me.chkLockReleaseDate.Text = "Lock"
        Me.chkLockReleaseDate.UseVisualStyleBackColor = True
        '
        'lblCaseType
        '
        Me.lblCaseType.AutoSize = True
        Me.lblCaseType.Location = New System.Drawing.Point(430, 175)
        Me.lblCaseType.Name = "lblCaseType"
        Me.lblCaseType.TabIndex = 62
        Me.lblCaseType.Text = "Case Type"
        '
        'comboCaseType
        '
        Me.comboCaseType.Location = New System.Drawing.Point(540, 172)
        Me.comboCaseType.Name = "comboCaseType"
        Me.comboCaseType.Size = New System.Drawing.Size(76, 20)
        Me.comboCaseType.TabIndex = 63
        '
        'chkSlipCover
        '
        Me.chkSlipCover.Location = New System.Drawing.Point(622, 174)
        Me.chkSlipCover.Name = "chkSlipCover"
        Me.chkSlipCover.Size = New System.Drawing.Size(92, 20)
        Me.chkSlipCover.TabIndex = 64
        Me.chkSlipCover.Text = "Slip Cover"
        Me.chkSlipCover.UseVisualStyleBackColor = True
        '
        'chkLockCaseType
        '
        Me.chkLockCaseType.AutoSize = True
        Me.chkLockCaseType.Location = New System.Drawing.Point(716, 174)
        Me.chkLockCaseType.Name = "chkLockCaseType"
        Me.chkLockCaseType.TabIndex = 65
        Me.chkLockCaseType.Text = "Lock"
        Me.chkLockCaseType.UseVisualStyleBackColor = True
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Location = New System.Drawing.Point(430, 202)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.TabIndex = 66
        Me.lblDataSource.Text = "Data Source"
        '
        'textDataSource
        '
        Me.textDataSource.Location = New System.Drawing.Point(540, 199)
        Me.textDataSource.Name = "textDataSource"
        Me.textDataSource.Size = New System.Drawing.Size(170, 20)
        Me.textDataSource.TabIndex = 67
        '
        'chkLockDataSource
        '
        Me.chkLockDataSource.AutoSize = True
        Me.chkLockDataSource.Location = New System.Drawing.Point(716, 201)
        Me.chkLockDataSource.Name = "chkLockDataSource"
        Me.chkLockDataSource.TabIndex = 68
        Me.chkLockDataSource.Text = "Lock"
        Me.chkLockDataSource.UseVisualStyleBackColor = True
        '
        'lblRegions
        '
        Me.lblRegions.AutoSize = True
        Me.lblRegions.Location = New System.Drawing.Point(430, 229)
        Me.lblRegions.Name = "lblRegions"
        Me.lblRegions.TabIndex = 69
        Me.lblRegions.Text = "Regions"
        '
        'listRegions
        '
        Me.listRegions.Items.AddRange(New Object() {"0 (All / ABC)", "1 (A)", "2 (B)", "3 (C)", "4", "5", "6", "7", "8"})
        Me.listRegions.CheckOnClick = True
        Me.listRegions.FormattingEnabled = True
        Me.listRegions.Location = New System.Drawing.Point(540, 226)
        Me.listRegions.Name = "listRegions"
        Me.listRegions.Size = New System.Drawing.Size(170, 154)
        Me.listRegions.TabIndex = 70
        '
        'chkLockRegions
        '
        Me.chkLockRegions.AutoSize = True
        Me.chkLockRegions.Location = New System.Drawing.Point(716, 228)
        Me.chkLockRegions.Name = "chkLockRegions"
        Me.chkLockRegions.TabIndex = 71
        Me.chkLockRegions.Text = "Lock"
        Me.chkLockRegions.UseVisualStyleBackColor = True
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.frameGenres)
        Me.tabDetails.Controls.Add(Me.frameFeatures)
        Me.tabDetails.Controls.Add(Me.frameSubtitles)
        Me.tabDetails.Controls.Add(Me.frameStudios)
        Me.tabDetails.Controls.Add(Me.frameSRPInfo)
        Me.tabDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(776, 490)
        Me.tabDetails.TabIndex = 1
        Me.tabDetails.Text = "Details"
        Me.tabDetails.UseVisualStyleBackColor = True
        '
        'frameGenres
        '
        Me.frameGenres.Controls.Add(Me.listGenres)
        Me.frameGenres.Controls.Add(Me.comboGenres)
        Me.frameGenres.Controls.Add(Me.btAddGenre)
        Me.frameGenres.Controls.Add(Me.btRemoveGenre)
        Me.frameGenres.Controls.Add(Me.chkLockGenres)
        Me.frameGenres.Location = New System.Drawing.Point(8, 6)
        Me.frameGenres.Name = "frameGenres"
        Me.frameGenres.Size = New System.Drawing.Size(250, 214)
        Me.frameGenres.TabIndex = 0
        Me.frameGenres.Text = "Genres"
        '
        'listGenres
        '
        Me.listGenres.FormattingEnabled = True
        Me.listGenres.Location = New System.Drawing.Point(8, 20)
        Me.listGenres.Name = "listGenres"
        Me.listGenres.Size = New System.Drawing.Size(234, 108)
        Me.listGenres.TabIndex = 0
        '
        'comboGenres
        '
        Me.comboGenres.Location = New System.Drawing.Point(8, 134)
        Me.comboGenres.Name = "comboGenres"
        Me.comboGenres.Size = New System.Drawing.Size(234, 20)
        Me.comboGenres.TabIndex = 1
        '
        'btAddGenre
        '
        Me.btAddGenre.Location = New System.Drawing.Point(8, 160)
        Me.btAddGenre.Name = "btAddGenre"
        Me.btAddGenre.Size = New System.Drawing.Size(75, 23)
        Me.btAddGenre.TabIndex = 2
        Me.btAddGenre.Text = "Add"
        Me.btAddGenre.UseVisualStyleBackColor = True
        '
        'btRemoveGenre
        '
        Me.btRemoveGenre.Location = New System.Drawing.Point(89, 160)
        Me.btRemoveGenre.Name = "btRemoveGenre"
        Me.btRemoveGenre.Size = New System.Drawing.Size(75, 23)
        Me.btRemoveGenre.TabIndex = 3
        Me.btRemoveGenre.Text = "Remove"
        Me.btRemoveGenre.UseVisualStyleBackColor = True
        '
        'chkLockGenres
        '
        Me.chkLockGenres.AutoSize = True
        Me.chkLockGenres.Location = New System.Drawing.Point(8, 188)
        Me.chkLockGenres.Name = "chkLockGenres"
        Me.chkLockGenres.TabIndex = 4
        Me.chkLockGenres.Text = "Lock"
        Me.chkLockGenres.UseVisualStyleBackColor = True
        '
        'frameFeatures
        '
        Me.frameFeatures.Controls.Add(Me.listFeatures)
        Me.frameFeatures.Controls.Add(Me.comboFeatures)
        Me.frameFeatures.Controls.Add(Me.btAddFeature)
        Me.frameFeatures.Controls.Add(Me.btRemoveFeature)
        Me.frameFeatures.Controls.Add(Me.chkLockFeatures)
        Me.frameFeatures.Location = New System.Drawing.Point(264, 6)
        Me.frameFeatures.Name = "frameFeatures"
        Me.frameFeatures.Size = New System.Drawing.Size(250, 214)
        Me.frameFeatures.TabIndex = 1
        Me.frameFeatures.Text = "Features"
        '
        'listFeatures
        '
        Me.listFeatures.FormattingEnabled = True
        Me.listFeatures.Location = New System.Drawing.Point(8, 20)
        Me.listFeatures.Name = "listFeatures"
        Me.listFeatures.Size = New System.Drawing.Size(234, 108)
        Me.listFeatures.TabIndex = 0
        '
        'comboFeatures
        '
        Me.comboFeatures.Location = New System.Drawing.Point(8, 134)
        Me.comboFeatures.Name = "comboFeatures"
        Me.comboFeatures.Size = New System.Drawing.Size(234, 20)
        Me.comboFeatures.TabIndex = 1
        '
        'btAddFeature
        '
        Me.btAddFeature.Location = New System.Drawing.Point(8, 160)
        Me.btAddFeature.Name = "btAddFeature"
        Me.btAddFeature.Size = New System.Drawing.Size(75, 23)
        Me.btAddFeature.TabIndex = 2
        Me.btAddFeature.Text = "Add"
        Me.btAddFeature.UseVisualStyleBackColor = True
        '
        'btRemoveFeature
        '
        Me.btRemoveFeature.Location = New System.Drawing.Point(89, 160)
        Me.btRemoveFeature.Name = "btRemoveFeature"
        Me.btRemoveFeature.Size = New System.Drawing.Size(75, 23)
        Me.btRemoveFeature.TabIndex = 3
        Me.btRemoveFeature.Text = "Remove"
        Me.btRemoveFeature.UseVisualStyleBackColor = True
        '
        'chkLockFeatures
        '
        Me.chkLockFeatures.AutoSize = True
        Me.chkLockFeatures.Location = New System.Drawing.Point(8, 188)
        Me.chkLockFeatures.Name = "chkLockFeatures"
        Me.chkLockFeatures.TabIndex = 4
        Me.chkLockFeatures.Text = "Lock"
        Me.chkLockFeatures.UseVisualStyleBackColor = True
        '
        'frameSubtitles
        '
        Me.frameSubtitles.Controls.Add(Me.listSubtitles)
        Me.frameSubtitles.Controls.Add(Me.comboSubtitle)
        Me.frameSubtitles.Controls.Add(Me.btAddSubtitle)
        Me.frameSubtitles.Controls.Add(Me.btRemoveSubtitle)
        Me.frameSubtitles.Controls.Add(Me.chkLockSubtitles)
        Me.frameSubtitles.Location = New System.Drawing.Point(520, 6)
        Me.frameSubtitles.Name = "frameSubtitles"
        Me.frameSubtitles.Size = New System.Drawing.Size(250, 214)
        Me.frameSubtitles.TabIndex = 2
        Me.frameSubtitles.Text = "Subtitles"
        '
        'listSubtitles
        '
        Me.listSubtitles.FormattingEnabled = True
        Me.listSubtitles.Location = New System.Drawing.Point(8, 20)
        Me.listSubtitles.Name = "listSubtitles"
        Me.listSubtitles.Size = New System.Drawing.Size(234, 108)
        Me.listSubtitles.TabIndex = 0
        '
        'comboSubtitle
        '
        Me.comboSubtitle.Location = New System.Drawing.Point(8, 134)
        Me.comboSubtitle.Name = "comboSubtitle"
        Me.comboSubtitle.Size = New System.Drawing.Size(234, 20)
        Me.comboSubtitle.TabIndex = 1
        '
        'btAddSubtitle
        '
        Me.btAddSubtitle.Location = New System.Drawing.Point(8, 160)
        Me.btAddSubtitle.Name = "btAddSubtitle"
        Me.btAddSubtitle.Size = New System.Drawing.Size(75, 23)
        Me.btAddSubtitle.TabIndex = 2
        Me.btAddSubtitle.Text = "Add"
        Me.btAddSubtitle.UseVisualStyleBackColor = True
        '
        'btRemoveSubtitle
        '
        Me.btRemoveSubtitle.Location = New System.Drawing.Point(89, 160)
        Me.btRemoveSubtitle.Name = "btRemoveSubtitle"
        Me.btRemoveSubtitle.Size = New System.Drawing.Size(75, 23)
        Me.btRemoveSubtitle.TabIndex = 3
        Me.btRemoveSubtitle.Text = "Remove"
        Me.btRemoveSubtitle.UseVisualStyleBackColor = True
        '
        'chkLockSubtitles
        '
        Me.chkLockSubtitles.AutoSize = True
        Me.chkLockSubtitles.Location = New System.Drawing.Point(8, 188)
        Me.chkLockSubtitles.Name = "chkLockSubtitles"
        Me.chkLockSubtitles.TabIndex = 4
        Me.chkLockSubtitles.Text = "Lock"
        Me.chkLockSubtitles.UseVisualStyleBackColor = True
        '
        'frameStudios
        '
        Me.frameStudios.Controls.Add(Me.listStudios)
        Me.frameStudios.Controls.Add(Me.lblStudioName)
        Me.frameStudios.Controls.Add(Me.comboStudioNames)
        Me.frameStudios.Controls.Add(Me.lblStudioType)
        Me.frameStudios.Controls.Add(Me.comboStudioTypes)
        Me.frameStudios.Controls.Add(Me.btAddStudio)
        Me.frameStudios.Controls.Add(Me.btRemoveStudio)
        Me.frameStudios.Controls.Add(Me.chkLockStudios)
        Me.frameStudios.Location = New System.Drawing.Point(8, 226)
        Me.frameStudios.Name = "frameStudios"
        Me.frameStudios.Size = New System.Drawing.Size(506, 230)
        Me.frameStudios.TabIndex = 3
        Me.frameStudios.Text = "Studios"
        '
        'listStudios
        '
        Me.listStudios.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnStudioName, Me.clnStudioType})
        Me.listStudios.FullRowSelect = True
        Me.listStudios.HideSelection = False
        Me.listStudios.Location = New System.Drawing.Point(8, 20)
        Me.listStudios.MultiSelect = False
        Me.listStudios.Name = "listStudios"
        Me.listStudios.Size = New System.Drawing.Size(300, 200)
        Me.listStudios.TabIndex = 0
        Me.listStudios.UseCompatibleStateImageBehavior = False
        Me.listStudios.View = System.Windows.Forms.View.Details
        '
        'clnStudioName
        '
        Me.clnStudioName.Text = "Name"
        Me.clnStudioName.Width = 170
        '
        'clnStudioType
        '
        Me.clnStudioType.Text = "Type"
        Me.clnStudioType.Width = 120
        '
        'lblStudioName
        '
        Me.lblStudioName.AutoSize = True
        Me.lblStudioName.Location = New System.Drawing.Point(316, 22)
        Me.lblStudioName.Name = "lblStudioName"
        Me.lblStudioName.TabIndex = 1
        Me.lblStudioName.Text = "Name"
        '
        'comboStudioNames
        '
        Me.comboStudioNames.Location = New System.Drawing.Point(316, 40)
        Me.comboStudioNames.Name = "comboStudioNames"
        Me.comboStudioNames.Size = New System.Drawing.Size(180, 20)
        Me.comboStudioNames.TabIndex = 2
        '
        'lblStudioType
        '
        Me.lblStudioType.AutoSize = True
        Me.lblStudioType.Location = New System.Drawing.Point(316, 68)
        Me.lblStudioType.Name = "lblStudioType"
        Me.lblStudioType.TabIndex = 3
        Me.lblStudioType.Text = "Type"
        '
        'comboStudioTypes
        '
        Me.comboStudioTypes.Location = New System.Drawing.Point(316, 86)
        Me.comboStudioTypes.Name = "comboStudioTypes"
        Me.comboStudioTypes.Size = New System.Drawing.Size(180, 20)
        Me.comboStudioTypes.TabIndex = 4
        '
        'btAddStudio
        '
        Me.btAddStudio.Location = New System.Drawing.Point(316, 116)
        Me.btAddStudio.Name = "btAddStudio"
        Me.btAddStudio.Size = New System.Drawing.Size(75, 23)
        Me.btAddStudio.TabIndex = 5
        Me.btAddStudio.Text = "Add"
        Me.btAddStudio.UseVisualStyleBackColor = True
        '
        'btRemoveStudio
        '
        Me.btRemoveStudio.Location = New System.Drawing.Point(397, 116)
        Me.btRemoveStudio.Name = "btRemoveStudio"
        Me.btRemoveStudio.Size = New System.Drawing.Size(75, 23)
        Me.btRemoveStudio.TabIndex = 6
        Me.btRemoveStudio.Text = "Remove"
        Me.btRemoveStudio.UseVisualStyleBackColor = True
        '
        'chkLockStudios
        '
        Me.chkLockStudios.AutoSize = True
        Me.chkLockStudios.Location = New System.Drawing.Point(316, 150)
        Me.chkLockStudios.Name = "chkLockStudios"
        Me.chkLockStudios.TabIndex = 7
        Me.chkLockStudios.Text = "Lock"
        Me.chkLockStudios.UseVisualStyleBackColor = True
        '
        'frameSRPInfo
        '
        Me.frameSRPInfo.Controls.Add(Me.numSRPValue)
        Me.frameSRPInfo.Controls.Add(Me.comboSRPCurrency)
        Me.frameSRPInfo.Controls.Add(Me.chkLockSRPInfo)
        Me.frameSRPInfo.Location = New System.Drawing.Point(520, 226)
        Me.frameSRPInfo.Name = "frameSRPInfo"
        Me.frameSRPInfo.Size = New System.Drawing.Size(250, 84)
        Me.frameSRPInfo.TabIndex = 4
        Me.frameSRPInfo.Text = "SRP"
        '
        'numSRPValue
        '
        Me.numSRPValue.DecimalPlaces = 2
        Me.numSRPValue.Location = New System.Drawing.Point(8, 22)
        Me.numSRPValue.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.numSRPValue.Name = "numSRPValue"
        Me.numSRPValue.Size = New System.Drawing.Size(110, 20)
        Me.numSRPValue.TabIndex = 0
        '
        'comboSRPCurrency
        '
        Me.comboSRPCurrency.Location = New System.Drawing.Point(126, 22)
        Me.comboSRPCurrency.Name = "comboSRPCurrency"
        Me.comboSRPCurrency.Size = New System.Drawing.Size(80, 20)
        Me.comboSRPCurrency.TabIndex = 1
        '
        'chkLockSRPInfo
        '
        Me.chkLockSRPInfo.AutoSize = True
        Me.chkLockSRPInfo.Location = New System.Drawing.Point(8, 54)
        Me.chkLockSRPInfo.Name = "chkLockSRPInfo"
        Me.chkLockSRPInfo.TabIndex = 2
        Me.chkLockSRPInfo.Text = "Lock"
        Me.chkLockSRPInfo.UseVisualStyleBackColor = True
        '
        'tabPersonal
        '
        Me.tabPersonal.Controls.Add(Me.ctlPersonal)
        Me.tabPersonal.Controls.Add(Me.frameNotes)
        Me.tabPersonal.Location = New System.Drawing.Point(4, 22)
        Me.tabPersonal.Name = "tabPersonal"
        Me.tabPersonal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPersonal.Size = New System.Drawing.Size(776, 490)
        Me.tabPersonal.TabIndex = 2
        Me.tabPersonal.Text = "Personal"
        Me.tabPersonal.UseVisualStyleBackColor = True
        '
        'ctlPersonal
        '
        Me.ctlPersonal.Location = New System.Drawing.Point(8, 8)
        Me.ctlPersonal.Name = "ctlPersonal"
        Me.ctlPersonal.Size = New System.Drawing.Size(553, 146)
        Me.ctlPersonal.TabIndex = 0
        '
        'frameNotes
        '
        Me.frameNotes.Controls.Add(Me.textNotes)
        Me.frameNotes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameNotes.Location = New System.Drawing.Point(8, 164)
        Me.frameNotes.Name = "frameNotes"
        Me.frameNotes.Size = New System.Drawing.Size(760, 318)
        Me.frameNotes.TabIndex = 1
        Me.frameNotes.Text = "Notes"
        '
        'textNotes
        '
        Me.textNotes.AcceptsReturn = True
        Me.textNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textNotes.Multiline = True
        Me.textNotes.Name = "textNotes"
        Me.textNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textNotes.TabIndex = 0
        '
        'tabOverview
        '
        Me.tabOverview.Controls.Add(Me.textOverview)
        Me.tabOverview.Controls.Add(Me.chkLockOverview)
        Me.tabOverview.Location = New System.Drawing.Point(4, 22)
        Me.tabOverview.Name = "tabOverview"
        Me.tabOverview.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOverview.Size = New System.Drawing.Size(776, 490)
        Me.tabOverview.TabIndex = 3
        Me.tabOverview.Text = "Overview"
        Me.tabOverview.UseVisualStyleBackColor = True
        '
        'textOverview
        '
        Me.textOverview.AcceptsReturn = True
        Me.textOverview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textOverview.Location = New System.Drawing.Point(8, 8)
        Me.textOverview.Multiline = True
        Me.textOverview.Name = "textOverview"
        Me.textOverview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textOverview.Size = New System.Drawing.Size(760, 446)
        Me.textOverview.TabIndex = 0
        '
        'chkLockOverview
        '
        Me.chkLockOverview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockOverview.AutoSize = True
        Me.chkLockOverview.Location = New System.Drawing.Point(8, 462)
        Me.chkLockOverview.Name = "chkLockOverview"
        Me.chkLockOverview.TabIndex = 1
        Me.chkLockOverview.Text = "Lock"
        Me.chkLockOverview.UseVisualStyleBackColor = True
        '
        'tabEastereggs
        '
        Me.tabEastereggs.Controls.Add(Me.textEastereggs)
        Me.tabEastereggs.Controls.Add(Me.chkLockEastereggs)
        Me.tabEastereggs.Location = New System.Drawing.Point(4, 22)
        Me.tabEastereggs.Name = "tabEastereggs"
        Me.tabEastereggs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEastereggs.Size = New System.Drawing.Size(776, 490)
        Me.tabEastereggs.TabIndex = 4
        Me.tabEastereggs.Text = "Easter Eggs"
        Me.tabEastereggs.UseVisualStyleBackColor = True
        '
        'textEastereggs
        '
        Me.textEastereggs.AcceptsReturn = True
        Me.textEastereggs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textEastereggs.Location = New System.Drawing.Point(8, 8)
        Me.textEastereggs.Multiline = True
        Me.textEastereggs.Name = "textEastereggs"
        Me.textEastereggs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textEastereggs.Size = New System.Drawing.Size(760, 446)
        Me.textEastereggs.TabIndex = 0
        '
        'chkLockEastereggs
        '
        Me.chkLockEastereggs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockEastereggs.AutoSize = True
        Me.chkLockEastereggs.Location = New System.Drawing.Point(8, 462)
        Me.chkLockEastereggs.Name = "chkLockEastereggs"
        Me.chkLockEastereggs.TabIndex = 1
        Me.chkLockEastereggs.Text = "Lock"
        Me.chkLockEastereggs.UseVisualStyleBackColor = True
        '
        'tabCast
        '
        Me.tabCast.Controls.Add(Me.ctlEditCast)
        Me.tabCast.Controls.Add(Me.chkLockCast)
        Me.tabCast.Location = New System.Drawing.Point(4, 22)
        Me.tabCast.Name = "tabCast"
        Me.tabCast.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCast.Size = New System.Drawing.Size(776, 490)
        Me.tabCast.TabIndex = 5
        Me.tabCast.Text = "Cast"
        Me.tabCast.UseVisualStyleBackColor = True
        '
        'ctlEditCast
        '
        Me.ctlEditCast.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEditCast.Location = New System.Drawing.Point(8, 8)
        Me.ctlEditCast.Name = "ctlEditCast"
        Me.ctlEditCast.Size = New System.Drawing.Size(760, 446)
        Me.ctlEditCast.TabIndex = 0
        '
        'chkLockCast
        '
        Me.chkLockCast.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockCast.AutoSize = True
        Me.chkLockCast.Location = New System.Drawing.Point(8, 462)
        Me.chkLockCast.Name = "chkLockCast"
        Me.chkLockCast.TabIndex = 1
        Me.chkLockCast.Text = "Lock"
        Me.chkLockCast.UseVisualStyleBackColor = True
        '
        'tabCrew
        '
        Me.tabCrew.Controls.Add(Me.ctlEditCrew)
        Me.tabCrew.Controls.Add(Me.chkLockCrew)
        Me.tabCrew.Location = New System.Drawing.Point(4, 22)
        Me.tabCrew.Name = "tabCrew"
        Me.tabCrew.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCrew.Size = New System.Drawing.Size(776, 490)
        Me.tabCrew.TabIndex = 6
        Me.tabCrew.Text = "Crew"
        Me.tabCrew.UseVisualStyleBackColor = True
        '
        'ctlEditCrew
        '
        Me.ctlEditCrew.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEditCrew.Location = New System.Drawing.Point(8, 8)
        Me.ctlEditCrew.Name = "ctlEditCrew"
        Me.ctlEditCrew.Size = New System.Drawing.Size(760, 446)
        Me.ctlEditCrew.TabIndex = 0
        '
        'chkLockCrew
        '
        Me.chkLockCrew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockCrew.AutoSize = True
        Me.chkLockCrew.Location = New System.Drawing.Point(8, 462)
        Me.chkLockCrew.Name = "chkLockCrew"
        Me.chkLockCrew.TabIndex = 1
        Me.chkLockCrew.Text = "Lock"
        Me.chkLockCrew.UseVisualStyleBackColor = True
        '
        'tabDiscs
        '
        Me.tabDiscs.Controls.Add(Me.gridDiscs)
        Me.tabDiscs.Controls.Add(Me.chkLockDiscs)
        Me.tabDiscs.Location = New System.Drawing.Point(4, 22)
        Me.tabDiscs.Name = "tabDiscs"
        Me.tabDiscs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDiscs.Size = New System.Drawing.Size(776, 490)
        Me.tabDiscs.TabIndex = 7
        Me.tabDiscs.Text = "Discs"
        Me.tabDiscs.UseVisualStyleBackColor = True
        '
        'gridDiscs
        '
        Me.gridDiscs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescriptionADataGridViewTextBoxColumn, Me.DualLayeredADataGridViewCheckBoxColumn, Me.DiscIDADataGridViewTextBoxColumn, Me.LabelADataGridViewTextBoxColumn, Me.DescriptionBDataGridViewTextBoxColumn, Me.DualLayeredBDataGridViewCheckBoxColumn, Me.DiscIDBDataGridViewTextBoxColumn, Me.LabelBDataGridViewTextBoxColumn, Me.DualSidedDataGridViewCheckBoxColumn, Me.FlipperDataGridViewCheckBoxColumn, Me.LocationDataGridViewTextBoxColumn, Me.SlotDataGridViewTextBoxColumn})
        Me.gridDiscs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridDiscs.AutoGenerateColumns = False
        Me.gridDiscs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDiscs.Location = New System.Drawing.Point(8, 8)
        Me.gridDiscs.Name = "gridDiscs"
        Me.gridDiscs.Size = New System.Drawing.Size(760, 446)
        Me.gridDiscs.TabIndex = 0
        '
        'DescriptionADataGridViewTextBoxColumn
        '
        Me.DescriptionADataGridViewTextBoxColumn.DataPropertyName = "DescriptionA"
        Me.DescriptionADataGridViewTextBoxColumn.HeaderText = "Description Side A"
        Me.DescriptionADataGridViewTextBoxColumn.Name = "DescriptionADataGridViewTextBoxColumn"
        '
        'DualLayeredADataGridViewCheckBoxColumn
        '
        Me.DualLayeredADataGridViewCheckBoxColumn.DataPropertyName = "DualLayeredA"
        Me.DualLayeredADataGridViewCheckBoxColumn.HeaderText = "Dual Layered"
        Me.DualLayeredADataGridViewCheckBoxColumn.Name = "DualLayeredADataGridViewCheckBoxColumn"
        '
        'DiscIDADataGridViewTextBoxColumn
        '
        Me.DiscIDADataGridViewTextBoxColumn.DataPropertyName = "DiscIDA"
        Me.DiscIDADataGridViewTextBoxColumn.HeaderText = "DiscID"
        Me.DiscIDADataGridViewTextBoxColumn.Name = "DiscIDADataGridViewTextBoxColumn"
        '
        'LabelADataGridViewTextBoxColumn
        '
        Me.LabelADataGridViewTextBoxColumn.DataPropertyName = "LabelA"
        Me.LabelADataGridViewTextBoxColumn.HeaderText = "Label Side A"
        Me.LabelADataGridViewTextBoxColumn.Name = "LabelADataGridViewTextBoxColumn"
        '
        'DescriptionBDataGridViewTextBoxColumn
        '
        Me.DescriptionBDataGridViewTextBoxColumn.DataPropertyName = "DescriptionB"
        Me.DescriptionBDataGridViewTextBoxColumn.HeaderText = "Description Side B"
        Me.DescriptionBDataGridViewTextBoxColumn.Name = "DescriptionBDataGridViewTextBoxColumn"
        '
        'DualLayeredBDataGridViewCheckBoxColumn
        '
        Me.DualLayeredBDataGridViewCheckBoxColumn.DataPropertyName = "DualLayeredB"
        Me.DualLayeredBDataGridViewCheckBoxColumn.HeaderText = "Dual Layered"
        Me.DualLayeredBDataGridViewCheckBoxColumn.Name = "DualLayeredBDataGridViewCheckBoxColumn"
        '
        'DiscIDBDataGridViewTextBoxColumn
        '
        Me.DiscIDBDataGridViewTextBoxColumn.DataPropertyName = "DiscIDB"
        Me.DiscIDBDataGridViewTextBoxColumn.HeaderText = "DiscID"
        Me.DiscIDBDataGridViewTextBoxColumn.Name = "DiscIDBDataGridViewTextBoxColumn"
        '
        'LabelBDataGridViewTextBoxColumn
        '
        Me.LabelBDataGridViewTextBoxColumn.DataPropertyName = "LabelB"
        Me.LabelBDataGridViewTextBoxColumn.HeaderText = "Label Side B"
        Me.LabelBDataGridViewTextBoxColumn.Name = "LabelBDataGridViewTextBoxColumn"
        '
        'DualSidedDataGridViewCheckBoxColumn
        '
        Me.DualSidedDataGridViewCheckBoxColumn.DataPropertyName = "DualSided"
        Me.DualSidedDataGridViewCheckBoxColumn.HeaderText = "Dual Sided"
        Me.DualSidedDataGridViewCheckBoxColumn.Name = "DualSidedDataGridViewCheckBoxColumn"
        '
        'FlipperDataGridViewCheckBoxColumn
        '
        Me.FlipperDataGridViewCheckBoxColumn.DataPropertyName = "Flipper"
        Me.FlipperDataGridViewCheckBoxColumn.HeaderText = "Flipper"
        Me.FlipperDataGridViewCheckBoxColumn.Name = "FlipperDataGridViewCheckBoxColumn"
        '
        'LocationDataGridViewTextBoxColumn
        '
        Me.LocationDataGridViewTextBoxColumn.DataPropertyName = "Location"
        Me.LocationDataGridViewTextBoxColumn.HeaderText = "Location"
        Me.LocationDataGridViewTextBoxColumn.Name = "LocationDataGridViewTextBoxColumn"
        '
        'SlotDataGridViewTextBoxColumn
        '
        Me.SlotDataGridViewTextBoxColumn.DataPropertyName = "Slot"
        Me.SlotDataGridViewTextBoxColumn.HeaderText = "Slot"
        Me.SlotDataGridViewTextBoxColumn.Name = "SlotDataGridViewTextBoxColumn"
        '
        'chkLockDiscs
        '
        Me.chkLockDiscs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockDiscs.AutoSize = True
        Me.chkLockDiscs.Location = New System.Drawing.Point(8, 462)
        Me.chkLockDiscs.Name = "chkLockDiscs"
        Me.chkLockDiscs.TabIndex = 1
        Me.chkLockDiscs.Text = "Lock"
        Me.chkLockDiscs.UseVisualStyleBackColor = True
        '
        'tabAudioVideo
        '
        Me.tabAudioVideo.Controls.Add(Me.gridAudio)
        Me.tabAudioVideo.Controls.Add(Me.chkLockAudio)
        Me.tabAudioVideo.Controls.Add(Me.frameVideo)
        Me.tabAudioVideo.Controls.Add(Me.chkLockVideo)
        Me.tabAudioVideo.Location = New System.Drawing.Point(4, 22)
        Me.tabAudioVideo.Name = "tabAudioVideo"
        Me.tabAudioVideo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAudioVideo.Size = New System.Drawing.Size(776, 490)
        Me.tabAudioVideo.TabIndex = 8
        Me.tabAudioVideo.Text = "Audio / Video"
        Me.tabAudioVideo.UseVisualStyleBackColor = True
        '
        'gridAudio
        '
        Me.gridAudio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridAudio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridAudio.Location = New System.Drawing.Point(8, 8)
        Me.gridAudio.Name = "gridAudio"
        Me.gridAudio.Size = New System.Drawing.Size(380, 446)
        Me.gridAudio.TabIndex = 0
        '
        'chkLockAudio
        '
        Me.chkLockAudio.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockAudio.AutoSize = True
        Me.chkLockAudio.Location = New System.Drawing.Point(8, 462)
        Me.chkLockAudio.Name = "chkLockAudio"
        Me.chkLockAudio.TabIndex = 1
        Me.chkLockAudio.Text = "Lock"
        Me.chkLockAudio.UseVisualStyleBackColor = True
        '
        'frameVideo
        '
        Me.frameVideo.Controls.Add(Me.chkWidescreen)
        Me.frameVideo.Controls.Add(Me.chkAnamorphic)
        Me.frameVideo.Controls.Add(Me.chkFullFrame)
        Me.frameVideo.Controls.Add(Me.chkPanScan)
        Me.frameVideo.Controls.Add(Me.lblAspectRatio)
        Me.frameVideo.Controls.Add(Me.comboAspectRatio)
        Me.frameVideo.Controls.Add(Me.lblAspectTo)
        Me.frameVideo.Controls.Add(Me.radioNTSC)
        Me.frameVideo.Controls.Add(Me.radioPAL)
        Me.frameVideo.Controls.Add(Me.radioFormatOther)
        Me.frameVideo.Controls.Add(Me.textVideoFormatOther)
        Me.frameVideo.Controls.Add(Me.lblVideoColor)
        Me.frameVideo.Controls.Add(Me.comboVideoColor)
        Me.frameVideo.Controls.Add(Me.chkVideo2D)
        Me.frameVideo.Controls.Add(Me.chkVideo3DBluRay)
        Me.frameVideo.Controls.Add(Me.chkVideo3DAnaglyph)
        Me.frameVideo.Location = New System.Drawing.Point(396, 8)
        Me.frameVideo.Name = "frameVideo"
        Me.frameVideo.Size = New System.Drawing.Size(372, 220)
        Me.frameVideo.TabIndex = 2
        Me.frameVideo.Text = "Video"
        '
        'chkWidescreen
        '
        Me.chkWidescreen.AutoSize = True
        Me.chkWidescreen.Location = New System.Drawing.Point(12, 20)
        Me.chkWidescreen.Name = "chkWidescreen"
        Me.chkWidescreen.TabIndex = 0
        Me.chkWidescreen.Text = "Widescreen"
        Me.chkWidescreen.UseVisualStyleBackColor = True
        '
        'chkAnamorphic
        '
        Me.chkAnamorphic.AutoSize = True
        Me.chkAnamorphic.Location = New System.Drawing.Point(140, 20)
        Me.chkAnamorphic.Name = "chkAnamorphic"
        Me.chkAnamorphic.TabIndex = 1
        Me.chkAnamorphic.Text = "Anamorphic"
        Me.chkAnamorphic.UseVisualStyleBackColor = True
        '
        'chkFullFrame
        '
        Me.chkFullFrame.AutoSize = True
        Me.chkFullFrame.Location = New System.Drawing.Point(12, 46)
        Me.chkFullFrame.Name = "chkFullFrame"
        Me.chkFullFrame.TabIndex = 2
        Me.chkFullFrame.Text = "Full Frame"
        Me.chkFullFrame.UseVisualStyleBackColor = True
        '
        'chkPanScan
        '
        Me.chkPanScan.AutoSize = True
        Me.chkPanScan.Location = New System.Drawing.Point(140, 46)
        Me.chkPanScan.Name = "chkPanScan"
        Me.chkPanScan.TabIndex = 3
        Me.chkPanScan.Text = "Pan && Scan"
        Me.chkPanScan.UseVisualStyleBackColor = True
        '
        'lblAspectRatio
        '
        Me.lblAspectRatio.AutoSize = True
        Me.lblAspectRatio.Location = New System.Drawing.Point(12, 80)
        Me.lblAspectRatio.Name = "lblAspectRatio"
        Me.lblAspectRatio.TabIndex = 4
        Me.lblAspectRatio.Text = "Aspect Ratio"
        '
        'comboAspectRatio
        '
        Me.comboAspectRatio.Location = New System.Drawing.Point(110, 77)
        Me.comboAspectRatio.Name = "comboAspectRatio"
        Me.comboAspectRatio.Size = New System.Drawing.Size(70, 20)
        Me.comboAspectRatio.TabIndex = 5
        '
        'lblAspectTo
        '
        Me.lblAspectTo.AutoSize = True
        Me.lblAspectTo.Location = New System.Drawing.Point(186, 80)
        Me.lblAspectTo.Name = "lblAspectTo"
        Me.lblAspectTo.TabIndex = 6
        Me.lblAspectTo.Text = ": 1"
        '
        'radioNTSC
        '
        Me.radioNTSC.Location = New System.Drawing.Point(12, 110)
        Me.radioNTSC.Name = "radioNTSC"
        Me.radioNTSC.Size = New System.Drawing.Size(70, 20)
        Me.radioNTSC.TabIndex = 7
        Me.radioNTSC.Text = "NTSC"
        Me.radioNTSC.UseVisualStyleBackColor = True
        '
        'radioPAL
        '
        Me.radioPAL.Location = New System.Drawing.Point(90, 110)
        Me.radioPAL.Name = "radioPAL"
        Me.radioPAL.Size = New System.Drawing.Size(62, 20)
        Me.radioPAL.TabIndex = 8
        Me.radioPAL.Text = "PAL"
        Me.radioPAL.UseVisualStyleBackColor = True
        '
        'radioFormatOther
        '
        Me.radioFormatOther.Location = New System.Drawing.Point(160, 110)
        Me.radioFormatOther.Name = "radioFormatOther"
        Me.radioFormatOther.Size = New System.Drawing.Size(72, 20)
        Me.radioFormatOther.TabIndex = 9
        Me.radioFormatOther.Text = "Other"
        Me.radioFormatOther.UseVisualStyleBackColor = True
        '
        'textVideoFormatOther
        '
        Me.textVideoFormatOther.Location = New System.Drawing.Point(240, 108)
        Me.textVideoFormatOther.Name = "textVideoFormatOther"
        Me.textVideoFormatOther.Size = New System.Drawing.Size(120, 20)
        Me.textVideoFormatOther.TabIndex = 10
        '
        'lblVideoColor
        '
        Me.lblVideoColor.AutoSize = True
        Me.lblVideoColor.Location = New System.Drawing.Point(12, 144)
        Me.lblVideoColor.Name = "lblVideoColor"
        Me.lblVideoColor.TabIndex = 11
        Me.lblVideoColor.Text = "Color"
        '
        'comboVideoColor
        '
        Me.comboVideoColor.Location = New System.Drawing.Point(110, 141)
        Me.comboVideoColor.Name = "comboVideoColor"
        Me.comboVideoColor.Size = New System.Drawing.Size(200, 20)
        Me.comboVideoColor.TabIndex = 12
        '
        'chkVideo2D
        '
        Me.chkVideo2D.AutoSize = True
        Me.chkVideo2D.Location = New System.Drawing.Point(12, 178)
        Me.chkVideo2D.Name = "chkVideo2D"
        Me.chkVideo2D.TabIndex = 13
        Me.chkVideo2D.Text = "2D"
        Me.chkVideo2D.UseVisualStyleBackColor = True
        '
        'chkVideo3DBluRay
        '
        Me.chkVideo3DBluRay.AutoSize = True
        Me.chkVideo3DBluRay.Location = New System.Drawing.Point(90, 178)
        Me.chkVideo3DBluRay.Name = "chkVideo3DBluRay"
        Me.chkVideo3DBluRay.TabIndex = 14
        Me.chkVideo3DBluRay.Text = "3D Blu-ray"
        Me.chkVideo3DBluRay.UseVisualStyleBackColor = True
        '
        'chkVideo3DAnaglyph
        '
        Me.chkVideo3DAnaglyph.AutoSize = True
        Me.chkVideo3DAnaglyph.Location = New System.Drawing.Point(220, 178)
        Me.chkVideo3DAnaglyph.Name = "chkVideo3DAnaglyph"
        Me.chkVideo3DAnaglyph.TabIndex = 15
        Me.chkVideo3DAnaglyph.Text = "3D Anaglyph"
        Me.chkVideo3DAnaglyph.UseVisualStyleBackColor = True
        '
        'chkLockVideo
        '
        Me.chkLockVideo.AutoSize = True
        Me.chkLockVideo.Location = New System.Drawing.Point(396, 236)
        Me.chkLockVideo.Name = "chkLockVideo"
        Me.chkLockVideo.TabIndex = 3
        Me.chkLockVideo.Text = "Lock"
        Me.chkLockVideo.UseVisualStyleBackColor = True
        '
        'tabEpisodes
        '
        Me.tabEpisodes.Controls.Add(Me.ctlEpisodes)
        Me.tabEpisodes.Location = New System.Drawing.Point(4, 22)
        Me.tabEpisodes.Name = "tabEpisodes"
        Me.tabEpisodes.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEpisodes.Size = New System.Drawing.Size(776, 490)
        Me.tabEpisodes.TabIndex = 9
        Me.tabEpisodes.Text = "Episodes"
        Me.tabEpisodes.UseVisualStyleBackColor = True
        '
        'ctlEpisodes
        '
        Me.ctlEpisodes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEpisodes.Location = New System.Drawing.Point(8, 8)
        Me.ctlEpisodes.Name = "ctlEpisodes"
        Me.ctlEpisodes.Size = New System.Drawing.Size(760, 474)
        Me.ctlEpisodes.TabIndex = 0
        '
        'tabBoxset
        '
        Me.tabBoxset.Controls.Add(Me.listAvailableProfiles)
        Me.tabBoxset.Controls.Add(Me.listBoxsetChilds)
        Me.tabBoxset.Controls.Add(Me.btAssignBoxsetChild)
        Me.tabBoxset.Controls.Add(Me.btRemoveBoxsetChild)
        Me.tabBoxset.Location = New System.Drawing.Point(4, 22)
        Me.tabBoxset.Name = "tabBoxset"
        Me.tabBoxset.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBoxset.Size = New System.Drawing.Size(776, 490)
        Me.tabBoxset.TabIndex = 10
        Me.tabBoxset.Text = "Boxset"
        Me.tabBoxset.UseVisualStyleBackColor = True
        '
        'listAvailableProfiles
        '
        Me.listAvailableProfiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnTitle, Me.clnYear})
        Me.listAvailableProfiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listAvailableProfiles.FullRowSelect = True
        Me.listAvailableProfiles.HideSelection = False
        Me.listAvailableProfiles.Location = New System.Drawing.Point(8, 8)
        Me.listAvailableProfiles.Name = "listAvailableProfiles"
        Me.listAvailableProfiles.Size = New System.Drawing.Size(340, 474)
        Me.listAvailableProfiles.TabIndex = 0
        Me.listAvailableProfiles.UseCompatibleStateImageBehavior = False
        Me.listAvailableProfiles.View = System.Windows.Forms.View.Details
        '
        'clnTitle
        '
        Me.clnTitle.Text = "Title"
        Me.clnTitle.Width = 250
        '
        'clnYear
        '
        Me.clnYear.Text = "Year"
        Me.clnYear.Width = 60
        '
        'listBoxsetChilds
        '
        Me.listBoxsetChilds.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnTitleChild, Me.clnYearChild})
        Me.listBoxsetChilds.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listBoxsetChilds.FullRowSelect = True
        Me.listBoxsetChilds.HideSelection = False
        Me.listBoxsetChilds.Location = New System.Drawing.Point(428, 8)
        Me.listBoxsetChilds.Name = "listBoxsetChilds"
        Me.listBoxsetChilds.Size = New System.Drawing.Size(340, 474)
        Me.listBoxsetChilds.TabIndex = 1
        Me.listBoxsetChilds.UseCompatibleStateImageBehavior = False
        Me.listBoxsetChilds.View = System.Windows.Forms.View.Details
        '
        'clnTitleChild
        '
        Me.clnTitleChild.Text = "Title"
        Me.clnTitleChild.Width = 250
        '
        'clnYearChild
        '
        Me.clnYearChild.Text = "Year"
        Me.clnYearChild.Width = 60
        '
        'btAssignBoxsetChild
        '
        Me.btAssignBoxsetChild.Location = New System.Drawing.Point(356, 180)
        Me.btAssignBoxsetChild.Name = "btAssignBoxsetChild"
        Me.btAssignBoxsetChild.Size = New System.Drawing.Size(64, 23)
        Me.btAssignBoxsetChild.TabIndex = 2
        Me.btAssignBoxsetChild.Text = ">>"
        Me.btAssignBoxsetChild.UseVisualStyleBackColor = True
        '
        'btRemoveBoxsetChild
        '
        Me.btRemoveBoxsetChild.Location = New System.Drawing.Point(356, 216)
        Me.btRemoveBoxsetChild.Name = "btRemoveBoxsetChild"
        Me.btRemoveBoxsetChild.Size = New System.Drawing.Size(64, 23)
        Me.btRemoveBoxsetChild.TabIndex = 3
        Me.btRemoveBoxsetChild.Text = "<<"
        Me.btRemoveBoxsetChild.UseVisualStyleBackColor = True
        '
        'tabCovers
        '
        Me.tabCovers.Controls.Add(Me.frameFrontCover)
        Me.tabCovers.Controls.Add(Me.frameBackCover)
        Me.tabCovers.Controls.Add(Me.chkLockCoverImages)
        Me.tabCovers.Location = New System.Drawing.Point(4, 22)
        Me.tabCovers.Name = "tabCovers"
        Me.tabCovers.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCovers.Size = New System.Drawing.Size(776, 490)
        Me.tabCovers.TabIndex = 11
        Me.tabCovers.Text = "Covers"
        Me.tabCovers.UseVisualStyleBackColor = True
        '
        'frameFrontCover
        '
        Me.frameFrontCover.Controls.Add(Me.picFrontCover)
        Me.frameFrontCover.Controls.Add(Me.btPasteFrontCover)
        Me.frameFrontCover.Controls.Add(Me.btBrowseFrontCover)
        Me.frameFrontCover.Location = New System.Drawing.Point(8, 6)
        Me.frameFrontCover.Name = "frameFrontCover"
        Me.frameFrontCover.Size = New System.Drawing.Size(376, 446)
        Me.frameFrontCover.TabIndex = 0
        Me.frameFrontCover.Text = "Front Cover"
        '
        'picFrontCover
        '
        Me.picFrontCover.Location = New System.Drawing.Point(8, 20)
        Me.picFrontCover.Name = "picFrontCover"
        Me.picFrontCover.Size = New System.Drawing.Size(360, 384)
        Me.picFrontCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFrontCover.TabIndex = 0
        Me.picFrontCover.TabStop = False
        '
        'btPasteFrontCover
        '
        Me.btPasteFrontCover.Location = New System.Drawing.Point(8, 412)
        Me.btPasteFrontCover.Name = "btPasteFrontCover"
        Me.btPasteFrontCover.Size = New System.Drawing.Size(75, 23)
        Me.btPasteFrontCover.TabIndex = 1
        Me.btPasteFrontCover.Text = "Paste"
        Me.btPasteFrontCover.UseVisualStyleBackColor = True
        '
        'btBrowseFrontCover
        '
        Me.btBrowseFrontCover.Location = New System.Drawing.Point(89, 412)
        Me.btBrowseFrontCover.Name = "btBrowseFrontCover"
        Me.btBrowseFrontCover.Size = New System.Drawing.Size(75, 23)
        Me.btBrowseFrontCover.TabIndex = 2
        Me.btBrowseFrontCover.Text = "Browse..."
        Me.btBrowseFrontCover.UseVisualStyleBackColor = True
        '
        'frameBackCover
        '
        Me.frameBackCover.Controls.Add(Me.picBackCover)
        Me.frameBackCover.Controls.Add(Me.btPasteBackCover)
        Me.frameBackCover.Controls.Add(Me.btBrowseBackCover)
        Me.frameBackCover.Location = New System.Drawing.Point(392, 6)
        Me.frameBackCover.Name = "frameBackCover"
        Me.frameBackCover.Size = New System.Drawing.Size(376, 446)
        Me.frameBackCover.TabIndex = 1
        Me.frameBackCover.Text = "Back Cover"
        '
        'picBackCover
        '
        Me.picBackCover.Location = New System.Drawing.Point(8, 20)
        Me.picBackCover.Name = "picBackCover"
        Me.picBackCover.Size = New System.Drawing.Size(360, 384)
        Me.picBackCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBackCover.TabIndex = 0
        Me.picBackCover.TabStop = False
        '
        'btPasteBackCover
        '
        Me.btPasteBackCover.Location = New System.Drawing.Point(8, 412)
        Me.btPasteBackCover.Name = "btPasteBackCover"
        Me.btPasteBackCover.Size = New System.Drawing.Size(75, 23)
        Me.btPasteBackCover.TabIndex = 1
        Me.btPasteBackCover.Text = "Paste"
        Me.btPasteBackCover.UseVisualStyleBackColor = True
        '
        'btBrowseBackCover
        '
        Me.btBrowseBackCover.Location = New System.Drawing.Point(89, 412)
        Me.btBrowseBackCover.Name = "btBrowseBackCover"
        Me.btBrowseBackCover.Size = New System.Drawing.Size(75, 23)
        Me.btBrowseBackCover.TabIndex = 2
        Me.btBrowseBackCover.Text = "Browse..."
        Me.btBrowseBackCover.UseVisualStyleBackColor = True
        '
        'chkLockCoverImages
        '
        Me.chkLockCoverImages.AutoSize = True
        Me.chkLockCoverImages.Location = New System.Drawing.Point(8, 460)
        Me.chkLockCoverImages.Name = "chkLockCoverImages"
        Me.chkLockCoverImages.TabIndex = 2
        Me.chkLockCoverImages.Text = "Lock"
        Me.chkLockCoverImages.UseVisualStyleBackColor = True
        '
        'tabAdditionalInfos
        '
        Me.tabAdditionalInfos.Controls.Add(Me.ctlEditAdditionalInfos)
        Me.tabAdditionalInfos.Controls.Add(Me.chkLockAdditionalInfo)
        Me.tabAdditionalInfos.Location = New System.Drawing.Point(4, 22)
        Me.tabAdditionalInfos.Name = "tabAdditionalInfos"
        Me.tabAdditionalInfos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAdditionalInfos.Size = New System.Drawing.Size(776, 490)
        Me.tabAdditionalInfos.TabIndex = 12
        Me.tabAdditionalInfos.Text = "Additional Infos"
        Me.tabAdditionalInfos.UseVisualStyleBackColor = True
        '
        'ctlEditAdditionalInfos
        '
        Me.ctlEditAdditionalInfos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlEditAdditionalInfos.Location = New System.Drawing.Point(8, 8)
        Me.ctlEditAdditionalInfos.Name = "ctlEditAdditionalInfos"
        Me.ctlEditAdditionalInfos.Size = New System.Drawing.Size(760, 446)
        Me.ctlEditAdditionalInfos.TabIndex = 0
        '
        'chkLockAdditionalInfo
        '
        Me.chkLockAdditionalInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLockAdditionalInfo.AutoSize = True
        Me.chkLockAdditionalInfo.Location = New System.Drawing.Point(8, 462)
        Me.chkLockAdditionalInfo.Name = "chkLockAdditionalInfo"
        Me.chkLockAdditionalInfo.TabIndex = 1
        Me.chkLockAdditionalInfo.Text = "Lock"
        Me.chkLockAdditionalInfo.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(636, 535)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 1
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(717, 535)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'gridDiscsSource
        '
        '
        'gridAudioSource
        '
        '
        'frmEditProfile
        '
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(800, 570)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.MinimizeBox = False
        Me.Name = "frmEditProfile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Profile"
        CType(Me.gridAudioSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDiscsSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackCover, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFrontCover, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridAudio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDiscs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSRPValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numEpisodeNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numRunningTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numProductionYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAdditionalInfos.ResumeLayout(False)
        Me.tabAdditionalInfos.PerformLayout()
        Me.frameBackCover.ResumeLayout(False)
        Me.frameBackCover.PerformLayout()
        Me.frameFrontCover.ResumeLayout(False)
        Me.frameFrontCover.PerformLayout()
        Me.tabCovers.ResumeLayout(False)
        Me.tabCovers.PerformLayout()
        Me.tabBoxset.ResumeLayout(False)
        Me.tabBoxset.PerformLayout()
        Me.tabEpisodes.ResumeLayout(False)
        Me.tabEpisodes.PerformLayout()
        Me.frameVideo.ResumeLayout(False)
        Me.frameVideo.PerformLayout()
        Me.tabAudioVideo.ResumeLayout(False)
        Me.tabAudioVideo.PerformLayout()
        Me.tabDiscs.ResumeLayout(False)
        Me.tabDiscs.PerformLayout()
        Me.tabCrew.ResumeLayout(False)
        Me.tabCrew.PerformLayout()
        Me.tabCast.ResumeLayout(False)
        Me.tabCast.PerformLayout()
        Me.tabEastereggs.ResumeLayout(False)
        Me.tabEastereggs.PerformLayout()
        Me.tabOverview.ResumeLayout(False)
        Me.tabOverview.PerformLayout()
        Me.frameNotes.ResumeLayout(False)
        Me.frameNotes.PerformLayout()
        Me.tabPersonal.ResumeLayout(False)
        Me.tabPersonal.PerformLayout()
        Me.frameSRPInfo.ResumeLayout(False)
        Me.frameSRPInfo.PerformLayout()
        Me.frameStudios.ResumeLayout(False)
        Me.frameStudios.PerformLayout()
        Me.frameSubtitles.ResumeLayout(False)
        Me.frameSubtitles.PerformLayout()
        Me.frameFeatures.ResumeLayout(False)
        Me.frameFeatures.PerformLayout()
        Me.frameGenres.ResumeLayout(False)
        Me.frameGenres.PerformLayout()
        Me.tabDetails.ResumeLayout(False)
        Me.tabDetails.PerformLayout()
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkLockRating As System.Windows.Forms.CheckBox
    Friend WithEvents lblRating As System.Windows.Forms.Label
    Friend WithEvents textRatingDetails As System.Windows.Forms.TextBox
    Friend WithEvents lblRatingDetails As System.Windows.Forms.Label
    Friend WithEvents comboRating As System.Windows.Forms.ComboBox
    Friend WithEvents chkLockLocality As System.Windows.Forms.CheckBox
    Friend WithEvents comboLocality As System.Windows.Forms.ComboBox
    Friend WithEvents lblLocality As System.Windows.Forms.Label
    Friend WithEvents lblRatingSystem As System.Windows.Forms.Label
    Friend WithEvents comboRatingSystem As System.Windows.Forms.ComboBox
    Friend WithEvents chkLockRegions As System.Windows.Forms.CheckBox
    Friend WithEvents lblRegions As System.Windows.Forms.Label
    Friend WithEvents listRegions As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblVideoColor As System.Windows.Forms.Label
    Friend WithEvents comboVideoColor As System.Windows.Forms.ComboBox
    Friend WithEvents chkVideo3DAnaglyph As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideo3DBluRay As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideo2D As System.Windows.Forms.CheckBox
    Friend WithEvents tabBoxset As System.Windows.Forms.TabPage
    Friend WithEvents listAvailableProfiles As System.Windows.Forms.ListView
    Friend WithEvents clnTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents listBoxsetChilds As System.Windows.Forms.ListView
    Friend WithEvents clnTitleChild As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnYearChild As System.Windows.Forms.ColumnHeader
    Friend WithEvents btAssignBoxsetChild As System.Windows.Forms.Button
    Friend WithEvents btRemoveBoxsetChild As System.Windows.Forms.Button
    Friend WithEvents chkLockCountryOfOrigin As System.Windows.Forms.CheckBox
    Friend WithEvents comboCountryOfOrigin As System.Windows.Forms.ComboBox
    Friend WithEvents lblCountryOfOrigin As System.Windows.Forms.Label
    Friend WithEvents chkLockReleaseDate As System.Windows.Forms.CheckBox
    Friend WithEvents lblReleaseDate As System.Windows.Forms.Label
    Friend WithEvents dateReleaseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents comboCaseType As System.Windows.Forms.ComboBox
    Friend WithEvents chkSlipCover As System.Windows.Forms.CheckBox
    Friend WithEvents chkLockCaseType As System.Windows.Forms.CheckBox
    Friend WithEvents lblCaseType As System.Windows.Forms.Label
    Friend WithEvents chkLockUPC As System.Windows.Forms.CheckBox
    Friend WithEvents lblUPC As System.Windows.Forms.Label
    Friend WithEvents textUPC As System.Windows.Forms.TextBox
    Friend WithEvents lblMediaTypes As System.Windows.Forms.Label
    Friend WithEvents comboMediaTypes As System.Windows.Forms.ComboBox
    Friend WithEvents chkLockMediaTypes As System.Windows.Forms.CheckBox
    Friend WithEvents tabDetails As System.Windows.Forms.TabPage
    Friend WithEvents chkLockFeatures As System.Windows.Forms.CheckBox
    Friend WithEvents frameFeatures As System.Windows.Forms.GroupBox
    Friend WithEvents btRemoveFeature As System.Windows.Forms.Button
    Friend WithEvents btAddFeature As System.Windows.Forms.Button
    Friend WithEvents comboFeatures As System.Windows.Forms.ComboBox
    Friend WithEvents listFeatures As System.Windows.Forms.ListBox
    Friend WithEvents frameGenres As System.Windows.Forms.GroupBox
    Friend WithEvents chkLockGenres As System.Windows.Forms.CheckBox
    Friend WithEvents btRemoveGenre As System.Windows.Forms.Button
    Friend WithEvents btAddGenre As System.Windows.Forms.Button
    Friend WithEvents comboGenres As System.Windows.Forms.ComboBox
    Friend WithEvents listGenres As System.Windows.Forms.ListBox
    Friend WithEvents chkLockDataSource As System.Windows.Forms.CheckBox
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents textDataSource As System.Windows.Forms.TextBox
    Friend WithEvents frameSRPInfo As System.Windows.Forms.GroupBox
    Friend WithEvents comboSRPCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents numSRPValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkLockSRPInfo As System.Windows.Forms.CheckBox
    Friend WithEvents frameStudios As System.Windows.Forms.GroupBox
    Friend WithEvents listStudios As System.Windows.Forms.ListView
    Friend WithEvents clnStudioName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnStudioType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkLockStudios As System.Windows.Forms.CheckBox
    Friend WithEvents btRemoveStudio As System.Windows.Forms.Button
    Friend WithEvents btAddStudio As System.Windows.Forms.Button
    Friend WithEvents comboStudioTypes As System.Windows.Forms.ComboBox
    Friend WithEvents lblStudioType As System.Windows.Forms.Label
    Friend WithEvents lblStudioName As System.Windows.Forms.Label
    Friend WithEvents comboStudioNames As System.Windows.Forms.ComboBox
    Friend WithEvents frameSubtitles As System.Windows.Forms.GroupBox
    Friend WithEvents chkLockSubtitles As System.Windows.Forms.CheckBox
    Friend WithEvents btRemoveSubtitle As System.Windows.Forms.Button
    Friend WithEvents btAddSubtitle As System.Windows.Forms.Button
    Friend WithEvents comboSubtitle As System.Windows.Forms.ComboBox
    Friend WithEvents listSubtitles As System.Windows.Forms.ListBox
    Friend WithEvents tabCovers As System.Windows.Forms.TabPage
    Friend WithEvents frameFrontCover As System.Windows.Forms.GroupBox
    Friend WithEvents picFrontCover As System.Windows.Forms.PictureBox
    Friend WithEvents frameBackCover As System.Windows.Forms.GroupBox
End Class
