''' <summary>
''' One movie or boxset profile (table Profiles and its child tables). The child lists load from
''' CurrentDB on first use; setting one to Nothing drops it so the next read loads it again.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
Partial Public Class clsCCVProfile
    Inherits clsCCVMediaItem

    ''' <summary>
    ''' mParent holds the ProfileID of the boxset, and mParentLoaded says whether mParent can be
    ''' trusted. While mParentLoaded is False, the Parent getter queries BoxSet once. SaveTo writes
    ''' the BoxSet link only when mParentLoaded is True and mParent is not "".
    ''' </summary>
    Private mParent As String = ""
    Private mParentLoaded As Boolean = False
    ''' <summary>
    ''' Nothing in any of these list fields means "not loaded yet". The matching property loads the
    ''' list by ProfileID on first read. SaveTo skips a field that is still Nothing, so that table's
    ''' rows stay as they are.
    ''' </summary>
    Private mRegions As clsCCVRegions
    Private mSRPInfo As clsCCVSRPInfo
    Private mEpisodes As clsCCVEpisodes
    Private mDiscs As clsCCVDiscs
    Private mBoxsetChilds As clsCCVBoxset
    Private mLoanInfo As clsCCVLoanInfo
    Private mPurchaseInfo As clsCCVPurchaseInfo

    ''' <summary>A new, empty profile with a fresh ID; every list is empty, nothing loads.</summary>
    Public Sub New()
        ' Every list is created here, empty, instead of left Nothing. This keeps the getters from
        ' querying the database for an ID that has no rows yet, and makes SaveTo write each list.
        ' mParentLoaded is True so Parent gives "" without a BoxSet query.
        ProfileID = ModelNewID()
        mParentLoaded = True
        NewChildLists()
        mRegions = New clsCCVRegions
        mSRPInfo = New clsCCVSRPInfo
        mEpisodes = New clsCCVEpisodes
        mDiscs = New clsCCVDiscs
        mBoxsetChilds = New clsCCVBoxset
        mLoanInfo = New clsCCVLoanInfo
        mPurchaseInfo = New clsCCVPurchaseInfo
    End Sub

    ''' <summary>Loads the profile ProfileID from CurrentDB; IsInDatabase tells whether it was found.</summary>
    Public Sub New(ByVal ProfileID As String)
        ' ProfileID is set before the query so the object keeps the requested ID even when no row
        ' matches. In that case LoadFromRow is skipped, the other fields keep their defaults, and
        ' the child getters still load by this ID.
        Me.ProfileID = ProfileID
        Dim dt As DataTable = ModelQuery("SELECT * FROM Profiles WHERE ProfileID = ?", ProfileID)
        If dt.Rows.Count > 0 Then LoadFromRow(dt.Rows(0))
    End Sub

    ''' <summary>A profile from a row of Profiles; the parent is set by the caller.</summary>
    Friend Sub New(ByVal Row As DataRow, ByVal Parent As String)
        ' The caller already knows the boxset, which saves one BoxSet query per profile when many
        ' rows are turned into profiles.
        LoadFromRow(Row)
        mParent = Parent
        mParentLoaded = True
    End Sub

    ''' <summary>
    ''' Copies one Profiles row into the properties. Several column names differ from the property
    ''' names (Medium, Description, ColNo, ColType, ProdYear, Released, Runtime). The column set
    ''' must stay in step with the INSERT in SaveTo.
    ''' </summary>
    Private Sub LoadFromRow(ByVal row As DataRow)
        ProfileID = ModelStr(row, "ProfileID")
        MediaType = ModelStr(row, "Medium")
        Title = ModelStr(row, "Title")
        OriginalTitle = ModelStr(row, "OriginalTitle")
        SortTitle = ModelStr(row, "SortTitle")
        OriginalSortTitle = ModelStr(row, "OriginalSortTitle")
        CustomTitle = ModelStr(row, "CustomTitle")
        CustomSortTitle = ModelStr(row, "CustomSortTitle")
        Edition = ModelStr(row, "Description")
        CollectionNumber = ModelStr(row, "ColNo")
        CollectionType = ModelStr(row, "ColType")
        UPC = ModelStr(row, "UPC")
        ProfileTimestamp = ModelDate(row, "ProfileTimestamp")
        ' The rating columns go into the shared mRating object rather than into properties of this
        ' class. Locality, two lines below, also ends up in mRating through the Locality property.
        mRating.Rating = ModelStr(row, "Rating")
        mRating.RatingSystem = ModelStr(row, "RatingSystem")
        mRating.RatingDetails = ModelStr(row, "RatingDetails")
        ProductionYear = ModelInt(row, "ProdYear")
        ReleaseDate = ModelDate(row, "Released")
        RunningTime = ModelInt(row, "Runtime")
        CaseType = ModelStr(row, "CaseType")
        Overview = ModelStr(row, "Overview")
        Notes = ModelStr(row, "Notes")
        Eastereggs = ModelStr(row, "Eastereggs")
        LastEdited = ModelDate(row, "LastEdited")
        WishlistPriority = ModelInt(row, "WishListPriority")
        DataSource = ModelStr(row, "DataSource")
        Locality = ModelStr(row, "Locality")
        CountryOfOrigin = ModelStr(row, "CountryOfOrigin")
        MD5 = ModelStr(row, "MD5")
        CountAs = ModelInt(row, "CountAs")
        SlipCover = ModelBool(row, "SlipCover")
        ' The flag is set only after every column has been read.
        mIsInDatabase = True
    End Sub

#Region "Fields of the Profiles row"
    Public Property ProfileID As String = ""
    Public Property Title As String = ""
    Public Property OriginalTitle As String = ""
    Public Property CustomTitle As String = ""
    Public Property SortTitle As String = ""
    Public Property OriginalSortTitle As String = ""
    Public Property CustomSortTitle As String = ""
    ''' <summary>Column Description.</summary>
    Public Property Edition As String = ""
    Public Property UPC As String = ""
    ''' <summary>Column Medium; several media are joined by "/".</summary>
    Public Property MediaType As String = ""
    Public Property CollectionNumber As String = ""
    Public Property CollectionType As String = ""
    Public Property CountryOfOrigin As String = ""
    Public Property CaseType As String = ""
    Public Property DataSource As String = ""
    Public Property Overview As String = ""
    Public Property Eastereggs As String = ""
    Public Property Notes As String = ""
    Public Property MD5 As String = ""
    Public Property ProductionYear As Integer = 0
    Public Property RunningTime As Integer = 0
    ''' <summary>
    ''' A new profile counts as one item until CountAs is set or loaded.
    ''' </summary>
    Public Property CountAs As Integer = 1
    Public Property WishlistPriority As Integer = 0
    Public Property SlipCover As Boolean = False
    Public Property ReleaseDate As Date = ModelNoDate
    ''' <summary>
    ''' Both dates default to the moment the object is built. LoadFromRow overwrites them with the
    ''' stored values.
    ''' </summary>
    Public Property ProfileTimestamp As Date = Now
    Public Property LastEdited As Date = Now

    Public Property Locality() As String
        Get
            ' Locality lives in mRating so that the rating object's GetRatingSystems works with
            ' the profile's locality.
            Return mRating.Locality
        End Get
        Set(ByVal value As String)
            mRating.Locality = value
        End Set
    End Property

    Public ReadOnly Property MediaTypes() As List(Of String)
        Get
            ' Empty parts are dropped but nothing is trimmed. "DVD//Blu-ray" gives {"DVD",
            ' "Blu-ray"}, while "DVD / BD" gives {"DVD ", " BD"}. "" gives an empty list. Each
            ' call builds a new list, so editing it does not change MediaType.
            Return New List(Of String)(MediaType.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries))
        End Get
    End Property

    Public ReadOnly Property CountriesOfOrigin() As List(Of String)
        Get
            Dim lstCountries As New List(Of String)
            ' Splits on both "/" and "|", then trims and drops blanks. "Germany| France/" gives
            ' {"Germany", "France"}.
            For Each strCountry As String In CountryOfOrigin.Split("/"c, "|"c)
                If strCountry.Trim <> "" Then lstCountries.Add(strCountry.Trim)
            Next
            Return lstCountries
        End Get
    End Property
