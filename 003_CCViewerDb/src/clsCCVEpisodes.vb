''' <summary>A list of episodes: those of a series, or those assigned to a profile (in assignment order).</summary>
<System.Runtime.InteropServices.ComVisible(True)>
Public Class clsCCVEpisodes
    Inherits List(Of clsCCVEpisode)

    ''' <summary>
    ''' Appends without any duplicate check, so the same episode can be added twice.
    ''' </summary>
    Public Sub AddEpisode(ByVal Episode As clsCCVEpisode)
        MyBase.Add(Episode)
    End Sub

    ''' <summary>
    ''' Creates a new clsCCVEpisode for each Episodes row of the series, sorted by Season, then
    ''' EpisodeNo; an unknown SeriesID gives an empty list.
    ''' </summary>
    Friend Shared Function LoadSeries(ByVal SeriesID As String) As clsCCVEpisodes
        Dim oEpisodes As New clsCCVEpisodes
        For Each row As DataRow In ModelQuery("SELECT * FROM Episodes WHERE SeriesID = ? ORDER BY Season, EpisodeNo", SeriesID).Rows
            oEpisodes.Add(New clsCCVEpisode(row))
        Next
        Return oEpisodes
    End Function

    ''' <summary>Episodes assigned to ProfileID; the cached series episodes are used where present.</summary>
    Friend Shared Function LoadAssigned(ByVal ProfileID As String) As clsCCVEpisodes
        Dim oEpisodes As New clsCCVEpisodes
        For Each row As DataRow In ModelQuery("SELECT EpisodeID FROM Profile2Episodes WHERE ProfileID = ?", ProfileID).Rows
            Dim strID As String = ModelStr(row, "EpisodeID")
            ' Reuses the instance already held by the TV shows, so edits are shared with the
            ' series view; otherwise the episode is loaded by its ID.
            Dim oEpisode As clsCCVEpisode = CurrentDB.GetTVShows.GetEpisodeByID(strID)
            If oEpisode Is Nothing Then oEpisode = New clsCCVEpisode(strID)
            oEpisodes.Add(oEpisode)
        Next
        Return oEpisodes
    End Function

    ''' <summary>Replaces the Profile2Episodes rows of ProfileID with this list.</summary>
    Friend Sub SaveAssigned(ByVal DB As clsCCVDB, ByVal ProfileID As String)
        ' Gathers the IDs assigned before the change and then adds the new ones, so removed, kept
        ' and added episodes all get their parents reset; a kept ID appears twice.
        Dim lstChanged As New List(Of String)
        For Each row As DataRow In DB.OpenRecordSet("SELECT EpisodeID FROM Profile2Episodes WHERE ProfileID = ?", ProfileID).Rows
            lstChanged.Add(ModelStr(row, "EpisodeID"))
        Next
        DB.ExecuteSQL("DELETE FROM Profile2Episodes WHERE ProfileID = ?", ProfileID)
        For Each oEpisode As clsCCVEpisode In Me
            DB.ExecuteSQL("INSERT INTO Profile2Episodes (ProfileID, EpisodeID) VALUES (?, ?)", ProfileID, oEpisode.EpisodeID)
            ' Drops the cached Parents so this instance rereads Profile2Episodes after the new
            ' rows exist.
            oEpisode.ResetParents()
            lstChanged.Add(oEpisode.EpisodeID)
        Next
        ' Hands every affected ID to the database, including episodes removed from this profile
        ' that this list no longer holds.
        DB.ResetEpisodeParents(lstChanged)
    End Sub
End Class
