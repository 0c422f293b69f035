''' <summary>One TV series (table TVSeries) with its episodes; locks share the Locks table (SeriesID in ProfileID).</summary>
<System.Runtime.InteropServices.ComVisible(True)>
Partial Public Class clsCCVTVShow
    Private mIsInDatabase As Boolean = False
    Private mLocks As clsCCVLocks
    Private mEpisodes As clsCCVEpisodes

    ''' <summary>A new, empty series with a fresh ID.</summary>
    Public Sub New()
        SeriesID = ModelNewID()
        mLocks = New clsCCVLocks
        mEpisodes = New clsCCVEpisodes
    End Sub

    ''' <summary>Loads the series SeriesID from CurrentDB; an unknown ID gives an empty series with that ID.</summary>
    Public Sub New(ByVal SeriesID As String)
        Me.SeriesID = SeriesID
        Dim dt As DataTable = ModelQuery("SELECT * FROM TVSeries WHERE SeriesID = ?", SeriesID)
        If dt.Rows.Count > 0 Then LoadFromRow(dt.Rows(0))
    End Sub

    ''' <summary>A series from a row of TVSeries with the given episode list.</summary>
    Friend Sub New(ByVal Row As DataRow, ByVal Episodes As clsCCVEpisodes)
        LoadFromRow(Row)
        mEpisodes = Episodes
    End Sub

    Private Sub LoadFromRow(ByVal row As DataRow)
        SeriesID = ModelStr(row, "SeriesID")
        Title = ModelStr(row, "Title")
        OriginalTitle = ModelStr(row, "OriginalTitle")
        SortTitle = ModelStr(row, "SortTitle")
        OriginalSortTitle = ModelStr(row, "OriginalSortTitle")
        IsConcluded = ModelBool(row, "IsConcluded")
        mIsInDatabase = True
    End Sub

    Public Property SeriesID As String = ""
    Public Property Title As String = ""
    Public Property OriginalTitle As String = ""
    Public Property SortTitle As String = ""
    Public Property OriginalSortTitle As String = ""
    Public Property IsConcluded As Boolean = False

    Public ReadOnly Property Locks() As clsCCVLocks
        Get
            If mLocks Is Nothing Then mLocks = clsCCVLocks.Load(SeriesID)
            Return mLocks
        End Get
    End Property

    ''' <summary>Episodes of the series ordered by season and number; Nothing reloads them.</summary>
    Public Property Episodes() As clsCCVEpisodes
        Get
            If mEpisodes Is Nothing Then mEpisodes = clsCCVEpisodes.LoadSeries(SeriesID)
            Return mEpisodes
        End Get
        Set(ByVal value As clsCCVEpisodes)
            mEpisodes = value
        End Set
    End Property

    Public ReadOnly Property IsInDatabase() As Boolean
        Get
            Return mIsInDatabase
        End Get
    End Property

    Public Sub Save()
        CurrentDB.SaveToDB(Me)
    End Sub

    ''' <summary>Title for sorting: original sort title/original title first when UseOriginalTitle, then sort title, then title.</summary>
    Friend Function GetSortKey(ByVal UseOriginalTitle As Boolean) As String
        If UseOriginalTitle Then
            If OriginalSortTitle <> "" Then Return OriginalSortTitle
            If OriginalTitle <> "" Then Return OriginalTitle
        End If
        If SortTitle <> "" Then Return SortTitle
        If Title <> "" Then Return Title
        Return OriginalTitle
    End Function

    Friend Sub MarkRemoved()
        mIsInDatabase = False
    End Sub

    ''' <summary>Writes the TVSeries row and the locks; episodes are saved on their own.</summary>
    Friend Sub SaveTo(ByVal DB As clsCCVDB)
        DB.ExecuteSQL("DELETE FROM TVSeries WHERE SeriesID = ?", SeriesID)
        DB.ExecuteSQL("INSERT INTO TVSeries (SeriesID, OriginalTitle, Title, SortTitle, OriginalSortTitle, IsConcluded) VALUES (?, ?, ?, ?, ?, ?)",
                      SeriesID, OriginalTitle, Title, SortTitle, OriginalSortTitle, IsConcluded)
        If mLocks IsNot Nothing Then mLocks.Save(DB, SeriesID)
        mIsInDatabase = True
    End Sub
End Class
