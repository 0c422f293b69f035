Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.tabColList = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.imagesListCollection = New System.Windows.Forms.ImageList(Me.components)
        Me.panelMovie = New System.Windows.Forms.Panel()
        Me.splitProfile = New System.Windows.Forms.SplitContainer()
        Me.splitCovers = New System.Windows.Forms.SplitContainer()
        Me.picFrontCover = New System.Windows.Forms.PictureBox()
        Me.contextCover = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuPasteCoverImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.listEpisodes = New System.Windows.Forms.ListView()
        Me.clnEpisodeNumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnEpisodeTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextListEpisode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuEditEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditIMDbLinkEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditLinkEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditAdditionalInfoEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuLocksEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepListEpisodes = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuAddEventEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAddEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRemoveEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyClipboardSeason = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyClipboardSeasonCast = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyClipboardSeasonCastRegulars = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyClipboardSeasonCrew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyClipboardSeasonCrewRegulars = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyClipboardEpisodeList = New System.Windows.Forms.ToolStripMenuItem()
        Me.picBackCover = New System.Windows.Forms.PictureBox()
        Me.tabProfile = New System.Windows.Forms.TabControl()
        Me.tabGeneralCredits = New System.Windows.Forms.TabPage()
        Me.splitGeneralCredits = New System.Windows.Forms.SplitContainer()
        Me.btSwitchProfileInfo = New System.Windows.Forms.Button()
        Me.lblPersonInfo = New System.Windows.Forms.Label()
        Me.frameHeadshot = New System.Windows.Forms.GroupBox()
        Me.picHeadshot = New System.Windows.Forms.PictureBox()
        Me.contextPicHeadshot = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuMakePrimaryHeadshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDownloadHeadshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPasteHeadshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditHeadshot = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSearchHeadshots = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblVideoFormatValues = New System.Windows.Forms.Label()
        Me.lblVideoFormats = New System.Windows.Forms.Label()
        Me.lblAudioTrackValues = New System.Windows.Forms.Label()
        Me.lblAudioTracks = New System.Windows.Forms.Label()
        Me.lblSubtitleValues = New System.Windows.Forms.Label()
        Me.lblFeatureValues = New System.Windows.Forms.Label()
        Me.lblGenreValues = New System.Windows.Forms.Label()
        Me.lblSubtitles = New System.Windows.Forms.Label()
        Me.lblFeatures = New System.Windows.Forms.Label()
        Me.lblGenres = New System.Windows.Forms.Label()
        Me.frameLinks = New System.Windows.Forms.GroupBox()
        Me.panelLinks = New System.Windows.Forms.FlowLayoutPanel()
        Me.contextLinkLabel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuCopyLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAddLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.frameGeneralInfo = New System.Windows.Forms.GroupBox()
        Me.panelGeneralInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.splitCreditsMain = New System.Windows.Forms.SplitContainer()
        Me.splitCreditsLists = New System.Windows.Forms.SplitContainer()
        Me.listCast = New System.Windows.Forms.ListView()
        Me.clnCastName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnCastRole = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextListCast = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuEditCast = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyCastToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPasteCastFromClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPastAppendCast = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuLockCast = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditCommonNameCast = New System.Windows.Forms.ToolStripMenuItem()
        Me.listCrew = New System.Windows.Forms.ListView()
        Me.clnCrewName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clnCrewRole = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.contextListCrew = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuEditCrew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopyCrewToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPasteCrewFromClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPasteAppendCrew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuLockCrew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditCommonNameCrew = New System.Windows.Forms.ToolStripMenuItem()
        Me.splitAwards = New System.Windows.Forms.SplitContainer()
        Me.listAppearances = New System.Windows.Forms.ListView()
        Me.contextListAppearences = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuCopyAppearencesToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.labelAwards = New System.Windows.Forms.Label()
        Me.treeAwards = New System.Windows.Forms.TreeView()
        Me.tabOverview = New System.Windows.Forms.TabPage()
        Me.webEastereggs = New System.Windows.Forms.WebBrowser()
        Me.lblEastereggs = New System.Windows.Forms.Label()
        Me.webNotes = New System.Windows.Forms.WebBrowser()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblOverview = New System.Windows.Forms.Label()
        Me.webOverview = New System.Windows.Forms.WebBrowser()
        Me.tabGallery = New System.Windows.Forms.TabPage()
        Me.progressGallery = New System.Windows.Forms.ProgressBar()
        Me.panelGallery = New System.Windows.Forms.Panel()
        Me.sliderGallery = New System.Windows.Forms.TrackBar()
        Me.btGalleryFolder = New System.Windows.Forms.Button()
        Me.tabSkins = New System.Windows.Forms.TabPage()
        Me.listSkins = New System.Windows.Forms.ListView()
        Me.layoutSkins = New System.Windows.Forms.TableLayoutPanel()
        Me.tabPersonal = New System.Windows.Forms.TabPage()
        Me.splitPersonal = New System.Windows.Forms.SplitContainer()
        Me.frameTags = New System.Windows.Forms.GroupBox()
        Me.treeTags = New System.Windows.Forms.TreeView()
        Me.contextTreeTags = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAddTag = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAddChildTag = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRemoveTag = New System.Windows.Forms.ToolStripMenuItem()
        Me.splitDiscs = New System.Windows.Forms.SplitContainer()
        Me.frameDiscs = New System.Windows.Forms.GroupBox()
        Me.gridDiscs = New System.Windows.Forms.DataGridView()
        Me.DescriptionADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DualLayeredADataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DiscIDADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescriptionBDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DualLayeredBDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DiscIDBDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SlotDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelBDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DualSidedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FlipperDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.textInfoValue = New System.Windows.Forms.TextBox()
        Me.listInfoNames = New System.Windows.Forms.ListView()
        Me.clnInfoName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gridEvents = New System.Windows.Forms.DataGridView()
        Me.TimestampDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EventTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommentDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contextListEvents = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuAddEvent = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRemoveEvent = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuLockEvents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClsCCVEventsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.frameReview = New System.Windows.Forms.GroupBox()
        Me.revExtras = New CCViewer.ColorBar()
        Me.revVideo = New CCViewer.ColorBar()
        Me.lblReviewExtras = New System.Windows.Forms.Label()
        Me.lblReviewVideo = New System.Windows.Forms.Label()
        Me.revAudio = New CCViewer.ColorBar()
        Me.revFilm = New CCViewer.ColorBar()
        Me.lblReviewFilm = New System.Windows.Forms.Label()
        Me.lblReviewAudio = New System.Windows.Forms.Label()
        Me.panelWebSkin = New System.Windows.Forms.Panel()
        Me.webSkin = New System.Windows.Forms.WebBrowser()
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackupDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompactDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportProfiler3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportTVCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportMyMovies = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportAwards = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportAliases = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportExchangeRates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportSQLQueries = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepImport = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImportTables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportIMDBData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportAndroidChangesFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportHTMLCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportTVCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportTVAndroid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAwards = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAliases = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportExchangeRates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportSQLQueries = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepExport = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExportProfiler3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportProfiler2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportAdditionalInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportDatabaseTables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportViewerCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateAwards = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateTVSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateAliases = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepUpdate = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUpdateSkins = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateSQLQueries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateCharts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateScripts = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUpdateExchangeRates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComboSelectSkin = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuTabs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewOverview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewGallery = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSkins = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSep = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUseOriginalTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUseCustomTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppendEdition = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUseTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNestBoxset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFindAppearances = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchPersonAwards = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGotoProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectRandomProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplit7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFlagProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFlagAllProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnflagAllProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSplit6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowLoanDue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilterProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilterByTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilterEpisodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveFilteredList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSepaFilter = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditAwards = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSkins = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCrosslinks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditTranslation = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepEdit1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditEpisode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditFlagged = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditFlaggedCollectionType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditFlaggedLocks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnlockFlaggedProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveFlaggedProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepEdit2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEditCrewMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRetailers = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCurrencies = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditExchangeRates = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchIMDBByTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuManageHeadshots = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateLastWatchedPic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateLastPurchasesPic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveUnneededBirthYears = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepTools2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSQLQueries = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScripting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCharts = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepTools1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.statusStripMain = New System.Windows.Forms.StatusStrip()
        Me.progressStatusBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblDatabaseName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.statusAndroidListener = New System.Windows.Forms.ToolStripStatusLabel()
        Me.contextListProfile = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuEditProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditIMDbLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditLink = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuEditAdditionalInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuLocksProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepContextProfile1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuSortByCollectionNumber = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByCollectionNumberAscending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByCollectionNumberDescending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByProductionYear = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByProductionYearAscending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByProductionYearDescending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByReleaseDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByReleaseDateAscending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByReleaseDateDescending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByPurchaseDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByPurchaseDateAscending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByPurchaseDateDescending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByLastWatchedDate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByLastWatchedDateAscending = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuSortByLastWatchedDateDescending = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepContextProfile2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmnuAddEventProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAssignEpisodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAddProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRemoveProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuChildProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuGotoParent = New System.Windows.Forms.ToolStripMenuItem()
        Me.contextListTVShows = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuEditTVShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuAddTVShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuExportTVShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRemoveTVSeries = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThreadGallery = New System.ComponentModel.BackgroundWorker()
        Me.ClsCCVDiscsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        Me.tabColList.SuspendLayout()
        Me.panelMovie.SuspendLayout()
        CType(Me.splitProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitProfile.Panel1.SuspendLayout()
        Me.splitProfile.Panel2.SuspendLayout()
        Me.splitProfile.SuspendLayout()
        CType(Me.splitCovers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitCovers.Panel1.SuspendLayout()
        Me.splitCovers.Panel2.SuspendLayout()
        Me.splitCovers.SuspendLayout()
        CType(Me.picFrontCover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextCover.SuspendLayout()
        Me.contextListEpisode.SuspendLayout()
        CType(Me.picBackCover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProfile.SuspendLayout()
        Me.tabGeneralCredits.SuspendLayout()
        CType(Me.splitGeneralCredits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitGeneralCredits.Panel1.SuspendLayout()
        Me.splitGeneralCredits.Panel2.SuspendLayout()
        Me.splitGeneralCredits.SuspendLayout()
        Me.frameHeadshot.SuspendLayout()
        CType(Me.picHeadshot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextPicHeadshot.SuspendLayout()
        Me.frameLinks.SuspendLayout()
        Me.contextLinkLabel.SuspendLayout()
        Me.frameGeneralInfo.SuspendLayout()
        CType(Me.splitCreditsMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitCreditsMain.Panel1.SuspendLayout()
        Me.splitCreditsMain.Panel2.SuspendLayout()
        Me.splitCreditsMain.SuspendLayout()
        CType(Me.splitCreditsLists, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitCreditsLists.Panel1.SuspendLayout()
        Me.splitCreditsLists.Panel2.SuspendLayout()
        Me.splitCreditsLists.SuspendLayout()
        Me.contextListCast.SuspendLayout()
        Me.contextListCrew.SuspendLayout()
        CType(Me.splitAwards, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitAwards.Panel1.SuspendLayout()
        Me.splitAwards.Panel2.SuspendLayout()
        Me.splitAwards.SuspendLayout()
        Me.contextListAppearences.SuspendLayout()
        Me.tabOverview.SuspendLayout()
        Me.tabGallery.SuspendLayout()
        CType(Me.sliderGallery, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSkins.SuspendLayout()
        Me.tabPersonal.SuspendLayout()
        CType(Me.splitPersonal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPersonal.Panel1.SuspendLayout()
        Me.splitPersonal.Panel2.SuspendLayout()
        Me.splitPersonal.SuspendLayout()
        Me.frameTags.SuspendLayout()
        Me.contextTreeTags.SuspendLayout()
        CType(Me.splitDiscs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDiscs.Panel1.SuspendLayout()
        Me.splitDiscs.Panel2.SuspendLayout()
        Me.splitDiscs.SuspendLayout()
        Me.frameDiscs.SuspendLayout()
        CType(Me.gridDiscs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextListEvents.SuspendLayout()
        CType(Me.ClsCCVEventsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameReview.SuspendLayout()
        Me.panelWebSkin.SuspendLayout()
        Me.menuMain.SuspendLayout()
        Me.statusStripMain.SuspendLayout()
        Me.contextListProfile.SuspendLayout()
        Me.contextListTVShows.SuspendLayout()
        CType(Me.ClsCCVDiscsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'splitMain
        '
        Me.splitMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitMain.Location = New System.Drawing.Point(0, 24)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.tabColList)
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.panelMovie)
        Me.splitMain.Panel2.Controls.Add(Me.panelWebSkin)
        Me.splitMain.Size = New System.Drawing.Size(1037, 601)
        Me.splitMain.SplitterDistance = 197
        Me.splitMain.TabIndex = 1
        '
        'tabColList
        '
        Me.tabColList.Controls.Add(Me.TabPage1)
        Me.tabColList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabColList.ImageList = Me.imagesListCollection
        Me.tabColList.Location = New System.Drawing.Point(0, 0)
        Me.tabColList.Multiline = True
        Me.tabColList.Name = "tabColList"
        Me.tabColList.SelectedIndex = 0
        Me.tabColList.Size = New System.Drawing.Size(197, 601)
        Me.tabColList.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabColList.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(189, 574)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "No Database Loaded"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'imagesListCollection
        '
        Me.imagesListCollection.ImageStream = CType(resources.GetObject("imagesListCollection.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imagesListCollection.TransparentColor = System.Drawing.Color.Transparent
        Me.imagesListCollection.Images.SetKeyName(0, "LogoDVD")
        Me.imagesListCollection.Images.SetKeyName(1, "LogoBluray")
        Me.imagesListCollection.Images.SetKeyName(2, "twisty_closed")
        Me.imagesListCollection.Images.SetKeyName(3, "twisty_open")
        Me.imagesListCollection.Images.SetKeyName(4, "LogoHDDVD")
        Me.imagesListCollection.Images.SetKeyName(5, "LogoLaserdisc")
        '
        'panelMovie
        '
        Me.panelMovie.Controls.Add(Me.splitProfile)
        Me.panelMovie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelMovie.Location = New System.Drawing.Point(0, 0)
        Me.panelMovie.Name = "panelMovie"
        Me.panelMovie.Size = New System.Drawing.Size(836, 601)
        Me.panelMovie.TabIndex = 1
        '
        'splitProfile
        '
        Me.splitProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitProfile.Location = New System.Drawing.Point(0, 0)
        Me.splitProfile.Name = "splitProfile"
        '
        'splitProfile.Panel1
        '
        Me.splitProfile.Panel1.Controls.Add(Me.splitCovers)
        '
        'splitProfile.Panel2
        '
        Me.splitProfile.Panel2.Controls.Add(Me.tabProfile)
        Me.splitProfile.Size = New System.Drawing.Size(836, 601)
        Me.splitProfile.SplitterDistance = 224
        Me.splitProfile.TabIndex = 0
        '
        'splitCovers
        '
        Me.splitCovers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitCovers.IsSplitterFixed = True
        Me.splitCovers.Location = New System.Drawing.Point(0, 0)
        Me.splitCovers.Name = "splitCovers"
        Me.splitCovers.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitCovers.Panel1
        '
        Me.splitCovers.Panel1.Controls.Add(Me.picFrontCover)
        '
        'splitCovers.Panel2
        '
        Me.splitCovers.Panel2.Controls.Add(Me.listEpisodes)
        Me.splitCovers.Panel2.Controls.Add(Me.picBackCover)
        Me.splitCovers.Size = New System.Drawing.Size(224, 601)
        Me.splitCovers.SplitterDistance = 298
        Me.splitCovers.TabIndex = 0
        '
        'picFrontCover
        '
        Me.picFrontCover.ContextMenuStrip = Me.contextCover
        Me.picFrontCover.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picFrontCover.Location = New System.Drawing.Point(0, 0)
        Me.picFrontCover.Name = "picFrontCover"
        Me.picFrontCover.Size = New System.Drawing.Size(224, 298)
        Me.picFrontCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picFrontCover.TabIndex = 0
        Me.picFrontCover.TabStop = False
        Me.picFrontCover.WaitOnLoad = True
        '
        'contextCover
        '
        Me.contextCover.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuPasteCoverImage})
        Me.contextCover.Name = "contextCover"
        Me.contextCover.Size = New System.Drawing.Size(103, 26)
        '
        'cmnuPasteCoverImage
        '
        Me.cmnuPasteCoverImage.Name = "cmnuPasteCoverImage"
        Me.cmnuPasteCoverImage.Size = New System.Drawing.Size(102, 22)
        Me.cmnuPasteCoverImage.Text = "Paste"
        '
        'listEpisodes
        '
        Me.listEpisodes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnEpisodeNumber, Me.clnEpisodeTitle})
        Me.listEpisodes.ContextMenuStrip = Me.contextListEpisode
        Me.listEpisodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listEpisodes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listEpisodes.FullRowSelect = True
        Me.listEpisodes.GridLines = True
        Me.listEpisodes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listEpisodes.HideSelection = False
        Me.listEpisodes.Location = New System.Drawing.Point(0, 0)
        Me.listEpisodes.MultiSelect = False
        Me.listEpisodes.Name = "listEpisodes"
        Me.listEpisodes.ShowItemToolTips = True
        Me.listEpisodes.Size = New System.Drawing.Size(224, 299)
        Me.listEpisodes.TabIndex = 1
        Me.listEpisodes.UseCompatibleStateImageBehavior = False
        Me.listEpisodes.View = System.Windows.Forms.View.Details
        '
        'clnEpisodeNumber
        '
        Me.clnEpisodeNumber.Text = "#"
        Me.clnEpisodeNumber.Width = 30
        '
        'clnEpisodeTitle
        '
        Me.clnEpisodeTitle.Text = "Episode Title"
        Me.clnEpisodeTitle.Width = 200
        '
        'contextListEpisode
        '
        Me.contextListEpisode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuEditEpisode, Me.cmnuEditIMDbLinkEpisode, Me.cmnuEditLinkEpisode, Me.cmnuEditAdditionalInfoEpisode, Me.cmnuLocksEpisode, Me.sepListEpisodes, Me.cmnuAddEventEpisode, Me.cmnuAddEpisode, Me.cmnuRemoveEpisode, Me.cmnuCopyClipboardSeason})
        Me.contextListEpisode.Name = "contextListEpisode"
        Me.contextListEpisode.Size = New System.Drawing.Size(186, 208)
        '
        'cmnuEditEpisode
        '
        Me.cmnuEditEpisode.Name = "cmnuEditEpisode"
        Me.cmnuEditEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuEditEpisode.Text = "Edit Episode..."
        '
        'cmnuEditIMDbLinkEpisode
        '
        Me.cmnuEditIMDbLinkEpisode.Name = "cmnuEditIMDbLinkEpisode"
        Me.cmnuEditIMDbLinkEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuEditIMDbLinkEpisode.Text = "Edit IMDb Link..."
        '
        'cmnuEditLinkEpisode
        '
        Me.cmnuEditLinkEpisode.Name = "cmnuEditLinkEpisode"
        Me.cmnuEditLinkEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuEditLinkEpisode.Text = "Edit Link..."
        '
        'cmnuEditAdditionalInfoEpisode
        '
        Me.cmnuEditAdditionalInfoEpisode.Name = "cmnuEditAdditionalInfoEpisode"
        Me.cmnuEditAdditionalInfoEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuEditAdditionalInfoEpisode.Text = "Edit Additional Info..."
        '
        'cmnuLocksEpisode
        '
        Me.cmnuLocksEpisode.Name = "cmnuLocksEpisode"
        Me.cmnuLocksEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuLocksEpisode.Text = "Locks"
        '
        'sepListEpisodes
        '
        Me.sepListEpisodes.Name = "sepListEpisodes"
        Me.sepListEpisodes.Size = New System.Drawing.Size(182, 6)
        '
        'cmnuAddEventEpisode
        '
        Me.cmnuAddEventEpisode.Name = "cmnuAddEventEpisode"
        Me.cmnuAddEventEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuAddEventEpisode.Text = "Add Event..."
        '
        'cmnuAddEpisode
        '
        Me.cmnuAddEpisode.Name = "cmnuAddEpisode"
        Me.cmnuAddEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuAddEpisode.Text = "Add Episode..."
        '
        'cmnuRemoveEpisode
        '
        Me.cmnuRemoveEpisode.Name = "cmnuRemoveEpisode"
        Me.cmnuRemoveEpisode.Size = New System.Drawing.Size(185, 22)
        Me.cmnuRemoveEpisode.Text = "Remove Episode..."
        '
        'cmnuCopyClipboardSeason
        '
        Me.cmnuCopyClipboardSeason.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuCopyClipboardSeasonCast, Me.cmnuCopyClipboardSeasonCastRegulars, Me.cmnuCopyClipboardSeasonCrew, Me.cmnuCopyClipboardSeasonCrewRegulars, Me.cmnuCopyClipboardEpisodeList})
        Me.cmnuCopyClipboardSeason.Name = "cmnuCopyClipboardSeason"
        Me.cmnuCopyClipboardSeason.Size = New System.Drawing.Size(185, 22)
        Me.cmnuCopyClipboardSeason.Text = "Copy to Clipboard"
        '
        'cmnuCopyClipboardSeasonCast
        '
        Me.cmnuCopyClipboardSeasonCast.Name = "cmnuCopyClipboardSeasonCast"
        Me.cmnuCopyClipboardSeasonCast.Size = New System.Drawing.Size(220, 22)
        Me.cmnuCopyClipboardSeasonCast.Text = "Season Cast"
        '
        'cmnuCopyClipboardSeasonCastRegulars
        '
        Me.cmnuCopyClipboardSeasonCastRegulars.Name = "cmnuCopyClipboardSeasonCastRegulars"
        Me.cmnuCopyClipboardSeasonCastRegulars.Size = New System.Drawing.Size(220, 22)
        Me.cmnuCopyClipboardSeasonCastRegulars.Text = "Season Cast (with regulars)"
        '
        'cmnuCopyClipboardSeasonCrew
        '
        Me.cmnuCopyClipboardSeasonCrew.Name = "cmnuCopyClipboardSeasonCrew"
        Me.cmnuCopyClipboardSeasonCrew.Size = New System.Drawing.Size(220, 22)
        Me.cmnuCopyClipboardSeasonCrew.Text = "Season Crew"
        '
        'cmnuCopyClipboardSeasonCrewRegulars
        '
        Me.cmnuCopyClipboardSeasonCrewRegulars.Name = "cmnuCopyClipboardSeasonCrewRegulars"
        Me.cmnuCopyClipboardSeasonCrewRegulars.Size = New System.Drawing.Size(220, 22)
        Me.cmnuCopyClipboardSeasonCrewRegulars.Text = "Season Crew (with regulars)"
        '
        'cmnuCopyClipboardEpisodeList
        '
        Me.cmnuCopyClipboardEpisodeList.Name = "cmnuCopyClipboardEpisodeList"
        Me.cmnuCopyClipboardEpisodeList.Size = New System.Drawing.Size(220, 22)
        Me.cmnuCopyClipboardEpisodeList.Text = "Episode List"
        '
        'picBackCover
        '
        Me.picBackCover.ContextMenuStrip = Me.contextCover
        Me.picBackCover.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picBackCover.Location = New System.Drawing.Point(0, 0)
        Me.picBackCover.Name = "picBackCover"
        Me.picBackCover.Size = New System.Drawing.Size(224, 299)
        Me.picBackCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picBackCover.TabIndex = 0
        Me.picBackCover.TabStop = False
        Me.picBackCover.WaitOnLoad = True
        '
        'tabProfile
        '
        Me.tabProfile.Controls.Add(Me.tabGeneralCredits)
        Me.tabProfile.Controls.Add(Me.tabOverview)
        Me.tabProfile.Controls.Add(Me.tabGallery)
        Me.tabProfile.Controls.Add(Me.tabSkins)
        Me.tabProfile.Controls.Add(Me.tabPersonal)
        Me.tabProfile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabProfile.Location = New System.Drawing.Point(0, 0)
        Me.tabProfile.Name = "tabProfile"
        Me.tabProfile.SelectedIndex = 0
        Me.tabProfile.Size = New System.Drawing.Size(608, 601)
        Me.tabProfile.TabIndex = 0
        '
        'tabGeneralCredits
        '
        Me.tabGeneralCredits.Controls.Add(Me.splitGeneralCredits)
        Me.tabGeneralCredits.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneralCredits.Name = "tabGeneralCredits"
        Me.tabGeneralCredits.Size = New System.Drawing.Size(600, 575)
        Me.tabGeneralCredits.TabIndex = 0
        Me.tabGeneralCredits.Text = "General/Credits/Awards"
        Me.tabGeneralCredits.UseVisualStyleBackColor = True
        '
        'splitGeneralCredits
        '
        Me.splitGeneralCredits.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitGeneralCredits.Location = New System.Drawing.Point(0, 0)
        Me.splitGeneralCredits.Name = "splitGeneralCredits"
        '
        'splitGeneralCredits.Panel1
        '
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.btSwitchProfileInfo)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblPersonInfo)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.frameHeadshot)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblVideoFormatValues)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblVideoFormats)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblAudioTrackValues)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblAudioTracks)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblSubtitleValues)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblFeatureValues)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblGenreValues)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblSubtitles)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblFeatures)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.lblGenres)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.frameLinks)
        Me.splitGeneralCredits.Panel1.Controls.Add(Me.frameGeneralInfo)
        '
        'splitGeneralCredits.Panel2
        '
        Me.splitGeneralCredits.Panel2.Controls.Add(Me.splitCreditsMain)
        Me.splitGeneralCredits.Size = New System.Drawing.Size(600, 575)
        Me.splitGeneralCredits.SplitterDistance = 184
        Me.splitGeneralCredits.TabIndex = 0
        '
        'btSwitchProfileInfo
        '
        Me.btSwitchProfileInfo.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btSwitchProfileInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSwitchProfileInfo.Location = New System.Drawing.Point(16, 402)
        Me.btSwitchProfileInfo.Name = "btSwitchProfileInfo"
        Me.btSwitchProfileInfo.Size = New System.Drawing.Size(105, 28)
        Me.btSwitchProfileInfo.TabIndex = 19
        Me.btSwitchProfileInfo.Text = "Back"
        Me.btSwitchProfileInfo.UseVisualStyleBackColor = True
        Me.btSwitchProfileInfo.Visible = False
        '
        'lblPersonInfo
        '
        Me.lblPersonInfo.AutoSize = True
        Me.lblPersonInfo.Location = New System.Drawing.Point(13, 377)
        Me.lblPersonInfo.Name = "lblPersonInfo"
        Me.lblPersonInfo.Size = New System.Drawing.Size(61, 13)
        Me.lblPersonInfo.TabIndex = 18
        Me.lblPersonInfo.Text = "Person Info"
        Me.lblPersonInfo.Visible = False
        '
        'frameHeadshot
        '
        Me.frameHeadshot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameHeadshot.Controls.Add(Me.picHeadshot)
        Me.frameHeadshot.Location = New System.Drawing.Point(118, 245)
        Me.frameHeadshot.Name = "frameHeadshot"
        Me.frameHeadshot.Size = New System.Drawing.Size(58, 105)
        Me.frameHeadshot.TabIndex = 17
        Me.frameHeadshot.TabStop = False
        Me.frameHeadshot.Text = "Headshot"
        Me.frameHeadshot.Visible = False
        '
        'picHeadshot
        '
        Me.picHeadshot.ContextMenuStrip = Me.contextPicHeadshot
        Me.picHeadshot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picHeadshot.Location = New System.Drawing.Point(3, 16)
        Me.picHeadshot.Name = "picHeadshot"
        Me.picHeadshot.Size = New System.Drawing.Size(52, 86)
        Me.picHeadshot.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHeadshot.TabIndex = 6
        Me.picHeadshot.TabStop = False
        Me.picHeadshot.WaitOnLoad = True
        '
        'contextPicHeadshot
        '
        Me.contextPicHeadshot.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuMakePrimaryHeadshot, Me.cmnuDownloadHeadshot, Me.cmnuPasteHeadshot, Me.cmnuEditHeadshot, Me.cmnuSearchHeadshots})
        Me.contextPicHeadshot.Name = "contextPicHeadshot"
        Me.contextPicHeadshot.Size = New System.Drawing.Size(245, 114)
        '
        'cmnuMakePrimaryHeadshot
        '
        Me.cmnuMakePrimaryHeadshot.Name = "cmnuMakePrimaryHeadshot"
        Me.cmnuMakePrimaryHeadshot.Size = New System.Drawing.Size(244, 22)
        Me.cmnuMakePrimaryHeadshot.Text = "Make primary headshot"
        '
        'cmnuDownloadHeadshot
        '
        Me.cmnuDownloadHeadshot.Name = "cmnuDownloadHeadshot"
        Me.cmnuDownloadHeadshot.Size = New System.Drawing.Size(244, 22)
        Me.cmnuDownloadHeadshot.Text = "Download Headshot from URL..."
        '
        'cmnuPasteHeadshot
        '
        Me.cmnuPasteHeadshot.Name = "cmnuPasteHeadshot"
        Me.cmnuPasteHeadshot.Size = New System.Drawing.Size(244, 22)
        Me.cmnuPasteHeadshot.Text = "Paste image"
        '
        'cmnuEditHeadshot
        '
        Me.cmnuEditHeadshot.Name = "cmnuEditHeadshot"
        Me.cmnuEditHeadshot.Size = New System.Drawing.Size(244, 22)
        Me.cmnuEditHeadshot.Text = "Edit headshot"
        '
        'cmnuSearchHeadshots
        '
        Me.cmnuSearchHeadshots.Name = "cmnuSearchHeadshots"
        Me.cmnuSearchHeadshots.Size = New System.Drawing.Size(244, 22)
        Me.cmnuSearchHeadshots.Text = "Search for headshots"
        '
        'lblVideoFormatValues
        '
        Me.lblVideoFormatValues.AutoSize = True
        Me.lblVideoFormatValues.Location = New System.Drawing.Point(23, 347)
        Me.lblVideoFormatValues.Name = "lblVideoFormatValues"
        Me.lblVideoFormatValues.Size = New System.Drawing.Size(0, 13)
        Me.lblVideoFormatValues.TabIndex = 16
        '
        'lblVideoFormats
        '
        Me.lblVideoFormats.AutoSize = True
        Me.lblVideoFormats.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoFormats.Location = New System.Drawing.Point(10, 327)
        Me.lblVideoFormats.Name = "lblVideoFormats"
        Me.lblVideoFormats.Size = New System.Drawing.Size(77, 13)
        Me.lblVideoFormats.TabIndex = 15
        Me.lblVideoFormats.Text = "Video Formats:"
        '
        'lblAudioTrackValues
        '
        Me.lblAudioTrackValues.AutoSize = True
        Me.lblAudioTrackValues.Location = New System.Drawing.Point(31, 355)
        Me.lblAudioTrackValues.Name = "lblAudioTrackValues"
        Me.lblAudioTrackValues.Size = New System.Drawing.Size(0, 13)
        Me.lblAudioTrackValues.TabIndex = 14
        '
        'lblAudioTracks
        '
        Me.lblAudioTracks.AutoSize = True
        Me.lblAudioTracks.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAudioTracks.Location = New System.Drawing.Point(29, 332)
        Me.lblAudioTracks.Name = "lblAudioTracks"
        Me.lblAudioTracks.Size = New System.Drawing.Size(73, 13)
        Me.lblAudioTracks.TabIndex = 13
        Me.lblAudioTracks.Text = "Audio Tracks:"
        '
        'lblSubtitleValues
        '
        Me.lblSubtitleValues.AutoSize = True
        Me.lblSubtitleValues.Location = New System.Drawing.Point(13, 298)
        Me.lblSubtitleValues.Name = "lblSubtitleValues"
        Me.lblSubtitleValues.Size = New System.Drawing.Size(0, 13)
        Me.lblSubtitleValues.TabIndex = 12
        '
        'lblFeatureValues
        '
        Me.lblFeatureValues.AutoSize = True
        Me.lblFeatureValues.Location = New System.Drawing.Point(12, 279)
        Me.lblFeatureValues.Name = "lblFeatureValues"
        Me.lblFeatureValues.Size = New System.Drawing.Size(0, 13)
        Me.lblFeatureValues.TabIndex = 11
        '
        'lblGenreValues
        '
        Me.lblGenreValues.AutoSize = True
        Me.lblGenreValues.Location = New System.Drawing.Point(5, 256)
        Me.lblGenreValues.Name = "lblGenreValues"
        Me.lblGenreValues.Size = New System.Drawing.Size(0, 13)
        Me.lblGenreValues.TabIndex = 10
        '
        'lblSubtitles
        '
        Me.lblSubtitles.AutoSize = True
        Me.lblSubtitles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubtitles.Location = New System.Drawing.Point(5, 287)
        Me.lblSubtitles.Name = "lblSubtitles"
        Me.lblSubtitles.Size = New System.Drawing.Size(50, 13)
        Me.lblSubtitles.TabIndex = 9
        Me.lblSubtitles.Text = "Subtitles:"
        '
        'lblFeatures
        '
        Me.lblFeatures.AutoSize = True
        Me.lblFeatures.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFeatures.Location = New System.Drawing.Point(5, 265)
        Me.lblFeatures.Name = "lblFeatures"
        Me.lblFeatures.Size = New System.Drawing.Size(51, 13)
        Me.lblFeatures.TabIndex = 8
        Me.lblFeatures.Text = "Features:"
        '
        'lblGenres
        '
        Me.lblGenres.AutoSize = True
        Me.lblGenres.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGenres.Location = New System.Drawing.Point(5, 243)
        Me.lblGenres.Name = "lblGenres"
        Me.lblGenres.Size = New System.Drawing.Size(44, 13)
        Me.lblGenres.TabIndex = 7
        Me.lblGenres.Text = "Genres:"
        '
        'frameLinks
        '
        Me.frameLinks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameLinks.Controls.Add(Me.panelLinks)
        Me.frameLinks.Location = New System.Drawing.Point(6, 5)
        Me.frameLinks.Name = "frameLinks"
        Me.frameLinks.Size = New System.Drawing.Size(174, 62)
        Me.frameLinks.TabIndex = 5
        Me.frameLinks.TabStop = False
        Me.frameLinks.Text = "Links"
        '
        'panelLinks
        '
        Me.panelLinks.AutoScroll = True
        Me.panelLinks.BackColor = System.Drawing.Color.Transparent
        Me.panelLinks.ContextMenuStrip = Me.contextLinkLabel
        Me.panelLinks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelLinks.Location = New System.Drawing.Point(3, 16)
        Me.panelLinks.Margin = New System.Windows.Forms.Padding(0)
        Me.panelLinks.Name = "panelLinks"
        Me.panelLinks.Size = New System.Drawing.Size(168, 43)
        Me.panelLinks.TabIndex = 0
        '
        'contextLinkLabel
        '
        Me.contextLinkLabel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuCopyLink, Me.cmnuAddLink})
        Me.contextLinkLabel.Name = "contextLinkLabel"
        Me.contextLinkLabel.Size = New System.Drawing.Size(131, 48)
        '
        'cmnuCopyLink
        '
        Me.cmnuCopyLink.Name = "cmnuCopyLink"
        Me.cmnuCopyLink.Size = New System.Drawing.Size(130, 22)
        Me.cmnuCopyLink.Text = "Copy"
        '
        'cmnuAddLink
        '
        Me.cmnuAddLink.Name = "cmnuAddLink"
        Me.cmnuAddLink.Size = New System.Drawing.Size(130, 22)
        Me.cmnuAddLink.Text = "Add Link..."
        '
        'frameGeneralInfo
        '
        Me.frameGeneralInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameGeneralInfo.Controls.Add(Me.panelGeneralInfo)
        Me.frameGeneralInfo.Location = New System.Drawing.Point(4, 73)
        Me.frameGeneralInfo.Name = "frameGeneralInfo"
        Me.frameGeneralInfo.Size = New System.Drawing.Size(178, 166)
        Me.frameGeneralInfo.TabIndex = 4
        Me.frameGeneralInfo.TabStop = False
        Me.frameGeneralInfo.Text = "General Info"
        '
        'panelGeneralInfo
        '
        Me.panelGeneralInfo.ColumnCount = 2
        Me.panelGeneralInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 105.0!))
        Me.panelGeneralInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panelGeneralInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelGeneralInfo.Location = New System.Drawing.Point(3, 16)
        Me.panelGeneralInfo.Name = "panelGeneralInfo"
        Me.panelGeneralInfo.RowCount = 18
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 24.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panelGeneralInfo.Size = New System.Drawing.Size(172, 147)
        Me.panelGeneralInfo.TabIndex = 0
        '
        'splitCreditsMain
        '
        Me.splitCreditsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitCreditsMain.Location = New System.Drawing.Point(0, 0)
        Me.splitCreditsMain.Name = "splitCreditsMain"
        '
        'splitCreditsMain.Panel1
        '
        Me.splitCreditsMain.Panel1.Controls.Add(Me.splitCreditsLists)
        '
        'splitCreditsMain.Panel2
        '
        Me.splitCreditsMain.Panel2.Controls.Add(Me.splitAwards)
        Me.splitCreditsMain.Size = New System.Drawing.Size(412, 575)
        Me.splitCreditsMain.SplitterDistance = 182
        Me.splitCreditsMain.TabIndex = 0
        '
        'splitCreditsLists
        '
        Me.splitCreditsLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitCreditsLists.Location = New System.Drawing.Point(0, 0)
        Me.splitCreditsLists.Name = "splitCreditsLists"
        Me.splitCreditsLists.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitCreditsLists.Panel1
        '
        Me.splitCreditsLists.Panel1.Controls.Add(Me.listCast)
        '
        'splitCreditsLists.Panel2
        '
        Me.splitCreditsLists.Panel2.Controls.Add(Me.listCrew)
        Me.splitCreditsLists.Size = New System.Drawing.Size(182, 575)
        Me.splitCreditsLists.SplitterDistance = 261
        Me.splitCreditsLists.TabIndex = 0
        '
        'listCast
        '
        Me.listCast.AllowColumnReorder = True
        Me.listCast.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnCastName, Me.clnCastRole})
        Me.listCast.ContextMenuStrip = Me.contextListCast
        Me.listCast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listCast.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listCast.FullRowSelect = True
        Me.listCast.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listCast.Location = New System.Drawing.Point(0, 0)
        Me.listCast.Name = "listCast"
        Me.listCast.ShowItemToolTips = True
        Me.listCast.Size = New System.Drawing.Size(182, 261)
        Me.listCast.SmallImageList = Me.imagesListCollection
        Me.listCast.TabIndex = 0
        Me.listCast.UseCompatibleStateImageBehavior = False
        Me.listCast.View = System.Windows.Forms.View.Details
        '
        'clnCastName
        '
        Me.clnCastName.Text = "Name"
        Me.clnCastName.Width = 71
        '
        'clnCastRole
        '
        Me.clnCastRole.Text = "Role"
        Me.clnCastRole.Width = 72
        '
        'contextListCast
        '
        Me.contextListCast.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuEditCast, Me.cmnuCopyCastToClipboard, Me.cmnuPasteCastFromClipboard, Me.cmnuPastAppendCast, Me.cmnuLockCast, Me.cmnuEditCommonNameCast})
        Me.contextListCast.Name = "contextListCast"
        Me.contextListCast.Size = New System.Drawing.Size(193, 136)
        '
        'cmnuEditCast
        '
        Me.cmnuEditCast.Name = "cmnuEditCast"
        Me.cmnuEditCast.Size = New System.Drawing.Size(192, 22)
        Me.cmnuEditCast.Text = "Edit Cast..."
        '
        'cmnuCopyCastToClipboard
        '
        Me.cmnuCopyCastToClipboard.Name = "cmnuCopyCastToClipboard"
        Me.cmnuCopyCastToClipboard.Size = New System.Drawing.Size(192, 22)
        Me.cmnuCopyCastToClipboard.Text = "Copy"
        '
        'cmnuPasteCastFromClipboard
        '
        Me.cmnuPasteCastFromClipboard.Name = "cmnuPasteCastFromClipboard"
        Me.cmnuPasteCastFromClipboard.Size = New System.Drawing.Size(192, 22)
        Me.cmnuPasteCastFromClipboard.Text = "Paste"
        '
        'cmnuPastAppendCast
        '
        Me.cmnuPastAppendCast.Name = "cmnuPastAppendCast"
        Me.cmnuPastAppendCast.Size = New System.Drawing.Size(192, 22)
        Me.cmnuPastAppendCast.Text = "Paste and Append"
        '
        'cmnuLockCast
        '
        Me.cmnuLockCast.Name = "cmnuLockCast"
        Me.cmnuLockCast.Size = New System.Drawing.Size(192, 22)
        Me.cmnuLockCast.Text = "Lock"
        '
        'cmnuEditCommonNameCast
        '
        Me.cmnuEditCommonNameCast.Name = "cmnuEditCommonNameCast"
        Me.cmnuEditCommonNameCast.Size = New System.Drawing.Size(192, 22)
        Me.cmnuEditCommonNameCast.Text = "Edit Common Name..."
        '
        'listCrew
        '
        Me.listCrew.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnCrewName, Me.clnCrewRole})
        Me.listCrew.ContextMenuStrip = Me.contextListCrew
        Me.listCrew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listCrew.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listCrew.FullRowSelect = True
        Me.listCrew.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listCrew.Location = New System.Drawing.Point(0, 0)
        Me.listCrew.Name = "listCrew"
        Me.listCrew.ShowItemToolTips = True
        Me.listCrew.Size = New System.Drawing.Size(182, 310)
        Me.listCrew.SmallImageList = Me.imagesListCollection
        Me.listCrew.TabIndex = 0
        Me.listCrew.UseCompatibleStateImageBehavior = False
        Me.listCrew.View = System.Windows.Forms.View.Details
        '
        'clnCrewName
        '
        Me.clnCrewName.Text = "Name"
        '
        'clnCrewRole
        '
        Me.clnCrewRole.Text = "Role"
        '
        'contextListCrew
        '
        Me.contextListCrew.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuEditCrew, Me.cmnuCopyCrewToClipboard, Me.cmnuPasteCrewFromClipboard, Me.cmnuPasteAppendCrew, Me.cmnuLockCrew, Me.cmnuEditCommonNameCrew})
        Me.contextListCrew.Name = "contextListCrew"
        Me.contextListCrew.Size = New System.Drawing.Size(193, 136)
        '
        'cmnuEditCrew
        '
        Me.cmnuEditCrew.Name = "cmnuEditCrew"
        Me.cmnuEditCrew.Size = New System.Drawing.Size(192, 22)
        Me.cmnuEditCrew.Text = "Edit Crew..."
        '
        'cmnuCopyCrewToClipboard
        '
        Me.cmnuCopyCrewToClipboard.Name = "cmnuCopyCrewToClipboard"
        Me.cmnuCopyCrewToClipboard.Size = New System.Drawing.Size(192, 22)
        Me.cmnuCopyCrewToClipboard.Text = "Copy"
        '
        'cmnuPasteCrewFromClipboard
        '
        Me.cmnuPasteCrewFromClipboard.Name = "cmnuPasteCrewFromClipboard"
        Me.cmnuPasteCrewFromClipboard.Size = New System.Drawing.Size(192, 22)
        Me.cmnuPasteCrewFromClipboard.Text = "Paste"
        '
        'cmnuPasteAppendCrew
        '
        Me.cmnuPasteAppendCrew.Name = "cmnuPasteAppendCrew"
        Me.cmnuPasteAppendCrew.Size = New System.Drawing.Size(192, 22)
        Me.cmnuPasteAppendCrew.Text = "Paste and Append"
        '
        'cmnuLockCrew
        '
        Me.cmnuLockCrew.Name = "cmnuLockCrew"
        Me.cmnuLockCrew.Size = New System.Drawing.Size(192, 22)
        Me.cmnuLockCrew.Text = "Lock"
        '
        'cmnuEditCommonNameCrew
        '
        Me.cmnuEditCommonNameCrew.Name = "cmnuEditCommonNameCrew"
        Me.cmnuEditCommonNameCrew.Size = New System.Drawing.Size(192, 22)
        Me.cmnuEditCommonNameCrew.Text = "Edit Common Name..."
        '
        'splitAwards
        '
        Me.splitAwards.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitAwards.Location = New System.Drawing.Point(0, 0)
        Me.splitAwards.Name = "splitAwards"
        Me.splitAwards.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitAwards.Panel1
        '
        Me.splitAwards.Panel1.Controls.Add(Me.listAppearances)
        '
        'splitAwards.Panel2
        '
        Me.splitAwards.Panel2.Controls.Add(Me.labelAwards)
        Me.splitAwards.Panel2.Controls.Add(Me.treeAwards)
        Me.splitAwards.Size = New System.Drawing.Size(226, 575)
        Me.splitAwards.SplitterDistance = 264
        Me.splitAwards.TabIndex = 0
        '
        'listAppearances
        '
        Me.listAppearances.ContextMenuStrip = Me.contextListAppearences
        Me.listAppearances.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listAppearances.FullRowSelect = True
        Me.listAppearances.Location = New System.Drawing.Point(0, 0)
        Me.listAppearances.Name = "listAppearances"
        Me.listAppearances.ShowItemToolTips = True
        Me.listAppearances.Size = New System.Drawing.Size(226, 264)
        Me.listAppearances.TabIndex = 0
        Me.listAppearances.UseCompatibleStateImageBehavior = False
        Me.listAppearances.View = System.Windows.Forms.View.Details
        '
        'contextListAppearences
        '
        Me.contextListAppearences.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuCopyAppearencesToClipboard})
        Me.contextListAppearences.Name = "contextListAppearences"
        Me.contextListAppearences.Size = New System.Drawing.Size(172, 26)
        '
        'cmnuCopyAppearencesToClipboard
        '
        Me.cmnuCopyAppearencesToClipboard.Name = "cmnuCopyAppearencesToClipboard"
        Me.cmnuCopyAppearencesToClipboard.Size = New System.Drawing.Size(171, 22)
        Me.cmnuCopyAppearencesToClipboard.Text = "Copy to Clipboard"
        '
        'labelAwards
        '
        Me.labelAwards.AutoSize = True
        Me.labelAwards.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelAwards.Location = New System.Drawing.Point(0, 0)
        Me.labelAwards.Name = "labelAwards"
        Me.labelAwards.Size = New System.Drawing.Size(42, 13)
        Me.labelAwards.TabIndex = 1
        Me.labelAwards.Text = "Awards"
        '
        'treeAwards
        '
        Me.treeAwards.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treeAwards.Cursor = System.Windows.Forms.Cursors.Hand
        Me.treeAwards.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treeAwards.HotTracking = True
        Me.treeAwards.Indent = 10
        Me.treeAwards.Location = New System.Drawing.Point(3, 16)
        Me.treeAwards.Name = "treeAwards"
        Me.treeAwards.ShowNodeToolTips = True
        Me.treeAwards.ShowPlusMinus = False
        Me.treeAwards.ShowRootLines = False
        Me.treeAwards.Size = New System.Drawing.Size(220, 288)
        Me.treeAwards.TabIndex = 0
        '
        'tabOverview
        '
        Me.tabOverview.Controls.Add(Me.webEastereggs)
        Me.tabOverview.Controls.Add(Me.lblEastereggs)
        Me.tabOverview.Controls.Add(Me.webNotes)
        Me.tabOverview.Controls.Add(Me.lblNotes)
        Me.tabOverview.Controls.Add(Me.lblOverview)
        Me.tabOverview.Controls.Add(Me.webOverview)
        Me.tabOverview.Location = New System.Drawing.Point(4, 22)
        Me.tabOverview.Name = "tabOverview"
        Me.tabOverview.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOverview.Size = New System.Drawing.Size(600, 575)
        Me.tabOverview.TabIndex = 1
        Me.tabOverview.Text = "Overview/Notes"
        Me.tabOverview.UseVisualStyleBackColor = True
        '
        'webEastereggs
        '
        Me.webEastereggs.AllowWebBrowserDrop = False
        Me.webEastereggs.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webEastereggs.Location = New System.Drawing.Point(3, 383)
        Me.webEastereggs.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webEastereggs.Name = "webEastereggs"
        Me.webEastereggs.Size = New System.Drawing.Size(589, 186)
        Me.webEastereggs.TabIndex = 5
        Me.webEastereggs.WebBrowserShortcutsEnabled = False
        '
        'lblEastereggs
        '
        Me.lblEastereggs.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblEastereggs.AutoSize = True
        Me.lblEastereggs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEastereggs.Location = New System.Drawing.Point(6, 367)
        Me.lblEastereggs.Name = "lblEastereggs"
        Me.lblEastereggs.Size = New System.Drawing.Size(60, 13)
        Me.lblEastereggs.TabIndex = 4
        Me.lblEastereggs.Text = "Eastereggs"
        '
        'webNotes
        '
        Me.webNotes.AllowWebBrowserDrop = False
        Me.webNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webNotes.Location = New System.Drawing.Point(3, 209)
        Me.webNotes.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webNotes.Name = "webNotes"
        Me.webNotes.Size = New System.Drawing.Size(589, 155)
        Me.webNotes.TabIndex = 3
        Me.webNotes.WebBrowserShortcutsEnabled = False
        '
        'lblNotes
        '
        Me.lblNotes.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotes.Location = New System.Drawing.Point(6, 193)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(35, 13)
        Me.lblNotes.TabIndex = 2
        Me.lblNotes.Text = "Notes"
        '
        'lblOverview
        '
        Me.lblOverview.AutoSize = True
        Me.lblOverview.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverview.Location = New System.Drawing.Point(6, 7)
        Me.lblOverview.Name = "lblOverview"
        Me.lblOverview.Size = New System.Drawing.Size(52, 13)
        Me.lblOverview.TabIndex = 1
        Me.lblOverview.Text = "Overview"
        '
        'webOverview
        '
        Me.webOverview.AllowWebBrowserDrop = False
        Me.webOverview.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webOverview.Location = New System.Drawing.Point(3, 23)
        Me.webOverview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webOverview.Name = "webOverview"
        Me.webOverview.Size = New System.Drawing.Size(589, 156)
        Me.webOverview.TabIndex = 0
        Me.webOverview.WebBrowserShortcutsEnabled = False
        '
        'tabGallery
        '
        Me.tabGallery.Controls.Add(Me.progressGallery)
        Me.tabGallery.Controls.Add(Me.panelGallery)
        Me.tabGallery.Controls.Add(Me.sliderGallery)
        Me.tabGallery.Controls.Add(Me.btGalleryFolder)
        Me.tabGallery.Location = New System.Drawing.Point(4, 22)
        Me.tabGallery.Name = "tabGallery"
        Me.tabGallery.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGallery.Size = New System.Drawing.Size(600, 575)
        Me.tabGallery.TabIndex = 4
        Me.tabGallery.Text = "Gallery"
        Me.tabGallery.UseVisualStyleBackColor = True
        '
        'progressGallery
        '
        Me.progressGallery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.progressGallery.Location = New System.Drawing.Point(4, 539)
        Me.progressGallery.Name = "progressGallery"
        Me.progressGallery.Size = New System.Drawing.Size(467, 11)
        Me.progressGallery.TabIndex = 4
        '
        'panelGallery
        '
        Me.panelGallery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panelGallery.Location = New System.Drawing.Point(3, 3)
        Me.panelGallery.Name = "panelGallery"
        Me.panelGallery.Size = New System.Drawing.Size(589, 530)
        Me.panelGallery.TabIndex = 3
        '
        'sliderGallery
        '
        Me.sliderGallery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sliderGallery.LargeChange = 50
        Me.sliderGallery.Location = New System.Drawing.Point(0, 541)
        Me.sliderGallery.Maximum = 800
        Me.sliderGallery.Minimum = 50
        Me.sliderGallery.Name = "sliderGallery"
        Me.sliderGallery.Size = New System.Drawing.Size(471, 45)
        Me.sliderGallery.SmallChange = 10
        Me.sliderGallery.TabIndex = 2
        Me.sliderGallery.TickFrequency = 10
        Me.sliderGallery.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.sliderGallery.Value = 50
        '
        'btGalleryFolder
        '
        Me.btGalleryFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btGalleryFolder.Location = New System.Drawing.Point(477, 539)
        Me.btGalleryFolder.Name = "btGalleryFolder"
        Me.btGalleryFolder.Size = New System.Drawing.Size(115, 23)
        Me.btGalleryFolder.TabIndex = 0
        Me.btGalleryFolder.Text = "Open folder"
        Me.btGalleryFolder.UseVisualStyleBackColor = True
        '
        'tabSkins
        '
        Me.tabSkins.Controls.Add(Me.listSkins)
        Me.tabSkins.Controls.Add(Me.layoutSkins)
        Me.tabSkins.Location = New System.Drawing.Point(4, 22)
        Me.tabSkins.Name = "tabSkins"
        Me.tabSkins.Size = New System.Drawing.Size(600, 575)
        Me.tabSkins.TabIndex = 2
        Me.tabSkins.Text = "Skins"
        Me.tabSkins.UseVisualStyleBackColor = True
        '
        'listSkins
        '
        Me.listSkins.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listSkins.CheckBoxes = True
        Me.listSkins.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listSkins.Location = New System.Drawing.Point(3, 8)
        Me.listSkins.Name = "listSkins"
        Me.listSkins.ShowItemToolTips = True
        Me.listSkins.Size = New System.Drawing.Size(134, 460)
        Me.listSkins.TabIndex = 2
        Me.listSkins.UseCompatibleStateImageBehavior = False
        Me.listSkins.View = System.Windows.Forms.View.List
        '
        'layoutSkins
        '
        Me.layoutSkins.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.layoutSkins.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.layoutSkins.ColumnCount = 1
        Me.layoutSkins.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutSkins.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutSkins.Location = New System.Drawing.Point(142, 8)
        Me.layoutSkins.Margin = New System.Windows.Forms.Padding(0)
        Me.layoutSkins.Name = "layoutSkins"
        Me.layoutSkins.RowCount = 2
        Me.layoutSkins.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutSkins.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.layoutSkins.Size = New System.Drawing.Size(453, 460)
        Me.layoutSkins.TabIndex = 1
        '
        'tabPersonal
        '
        Me.tabPersonal.Controls.Add(Me.splitPersonal)
        Me.tabPersonal.Location = New System.Drawing.Point(4, 22)
        Me.tabPersonal.Name = "tabPersonal"
        Me.tabPersonal.Size = New System.Drawing.Size(600, 575)
        Me.tabPersonal.TabIndex = 3
        Me.tabPersonal.Text = "Personal"
        Me.tabPersonal.UseVisualStyleBackColor = True
        '
        'splitPersonal
        '
        Me.splitPersonal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPersonal.Location = New System.Drawing.Point(0, 0)
        Me.splitPersonal.Name = "splitPersonal"
        '
        'splitPersonal.Panel1
        '
        Me.splitPersonal.Panel1.Controls.Add(Me.frameTags)
        '
        'splitPersonal.Panel2
        '
        Me.splitPersonal.Panel2.Controls.Add(Me.splitDiscs)
        Me.splitPersonal.Panel2.Controls.Add(Me.gridEvents)
        Me.splitPersonal.Panel2.Controls.Add(Me.frameReview)
        Me.splitPersonal.Size = New System.Drawing.Size(600, 575)
        Me.splitPersonal.SplitterDistance = 198
        Me.splitPersonal.TabIndex = 5
        '
        'frameTags
        '
        Me.frameTags.Controls.Add(Me.treeTags)
        Me.frameTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameTags.Location = New System.Drawing.Point(0, 0)
        Me.frameTags.Name = "frameTags"
        Me.frameTags.Size = New System.Drawing.Size(198, 575)
        Me.frameTags.TabIndex = 1
        Me.frameTags.TabStop = False
        Me.frameTags.Text = "Tags"
        '
        'treeTags
        '
        Me.treeTags.CheckBoxes = True
        Me.treeTags.ContextMenuStrip = Me.contextTreeTags
        Me.treeTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeTags.Location = New System.Drawing.Point(3, 16)
        Me.treeTags.Name = "treeTags"
        Me.treeTags.ShowPlusMinus = False
        Me.treeTags.ShowRootLines = False
        Me.treeTags.Size = New System.Drawing.Size(192, 556)
        Me.treeTags.TabIndex = 0
        '
        'contextTreeTags
        '
        Me.contextTreeTags.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAddTag, Me.cmnuAddChildTag, Me.cmnuRemoveTag})
        Me.contextTreeTags.Name = "contextTreeTags"
        Me.contextTreeTags.Size = New System.Drawing.Size(159, 70)
        '
        'cmnuAddTag
        '
        Me.cmnuAddTag.Name = "cmnuAddTag"
        Me.cmnuAddTag.Size = New System.Drawing.Size(158, 22)
        Me.cmnuAddTag.Text = "Add Tag..."
        '
        'cmnuAddChildTag
        '
        Me.cmnuAddChildTag.Name = "cmnuAddChildTag"
        Me.cmnuAddChildTag.Size = New System.Drawing.Size(158, 22)
        Me.cmnuAddChildTag.Text = "Add Child Tag..."
        '
        'cmnuRemoveTag
        '
        Me.cmnuRemoveTag.Name = "cmnuRemoveTag"
        Me.cmnuRemoveTag.Size = New System.Drawing.Size(158, 22)
        Me.cmnuRemoveTag.Text = "Remove Tag"
        '
        'splitDiscs
        '
        Me.splitDiscs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitDiscs.Location = New System.Drawing.Point(7, 194)
        Me.splitDiscs.Name = "splitDiscs"
        Me.splitDiscs.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitDiscs.Panel1
        '
        Me.splitDiscs.Panel1.Controls.Add(Me.frameDiscs)
        '
        'splitDiscs.Panel2
        '
        Me.splitDiscs.Panel2.Controls.Add(Me.textInfoValue)
        Me.splitDiscs.Panel2.Controls.Add(Me.listInfoNames)
        Me.splitDiscs.Size = New System.Drawing.Size(385, 378)
        Me.splitDiscs.SplitterDistance = 198
        Me.splitDiscs.TabIndex = 5
        '
        'frameDiscs
        '
        Me.frameDiscs.Controls.Add(Me.gridDiscs)
        Me.frameDiscs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameDiscs.Location = New System.Drawing.Point(0, 0)
        Me.frameDiscs.Name = "frameDiscs"
        Me.frameDiscs.Size = New System.Drawing.Size(385, 198)
        Me.frameDiscs.TabIndex = 2
        Me.frameDiscs.TabStop = False
        Me.frameDiscs.Text = "Discs"
        '
        'gridDiscs
        '
        Me.gridDiscs.AllowUserToAddRows = False
        Me.gridDiscs.AllowUserToDeleteRows = False
        Me.gridDiscs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.gridDiscs.BackgroundColor = System.Drawing.SystemColors.Window
        Me.gridDiscs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridDiscs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescriptionADataGridViewTextBoxColumn, Me.DualLayeredADataGridViewCheckBoxColumn, Me.DiscIDADataGridViewTextBoxColumn, Me.DescriptionBDataGridViewTextBoxColumn, Me.DualLayeredBDataGridViewCheckBoxColumn, Me.DiscIDBDataGridViewTextBoxColumn, Me.LocationDataGridViewTextBoxColumn, Me.SlotDataGridViewTextBoxColumn, Me.LabelADataGridViewTextBoxColumn, Me.LabelBDataGridViewTextBoxColumn, Me.DualSidedDataGridViewCheckBoxColumn, Me.FlipperDataGridViewCheckBoxColumn})
        Me.gridDiscs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridDiscs.Location = New System.Drawing.Point(3, 16)
        Me.gridDiscs.Name = "gridDiscs"
        Me.gridDiscs.ReadOnly = True
        Me.gridDiscs.RowHeadersVisible = False
        Me.gridDiscs.Size = New System.Drawing.Size(379, 179)
        Me.gridDiscs.TabIndex = 0
        '
        'DescriptionADataGridViewTextBoxColumn
        '
        Me.DescriptionADataGridViewTextBoxColumn.DataPropertyName = "DescriptionA"
        Me.DescriptionADataGridViewTextBoxColumn.HeaderText = "Description Side A"
        Me.DescriptionADataGridViewTextBoxColumn.Name = "DescriptionADataGridViewTextBoxColumn"
        Me.DescriptionADataGridViewTextBoxColumn.ReadOnly = True
        '
        'DualLayeredADataGridViewCheckBoxColumn
        '
        Me.DualLayeredADataGridViewCheckBoxColumn.DataPropertyName = "DualLayeredA"
        Me.DualLayeredADataGridViewCheckBoxColumn.HeaderText = "Dual Layered"
        Me.DualLayeredADataGridViewCheckBoxColumn.Name = "DualLayeredADataGridViewCheckBoxColumn"
        Me.DualLayeredADataGridViewCheckBoxColumn.ReadOnly = True
        Me.DualLayeredADataGridViewCheckBoxColumn.Width = 68
        '
        'DiscIDADataGridViewTextBoxColumn
        '
        Me.DiscIDADataGridViewTextBoxColumn.DataPropertyName = "DiscIDA"
        Me.DiscIDADataGridViewTextBoxColumn.HeaderText = "DiscID"
        Me.DiscIDADataGridViewTextBoxColumn.Name = "DiscIDADataGridViewTextBoxColumn"
        Me.DiscIDADataGridViewTextBoxColumn.ReadOnly = True
        Me.DiscIDADataGridViewTextBoxColumn.Width = 64
        '
        'DescriptionBDataGridViewTextBoxColumn
        '
        Me.DescriptionBDataGridViewTextBoxColumn.DataPropertyName = "DescriptionB"
        Me.DescriptionBDataGridViewTextBoxColumn.HeaderText = "Description Side B"
        Me.DescriptionBDataGridViewTextBoxColumn.Name = "DescriptionBDataGridViewTextBoxColumn"
        Me.DescriptionBDataGridViewTextBoxColumn.ReadOnly = True
        '
        'DualLayeredBDataGridViewCheckBoxColumn
        '
        Me.DualLayeredBDataGridViewCheckBoxColumn.DataPropertyName = "DualLayeredB"
        Me.DualLayeredBDataGridViewCheckBoxColumn.HeaderText = "Dual Layered"
        Me.DualLayeredBDataGridViewCheckBoxColumn.Name = "DualLayeredBDataGridViewCheckBoxColumn"
        Me.DualLayeredBDataGridViewCheckBoxColumn.ReadOnly = True
        Me.DualLayeredBDataGridViewCheckBoxColumn.Width = 68
        '
        'DiscIDBDataGridViewTextBoxColumn
        '
        Me.DiscIDBDataGridViewTextBoxColumn.DataPropertyName = "DiscIDB"
        Me.DiscIDBDataGridViewTextBoxColumn.HeaderText = "DiscID"
        Me.DiscIDBDataGridViewTextBoxColumn.Name = "DiscIDBDataGridViewTextBoxColumn"
        Me.DiscIDBDataGridViewTextBoxColumn.ReadOnly = True
        Me.DiscIDBDataGridViewTextBoxColumn.Width = 64
        '
        'LocationDataGridViewTextBoxColumn
        '
        Me.LocationDataGridViewTextBoxColumn.DataPropertyName = "Location"
        Me.LocationDataGridViewTextBoxColumn.HeaderText = "Location"
        Me.LocationDataGridViewTextBoxColumn.Name = "LocationDataGridViewTextBoxColumn"
        Me.LocationDataGridViewTextBoxColumn.ReadOnly = True
        Me.LocationDataGridViewTextBoxColumn.Width = 73
        '
        'SlotDataGridViewTextBoxColumn
        '
        Me.SlotDataGridViewTextBoxColumn.DataPropertyName = "Slot"
        Me.SlotDataGridViewTextBoxColumn.HeaderText = "Slot"
        Me.SlotDataGridViewTextBoxColumn.Name = "SlotDataGridViewTextBoxColumn"
        Me.SlotDataGridViewTextBoxColumn.ReadOnly = True
        Me.SlotDataGridViewTextBoxColumn.Width = 50
        '
        'LabelADataGridViewTextBoxColumn
        '
        Me.LabelADataGridViewTextBoxColumn.DataPropertyName = "LabelA"
        Me.LabelADataGridViewTextBoxColumn.HeaderText = "Label Side A"
        Me.LabelADataGridViewTextBoxColumn.Name = "LabelADataGridViewTextBoxColumn"
        Me.LabelADataGridViewTextBoxColumn.ReadOnly = True
        Me.LabelADataGridViewTextBoxColumn.Width = 78
        '
        'LabelBDataGridViewTextBoxColumn
        '
        Me.LabelBDataGridViewTextBoxColumn.DataPropertyName = "LabelB"
        Me.LabelBDataGridViewTextBoxColumn.HeaderText = "Label Side B"
        Me.LabelBDataGridViewTextBoxColumn.Name = "LabelBDataGridViewTextBoxColumn"
        Me.LabelBDataGridViewTextBoxColumn.ReadOnly = True
        Me.LabelBDataGridViewTextBoxColumn.Width = 78
        '
        'DualSidedDataGridViewCheckBoxColumn
        '
        Me.DualSidedDataGridViewCheckBoxColumn.DataPropertyName = "DualSided"
        Me.DualSidedDataGridViewCheckBoxColumn.HeaderText = "Dual Sided"
        Me.DualSidedDataGridViewCheckBoxColumn.Name = "DualSidedDataGridViewCheckBoxColumn"
        Me.DualSidedDataGridViewCheckBoxColumn.ReadOnly = True
        Me.DualSidedDataGridViewCheckBoxColumn.Width = 59
        '
        'FlipperDataGridViewCheckBoxColumn
        '
        Me.FlipperDataGridViewCheckBoxColumn.DataPropertyName = "Flipper"
        Me.FlipperDataGridViewCheckBoxColumn.HeaderText = "Flipper"
        Me.FlipperDataGridViewCheckBoxColumn.Name = "FlipperDataGridViewCheckBoxColumn"
        Me.FlipperDataGridViewCheckBoxColumn.ReadOnly = True
        Me.FlipperDataGridViewCheckBoxColumn.Width = 44
        '
        'textInfoValue
        '
        Me.textInfoValue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.textInfoValue.Location = New System.Drawing.Point(162, 3)
        Me.textInfoValue.Multiline = True
        Me.textInfoValue.Name = "textInfoValue"
        Me.textInfoValue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.textInfoValue.Size = New System.Drawing.Size(220, 170)
        Me.textInfoValue.TabIndex = 1
        '
        'listInfoNames
        '
        Me.listInfoNames.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.listInfoNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.listInfoNames.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clnInfoName})
        Me.listInfoNames.FullRowSelect = True
        Me.listInfoNames.GridLines = True
        Me.listInfoNames.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.listInfoNames.HideSelection = False
        Me.listInfoNames.HotTracking = True
        Me.listInfoNames.HoverSelection = True
        Me.listInfoNames.Location = New System.Drawing.Point(5, 5)
        Me.listInfoNames.MultiSelect = False
        Me.listInfoNames.Name = "listInfoNames"
        Me.listInfoNames.Size = New System.Drawing.Size(151, 168)
        Me.listInfoNames.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.listInfoNames.TabIndex = 0
        Me.listInfoNames.UseCompatibleStateImageBehavior = False
        Me.listInfoNames.View = System.Windows.Forms.View.Details
        '
        'clnInfoName
        '
        Me.clnInfoName.Text = "Info Name"
        Me.clnInfoName.Width = 131
        '
        'gridEvents
        '
        Me.gridEvents.AllowUserToAddRows = False
        Me.gridEvents.AllowUserToDeleteRows = False
        Me.gridEvents.AllowUserToResizeRows = False
        Me.gridEvents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridEvents.AutoGenerateColumns = False
        Me.gridEvents.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.gridEvents.BackgroundColor = System.Drawing.SystemColors.Window
        Me.gridEvents.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.gridEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridEvents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimestampDataGridViewTextBoxColumn, Me.UserName, Me.EventTypeDataGridViewTextBoxColumn, Me.CommentDataGridViewTextBoxColumn})
        Me.gridEvents.ContextMenuStrip = Me.contextListEvents
        Me.gridEvents.DataSource = Me.ClsCCVEventsBindingSource
        Me.gridEvents.Location = New System.Drawing.Point(145, 3)
        Me.gridEvents.Name = "gridEvents"
        Me.gridEvents.ReadOnly = True
        Me.gridEvents.RowHeadersVisible = False
        Me.gridEvents.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.gridEvents.Size = New System.Drawing.Size(247, 185)
        Me.gridEvents.TabIndex = 4
        '
        'TimestampDataGridViewTextBoxColumn
        '
        Me.TimestampDataGridViewTextBoxColumn.DataPropertyName = "Timestamp"
        Me.TimestampDataGridViewTextBoxColumn.HeaderText = "Timestamp"
        Me.TimestampDataGridViewTextBoxColumn.Name = "TimestampDataGridViewTextBoxColumn"
        Me.TimestampDataGridViewTextBoxColumn.ReadOnly = True
        '
        'UserName
        '
        Me.UserName.DataPropertyName = "UserName"
        Me.UserName.HeaderText = "Name"
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        '
        'EventTypeDataGridViewTextBoxColumn
        '
        Me.EventTypeDataGridViewTextBoxColumn.DataPropertyName = "EventType"
        Me.EventTypeDataGridViewTextBoxColumn.HeaderText = "Type"
        Me.EventTypeDataGridViewTextBoxColumn.Name = "EventTypeDataGridViewTextBoxColumn"
        Me.EventTypeDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CommentDataGridViewTextBoxColumn
        '
        Me.CommentDataGridViewTextBoxColumn.DataPropertyName = "Comment"
        Me.CommentDataGridViewTextBoxColumn.HeaderText = "Comment"
        Me.CommentDataGridViewTextBoxColumn.Name = "CommentDataGridViewTextBoxColumn"
        Me.CommentDataGridViewTextBoxColumn.ReadOnly = True
        '
        'contextListEvents
        '
        Me.contextListEvents.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuAddEvent, Me.cmnuRemoveEvent, Me.cmnuLockEvents})
        Me.contextListEvents.Name = "contextListEvents"
        Me.contextListEvents.Size = New System.Drawing.Size(150, 70)
        '
        'cmnuAddEvent
        '
        Me.cmnuAddEvent.Name = "cmnuAddEvent"
        Me.cmnuAddEvent.Size = New System.Drawing.Size(149, 22)
        Me.cmnuAddEvent.Text = "Add Event..."
        '
        'cmnuRemoveEvent
        '
        Me.cmnuRemoveEvent.Name = "cmnuRemoveEvent"
        Me.cmnuRemoveEvent.Size = New System.Drawing.Size(149, 22)
        Me.cmnuRemoveEvent.Text = "Remove Event"
        '
        'cmnuLockEvents
        '
        Me.cmnuLockEvents.Name = "cmnuLockEvents"
        Me.cmnuLockEvents.Size = New System.Drawing.Size(149, 22)
        Me.cmnuLockEvents.Text = "Lock Events"
        '
        'ClsCCVEventsBindingSource
        '
        Me.ClsCCVEventsBindingSource.DataSource = GetType(CCViewerDb.clsCCVEvents)
        '
        'frameReview
        '
        Me.frameReview.Controls.Add(Me.revExtras)
        Me.frameReview.Controls.Add(Me.revVideo)
        Me.frameReview.Controls.Add(Me.lblReviewExtras)
        Me.frameReview.Controls.Add(Me.lblReviewVideo)
        Me.frameReview.Controls.Add(Me.revAudio)
        Me.frameReview.Controls.Add(Me.revFilm)
        Me.frameReview.Controls.Add(Me.lblReviewFilm)
        Me.frameReview.Controls.Add(Me.lblReviewAudio)
        Me.frameReview.Location = New System.Drawing.Point(7, 3)
        Me.frameReview.Name = "frameReview"
        Me.frameReview.Size = New System.Drawing.Size(132, 185)
        Me.frameReview.TabIndex = 3
        Me.frameReview.TabStop = False
        Me.frameReview.Text = "Review"
        '
        'revExtras
        '
        Me.revExtras.BackColor = System.Drawing.SystemColors.Control
        Me.revExtras.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.revExtras.ColorList = Nothing
        Me.revExtras.HeightThickness = 0.2!
        Me.revExtras.Location = New System.Drawing.Point(6, 150)
        Me.revExtras.Maximum = 10
        Me.revExtras.Minimum = 0
        Me.revExtras.Name = "revExtras"
        Me.revExtras.Orientation = CCViewer.ColorBar.enumOrientation.Horizontal
        Me.revExtras.Reversed = False
        Me.revExtras.Size = New System.Drawing.Size(117, 22)
        Me.revExtras.Smoothness = 0
        Me.revExtras.Style = CCViewer.ColorBar.BarStyle.Block
        Me.revExtras.TabIndex = 8
        Me.revExtras.Value = 0
        Me.revExtras.WidthThickness = 0.2!
        '
        'revVideo
        '
        Me.revVideo.BackColor = System.Drawing.SystemColors.Control
        Me.revVideo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.revVideo.ColorList = Nothing
        Me.revVideo.HeightThickness = 0.2!
        Me.revVideo.Location = New System.Drawing.Point(6, 72)
        Me.revVideo.Maximum = 10
        Me.revVideo.Minimum = 0
        Me.revVideo.Name = "revVideo"
        Me.revVideo.Orientation = CCViewer.ColorBar.enumOrientation.Horizontal
        Me.revVideo.Reversed = False
        Me.revVideo.Size = New System.Drawing.Size(117, 22)
        Me.revVideo.Smoothness = 0
        Me.revVideo.Style = CCViewer.ColorBar.BarStyle.Block
        Me.revVideo.TabIndex = 4
        Me.revVideo.Value = 0
        Me.revVideo.WidthThickness = 0.2!
        '
        'lblReviewExtras
        '
        Me.lblReviewExtras.AutoSize = True
        Me.lblReviewExtras.Location = New System.Drawing.Point(6, 136)
        Me.lblReviewExtras.Name = "lblReviewExtras"
        Me.lblReviewExtras.Size = New System.Drawing.Size(36, 13)
        Me.lblReviewExtras.TabIndex = 7
        Me.lblReviewExtras.Text = "Extras"
        '
        'lblReviewVideo
        '
        Me.lblReviewVideo.AutoSize = True
        Me.lblReviewVideo.Location = New System.Drawing.Point(6, 58)
        Me.lblReviewVideo.Name = "lblReviewVideo"
        Me.lblReviewVideo.Size = New System.Drawing.Size(34, 13)
        Me.lblReviewVideo.TabIndex = 3
        Me.lblReviewVideo.Text = "Video"
        '
        'revAudio
        '
        Me.revAudio.BackColor = System.Drawing.SystemColors.Control
        Me.revAudio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.revAudio.ColorList = Nothing
        Me.revAudio.HeightThickness = 0.2!
        Me.revAudio.Location = New System.Drawing.Point(6, 111)
        Me.revAudio.Maximum = 10
        Me.revAudio.Minimum = 0
        Me.revAudio.Name = "revAudio"
        Me.revAudio.Orientation = CCViewer.ColorBar.enumOrientation.Horizontal
        Me.revAudio.Reversed = False
        Me.revAudio.Size = New System.Drawing.Size(117, 22)
        Me.revAudio.Smoothness = 0
        Me.revAudio.Style = CCViewer.ColorBar.BarStyle.Block
        Me.revAudio.TabIndex = 6
        Me.revAudio.Value = 0
        Me.revAudio.WidthThickness = 0.2!
        '
        'revFilm
        '
        Me.revFilm.BackColor = System.Drawing.SystemColors.Control
        Me.revFilm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.revFilm.ColorList = Nothing
        Me.revFilm.HeightThickness = 0.2!
        Me.revFilm.Location = New System.Drawing.Point(6, 32)
        Me.revFilm.Maximum = 10
        Me.revFilm.Minimum = 0
        Me.revFilm.Name = "revFilm"
        Me.revFilm.Orientation = CCViewer.ColorBar.enumOrientation.Horizontal
        Me.revFilm.Reversed = False
        Me.revFilm.Size = New System.Drawing.Size(117, 22)
        Me.revFilm.Smoothness = 0
        Me.revFilm.Style = CCViewer.ColorBar.BarStyle.Block
        Me.revFilm.TabIndex = 2
        Me.revFilm.Value = 0
        Me.revFilm.WidthThickness = 0.2!
        '
        'lblReviewFilm
        '
        Me.lblReviewFilm.AutoSize = True
        Me.lblReviewFilm.Location = New System.Drawing.Point(6, 16)
        Me.lblReviewFilm.Name = "lblReviewFilm"
        Me.lblReviewFilm.Size = New System.Drawing.Size(25, 13)
        Me.lblReviewFilm.TabIndex = 0
        Me.lblReviewFilm.Text = "Film"
        '
        'lblReviewAudio
        '
        Me.lblReviewAudio.AutoSize = True
        Me.lblReviewAudio.Location = New System.Drawing.Point(6, 97)
        Me.lblReviewAudio.Name = "lblReviewAudio"
        Me.lblReviewAudio.Size = New System.Drawing.Size(34, 13)
        Me.lblReviewAudio.TabIndex = 5
        Me.lblReviewAudio.Text = "Audio"
        '
        'panelWebSkin
        '
        Me.panelWebSkin.Controls.Add(Me.webSkin)
        Me.panelWebSkin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelWebSkin.Location = New System.Drawing.Point(0, 0)
        Me.panelWebSkin.Name = "panelWebSkin"
        Me.panelWebSkin.Size = New System.Drawing.Size(836, 601)
        Me.panelWebSkin.TabIndex = 0
        '
        'webSkin
        '
        Me.webSkin.AllowWebBrowserDrop = False
        Me.webSkin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webSkin.IsWebBrowserContextMenuEnabled = False
        Me.webSkin.Location = New System.Drawing.Point(0, 0)
        Me.webSkin.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webSkin.Name = "webSkin"
        Me.webSkin.Size = New System.Drawing.Size(836, 601)
        Me.webSkin.TabIndex = 0
        '
        'menuMain
        '
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuEdit, Me.mnuTools, Me.ToolStripMenuItem1})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(1037, 24)
        Me.menuMain.TabIndex = 3
        Me.menuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenDatabase, Me.mnuNewDatabase, Me.mnuBackupDatabase, Me.mnuCompactDatabase, Me.ToolStripSeparator1, Me.mnuImport, Me.mnuExport, Me.mnuUpdate, Me.ToolStripSeparator2, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuOpenDatabase
        '
        Me.mnuOpenDatabase.Name = "mnuOpenDatabase"
        Me.mnuOpenDatabase.Size = New System.Drawing.Size(174, 22)
        Me.mnuOpenDatabase.Text = "&Open Database..."
        '
        'mnuNewDatabase
        '
        Me.mnuNewDatabase.Name = "mnuNewDatabase"
        Me.mnuNewDatabase.Size = New System.Drawing.Size(174, 22)
        Me.mnuNewDatabase.Text = "&New Database..."
        '
        'mnuBackupDatabase
        '
        Me.mnuBackupDatabase.Name = "mnuBackupDatabase"
        Me.mnuBackupDatabase.Size = New System.Drawing.Size(174, 22)
        Me.mnuBackupDatabase.Text = "Backup Database..."
        '
        'mnuCompactDatabase
        '
        Me.mnuCompactDatabase.Name = "mnuCompactDatabase"
        Me.mnuCompactDatabase.Size = New System.Drawing.Size(174, 22)
        Me.mnuCompactDatabase.Text = "Compact Database"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'mnuImport
        '
        Me.mnuImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImportProfiler3, Me.mnuImportTVCollection, Me.mnuImportMyMovies, Me.mnuImportAwards, Me.mnuImportAliases, Me.mnuImportTranslation, Me.mnuImportExchangeRates, Me.mnuImportSQLQueries, Me.sepImport, Me.mnuImportTables, Me.mnuImportIMDBData, Me.mnuImportAndroidChangesFile})
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(174, 22)
        Me.mnuImport.Text = "&Import"
        '
        'mnuImportProfiler3
        '
        Me.mnuImportProfiler3.Name = "mnuImportProfiler3"
        Me.mnuImportProfiler3.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportProfiler3.Text = "DVD Profiler 3 Collection File..."
        '
        'mnuImportTVCollection
        '
        Me.mnuImportTVCollection.Name = "mnuImportTVCollection"
        Me.mnuImportTVCollection.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportTVCollection.Text = "TV Series Collection File..."
        '
        'mnuImportMyMovies
        '
        Me.mnuImportMyMovies.Name = "mnuImportMyMovies"
        Me.mnuImportMyMovies.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportMyMovies.Text = "My Movies Titles Collection File..."
        '
        'mnuImportAwards
        '
        Me.mnuImportAwards.Name = "mnuImportAwards"
        Me.mnuImportAwards.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportAwards.Text = "Awards..."
        '
        'mnuImportAliases
        '
        Me.mnuImportAliases.Name = "mnuImportAliases"
        Me.mnuImportAliases.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportAliases.Text = "Crosslinks/Aliases..."
        '
        'mnuImportTranslation
        '
        Me.mnuImportTranslation.Name = "mnuImportTranslation"
        Me.mnuImportTranslation.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportTranslation.Text = "Translation..."
        '
        'mnuImportExchangeRates
        '
        Me.mnuImportExchangeRates.Name = "mnuImportExchangeRates"
        Me.mnuImportExchangeRates.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportExchangeRates.Text = "Exchange Rates..."
        '
        'mnuImportSQLQueries
        '
        Me.mnuImportSQLQueries.Name = "mnuImportSQLQueries"
        Me.mnuImportSQLQueries.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportSQLQueries.Text = "SQL Queries..."
        '
        'sepImport
        '
        Me.sepImport.Name = "sepImport"
        Me.sepImport.Size = New System.Drawing.Size(247, 6)
        '
        'mnuImportTables
        '
        Me.mnuImportTables.Name = "mnuImportTables"
        Me.mnuImportTables.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportTables.Text = "Database Tables XML..."
        '
        'mnuImportIMDBData
        '
        Me.mnuImportIMDBData.Name = "mnuImportIMDBData"
        Me.mnuImportIMDBData.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportIMDBData.Text = "IMDb Data..."
        '
        'mnuImportAndroidChangesFile
        '
        Me.mnuImportAndroidChangesFile.Name = "mnuImportAndroidChangesFile"
        Me.mnuImportAndroidChangesFile.Size = New System.Drawing.Size(250, 22)
        Me.mnuImportAndroidChangesFile.Text = "Android changes file..."
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHTMLCollection, Me.mnuExportTVCollection, Me.mnuExportTVAndroid, Me.mnuExportAwards, Me.mnuExportAliases, Me.mnuExportTranslation, Me.mnuExportExchangeRates, Me.mnuExportSQLQueries, Me.sepExport, Me.mnuExportProfiler3, Me.mnuExportProfiler2, Me.mnuExportAdditionalInfo, Me.mnuExportDatabaseTables, Me.mnuExportViewerCollection})
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(174, 22)
        Me.mnuExport.Text = "&Export"
        '
        'mnuExportHTMLCollection
        '
        Me.mnuExportHTMLCollection.Name = "mnuExportHTMLCollection"
        Me.mnuExportHTMLCollection.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportHTMLCollection.Text = "Collection as HTML..."
        '
        'mnuExportTVCollection
        '
        Me.mnuExportTVCollection.Name = "mnuExportTVCollection"
        Me.mnuExportTVCollection.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportTVCollection.Text = "TV Series Collection File..."
        '
        'mnuExportTVAndroid
        '
        Me.mnuExportTVAndroid.Name = "mnuExportTVAndroid"
        Me.mnuExportTVAndroid.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportTVAndroid.Text = "TV Series File for Android App..."
        '
        'mnuExportAwards
        '
        Me.mnuExportAwards.Name = "mnuExportAwards"
        Me.mnuExportAwards.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportAwards.Text = "Awards..."
        '
        'mnuExportAliases
        '
        Me.mnuExportAliases.Name = "mnuExportAliases"
        Me.mnuExportAliases.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportAliases.Text = "Crosslinks/Aliases..."
        '
        'mnuExportTranslation
        '
        Me.mnuExportTranslation.Name = "mnuExportTranslation"
        Me.mnuExportTranslation.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportTranslation.Text = "Translation..."
        '
        'mnuExportExchangeRates
        '
        Me.mnuExportExchangeRates.Name = "mnuExportExchangeRates"
        Me.mnuExportExchangeRates.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportExchangeRates.Text = "Exchange Rates..."
        '
        'mnuExportSQLQueries
        '
        Me.mnuExportSQLQueries.Name = "mnuExportSQLQueries"
        Me.mnuExportSQLQueries.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportSQLQueries.Text = "SQL Queries..."
        '
        'sepExport
        '
        Me.sepExport.Name = "sepExport"
        Me.sepExport.Size = New System.Drawing.Size(237, 6)
        '
        'mnuExportProfiler3
        '
        Me.mnuExportProfiler3.Name = "mnuExportProfiler3"
        Me.mnuExportProfiler3.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportProfiler3.Text = "DVD Profiler 3 Collection File..."
        '
        'mnuExportProfiler2
        '
        Me.mnuExportProfiler2.Name = "mnuExportProfiler2"
        Me.mnuExportProfiler2.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportProfiler2.Text = "DVD Profiler 2 Collection File..."
        '
        'mnuExportAdditionalInfo
        '
        Me.mnuExportAdditionalInfo.Name = "mnuExportAdditionalInfo"
        Me.mnuExportAdditionalInfo.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportAdditionalInfo.Text = "Additional Infos..."
        '
        'mnuExportDatabaseTables
        '
        Me.mnuExportDatabaseTables.Name = "mnuExportDatabaseTables"
        Me.mnuExportDatabaseTables.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportDatabaseTables.Text = "Database Tables XML..."
        '
        'mnuExportViewerCollection
        '
        Me.mnuExportViewerCollection.Name = "mnuExportViewerCollection"
        Me.mnuExportViewerCollection.Size = New System.Drawing.Size(240, 22)
        Me.mnuExportViewerCollection.Text = "Viewer Collection File..."
        '
        'mnuUpdate
        '
        Me.mnuUpdate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUpdateAwards, Me.mnuUpdateTVSeries, Me.mnuUpdateAliases, Me.mnuUpdateTranslation, Me.sepUpdate, Me.mnuUpdateSkins, Me.mnuUpdateSQLQueries, Me.mnuUpdateCharts, Me.mnuUpdateScripts, Me.mnuUpdateTools, Me.mnuUpdateExchangeRates})
        Me.mnuUpdate.Name = "mnuUpdate"
        Me.mnuUpdate.Size = New System.Drawing.Size(174, 22)
        Me.mnuUpdate.Text = "Online &Update"
        '
        'mnuUpdateAwards
        '
        Me.mnuUpdateAwards.Name = "mnuUpdateAwards"
        Me.mnuUpdateAwards.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateAwards.Text = "Awards..."
        '
        'mnuUpdateTVSeries
        '
        Me.mnuUpdateTVSeries.Name = "mnuUpdateTVSeries"
        Me.mnuUpdateTVSeries.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateTVSeries.Text = "TV Series..."
        '
        'mnuUpdateAliases
        '
        Me.mnuUpdateAliases.Name = "mnuUpdateAliases"
        Me.mnuUpdateAliases.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateAliases.Text = "Crosslinks/Aliases..."
        '
        'mnuUpdateTranslation
        '
        Me.mnuUpdateTranslation.Name = "mnuUpdateTranslation"
        Me.mnuUpdateTranslation.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateTranslation.Text = "Translation..."
        '
        'sepUpdate
        '
        Me.sepUpdate.Name = "sepUpdate"
        Me.sepUpdate.Size = New System.Drawing.Size(174, 6)
        '
        'mnuUpdateSkins
        '
        Me.mnuUpdateSkins.Name = "mnuUpdateSkins"
        Me.mnuUpdateSkins.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateSkins.Text = "Skins..."
        '
        'mnuUpdateSQLQueries
        '
        Me.mnuUpdateSQLQueries.Name = "mnuUpdateSQLQueries"
        Me.mnuUpdateSQLQueries.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateSQLQueries.Text = "SQL Queries..."
        '
        'mnuUpdateCharts
        '
        Me.mnuUpdateCharts.Name = "mnuUpdateCharts"
        Me.mnuUpdateCharts.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateCharts.Text = "Charts..."
        '
        'mnuUpdateScripts
        '
        Me.mnuUpdateScripts.Name = "mnuUpdateScripts"
        Me.mnuUpdateScripts.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateScripts.Text = "Scripts..."
        '
        'mnuUpdateTools
        '
        Me.mnuUpdateTools.Name = "mnuUpdateTools"
        Me.mnuUpdateTools.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateTools.Text = "Tools..."
        '
        'mnuUpdateExchangeRates
        '
        Me.mnuUpdateExchangeRates.Name = "mnuUpdateExchangeRates"
        Me.mnuUpdateExchangeRates.Size = New System.Drawing.Size(177, 22)
        Me.mnuUpdateExchangeRates.Text = "Exchange Rates..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(171, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(174, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComboSelectSkin, Me.mnuTabs, Me.mnuSep, Me.mnuUseOriginalTitle, Me.mnuUseCustomTitle, Me.mnuAppendEdition, Me.mnuUseTranslation, Me.mnuNestBoxset, Me.ToolStripSeparator3, Me.mnuFindAppearances, Me.mnuSearchPersonAwards, Me.mnuGotoProfile, Me.mnuSelectRandomProfile, Me.mnuSplit7, Me.mnuFlagProfile, Me.mnuFlagAllProfiles, Me.mnuUnflagAllProfiles, Me.mnuSplit6, Me.mnuShowLoanDue, Me.mnuFilterProfiles})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuComboSelectSkin
        '
        Me.mnuComboSelectSkin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mnuComboSelectSkin.Name = "mnuComboSelectSkin"
        Me.mnuComboSelectSkin.Size = New System.Drawing.Size(121, 23)
        '
        'mnuTabs
        '
        Me.mnuTabs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewOverview, Me.mnuViewGallery, Me.mnuViewSkins, Me.mnuSep4})
        Me.mnuTabs.Name = "mnuTabs"
        Me.mnuTabs.Size = New System.Drawing.Size(287, 22)
        Me.mnuTabs.Text = "Tabs"
        '
        'mnuViewOverview
        '
        Me.mnuViewOverview.Checked = True
        Me.mnuViewOverview.CheckOnClick = True
        Me.mnuViewOverview.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewOverview.Name = "mnuViewOverview"
        Me.mnuViewOverview.Size = New System.Drawing.Size(159, 22)
        Me.mnuViewOverview.Text = "Overview/Notes"
        '
        'mnuViewGallery
        '
        Me.mnuViewGallery.Checked = True
        Me.mnuViewGallery.CheckOnClick = True
        Me.mnuViewGallery.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewGallery.Name = "mnuViewGallery"
        Me.mnuViewGallery.Size = New System.Drawing.Size(159, 22)
        Me.mnuViewGallery.Text = "Gallery"
        '
        'mnuViewSkins
        '
        Me.mnuViewSkins.Checked = True
        Me.mnuViewSkins.CheckOnClick = True
        Me.mnuViewSkins.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewSkins.Name = "mnuViewSkins"
        Me.mnuViewSkins.Size = New System.Drawing.Size(159, 22)
        Me.mnuViewSkins.Text = "Skins"
        '
        'mnuSep4
        '
        Me.mnuSep4.Name = "mnuSep4"
        Me.mnuSep4.Size = New System.Drawing.Size(156, 6)
        '
        'mnuSep
        '
        Me.mnuSep.Name = "mnuSep"
        Me.mnuSep.Size = New System.Drawing.Size(284, 6)
        '
        'mnuUseOriginalTitle
        '
        Me.mnuUseOriginalTitle.Name = "mnuUseOriginalTitle"
        Me.mnuUseOriginalTitle.Size = New System.Drawing.Size(287, 22)
        Me.mnuUseOriginalTitle.Text = "Use Original Title"
        '
        'mnuUseCustomTitle
        '
        Me.mnuUseCustomTitle.Name = "mnuUseCustomTitle"
        Me.mnuUseCustomTitle.Size = New System.Drawing.Size(287, 22)
        Me.mnuUseCustomTitle.Text = "Use Custom Title"
        '
        'mnuAppendEdition
        '
        Me.mnuAppendEdition.Name = "mnuAppendEdition"
        Me.mnuAppendEdition.Size = New System.Drawing.Size(287, 22)
        Me.mnuAppendEdition.Text = "Append Edition"
        '
        'mnuUseTranslation
        '
        Me.mnuUseTranslation.Name = "mnuUseTranslation"
        Me.mnuUseTranslation.Size = New System.Drawing.Size(287, 22)
        Me.mnuUseTranslation.Text = "Use Translation"
        '
        'mnuNestBoxset
        '
        Me.mnuNestBoxset.Name = "mnuNestBoxset"
        Me.mnuNestBoxset.Size = New System.Drawing.Size(287, 22)
        Me.mnuNestBoxset.Text = "Nest Boxset"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(284, 6)
        '
        'mnuFindAppearances
        '
        Me.mnuFindAppearances.Name = "mnuFindAppearances"
        Me.mnuFindAppearances.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFindAppearances.Size = New System.Drawing.Size(287, 22)
        Me.mnuFindAppearances.Text = "&Find Appearances..."
        '
        'mnuSearchPersonAwards
        '
        Me.mnuSearchPersonAwards.Name = "mnuSearchPersonAwards"
        Me.mnuSearchPersonAwards.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuSearchPersonAwards.Size = New System.Drawing.Size(287, 22)
        Me.mnuSearchPersonAwards.Text = "Search awards for person..."
        '
        'mnuGotoProfile
        '
        Me.mnuGotoProfile.Name = "mnuGotoProfile"
        Me.mnuGotoProfile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuGotoProfile.Size = New System.Drawing.Size(287, 22)
        Me.mnuGotoProfile.Text = "&Goto Profile..."
        '
        'mnuSelectRandomProfile
        '
        Me.mnuSelectRandomProfile.Name = "mnuSelectRandomProfile"
        Me.mnuSelectRandomProfile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuSelectRandomProfile.Size = New System.Drawing.Size(287, 22)
        Me.mnuSelectRandomProfile.Text = "Select Random Profile/Episode"
        '
        'mnuSplit7
        '
        Me.mnuSplit7.Name = "mnuSplit7"
        Me.mnuSplit7.Size = New System.Drawing.Size(284, 6)
        '
        'mnuFlagProfile
        '
        Me.mnuFlagProfile.Name = "mnuFlagProfile"
        Me.mnuFlagProfile.ShortcutKeyDisplayString = "Space"
        Me.mnuFlagProfile.Size = New System.Drawing.Size(287, 22)
        Me.mnuFlagProfile.Text = "Flag Profile"
        '
        'mnuFlagAllProfiles
        '
        Me.mnuFlagAllProfiles.Name = "mnuFlagAllProfiles"
        Me.mnuFlagAllProfiles.Size = New System.Drawing.Size(287, 22)
        Me.mnuFlagAllProfiles.Text = "Flag All Profiles"
        '
        'mnuUnflagAllProfiles
        '
        Me.mnuUnflagAllProfiles.Name = "mnuUnflagAllProfiles"
        Me.mnuUnflagAllProfiles.Size = New System.Drawing.Size(287, 22)
        Me.mnuUnflagAllProfiles.Text = "Unflag All Profiles"
        '
        'mnuSplit6
        '
        Me.mnuSplit6.Name = "mnuSplit6"
        Me.mnuSplit6.Size = New System.Drawing.Size(284, 6)
        '
        'mnuShowLoanDue
        '
        Me.mnuShowLoanDue.Name = "mnuShowLoanDue"
        Me.mnuShowLoanDue.Size = New System.Drawing.Size(287, 22)
        Me.mnuShowLoanDue.Text = "Show Loan Due"
        '
        'mnuFilterProfiles
        '
        Me.mnuFilterProfiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFilterByTags, Me.mnuFilterEpisodes, Me.mnuRemoveFilteredList, Me.mnuSepaFilter})
        Me.mnuFilterProfiles.Name = "mnuFilterProfiles"
        Me.mnuFilterProfiles.Size = New System.Drawing.Size(287, 22)
        Me.mnuFilterProfiles.Text = "Filtered List"
        '
        'mnuFilterByTags
        '
        Me.mnuFilterByTags.Name = "mnuFilterByTags"
        Me.mnuFilterByTags.Size = New System.Drawing.Size(201, 22)
        Me.mnuFilterByTags.Text = "Filter by Tags..."
        '
        'mnuFilterEpisodes
        '
        Me.mnuFilterEpisodes.Name = "mnuFilterEpisodes"
        Me.mnuFilterEpisodes.Size = New System.Drawing.Size(201, 22)
        Me.mnuFilterEpisodes.Text = "Filter Episodes by Tags..."
        '
        'mnuRemoveFilteredList
        '
        Me.mnuRemoveFilteredList.Name = "mnuRemoveFilteredList"
        Me.mnuRemoveFilteredList.Size = New System.Drawing.Size(201, 22)
        Me.mnuRemoveFilteredList.Text = "Remove Filtered List"
        '
        'mnuSepaFilter
        '
        Me.mnuSepaFilter.Name = "mnuSepaFilter"
        Me.mnuSepaFilter.Size = New System.Drawing.Size(198, 6)
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditAwards, Me.mnuEditSkins, Me.mnuEditCrosslinks, Me.mnuEditTranslation, Me.sepEdit1, Me.mnuEditProfile, Me.mnuEditEpisode, Me.mnuEditFlagged, Me.sepEdit2, Me.mnuEditCrewMapping, Me.mnuEditUsers, Me.mnuEditRetailers, Me.mnuEditCurrencies, Me.mnuEditExchangeRates})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditAwards
        '
        Me.mnuEditAwards.Name = "mnuEditAwards"
        Me.mnuEditAwards.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditAwards.Text = "&Awards..."
        '
        'mnuEditSkins
        '
        Me.mnuEditSkins.Name = "mnuEditSkins"
        Me.mnuEditSkins.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditSkins.Text = "&Skins..."
        '
        'mnuEditCrosslinks
        '
        Me.mnuEditCrosslinks.Name = "mnuEditCrosslinks"
        Me.mnuEditCrosslinks.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditCrosslinks.Text = "Crosslinks..."
        '
        'mnuEditTranslation
        '
        Me.mnuEditTranslation.Name = "mnuEditTranslation"
        Me.mnuEditTranslation.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditTranslation.Text = "&Translation..."
        '
        'sepEdit1
        '
        Me.sepEdit1.Name = "sepEdit1"
        Me.sepEdit1.Size = New System.Drawing.Size(161, 6)
        '
        'mnuEditProfile
        '
        Me.mnuEditProfile.Name = "mnuEditProfile"
        Me.mnuEditProfile.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditProfile.Text = "Profile..."
        '
        'mnuEditEpisode
        '
        Me.mnuEditEpisode.Name = "mnuEditEpisode"
        Me.mnuEditEpisode.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditEpisode.Text = "Episode..."
        '
        'mnuEditFlagged
        '
        Me.mnuEditFlagged.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditFlaggedCollectionType, Me.mnuEditFlaggedLocks, Me.mnuUnlockFlaggedProfiles, Me.mnuRemoveFlaggedProfiles})
        Me.mnuEditFlagged.Name = "mnuEditFlagged"
        Me.mnuEditFlagged.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditFlagged.Text = "Flagged"
        '
        'mnuEditFlaggedCollectionType
        '
        Me.mnuEditFlaggedCollectionType.Name = "mnuEditFlaggedCollectionType"
        Me.mnuEditFlaggedCollectionType.Size = New System.Drawing.Size(205, 22)
        Me.mnuEditFlaggedCollectionType.Text = "Collection Type..."
        '
        'mnuEditFlaggedLocks
        '
        Me.mnuEditFlaggedLocks.Name = "mnuEditFlaggedLocks"
        Me.mnuEditFlaggedLocks.Size = New System.Drawing.Size(205, 22)
        Me.mnuEditFlaggedLocks.Text = "Lock..."
        '
        'mnuUnlockFlaggedProfiles
        '
        Me.mnuUnlockFlaggedProfiles.Name = "mnuUnlockFlaggedProfiles"
        Me.mnuUnlockFlaggedProfiles.Size = New System.Drawing.Size(205, 22)
        Me.mnuUnlockFlaggedProfiles.Text = "Unlock..."
        '
        'mnuRemoveFlaggedProfiles
        '
        Me.mnuRemoveFlaggedProfiles.Name = "mnuRemoveFlaggedProfiles"
        Me.mnuRemoveFlaggedProfiles.Size = New System.Drawing.Size(205, 22)
        Me.mnuRemoveFlaggedProfiles.Text = "Remove From Collection"
        '
        'sepEdit2
        '
        Me.sepEdit2.Name = "sepEdit2"
        Me.sepEdit2.Size = New System.Drawing.Size(161, 6)
        '
        'mnuEditCrewMapping
        '
        Me.mnuEditCrewMapping.Name = "mnuEditCrewMapping"
        Me.mnuEditCrewMapping.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditCrewMapping.Text = "Crew Mapping..."
        '
        'mnuEditUsers
        '
        Me.mnuEditUsers.Name = "mnuEditUsers"
        Me.mnuEditUsers.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditUsers.Text = "Users..."
        '
        'mnuEditRetailers
        '
        Me.mnuEditRetailers.Name = "mnuEditRetailers"
        Me.mnuEditRetailers.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditRetailers.Text = "Retailers..."
        '
        'mnuEditCurrencies
        '
        Me.mnuEditCurrencies.Name = "mnuEditCurrencies"
        Me.mnuEditCurrencies.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditCurrencies.Text = "Currencies..."
        '
        'mnuEditExchangeRates
        '
        Me.mnuEditExchangeRates.Name = "mnuEditExchangeRates"
        Me.mnuEditExchangeRates.Size = New System.Drawing.Size(164, 22)
        Me.mnuEditExchangeRates.Text = "Exchange Rates..."
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearchIMDBByTitle, Me.mnuManageHeadshots, Me.mnuCreateLastWatchedPic, Me.mnuCreateLastPurchasesPic, Me.mnuRemoveUnneededBirthYears, Me.sepTools2, Me.mnuSQLQueries, Me.mnuScripting, Me.mnuCharts, Me.sepTools1, Me.mnuSettings})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(47, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'mnuSearchIMDBByTitle
        '
        Me.mnuSearchIMDBByTitle.Name = "mnuSearchIMDBByTitle"
        Me.mnuSearchIMDBByTitle.Size = New System.Drawing.Size(273, 22)
        Me.mnuSearchIMDBByTitle.Text = "Search IMDB via title"
        '
        'mnuManageHeadshots
        '
        Me.mnuManageHeadshots.Name = "mnuManageHeadshots"
        Me.mnuManageHeadshots.Size = New System.Drawing.Size(273, 22)
        Me.mnuManageHeadshots.Text = "Manage Headshots..."
        '
        'mnuCreateLastWatchedPic
        '
        Me.mnuCreateLastWatchedPic.Name = "mnuCreateLastWatchedPic"
        Me.mnuCreateLastWatchedPic.Size = New System.Drawing.Size(273, 22)
        Me.mnuCreateLastWatchedPic.Text = "Create ""Last Watched"" picture strip..."
        '
        'mnuCreateLastPurchasesPic
        '
        Me.mnuCreateLastPurchasesPic.Name = "mnuCreateLastPurchasesPic"
        Me.mnuCreateLastPurchasesPic.Size = New System.Drawing.Size(273, 22)
        Me.mnuCreateLastPurchasesPic.Text = "Create ""Last Purchases"" picture strip..."
        '
        'mnuRemoveUnneededBirthYears
        '
        Me.mnuRemoveUnneededBirthYears.Name = "mnuRemoveUnneededBirthYears"
        Me.mnuRemoveUnneededBirthYears.Size = New System.Drawing.Size(273, 22)
        Me.mnuRemoveUnneededBirthYears.Text = "Remove unneeded birthyears..."
        '
        'sepTools2
        '
        Me.sepTools2.Name = "sepTools2"
        Me.sepTools2.Size = New System.Drawing.Size(270, 6)
        '
        'mnuSQLQueries
        '
        Me.mnuSQLQueries.Name = "mnuSQLQueries"
        Me.mnuSQLQueries.Size = New System.Drawing.Size(273, 22)
        Me.mnuSQLQueries.Text = "SQL &Queries..."
        '
        'mnuScripting
        '
        Me.mnuScripting.Name = "mnuScripting"
        Me.mnuScripting.Size = New System.Drawing.Size(273, 22)
        Me.mnuScripting.Text = "Scripting..."
        '
        'mnuCharts
        '
        Me.mnuCharts.Name = "mnuCharts"
        Me.mnuCharts.Size = New System.Drawing.Size(273, 22)
        Me.mnuCharts.Text = "&Charts..."
        '
        'sepTools1
        '
        Me.sepTools1.Name = "sepTools1"
        Me.sepTools1.Size = New System.Drawing.Size(270, 6)
        '
        'mnuSettings
        '
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.Size = New System.Drawing.Size(273, 22)
        Me.mnuSettings.Text = "&Settings..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(107, 22)
        Me.mnuAbout.Text = "About"
        '
        'statusStripMain
        '
        Me.statusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.progressStatusBar, Me.lblDatabaseName, Me.statusAndroidListener})
        Me.statusStripMain.Location = New System.Drawing.Point(0, 628)
        Me.statusStripMain.Name = "statusStripMain"
        Me.statusStripMain.Size = New System.Drawing.Size(1037, 22)
        Me.statusStripMain.TabIndex = 5
        '
        'progressStatusBar
        '
        Me.progressStatusBar.Name = "progressStatusBar"
        Me.progressStatusBar.Size = New System.Drawing.Size(150, 16)
        '
        'lblDatabaseName
        '
        Me.lblDatabaseName.Name = "lblDatabaseName"
        Me.lblDatabaseName.Size = New System.Drawing.Size(103, 17)
        Me.lblDatabaseName.Text = "<database name>"
        '
        'statusAndroidListener
        '
        Me.statusAndroidListener.Name = "statusAndroidListener"
        Me.statusAndroidListener.Size = New System.Drawing.Size(0, 17)
        '
        'contextListProfile
        '
        Me.contextListProfile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuEditProfile, Me.cmnuEditIMDbLink, Me.cmnuEditLink, Me.cmnuEditAdditionalInfo, Me.cmnuLocksProfile, Me.sepContextProfile1, Me.cmnuSortByCollectionNumber, Me.cmnuSortByProductionYear, Me.cmnuSortByReleaseDate, Me.cmnuSortByPurchaseDate, Me.cmnuSortByLastWatchedDate, Me.sepContextProfile2, Me.cmnuAddEventProfile, Me.cmnuAssignEpisodes, Me.cmnuAddProfile, Me.cmnuRemoveProfile, Me.cmnuChildProfiles, Me.cmnuGotoParent})
        Me.contextListProfile.Name = "contextListProfile"
        Me.contextListProfile.Size = New System.Drawing.Size(216, 368)
        '
        'cmnuEditProfile
        '
        Me.cmnuEditProfile.Name = "cmnuEditProfile"
        Me.cmnuEditProfile.Size = New System.Drawing.Size(215, 22)
        Me.cmnuEditProfile.Text = "Edit Profile..."
        '
        'cmnuEditIMDbLink
        '
        Me.cmnuEditIMDbLink.Name = "cmnuEditIMDbLink"
        Me.cmnuEditIMDbLink.Size = New System.Drawing.Size(215, 22)
        Me.cmnuEditIMDbLink.Text = "Edit IMDb Link..."
        '
        'cmnuEditLink
        '
        Me.cmnuEditLink.Name = "cmnuEditLink"
        Me.cmnuEditLink.Size = New System.Drawing.Size(215, 22)
        Me.cmnuEditLink.Text = "Edit Link..."
        '
        'cmnuEditAdditionalInfo
        '
        Me.cmnuEditAdditionalInfo.Name = "cmnuEditAdditionalInfo"
        Me.cmnuEditAdditionalInfo.Size = New System.Drawing.Size(215, 22)
        Me.cmnuEditAdditionalInfo.Text = "Edit Additional Info..."
        '
        'cmnuLocksProfile
        '
        Me.cmnuLocksProfile.Name = "cmnuLocksProfile"
        Me.cmnuLocksProfile.Size = New System.Drawing.Size(215, 22)
        Me.cmnuLocksProfile.Text = "Locks"
        '
        'sepContextProfile1
        '
        Me.sepContextProfile1.Name = "sepContextProfile1"
        Me.sepContextProfile1.Size = New System.Drawing.Size(212, 6)
        '
        'cmnuSortByCollectionNumber
        '
        Me.cmnuSortByCollectionNumber.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSortByCollectionNumberAscending, Me.cmnuSortByCollectionNumberDescending})
        Me.cmnuSortByCollectionNumber.Name = "cmnuSortByCollectionNumber"
        Me.cmnuSortByCollectionNumber.Size = New System.Drawing.Size(215, 22)
        Me.cmnuSortByCollectionNumber.Text = "Sort by Collection Number"
        '
        'cmnuSortByCollectionNumberAscending
        '
        Me.cmnuSortByCollectionNumberAscending.Name = "cmnuSortByCollectionNumberAscending"
        Me.cmnuSortByCollectionNumberAscending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByCollectionNumberAscending.Text = "Ascending"
        '
        'cmnuSortByCollectionNumberDescending
        '
        Me.cmnuSortByCollectionNumberDescending.Name = "cmnuSortByCollectionNumberDescending"
        Me.cmnuSortByCollectionNumberDescending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByCollectionNumberDescending.Text = "Descending"
        '
        'cmnuSortByProductionYear
        '
        Me.cmnuSortByProductionYear.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSortByProductionYearAscending, Me.cmnuSortByProductionYearDescending})
        Me.cmnuSortByProductionYear.Name = "cmnuSortByProductionYear"
        Me.cmnuSortByProductionYear.Size = New System.Drawing.Size(215, 22)
        Me.cmnuSortByProductionYear.Text = "Sort by Production Year"
        '
        'cmnuSortByProductionYearAscending
        '
        Me.cmnuSortByProductionYearAscending.Name = "cmnuSortByProductionYearAscending"
        Me.cmnuSortByProductionYearAscending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByProductionYearAscending.Text = "Ascending"
        '
        'cmnuSortByProductionYearDescending
        '
        Me.cmnuSortByProductionYearDescending.Name = "cmnuSortByProductionYearDescending"
        Me.cmnuSortByProductionYearDescending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByProductionYearDescending.Text = "Descending"
        '
        'cmnuSortByReleaseDate
        '
        Me.cmnuSortByReleaseDate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSortByReleaseDateAscending, Me.cmnuSortByReleaseDateDescending})
        Me.cmnuSortByReleaseDate.Name = "cmnuSortByReleaseDate"
        Me.cmnuSortByReleaseDate.Size = New System.Drawing.Size(215, 22)
        Me.cmnuSortByReleaseDate.Text = "Sort by Release Date"
        '
        'cmnuSortByReleaseDateAscending
        '
        Me.cmnuSortByReleaseDateAscending.Name = "cmnuSortByReleaseDateAscending"
        Me.cmnuSortByReleaseDateAscending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByReleaseDateAscending.Text = "Ascending"
        '
        'cmnuSortByReleaseDateDescending
        '
        Me.cmnuSortByReleaseDateDescending.Name = "cmnuSortByReleaseDateDescending"
        Me.cmnuSortByReleaseDateDescending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByReleaseDateDescending.Text = "Descending"
        '
        'cmnuSortByPurchaseDate
        '
        Me.cmnuSortByPurchaseDate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSortByPurchaseDateAscending, Me.cmnuSortByPurchaseDateDescending})
        Me.cmnuSortByPurchaseDate.Name = "cmnuSortByPurchaseDate"
        Me.cmnuSortByPurchaseDate.Size = New System.Drawing.Size(215, 22)
        Me.cmnuSortByPurchaseDate.Text = "Sort by Purchase Date"
        '
        'cmnuSortByPurchaseDateAscending
        '
        Me.cmnuSortByPurchaseDateAscending.Name = "cmnuSortByPurchaseDateAscending"
        Me.cmnuSortByPurchaseDateAscending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByPurchaseDateAscending.Text = "Ascending"
        '
        'cmnuSortByPurchaseDateDescending
        '
        Me.cmnuSortByPurchaseDateDescending.Name = "cmnuSortByPurchaseDateDescending"
        Me.cmnuSortByPurchaseDateDescending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByPurchaseDateDescending.Text = "Descending"
        '
        'cmnuSortByLastWatchedDate
        '
        Me.cmnuSortByLastWatchedDate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuSortByLastWatchedDateAscending, Me.cmnuSortByLastWatchedDateDescending})
        Me.cmnuSortByLastWatchedDate.Name = "cmnuSortByLastWatchedDate"
        Me.cmnuSortByLastWatchedDate.Size = New System.Drawing.Size(215, 22)
        Me.cmnuSortByLastWatchedDate.Text = "Sort by Last Watched Date"
        '
        'cmnuSortByLastWatchedDateAscending
        '
        Me.cmnuSortByLastWatchedDateAscending.Name = "cmnuSortByLastWatchedDateAscending"
        Me.cmnuSortByLastWatchedDateAscending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByLastWatchedDateAscending.Text = "Ascending"
        '
        'cmnuSortByLastWatchedDateDescending
        '
        Me.cmnuSortByLastWatchedDateDescending.Name = "cmnuSortByLastWatchedDateDescending"
        Me.cmnuSortByLastWatchedDateDescending.Size = New System.Drawing.Size(136, 22)
        Me.cmnuSortByLastWatchedDateDescending.Text = "Descending"
        '
        'sepContextProfile2
        '
        Me.sepContextProfile2.Name = "sepContextProfile2"
        Me.sepContextProfile2.Size = New System.Drawing.Size(212, 6)
        '
        'cmnuAddEventProfile
        '
        Me.cmnuAddEventProfile.Name = "cmnuAddEventProfile"
        Me.cmnuAddEventProfile.Size = New System.Drawing.Size(215, 22)
        Me.cmnuAddEventProfile.Text = "Add Event..."
        '
        'cmnuAssignEpisodes
        '
        Me.cmnuAssignEpisodes.Name = "cmnuAssignEpisodes"
        Me.cmnuAssignEpisodes.Size = New System.Drawing.Size(215, 22)
        Me.cmnuAssignEpisodes.Text = "Assign Episodes..."
        '
        'cmnuAddProfile
        '
        Me.cmnuAddProfile.Name = "cmnuAddProfile"
        Me.cmnuAddProfile.Size = New System.Drawing.Size(215, 22)
        Me.cmnuAddProfile.Text = "Add Profile..."
        '
        'cmnuRemoveProfile
        '
        Me.cmnuRemoveProfile.Name = "cmnuRemoveProfile"
        Me.cmnuRemoveProfile.Size = New System.Drawing.Size(215, 22)
        Me.cmnuRemoveProfile.Text = "Remove Profile"
        '
        'cmnuChildProfiles
        '
        Me.cmnuChildProfiles.Name = "cmnuChildProfiles"
        Me.cmnuChildProfiles.Size = New System.Drawing.Size(215, 22)
        Me.cmnuChildProfiles.Text = "Child Profiles"
        '
        'cmnuGotoParent
        '
        Me.cmnuGotoParent.Name = "cmnuGotoParent"
        Me.cmnuGotoParent.Size = New System.Drawing.Size(215, 22)
        Me.cmnuGotoParent.Text = "Goto Parent"
        '
        'contextListTVShows
        '
        Me.contextListTVShows.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuEditTVShow, Me.cmnuAddTVShow, Me.cmnuExportTVShow, Me.cmnuRemoveTVSeries})
        Me.contextListTVShows.Name = "contextListTVShows"
        Me.contextListTVShows.Size = New System.Drawing.Size(168, 92)
        '
        'cmnuEditTVShow
        '
        Me.cmnuEditTVShow.Name = "cmnuEditTVShow"
        Me.cmnuEditTVShow.Size = New System.Drawing.Size(167, 22)
        Me.cmnuEditTVShow.Text = "Edit TV Series..."
        '
        'cmnuAddTVShow
        '
        Me.cmnuAddTVShow.Name = "cmnuAddTVShow"
        Me.cmnuAddTVShow.Size = New System.Drawing.Size(167, 22)
        Me.cmnuAddTVShow.Text = "Add TV Series..."
        '
        'cmnuExportTVShow
        '
        Me.cmnuExportTVShow.Name = "cmnuExportTVShow"
        Me.cmnuExportTVShow.Size = New System.Drawing.Size(167, 22)
        Me.cmnuExportTVShow.Text = "Export TV Series..."
        '
        'cmnuRemoveTVSeries
        '
        Me.cmnuRemoveTVSeries.Name = "cmnuRemoveTVSeries"
        Me.cmnuRemoveTVSeries.Size = New System.Drawing.Size(167, 22)
        Me.cmnuRemoveTVSeries.Text = "Remove TV Series"
        '
        'ThreadGallery
        '
        Me.ThreadGallery.WorkerReportsProgress = True
        Me.ThreadGallery.WorkerSupportsCancellation = True
        '
        'ClsCCVDiscsBindingSource
        '
        Me.ClsCCVDiscsBindingSource.DataSource = GetType(CCViewerDb.clsCCVDiscs)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1037, 650)
        Me.Controls.Add(Me.statusStripMain)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.menuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.menuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cinematic Collection Viewer"
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        Me.tabColList.ResumeLayout(False)
        Me.panelMovie.ResumeLayout(False)
        Me.splitProfile.Panel1.ResumeLayout(False)
        Me.splitProfile.Panel2.ResumeLayout(False)
        CType(Me.splitProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitProfile.ResumeLayout(False)
        Me.splitCovers.Panel1.ResumeLayout(False)
        Me.splitCovers.Panel2.ResumeLayout(False)
        CType(Me.splitCovers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitCovers.ResumeLayout(False)
        CType(Me.picFrontCover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextCover.ResumeLayout(False)
        Me.contextListEpisode.ResumeLayout(False)
        CType(Me.picBackCover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProfile.ResumeLayout(False)
        Me.tabGeneralCredits.ResumeLayout(False)
        Me.splitGeneralCredits.Panel1.ResumeLayout(False)
        Me.splitGeneralCredits.Panel1.PerformLayout()
        Me.splitGeneralCredits.Panel2.ResumeLayout(False)
        CType(Me.splitGeneralCredits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitGeneralCredits.ResumeLayout(False)
        Me.frameHeadshot.ResumeLayout(False)
        CType(Me.picHeadshot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextPicHeadshot.ResumeLayout(False)
        Me.frameLinks.ResumeLayout(False)
        Me.contextLinkLabel.ResumeLayout(False)
        Me.frameGeneralInfo.ResumeLayout(False)
        Me.splitCreditsMain.Panel1.ResumeLayout(False)
        Me.splitCreditsMain.Panel2.ResumeLayout(False)
        CType(Me.splitCreditsMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitCreditsMain.ResumeLayout(False)
        Me.splitCreditsLists.Panel1.ResumeLayout(False)
        Me.splitCreditsLists.Panel2.ResumeLayout(False)
        CType(Me.splitCreditsLists, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitCreditsLists.ResumeLayout(False)
        Me.contextListCast.ResumeLayout(False)
        Me.contextListCrew.ResumeLayout(False)
        Me.splitAwards.Panel1.ResumeLayout(False)
        Me.splitAwards.Panel2.ResumeLayout(False)
        Me.splitAwards.Panel2.PerformLayout()
        CType(Me.splitAwards, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitAwards.ResumeLayout(False)
        Me.contextListAppearences.ResumeLayout(False)
        Me.tabOverview.ResumeLayout(False)
        Me.tabOverview.PerformLayout()
        Me.tabGallery.ResumeLayout(False)
        Me.tabGallery.PerformLayout()
        CType(Me.sliderGallery, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSkins.ResumeLayout(False)
        Me.tabPersonal.ResumeLayout(False)
        Me.splitPersonal.Panel1.ResumeLayout(False)
        Me.splitPersonal.Panel2.ResumeLayout(False)
        CType(Me.splitPersonal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPersonal.ResumeLayout(False)
        Me.frameTags.ResumeLayout(False)
        Me.contextTreeTags.ResumeLayout(False)
        Me.splitDiscs.Panel1.ResumeLayout(False)
        Me.splitDiscs.Panel2.ResumeLayout(False)
        Me.splitDiscs.Panel2.PerformLayout()
        CType(Me.splitDiscs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDiscs.ResumeLayout(False)
        Me.frameDiscs.ResumeLayout(False)
        CType(Me.gridDiscs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextListEvents.ResumeLayout(False)
        CType(Me.ClsCCVEventsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameReview.ResumeLayout(False)
        Me.frameReview.PerformLayout()
        Me.panelWebSkin.ResumeLayout(False)
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.statusStripMain.ResumeLayout(False)
        Me.statusStripMain.PerformLayout()
        Me.contextListProfile.ResumeLayout(False)
        Me.contextListTVShows.ResumeLayout(False)
        CType(Me.ClsCCVDiscsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tabColList As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents panelMovie As System.Windows.Forms.Panel
    Friend WithEvents splitProfile As System.Windows.Forms.SplitContainer
    Friend WithEvents tabProfile As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneralCredits As System.Windows.Forms.TabPage
    Friend WithEvents splitCreditsMain As System.Windows.Forms.SplitContainer
    Friend WithEvents splitCreditsLists As System.Windows.Forms.SplitContainer
    Friend WithEvents panelWebSkin As System.Windows.Forms.Panel
    Friend WithEvents webSkin As System.Windows.Forms.WebBrowser
    Friend WithEvents listCrew As System.Windows.Forms.ListView
    Friend WithEvents clnCrewName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnCrewRole As System.Windows.Forms.ColumnHeader
    Friend WithEvents splitCovers As System.Windows.Forms.SplitContainer
    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitAwards As System.Windows.Forms.SplitContainer
    Friend WithEvents listAppearances As System.Windows.Forms.ListView
    Friend WithEvents treeAwards As System.Windows.Forms.TreeView
    Friend WithEvents labelAwards As System.Windows.Forms.Label
    Friend WithEvents mnuNewDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statusStripMain As System.Windows.Forms.StatusStrip
    Friend WithEvents progressStatusBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panelLinks As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents frameGeneralInfo As System.Windows.Forms.GroupBox
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportTables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportProfiler3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextListProfile As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuEditProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUseOriginalTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUseCustomTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDatabaseName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents listEpisodes As System.Windows.Forms.ListView
    Friend WithEvents clnEpisodeNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnEpisodeTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditSkins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picFrontCover As System.Windows.Forms.PictureBox
    Friend WithEvents picBackCover As System.Windows.Forms.PictureBox
    Friend WithEvents mnuSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSQLQueries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCharts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUseTranslation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditTranslation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportTranslation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTranslation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportTVCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportHTMLCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imagesListCollection As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFindAppearances As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGotoProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportAwards As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuExportProfiler3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportViewerCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportTVCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateTVSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateAwards As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportDatabaseTables As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAwards As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportSQLQueries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportSQLQueries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateSQLQueries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAliases As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportAliases As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateAliases As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateTranslation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextListCast As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuEditCast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextListCrew As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuEditCrew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateSkins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportAdditionalInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyCastToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyCrewToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPasteCrewFromClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPasteCastFromClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextListAppearences As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuCopyAppearencesToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNestBoxset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRetailers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCurrencies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppendEdition As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitGeneralCredits As System.Windows.Forms.SplitContainer
    Friend WithEvents frameLinks As System.Windows.Forms.GroupBox
    Friend WithEvents picHeadshot As System.Windows.Forms.PictureBox
    Friend WithEvents mnuSearchIMDBByTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompactDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveUnneededBirthYears As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabOverview As System.Windows.Forms.TabPage
    Friend WithEvents lblOverview As System.Windows.Forms.Label
    Friend WithEvents webOverview As System.Windows.Forms.WebBrowser
    Friend WithEvents webEastereggs As System.Windows.Forms.WebBrowser
    Friend WithEvents lblEastereggs As System.Windows.Forms.Label
    Friend WithEvents webNotes As System.Windows.Forms.WebBrowser
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents tabSkins As System.Windows.Forms.TabPage
    Friend WithEvents layoutSkins As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents listSkins As System.Windows.Forms.ListView
    Friend WithEvents cmnuEditIMDbLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblGenres As System.Windows.Forms.Label
    Friend WithEvents lblFeatures As System.Windows.Forms.Label
    Friend WithEvents lblSubtitles As System.Windows.Forms.Label
    Friend WithEvents lblSubtitleValues As System.Windows.Forms.Label
    Friend WithEvents lblFeatureValues As System.Windows.Forms.Label
    Friend WithEvents lblGenreValues As System.Windows.Forms.Label
    Friend WithEvents lblAudioTrackValues As System.Windows.Forms.Label
    Friend WithEvents lblAudioTracks As System.Windows.Forms.Label

    Friend WithEvents lblVideoFormatValues As System.Windows.Forms.Label
    Friend WithEvents lblVideoFormats As System.Windows.Forms.Label
    Friend WithEvents frameHeadshot As System.Windows.Forms.GroupBox
    Friend WithEvents tabPersonal As System.Windows.Forms.TabPage
    Friend WithEvents treeTags As System.Windows.Forms.TreeView
    Friend WithEvents frameDiscs As System.Windows.Forms.GroupBox
    Friend WithEvents gridDiscs As System.Windows.Forms.DataGridView
    Friend WithEvents frameTags As System.Windows.Forms.GroupBox
    Friend WithEvents frameReview As System.Windows.Forms.GroupBox
    Friend WithEvents lblReviewFilm As System.Windows.Forms.Label
    Friend WithEvents revFilm As CCViewer.ColorBar
    Friend WithEvents lblReviewVideo As System.Windows.Forms.Label
    Friend WithEvents revVideo As CCViewer.ColorBar
    Friend WithEvents revExtras As CCViewer.ColorBar
    Friend WithEvents lblReviewExtras As System.Windows.Forms.Label
    Friend WithEvents revAudio As CCViewer.ColorBar
    Friend WithEvents lblReviewAudio As System.Windows.Forms.Label
    Friend WithEvents contextTreeTags As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuAddTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddChildTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScripting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAssignEpisodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditAdditionalInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateCharts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextListEpisode As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditIMDbLinkEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditLinkEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditAdditionalInfoEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCrewMapping As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextListTVShows As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuEditTVShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddTVShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents listCast As System.Windows.Forms.ListView
    Friend WithEvents clnCastName As System.Windows.Forms.ColumnHeader
    Friend WithEvents clnCastRole As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuEditAwards As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextCover As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuPasteCoverImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlagged As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlaggedCollectionType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditFlaggedLocks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportIMDBData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRemoveProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveFlaggedProfiles As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuComboSelectSkin As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents contextListEvents As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuAddEvent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRemoveEvent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddEventProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddEventEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilterProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemoveFilteredList As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuSepaFilter As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilterByTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextPicHeadshot As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuMakePrimaryHeadshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDownloadHeadshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRemoveEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowLoanDue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuLockEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditCommonNameCast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditCommonNameCrew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepContextProfile1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuSortByCollectionNumber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByCollectionNumberAscending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByCollectionNumberDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepContextProfile2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuSortByProductionYear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByProductionYearAscending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByProductionYearDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByReleaseDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByReleaseDateAscending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByReleaseDateDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByPurchaseDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByPurchaseDateAscending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByPurchaseDateDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByLastWatchedDate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByLastWatchedDateAscending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSortByLastWatchedDateDescending As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DescriptionADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DualLayeredADataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DiscIDADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DualLayeredBDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DiscIDBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SlotDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelBDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DualSidedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FlipperDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ClsCCVDiscsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ClsCCVEventsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents mnuEditCrosslinks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuSearchHeadshots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitPersonal As System.Windows.Forms.SplitContainer
    Friend WithEvents gridEvents As System.Windows.Forms.DataGridView
    Friend WithEvents TimestampDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CommentDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents splitDiscs As System.Windows.Forms.SplitContainer
    Friend WithEvents listInfoNames As System.Windows.Forms.ListView
    Friend WithEvents clnInfoName As System.Windows.Forms.ColumnHeader
    Friend WithEvents textInfoValue As System.Windows.Forms.TextBox
    Friend WithEvents cmnuLocksEpisode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepListEpisodes As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuLocksProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuLockCast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuLockCrew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlagProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectRandomProfile As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuUpdateScripts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepUpdate As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sepImport As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sepExport As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuCopyClipboardSeason As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyClipboardSeasonCast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyClipboardSeasonCrew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyClipboardEpisodeList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuManageHeadshots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportProfiler2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sepEdit1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sepEdit2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sepTools2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents sepTools1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmnuRemoveTVSeries As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuChildProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuGotoParent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEditHeadshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnlockFlaggedProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlagAllProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUnflagAllProfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPasteHeadshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRemoveTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPersonInfo As System.Windows.Forms.Label
    Friend WithEvents btSwitchProfileInfo As System.Windows.Forms.Button
    Friend WithEvents mnuImportMyMovies As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelGeneralInfo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmnuPastAppendCast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuPasteAppendCrew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents contextLinkLabel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmnuCopyLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAddLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilterEpisodes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSplit7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSplit6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditExchangeRates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExportExchangeRates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImportExchangeRates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUpdateExchangeRates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyClipboardSeasonCastRegulars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuCopyClipboardSeasonCrewRegulars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateLastWatchedPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateLastPurchasesPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuExportTVShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabGallery As System.Windows.Forms.TabPage
    Friend WithEvents btGalleryFolder As System.Windows.Forms.Button
    Friend WithEvents sliderGallery As System.Windows.Forms.TrackBar
    Friend WithEvents ThreadGallery As System.ComponentModel.BackgroundWorker
    Friend WithEvents panelGallery As System.Windows.Forms.Panel
    Friend WithEvents progressGallery As System.Windows.Forms.ProgressBar
    Friend WithEvents mnuTabs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewGallery As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewSkins As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewOverview As System.Windows.Forms.ToolStripMenuItem
End Class
