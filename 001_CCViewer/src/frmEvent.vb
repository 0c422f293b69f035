Imports CCViewerDb

''' <summary>
''' Builds new events for the selected profile or episode: one event per ticked user, or a single
''' event without a user when no user is ticked. The caller reads CCVEvents after OK.
''' </summary>
Public Class frmEvent

    ' Stored event types; the combo shows them translated in the same order.
    Private mEventTypes() As String = {"Watched", "Borrowed", "Returned"}
    Private mCCVEvents As New clsCCVEvents

    Public ReadOnly Property CCVEvents() As clsCCVEvents
        Get
            Return mCCVEvents
        End Get
    End Property

    Private Sub frmEvent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mDB.TranslateForm(Me, False)
        comboEventType.Items.Clear()
        For Each strType As String In mEventTypes
            comboEventType.Items.Add(GetString(strType))
        Next
        comboEventType.SelectedIndex = 0

        dateTimestamp.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & _
            System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
        dateTimestamp.Value = Now

        listUsers.Items.Clear()
        For Each oUser As KeyValuePair(Of String, clsCCVUser) In mDB.Users
            ' The empty user that ctlEditPersonal adds for "no giver" is not offered.
            If oUser.Key <> "" Then listUsers.Items.Add(oUser.Key)
        Next
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        mCCVEvents = New clsCCVEvents
        If listUsers.CheckedItems.Count = 0 Then
            mCCVEvents.AddEvent(NewEvent(Nothing))
        Else
            For Each strUser As String In listUsers.CheckedItems
                mCCVEvents.AddEvent(NewEvent(mDB.Users(strUser)))
            Next
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Function NewEvent(ByVal CCVUser As clsCCVUser) As clsCCVEvent
        Dim oEvent As New clsCCVEvent
        oEvent.EventType = mEventTypes(comboEventType.SelectedIndex)
        oEvent.Timestamp = dateTimestamp.Value
        oEvent.User = CCVUser
        oEvent.Comment = textComment.Text.Trim
        Return oEvent
    End Function

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
