''' <summary>Cast or crew list in display order; bound to the credit grids.</summary>
Partial Public Class clsCCVCredits
    Inherits System.ComponentModel.BindingList(Of clsCCVCredit)

    ''' <summary>
    ''' The parameterless constructor leaves IsCast at its initializer value, True, so a list built
    ''' this way counts as cast until IsCast is set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Load and the XML readers use this constructor to tag a list as cast or crew. SaveCreditRows
    ''' writes the list's IsCast into every row, so the flag must be correct before saving.
    ''' </summary>
    Public Sub New(ByVal IsCast As Boolean)
        MyBase.New()
        Me.IsCast = IsCast
    End Sub

    Public Property IsCast As Boolean = True

    ''' <summary>
    ''' Appends a prepared credit. GetCreditsFromXML and the import code build credits first and add
    ''' them through this method.
    ''' </summary>
    Public Sub AddCredit(ByVal Credit As clsCCVCredit)
        MyBase.Add(Credit)
    End Sub

    ''' <summary>Appends an empty credit and returns it.</summary>
    Public Overloads Function Add() As clsCCVCredit
        Dim oCredit As New clsCCVCredit
        MyBase.Add(oCredit)
        Return oCredit
    End Function

    ''' <summary>
    ''' Scans the list in order and returns on the first FullName equal to the argument. The
    ''' comparison uses VB's = operator, so the project's string compare option decides how case is
    ''' treated. An empty list gives False.
    ''' </summary>
    Public Function ContainsName(ByVal FullName As String) As Boolean
        For Each oCredit As clsCCVCredit In Me
            If oCredit.FullName = FullName Then Return True
        Next
        Return False
    End Function

    ''' <summary>Cast (IsCast) or crew of a profile (table CastCrew) or an episode (table TVCastCrew), in Position order.</summary>
    Friend Shared Function Load(ByVal ID As String, ByVal IsEpisode As Boolean, ByVal IsCast As Boolean) As clsCCVCredits
        ' Both tables share one column layout except for the key column and IsRegular, which only
        ' episodes have.
        Dim oCredits As New clsCCVCredits(IsCast)
        Dim strSQL As String = "SELECT * FROM CastCrew WHERE ProfileID = ? AND IsCast = ? ORDER BY Position"
        ' For an episode, this query replaces the profile query. Both queries take ID and then
        ' IsCast, in that order, for their two placeholders.
        If IsEpisode Then strSQL = "SELECT * FROM TVCastCrew WHERE EpisodeID = ? AND IsCast = ? ORDER BY Position"
        For Each row As DataRow In ModelQuery(strSQL, ID, IsCast).Rows
            Dim oCredit As New clsCCVCredit(ModelStr(row, "Name"), ModelStr(row, "Role"))
            oCredit.DubbingArtist = ModelStr(row, "DubbingArtist")
            oCredit.BirthYear = ModelInt(row, "BirthYear")
            oCredit.IsUncredited = ModelBool(row, "IsUncredited")
            oCredit.IsVoice = ModelBool(row, "IsVoice")
            oCredit.IsCreditOnly = ModelBool(row, "IsCreditOnly")
            oCredit.IsPuppeteer = ModelBool(row, "IsPuppeteer")
            ' Only TVCastCrew has an IsRegular column. Profile credits are read without it and
            ' keep whatever the credit starts with.
            If IsEpisode Then oCredit.IsRegular = ModelBool(row, "IsRegular")
            ' Overloads only adds the parameterless Add. This call with a credit still goes to the
            ' inherited BindingList.Add.
            oCredits.Add(oCredit)
        Next
        Return oCredits
    End Function

    ''' <summary>Replaces the cast (IsCast) or crew rows of ID with this list.</summary>
    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String, ByVal IsEpisode As Boolean, ByVal IsCast As Boolean)
        ' Position is written as 1, 2, 3 in list order. Reordering the bound list and saving
        ' therefore renumbers every row, and Load's ORDER BY Position reads that order back.
        Dim intPosition As Integer = 0
        If IsEpisode Then
            ' Delete-then-insert. Every row of this ID with this IsCast value is removed first, so
            ' credits dropped from the list disappear, while rows with the other IsCast value are
            ' untouched. Rows are written with the IsCast argument, not the list's own IsCast
            ' property.
            DB.ExecuteSQL("DELETE FROM TVCastCrew WHERE EpisodeID = ? AND IsCast = ?", ID, IsCast)
            For Each oCredit As clsCCVCredit In Me
                intPosition += 1
                ' Values are positional and must follow the column list. Here EpisodeID comes
                ' after Position, while in the CastCrew insert ProfileID comes before Position.
                DB.ExecuteSQL("INSERT INTO TVCastCrew (Name, Role, DubbingArtist, Position, EpisodeID, BirthYear, IsUncredited, IsVoice, IsCast, IsRegular, IsCreditOnly, IsPuppeteer) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                              oCredit.FullName, oCredit.Role, oCredit.DubbingArtist, intPosition, ID, oCredit.BirthYear, oCredit.IsUncredited,
                              oCredit.IsVoice, IsCast, oCredit.IsRegular, oCredit.IsCreditOnly, oCredit.IsPuppeteer)
            Next
        Else
            DB.ExecuteSQL("DELETE FROM CastCrew WHERE ProfileID = ? AND IsCast = ?", ID, IsCast)
            For Each oCredit As clsCCVCredit In Me
                intPosition += 1
                DB.ExecuteSQL("INSERT INTO CastCrew (Name, Role, DubbingArtist, ProfileID, Position, BirthYear, IsUncredited, IsVoice, IsCast, IsCreditOnly, IsPuppeteer) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                              oCredit.FullName, oCredit.Role, oCredit.DubbingArtist, ID, intPosition, oCredit.BirthYear, oCredit.IsUncredited,
                              oCredit.IsVoice, IsCast, oCredit.IsCreditOnly, oCredit.IsPuppeteer)
            Next
        End If
    End Sub
End Class
