''' <summary>
''' The object model of clsCCVDB: the cached profile and series lists, saving and removing
''' profiles, episodes and series.
''' </summary>
Partial Public Class clsCCVDB
    Private mProfiles As clsCCVProfiles
    Private mTVShows As clsCCVTVShows
    Private mFilteredProfileIDs As New List(Of String)

    ''' <summary>Tables whose ProfileID column holds the ID of a profile or an episode.</summary>
    Private Shared ReadOnly mChildTables As String() = {"AdditionalInfo", "MetaInfo", "AudioFormats", "Discs", "Events", "Features",
        "Genres", "Subtitles", "Studios", "Locks", "LoanInfo", "PurchaseInfo", "SRPInfo", "Regions", "Reviews", "Tags", "VideoFormat"}

    Private Sub OnClearCaches()
        mProfiles = Nothing
        mTVShows = Nothing
        ClearLookupCaches()
    End Sub

    ''' <summary>Profile IDs a filter script has chosen.</summary>
    Public Property FilteredProfileIDs() As List(Of String)
        Get
            Return mFilteredProfileIDs
        End Get
        Set(ByVal value As List(Of String))
            mFilteredProfileIDs = value
        End Set
    End Property

    ''' <summary>All profiles; the same list object until the caches are cleared.</summary>
    Public Function GetProfiles() As clsCCVProfiles
        If mProfiles Is Nothing Then
            Dim oProfiles As New clsCCVProfiles
            If IsDBOpen() Then
                Dim dictParents As New Dictionary(Of String, String)
                For Each row As DataRow In OpenRecordSet("SELECT ChildID, BoxSetID FROM BoxSet").Rows
                    dictParents(ModelStr(row, "ChildID")) = ModelStr(row, "BoxSetID")
                Next
                For Each row As DataRow In OpenRecordSet("SELECT * FROM Profiles").Rows
                    Dim strParent As String = ""
                    dictParents.TryGetValue(ModelStr(row, "ProfileID"), strParent)
                    oProfiles.AddProfile(New clsCCVProfile(row, If(strParent, "")))
                Next
            End If
            mProfiles = oProfiles
        End If
        Return mProfiles
    End Function

    ''' <summary>
    ''' The profiles named by the ProfileID column of the query, in row order; cached objects are
    ''' used where present.
    ''' </summary>
    Public Function GetProfilesBySQL(ByVal SQL As String) As clsCCVProfiles
        Dim oResult As New clsCCVProfiles
        Dim oAll As clsCCVProfiles = GetProfiles()
        For Each row As DataRow In OpenRecordSet(SQL).Rows
            Dim strID As String = ModelStr(row, "ProfileID")
            Dim oProfile As clsCCVProfile = oAll.ItemByID(strID)
            If oProfile Is Nothing Then oProfile = New clsCCVProfile(strID)
            oResult.AddProfile(oProfile)
        Next
        Return oResult
    End Function

    ''' <summary>All series with their episodes; the same list object until the caches are cleared.</summary>
    Public Function GetTVShows() As clsCCVTVShows
        If mTVShows Is Nothing Then
            Dim oShows As New clsCCVTVShows
            If IsDBOpen() Then
                Dim dictEpisodes As New Dictionary(Of String, clsCCVEpisodes)
                For Each row As DataRow In OpenRecordSet("SELECT * FROM TVSeries").Rows
                    Dim oEpisodes As New clsCCVEpisodes
                    dictEpisodes(ModelStr(row, "SeriesID")) = oEpisodes
                    oShows.AddTVShow(New clsCCVTVShow(row, oEpisodes))
                Next
                For Each row As DataRow In OpenRecordSet("SELECT * FROM Episodes ORDER BY SeriesID, Season, EpisodeNo").Rows
                    Dim oEpisodes As clsCCVEpisodes = Nothing
                    If dictEpisodes.TryGetValue(ModelStr(row, "SeriesID"), oEpisodes) Then oEpisodes.Add(New clsCCVEpisode(row))
                Next
            End If
            mTVShows = oShows
        End If
        Return mTVShows
    End Function

    ''' <summary>Stores the profile with every loaded child list.</summary>
    Public Sub SaveToDB(ByVal Profile As clsCCVProfile)
        If Profile.ProfileID = "" Then Profile.ProfileID = ModelNewID()
        RunInTransaction(Sub() Profile.SaveTo(Me))
    End Sub

    ''' <summary>Stores the episode with every loaded child list.</summary>
    Public Sub SaveToDB(ByVal Episode As clsCCVEpisode)
        If Episode.EpisodeID = "" Then Episode.EpisodeID = ModelNewID()
        RunInTransaction(Sub() Episode.SaveTo(Me))
    End Sub

    ''' <summary>Stores the series row and its locks.</summary>
    Public Sub SaveToDB(ByVal TVShow As clsCCVTVShow)
        If TVShow.SeriesID = "" Then TVShow.SeriesID = ModelNewID()
        RunInTransaction(Sub() TVShow.SaveTo(Me))
    End Sub

    ''' <summary>Replaces the cast or crew (Credits.IsCast) of a profile or, with IsEpisode, an episode.</summary>
    Public Sub SaveToDB(ByVal Credits As clsCCVCredits, ByVal ID As String, ByVal IsEpisode As Boolean)
        RunInTransaction(Sub() Credits.Save(Me, ID, IsEpisode, Credits.IsCast))
    End Sub

    ''' <summary>Deletes a profile with all its rows and drops it from the cache.</summary>
    Public Sub RemoveProfile(ByVal ID As String)
        RunInTransaction(Sub()
                             ExecuteSQL("DELETE FROM Profiles WHERE ProfileID = ?", ID)
                             ExecuteSQL("DELETE FROM CastCrew WHERE ProfileID = ?", ID)
                             ExecuteSQL("DELETE FROM Profile2Episodes WHERE ProfileID = ?", ID)
                             ExecuteSQL("DELETE FROM BoxSet WHERE ChildID = ? OR BoxSetID = ?", ID, ID)
                             For Each strTable As String In mChildTables
                                 ExecuteSQL("DELETE FROM [" & strTable & "] WHERE ProfileID = ?", ID)
                             Next
                         End Sub)
        If mProfiles IsNot Nothing Then
            Dim oRemoved As clsCCVProfile = mProfiles.Forget(ID)
            If oRemoved IsNot Nothing Then oRemoved.MarkRemoved()
            For Each oProfile As clsCCVProfile In mProfiles
                If oProfile.Parent = ID Then oProfile.Parent = ""
            Next
        End If
    End Sub

    ''' <summary>Deletes an episode with all its rows and drops it from the caches.</summary>
    Public Sub RemoveEpisode(ByVal ID As String)
        RunInTransaction(Sub() DeleteEpisodeRows(ID))
        ForgetEpisode(ID)
    End Sub

    ''' <summary>Deletes a series, its locks and all its episodes, and drops them from the caches.</summary>
    Public Sub RemoveTVShow(ByVal ID As String)
        Dim lstEpisodeIDs As New List(Of String)
        For Each row As DataRow In OpenRecordSet("SELECT EpisodeID FROM Episodes WHERE SeriesID = ?", ID).Rows
            lstEpisodeIDs.Add(ModelStr(row, "EpisodeID"))
        Next
        RunInTransaction(Sub()
                             For Each strEpisodeID As String In lstEpisodeIDs
                                 DeleteEpisodeRows(strEpisodeID)
                             Next
                             ExecuteSQL("DELETE FROM TVSeries WHERE SeriesID = ?", ID)
                             ExecuteSQL("DELETE FROM Locks WHERE ProfileID = ?", ID)
                         End Sub)
        For Each strEpisodeID As String In lstEpisodeIDs
            ForgetEpisode(strEpisodeID)
        Next
        If mTVShows IsNot Nothing Then
            Dim oShow As clsCCVTVShow = mTVShows.ItemByID(ID)
            If oShow IsNot Nothing Then oShow.MarkRemoved()
            mTVShows.Forget(ID, "")
        End If
    End Sub

    Private Sub DeleteEpisodeRows(ByVal ID As String)
        ExecuteSQL("DELETE FROM Episodes WHERE EpisodeID = ?", ID)
        ExecuteSQL("DELETE FROM TVCastCrew WHERE EpisodeID = ?", ID)
        ExecuteSQL("DELETE FROM Profile2Episodes WHERE EpisodeID = ?", ID)
        For Each strTable As String In mChildTables
            ExecuteSQL("DELETE FROM [" & strTable & "] WHERE ProfileID = ?", ID)
        Next
    End Sub

    Private Sub ForgetEpisode(ByVal ID As String)
        If mTVShows IsNot Nothing Then
            Dim oEpisode As clsCCVEpisode = mTVShows.GetEpisodeByID(ID)
            If oEpisode IsNot Nothing Then oEpisode.MarkRemoved()
            mTVShows.Forget("", ID)
        End If
        If mProfiles IsNot Nothing Then
            For Each oProfile As clsCCVProfile In mProfiles
                oProfile.ForgetEpisode(ID)
            Next
        End If
    End Sub

    ''' <summary>Makes the cached episodes with these IDs read their assigned profiles again.</summary>
    Friend Sub ResetEpisodeParents(ByVal EpisodeIDs As List(Of String))
        If mTVShows Is Nothing Then Return
        For Each strID As String In EpisodeIDs
            Dim oEpisode As clsCCVEpisode = mTVShows.GetEpisodeByID(strID)
            If oEpisode IsNot Nothing Then oEpisode.ResetParents()
        Next
    End Sub

    ''' <summary>Runs Action inside a transaction unless one is already open (then the caller's commits it).</summary>
    Private Sub RunInTransaction(ByVal Action As Action)
        If mTransaction IsNot Nothing Then
            Action()
            Return
        End If
        BeginTransaction()
        Try
            Action()
        Catch
            mTransaction.Rollback()
            mTransaction.Dispose()
            mTransaction = Nothing
            Throw
        End Try
        CommitTransaction()
    End Sub
End Class

''' <summary>Row reading and path helpers of the object model.</summary>
Friend Module basCCVModel
    ''' <summary>The "no date" value (#12/30/1899#, OLE date 0).</summary>
    Friend ReadOnly ModelNoDate As Date = New Date(1899, 12, 30)

    Friend Function ModelNewID() As String
        Return "Key_" & Guid.NewGuid.ToString("N")
    End Function

    ''' <summary>Runs a query on CurrentDB; no open database gives an empty table.</summary>
    Friend Function ModelQuery(ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
        If CurrentDB Is Nothing OrElse Not CurrentDB.IsDBOpen Then Return New DataTable
        Return CurrentDB.OpenRecordSet(SQL, Values)
    End Function

    Friend Function ModelStr(ByVal Row As DataRow, ByVal Column As String) As String
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return ""
        Return CStr(Row(Column))
    End Function

    Friend Function ModelInt(ByVal Row As DataRow, ByVal Column As String) As Integer
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return 0
        Return CInt(Val(Row(Column).ToString))
    End Function

    Friend Function ModelDbl(ByVal Row As DataRow, ByVal Column As String) As Double
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return 0
        Return CDbl(Row(Column))
    End Function

    Friend Function ModelBool(ByVal Row As DataRow, ByVal Column As String) As Boolean
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return False
        Return CBool(Row(Column))
    End Function

    Friend Function ModelDate(ByVal Row As DataRow, ByVal Column As String) As Date
        If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return ModelNoDate
        Return CDate(Row(Column))
    End Function

    ''' <summary>The user UserID from CurrentDB.Users, or a user of that name when it is not listed.</summary>
    Friend Function ModelUser(ByVal UserID As String) As clsCCVUser
        If CurrentDB IsNot Nothing AndAlso CurrentDB.IsDBOpen AndAlso CurrentDB.Users.ContainsKey(UserID) Then Return CurrentDB.Users(UserID)
        Return New clsCCVUser(UserID)
    End Function

    Friend Function ModelRetailer(ByVal Name As String) As clsCCVRetailer
        If CurrentDB IsNot Nothing AndAlso CurrentDB.IsDBOpen AndAlso CurrentDB.Retailers.ContainsKey(Name) Then Return CurrentDB.Retailers(Name)
        Return New clsCCVRetailer(Name)
    End Function

    Friend Function ModelCurrency(ByVal CurrencyID As String) As clsCCVCurrency
        If CurrentDB IsNot Nothing AndAlso CurrentDB.IsDBOpen AndAlso CurrentDB.Currencies.ContainsKey(CurrencyID) Then Return CurrentDB.Currencies(CurrencyID)
        Return New clsCCVCurrency(CurrencyID)
    End Function

    ''' <summary>CoverPath & ID without invalid file characters and "Key_" & "f.jpg" (front) or "b.jpg".</summary>
    Friend Function ModelCoverPath(ByVal ID As String, ByVal IsFront As Boolean) As String
        For Each ch As Char In IO.Path.GetInvalidFileNameChars
            ID = ID.Replace(CStr(ch), "")
        Next
        Return CurrentDB.CoverPath & ID.Replace("Key_", "") & If(IsFront, "f", "b") & ".jpg"
    End Function

    Friend Function ModelGalleryFolder(ByVal ID As String) As String
        Return IO.Path.Combine(CurrentDB.GalleryPath, ID.Replace("Key_", ""))
    End Function

    ''' <summary>Names of the image files in the gallery folder of ID, sorted; empty when the folder is missing.</summary>
    Friend Function ModelGalleryImages(ByVal ID As String) As Collection
        Dim colFiles As New Collection
        Dim strFolder As String = ModelGalleryFolder(ID)
        If Not IO.Directory.Exists(strFolder) Then Return colFiles
        Dim lstFiles As New List(Of String)
        For Each strFile As String In IO.Directory.GetFiles(strFolder)
            Select Case IO.Path.GetExtension(strFile).ToLower
                Case ".jpg", ".jpeg", ".png", ".gif", ".bmp"
                    lstFiles.Add(IO.Path.GetFileName(strFile))
            End Select
        Next
        lstFiles.Sort(StringComparer.OrdinalIgnoreCase)
        For Each strFile As String In lstFiles
            colFiles.Add(strFile)
        Next
        Return colFiles
    End Function

    ''' <summary>Sort title as the program shows it: custom, then original, then sort title, then title.</summary>
    Friend Function ModelSortTitle(ByVal Profile As clsCCVProfile, ByVal UseOriginalTitle As Boolean, ByVal UseCustomTitle As Boolean) As String
        If UseCustomTitle Then
            If Profile.CustomSortTitle <> "" Then Return Profile.CustomSortTitle
            If Profile.CustomTitle <> "" Then Return Profile.CustomTitle
        End If
        If UseOriginalTitle Then
            If Profile.OriginalSortTitle <> "" Then Return Profile.OriginalSortTitle
            If Profile.OriginalTitle <> "" Then Return Profile.OriginalTitle
        End If
        If Profile.SortTitle <> "" Then Return Profile.SortTitle
        If Profile.Title <> "" Then Return Profile.Title
        If Profile.OriginalSortTitle <> "" Then Return Profile.OriginalSortTitle
        Return Profile.OriginalTitle
    End Function

    Friend Function ModelCompareProfiles(ByVal a As clsCCVProfile, ByVal b As clsCCVProfile, ByVal UseOriginalTitle As Boolean, ByVal UseCustomTitle As Boolean) As Integer
        Return String.Compare(ModelSortTitle(a, UseOriginalTitle, UseCustomTitle), ModelSortTitle(b, UseOriginalTitle, UseCustomTitle), StringComparison.CurrentCultureIgnoreCase)
    End Function
End Module