#End Region

#Region "Boxset"
    ''' <summary>ProfileID of the boxset holding this profile; "" for none (Nothing is stored as "").</summary>
    Public Property Parent() As String
        Get
            If Not mParentLoaded Then
                ' An empty result still sets mParentLoaded, so a profile outside any boxset is
                ' queried only once. The cached value is not refreshed if ProfileID changes later.
                Dim dt As DataTable = ModelQuery("SELECT BoxSetID FROM BoxSet WHERE ChildID = ?", ProfileID)
                mParent = If(dt.Rows.Count > 0, ModelStr(dt.Rows(0), "BoxSetID"), "")
                mParentLoaded = True
            End If
            Return mParent
        End Get
        Set(ByVal value As String)
            mParent = If(value, "")
            mParentLoaded = True
        End Set
    End Property

    ''' <summary>Profiles of this boxset (table BoxSet); taken from the cached GetProfiles where present.</summary>
    Public ReadOnly Property BoxsetChilds() As clsCCVBoxset
        Get
            ' The list is loaded once and cached. Edits made to the returned object are what
            ' SaveTo writes to BoxSet.
            If mBoxsetChilds Is Nothing Then mBoxsetChilds = clsCCVBoxset.Load(ProfileID)
            Return mBoxsetChilds
        End Get
    End Property
