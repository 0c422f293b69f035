''' <summary>A list of TV series; GetTVShows gives the cached list of all series.</summary>
<System.Runtime.InteropServices.ComVisible(True)>
Public Class clsCCVTVShows
    Inherits List(Of clsCCVTVShow)

    Private mEpisodeIndex As Dictionary(Of String, clsCCVEpisode)

    ''' <summary>Creates a series with this ID (loaded from the database if it is there) and appends it.</summary>
    Public Overloads Function Add(ByVal SeriesID As String) As clsCCVTVShow
        Dim oShow As New clsCCVTVShow(SeriesID)
        MyBase.Add(oShow)
        Return oShow
    End Function

    Public Sub AddTVShow(ByVal TVShow As clsCCVTVShow)
        MyBase.Add(TVShow)
    End Sub

    Public Function ItemByID(ByVal SeriesID As String) As clsCCVTVShow
        For Each oShow As clsCCVTVShow In Me
            If oShow.SeriesID = SeriesID Then Return oShow
        Next
        Return Nothing
    End Function

    ''' <summary>The episode with this ID from any series of the list; Nothing if none has it.</summary>
    Public Function GetEpisodeByID(ByVal EpisodeID As String) As clsCCVEpisode
        Dim oEpisode As clsCCVEpisode = Nothing
        If mEpisodeIndex Is Nothing Then
            mEpisodeIndex = New Dictionary(Of String, clsCCVEpisode)
            For Each oShow As clsCCVTVShow In Me
                For Each oShowEpisode As clsCCVEpisode In oShow.Episodes
                    If Not mEpisodeIndex.ContainsKey(oShowEpisode.EpisodeID) Then mEpisodeIndex.Add(oShowEpisode.EpisodeID, oShowEpisode)
                Next
            Next
        End If
        If mEpisodeIndex.TryGetValue(EpisodeID, oEpisode) AndAlso oEpisode.EpisodeID = EpisodeID Then Return oEpisode
        ' Episodes added after the index was built are found by a plain search.
        For Each oShow As clsCCVTVShow In Me
            For Each oShowEpisode As clsCCVEpisode In oShow.Episodes
                If oShowEpisode.EpisodeID = EpisodeID Then
                    mEpisodeIndex(EpisodeID) = oShowEpisode
                    Return oShowEpisode
                End If
            Next
        Next
        Return Nothing
    End Function

    Public Sub SortByTitle(ByVal UseOriginalTitle As Boolean)
        MyBase.Sort(Function(a As clsCCVTVShow, b As clsCCVTVShow) String.Compare(a.GetSortKey(UseOriginalTitle), b.GetSortKey(UseOriginalTitle), StringComparison.CurrentCultureIgnoreCase))
    End Sub

    ''' <summary>Drops a removed series or episode from the list and the episode index.</summary>
    Friend Sub Forget(ByVal SeriesID As String, ByVal EpisodeID As String)
        mEpisodeIndex = Nothing
        If EpisodeID = "" Then
            MyBase.RemoveAll(Function(s As clsCCVTVShow) s.SeriesID = SeriesID)
        Else
            For Each oShow As clsCCVTVShow In Me
                oShow.Episodes.RemoveAll(Function(e As clsCCVEpisode) e.EpisodeID = EpisodeID)
            Next
        End If
    End Sub
End Class
