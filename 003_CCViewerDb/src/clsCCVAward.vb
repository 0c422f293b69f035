''' <summary>
''' One award entry: award, year, category, won or nominated, the film (MovieTitle, MovieYear),
''' an episode or song title and the nominees ("Name", "Name (Role)" or "Name (1950)").
''' </summary>
Public Class clsCCVAward
    Private mNominees As New List(Of String)

    Public Property AwardName As String = ""
    Public Property AwardYear As Integer = 0
    Public Property Category As String = ""
    Public Property HasWon As Boolean = False
    Public Property MovieTitle As String = ""
    Public Property MovieYear As Integer = 0
    Public Property EpisodeNameSongTitle As String = ""

    Public ReadOnly Property Nominees As List(Of String)
        Get
            Return mNominees
        End Get
    End Property

    ''' <summary>
    ''' Adds a nominee. With Split, a text listing several people ("A, B (Role)") adds each of
    ''' them; commas inside brackets do not split.
    ''' </summary>
    Public Sub AddNominee(ByVal Name As String, ByVal Split As Boolean)
        If Not Split Then
            mNominees.Add(Name)
            Exit Sub
        End If
        Dim intDepth As Integer = 0
        Dim intStart As Integer = 0
        For i As Integer = 0 To Name.Length
            If i = Name.Length OrElse (Name(i) = ","c And intDepth = 0) Then
                Dim strPart As String = Name.Substring(intStart, i - intStart).Trim
                If strPart <> "" Then mNominees.Add(strPart)
                intStart = i + 1
            ElseIf Name(i) = "("c Then
                intDepth += 1
            ElseIf Name(i) = ")"c And intDepth > 0 Then
                intDepth -= 1
            End If
        Next
    End Sub
End Class