#End Region

#Region "Child lists (loaded on first use)"
    Public ReadOnly Property Regions() As clsCCVRegions
        Get
            ' This getter and the ones below follow the same pattern. The returned object is the
            ' cached one, so changes to it are what SaveTo saves.
            If mRegions Is Nothing Then mRegions = clsCCVRegions.Load(ProfileID)
            Return mRegions
        End Get
    End Property

    Public ReadOnly Property SRPInfo() As clsCCVSRPInfo
        Get
            If mSRPInfo Is Nothing Then mSRPInfo = clsCCVSRPInfo.Load(ProfileID)
            Return mSRPInfo
        End Get
    End Property

    ''' <summary>Episodes assigned to this profile (table Profile2Episodes).</summary>
    Public ReadOnly Property Episodes() As clsCCVEpisodes
        Get
            If mEpisodes Is Nothing Then mEpisodes = clsCCVEpisodes.LoadAssigned(ProfileID)
            Return mEpisodes
        End Get
    End Property

    Public Property Discs() As clsCCVDiscs
        Get
            If mDiscs Is Nothing Then mDiscs = clsCCVDiscs.Load(ProfileID)
            Return mDiscs
        End Get
        Set(ByVal value As clsCCVDiscs)
            ' Setting Nothing drops the list: the next read reloads it, and SaveTo leaves the
            ' Discs rows alone. Setting a list makes that list what SaveTo writes.
            mDiscs = value
        End Set
    End Property

    ''' <summary>Awards whose movie title (the original title, else the title) and year match this profile.</summary>
    Public ReadOnly Property Awards() As clsCCVAwards
        Get
            ' Awards are not cached: every read runs a new lookup. With no database, or a closed
            ' one, the result is an empty collection instead of a failure.
            If CurrentDB Is Nothing OrElse Not CurrentDB.IsDBOpen Then Return New clsCCVAwards
            Return CurrentDB.GetMovieAwards(If(OriginalTitle <> "", OriginalTitle, Title), ProductionYear)
        End Get
    End Property

    Public Property LoanInfo() As clsCCVLoanInfo
        Get
            If mLoanInfo Is Nothing Then mLoanInfo = clsCCVLoanInfo.Load(ProfileID)
            Return mLoanInfo
        End Get
        Set(ByVal value As clsCCVLoanInfo)
            ' Behaves like the Discs setter: Nothing means reload on the next read and skip on
            ' save.
            mLoanInfo = value
        End Set
    End Property

    Public ReadOnly Property PurchaseInfo() As clsCCVPurchaseInfo
        Get
            If mPurchaseInfo Is Nothing Then mPurchaseInfo = clsCCVPurchaseInfo.Load(ProfileID)
            Return mPurchaseInfo
        End Get
    End Property
