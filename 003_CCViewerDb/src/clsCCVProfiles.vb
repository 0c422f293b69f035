''' <summary>A list of profiles with lookup by ID; GetProfiles gives the cached list of all profiles.</summary>
<System.Runtime.InteropServices.ComVisible(True)>
Public Class clsCCVProfiles
    Implements IEnumerable

    Private mProfiles As New List(Of clsCCVProfile)
    Private mIndex As New Dictionary(Of String, clsCCVProfile)

    Public Sub AddProfile(ByVal Profile As clsCCVProfile)
        mProfiles.Add(Profile)
        If Not mIndex.ContainsKey(Profile.ProfileID) Then mIndex.Add(Profile.ProfileID, Profile)
    End Sub

    ''' <summary>True when this very object is in the list.</summary>
    Public Function Contains(ByVal Profile As clsCCVProfile) As Boolean
        Return mProfiles.Contains(Profile)
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return mProfiles.Count
        End Get
    End Property

    ''' <summary>The profile with this ID, Nothing if there is none.</summary>
    Public Function ItemByID(ByVal ProfileID As String) As clsCCVProfile
        Dim oProfile As clsCCVProfile = Nothing
        If mIndex.TryGetValue(ProfileID, oProfile) AndAlso oProfile.ProfileID = ProfileID Then Return oProfile
        ' A profile whose ID changed after it was added is found by a plain search.
        For Each oProfile In mProfiles
            If oProfile.ProfileID = ProfileID Then Return oProfile
        Next
        Return Nothing
    End Function

    ''' <summary>The IDs in list order (a profile listed twice gives its ID twice).</summary>
    Public Function ProfileIDs() As List(Of String)
        Dim lstIDs As New List(Of String)
        For Each oProfile As clsCCVProfile In mProfiles
            lstIDs.Add(oProfile.ProfileID)
        Next
        Return lstIDs
    End Function

    Public Sub SortByTitle(ByVal UseOriginalTitle As Boolean, ByVal UseCustomTitle As Boolean)
        mProfiles.Sort(Function(a As clsCCVProfile, b As clsCCVProfile) ModelCompareProfiles(a, b, UseOriginalTitle, UseCustomTitle))
    End Sub

    ''' <summary>Loads every child list of every profile at once (before long exports).</summary>
    Public Sub InitAllProfiles()
        For Each oProfile As clsCCVProfile In mProfiles
            oProfile.LoadAll()
        Next
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mProfiles.GetEnumerator()
    End Function

    ''' <summary>Drops the profile with this ID; returns it, or Nothing.</summary>
    Friend Function Forget(ByVal ProfileID As String) As clsCCVProfile
        Dim oProfile As clsCCVProfile = ItemByID(ProfileID)
        If oProfile Is Nothing Then Return Nothing
        mProfiles.RemoveAll(Function(p As clsCCVProfile) p Is oProfile)
        mIndex.Remove(ProfileID)
        Return oProfile
    End Function
End Class
