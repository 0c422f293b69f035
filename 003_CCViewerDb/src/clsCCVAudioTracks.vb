''' <summary>Audio tracks in track order; bound to the audio grid of the editor.</summary>
Public Class clsCCVAudioTracks
    Inherits System.ComponentModel.BindingList(Of clsCCVAudioTrack)

    ''' <summary>
    ''' Reads through ModelQuery rather than a passed database, unlike Save. Rows come back in
    ''' OrderPos order, so list index follows the stored position. An ID with no rows gives an empty
    ''' list.
    ''' </summary>
    Friend Shared Function Load(ByVal ID As String) As clsCCVAudioTracks
        Dim oTracks As New clsCCVAudioTracks
        For Each row As DataRow In ModelQuery("SELECT Language, Compression, Channels FROM AudioFormats WHERE ProfileID = ? ORDER BY OrderPos", ID).Rows
            Dim oTrack As New clsCCVAudioTrack
            oTrack.Language = ModelStr(row, "Language")
            oTrack.Compression = ModelStr(row, "Compression")
            oTrack.Channels = ModelStr(row, "Channels")
            oTracks.Add(oTrack)
        Next
        Return oTracks
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Save replaces every track of the profile, deleting first so that removed tracks
        ' disappear. OrderPos then restarts at 1 in list order, so three tracks are stored as 1, 2
        ' and 3 and Load returns them in the same order.
        DB.ExecuteSQL("DELETE FROM AudioFormats WHERE ProfileID = ?", ID)
        Dim intPos As Integer = 0
        For Each oTrack As clsCCVAudioTrack In Me
            intPos += 1
            DB.ExecuteSQL("INSERT INTO AudioFormats (ProfileID, OrderPos, Language, Compression, Channels) VALUES (?, ?, ?, ?, ?)",
                          ID, intPos, oTrack.Language, oTrack.Compression, oTrack.Channels)
        Next
    End Sub
End Class