#End Region

    ''' <summary>True for an 8, 12 (UPC) or 13 (EAN) digit code whose check digit fits; blanks and dashes are ignored.</summary>
    Public Function CheckUPC(ByVal UPC As String) As Boolean
        ' The check applies to the argument, not to this profile's UPC property. For
        ' "0-36000-29145-2", dashes and blanks are removed, leaving 12 digits.
        Dim strDigits As String = UPC.Replace(" ", "").Replace("-", "")
        If strDigits.Length <> 8 And strDigits.Length <> 12 And strDigits.Length <> 13 Then Return False
        For Each ch As Char In strDigits
            If Not Char.IsDigit(ch) Then Return False
        Next
        Dim intSum As Integer = 0
        ' Weights 3,1,3,… run leftward from the digit next to the check digit, so one rule fits 8,
        ' 12 and 13 digits. For 036000291452: 5·3+4+1·3+9+2·3+0+0+0+6·3+3+0·3 = 58.
        For i As Integer = 0 To strDigits.Length - 2
            Dim intDigit As Integer = AscW(strDigits(strDigits.Length - 2 - i)) - AscW("0"c)
            intSum += intDigit * If(i Mod 2 = 0, 3, 1)
        Next
        ' Mod binds tighter than minus, so this is (10 − 58 Mod 10) Mod 10 = 2, which equals the
        ' final digit 2. The outer Mod turns a sum ending in 0 into check digit 0 rather than 10.
        Return (10 - intSum Mod 10) Mod 10 = AscW(strDigits(strDigits.Length - 1)) - AscW("0"c)
    End Function

    Protected Overrides Function GetItemID() As String
        ' The profile's key for the base class is its ProfileID.
        Return ProfileID
    End Function

    Protected Overrides Function IsEpisode() As Boolean
        Return False
    End Function

    Public Sub Save()
        ' Goes through CurrentDB rather than calling SaveTo directly, so CurrentDB must be set
        ' before Save is called.
        CurrentDB.SaveToDB(Me)
    End Sub

    ''' <summary>Loads every child list, so later reads need no database access.</summary>
    Friend Sub LoadAll()
        ' Each assignment reads a property only so that it loads and caches its list; oLoad itself
        ' is never used. Reading Parent fills the parent cache too. Awards is absent because it is
        ' never cached.
        Dim oLoad As Object
        oLoad = Regions : oLoad = Locks : oLoad = Features : oLoad = Genres : oLoad = Subtitles : oLoad = Studios
        oLoad = SRPInfo : oLoad = Cast : oLoad = Crew : oLoad = Episodes : oLoad = AudioTracks : oLoad = VideoFormat
        oLoad = Discs : oLoad = BoxsetChilds : oLoad = AdditionalInfos : oLoad = MetaInfos : oLoad = Events
        oLoad = LoanInfo : oLoad = PurchaseInfo : oLoad = Review : oLoad = Tags : oLoad = Parent
    End Sub

    ''' <summary>Drops an episode that was removed from the database from the assigned list.</summary>
    Friend Sub ForgetEpisode(ByVal EpisodeID As String)
        ' Acts only on a loaded list; an unloaded one picks up the current database state on its
        ' next read. Every entry with this EpisodeID is removed, duplicates included.
        If mEpisodes IsNot Nothing Then mEpisodes.RemoveAll(Function(e As clsCCVEpisode) e.EpisodeID = EpisodeID)
    End Sub

    ''' <summary>
    ''' Writes the Profiles row and every child list that is loaded; a list never read is left as
    ''' it is in the database.
    ''' </summary>
    Friend Sub SaveTo(ByVal DB As clsCCVDB)
        ' The row is deleted and inserted again rather than updated, so the same code serves new
        ' and existing profiles. The placeholders are positional, so the values must stay in the
        ' column order.
        DB.ExecuteSQL("DELETE FROM Profiles WHERE ProfileID = ?", ProfileID)
        DB.ExecuteSQL("INSERT INTO Profiles (ProfileID, Medium, Title, OriginalTitle, SortTitle, OriginalSortTitle, CustomTitle, CustomSortTitle, Description, ColNo, ColType, UPC, ProfileTimestamp, Rating, RatingSystem, RatingDetails, ProdYear, Released, Runtime, CaseType, Overview, Notes, Eastereggs, LastEdited, WishListPriority, DataSource, Locality, CountryOfOrigin, MD5, CountAs, SlipCover) " &
                      "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                      ProfileID, MediaType, Title, OriginalTitle, SortTitle, OriginalSortTitle, CustomTitle, CustomSortTitle, Edition,
                      CollectionNumber, CollectionType, UPC, ProfileTimestamp, mRating.Rating, mRating.RatingSystem, mRating.RatingDetails,
                      ProductionYear, ReleaseDate, RunningTime, CaseType, Overview, Notes, Eastereggs, LastEdited, WishlistPriority,
                      DataSource, Locality, CountryOfOrigin, MD5, CountAs, SlipCover)
        SaveChildLists(DB)
        ' Each list is written only if it was read, set or created by New(). A Nothing field
        ' leaves its table untouched.
        If mRegions IsNot Nothing Then mRegions.Save(DB, ProfileID)
        If mSRPInfo IsNot Nothing Then mSRPInfo.Save(DB, ProfileID)
        If mEpisodes IsNot Nothing Then mEpisodes.SaveAssigned(DB, ProfileID)
        If mDiscs IsNot Nothing Then mDiscs.Save(DB, ProfileID)
        If mBoxsetChilds IsNot Nothing Then mBoxsetChilds.Save(DB, ProfileID)
        If mLoanInfo IsNot Nothing Then mLoanInfo.Save(DB, ProfileID)
        If mPurchaseInfo IsNot Nothing Then mPurchaseInfo.Save(DB, ProfileID)
        ' A parent set on the child itself is kept; an empty one leaves the boxset's rows alone.
        If mParentLoaded AndAlso mParent <> "" Then
            ' First removes any link of this child to a different boxset, then inserts only if no
            ' link is left. Child in A, parent now B: the A row is deleted and (child, B) is
            ' inserted. Parent still A: nothing is deleted and one row remains, so nothing is
            ' inserted.
            DB.ExecuteSQL("DELETE FROM BoxSet WHERE ChildID = ? AND BoxSetID <> ?", ProfileID, mParent)
            If DB.OpenRecordSet("SELECT ChildID FROM BoxSet WHERE ChildID = ?", ProfileID).Rows.Count = 0 Then
                DB.ExecuteSQL("INSERT INTO BoxSet (ChildID, BoxSetID) VALUES (?, ?)", ProfileID, mParent)
            End If
        End If
        ' After these writes the object counts as stored, as a loaded profile does.
        mIsInDatabase = True
    End Sub
End Class
