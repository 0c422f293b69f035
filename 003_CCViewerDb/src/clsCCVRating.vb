''' <summary>
''' Rating of a profile or episode (columns Rating, RatingSystem, RatingDetails of Profiles and
''' Episodes; Locality is the profile's locality).
''' </summary>
Public Class clsCCVRating
    Public Property Rating As String = ""
    Public Property RatingSystem As String = ""
    Public Property RatingDetails As String = ""
    Public Property Locality As String = ""

    ''' <summary>Ratings of the MPAA system: rating, minimum age, description.</summary>
    Private Shared ReadOnly mMPAA As String(,) = {
        {"G", "0", "General Audiences"},
        {"PG", "0", "Parental Guidance Suggested"},
        {"PG-13", "13", "Parents Strongly Cautioned"},
        {"R", "17", "Restricted"},
        {"NC-17", "18", "No One 17 and Under Admitted"}}

    Private Function FindMPAA() As Integer
        If RatingSystem <> "" And RatingSystem <> "MPAA" Then Return -1
        For i As Integer = 0 To mMPAA.GetUpperBound(0)
            If mMPAA(i, 0) = Rating Then Return i
        Next
        Return -1
    End Function

    Public ReadOnly Property RatingDescription() As String
        Get
            Dim i As Integer = FindMPAA()
            If i < 0 Then Return ""
            Return mMPAA(i, 2)
        End Get
    End Property

    ''' <summary>Minimum age of the rating: from the MPAA table, else the first number in the rating ("FSK 16" gives 16), else 0.</summary>
    Public ReadOnly Property RatingAge() As Integer
        Get
            Dim i As Integer = FindMPAA()
            If i >= 0 Then Return CInt(mMPAA(i, 1))
            Dim oMatch As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Rating, "\d+")
            If oMatch.Success Then Return CInt(oMatch.Value)
            Return 0
        End Get
    End Property

    ''' <summary>Rating systems known for Locality: the ones used by profiles of that locality (MPAA for the United States).</summary>
    Public Function GetRatingSystems() As List(Of String)
        Dim lstSystems As New List(Of String)
        If Locality = "United States" Then lstSystems.Add("MPAA")
        For Each row As DataRow In ModelQuery("SELECT DISTINCT RatingSystem FROM Profiles WHERE Locality = ? AND RatingSystem <> '' ORDER BY 1", Locality).Rows
            Dim strSystem As String = ModelStr(row, "RatingSystem")
            If Not lstSystems.Contains(strSystem) Then lstSystems.Add(strSystem)
        Next
        Return lstSystems
    End Function

    ''' <summary>Ratings of RatingSystem: the MPAA list for MPAA, plus the ones used by profiles with that system. A new list each call.</summary>
    Public Function GetRatings() As List(Of String)
        Dim lstRatings As New List(Of String)
        If RatingSystem = "MPAA" Then
            For i As Integer = 0 To mMPAA.GetUpperBound(0)
                lstRatings.Add(mMPAA(i, 0))
            Next
        End If
        For Each row As DataRow In ModelQuery("SELECT DISTINCT Rating FROM Profiles WHERE RatingSystem = ? AND Rating <> '' ORDER BY 1", RatingSystem).Rows
            Dim strRating As String = ModelStr(row, "Rating")
            If strRating <> "NR" And strRating <> "Adult" And Not lstRatings.Contains(strRating) Then lstRatings.Add(strRating)
        Next
        Return lstRatings
    End Function
End Class
