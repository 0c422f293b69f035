''' <summary>Events of a profile or episode (table Events, oldest first); bound to the events grid.</summary>
Public Class clsCCVEvents
    Inherits System.ComponentModel.BindingList(Of clsCCVEvent)

    ''' <summary>
    ''' Appends at the end whatever the Timestamp, so the list stays oldest-first only if events are
    ''' added in time order. Save keeps the list order as it is.
    ''' </summary>
    Public Sub AddEvent(ByVal CCVEvent As clsCCVEvent)
        MyBase.Add(CCVEvent)
    End Sub

    ''' <summary>
    ''' Rows come sorted by EventTimeStamp, then EventID, so events with equal timestamps keep the
    ''' order they were stored in. Each UserID is turned into a user through ModelUser.
    ''' </summary>
    Friend Shared Function Load(ByVal ID As String) As clsCCVEvents
        Dim oEvents As New clsCCVEvents
        For Each row As DataRow In ModelQuery("SELECT UserID, EventType, EventTimeStamp, Comment FROM Events WHERE ProfileID = ? ORDER BY EventTimeStamp, EventID", ID).Rows
            Dim oEvent As New clsCCVEvent
            oEvent.EventType = ModelStr(row, "EventType")
            oEvent.Timestamp = ModelDate(row, "EventTimeStamp")
            oEvent.Comment = ModelStr(row, "Comment")
            oEvent.User = ModelUser(ModelStr(row, "UserID"))
            oEvents.Add(oEvent)
        Next
        Return oEvents
    End Function

    ''' <summary>
    ''' Replaces every stored event of the ID: it deletes them all, then inserts one row per event
    ''' in list order. The user's Name goes into the UserID column, or "" when the event has no
    ''' user.
    ''' </summary>
    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM Events WHERE ProfileID = ?", ID)
        For Each oEvent As clsCCVEvent In Me
            DB.ExecuteSQL("INSERT INTO Events (ProfileID, UserID, EventType, EventTimeStamp, Comment) VALUES (?, ?, ?, ?, ?)",
                          ID, oEvent.UserName, oEvent.EventType, oEvent.Timestamp, oEvent.Comment)
        Next
    End Sub
End Class
