''' <summary>
''' One cast or crew line. Divider lines carry "[DivEpisode]", "[DivGroup]" or "[DivEnd]" as Role
''' and their caption as FullName. Only FullName is stored; the name parts are derived from it.
''' </summary>
Public Class clsCCVCredit
    ''' <summary>
    ''' mFullName is the stored value and the three parts are kept in step with it. Setting FullName
    ''' splits it again into the parts, and setting any part rebuilds FullName from the parts.
    ''' </summary>
    Private mFullName As String = ""
    Private mFirstName As String = ""
    Private mMiddleName As String = ""
    Private mLastName As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String)
        FullName = Name
    End Sub

    Public Sub New(ByVal Name As String, ByVal Role As String)
        FullName = Name
        Me.Role = Role
    End Sub

    Public Property FullName() As String
        Get
            Return mFullName
        End Get
        Set(ByVal value As String)
            ' Nothing becomes "" and the text is trimmed. SplitName then overwrites all three
            ' parts, so parts set earlier are lost.
            mFullName = If(value, "").Trim
            SplitName()
        End Set
    End Property

    Public Property FirstName() As String
        Get
            Return mFirstName
        End Get
        Set(ByVal value As String)
            ' JoinName rebuilds FullName but does not split it again. Clearing FirstName on "John
            ' Ronald Tolkien" gives FullName "Ronald Tolkien" while "Ronald" stays the middle
            ' name, although splitting would now make it the first name.
            mFirstName = If(value, "").Trim
            JoinName()
        End Set
    End Property

    Public Property MiddleName() As String
        Get
            Return mMiddleName
        End Get
        Set(ByVal value As String)
            mMiddleName = If(value, "").Trim
            JoinName()
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return mLastName
        End Get
        Set(ByVal value As String)
            mLastName = If(value, "").Trim
            JoinName()
        End Set
    End Property

    Public Property Role As String = ""
    Public Property DubbingArtist As String = ""
    Public Property BirthYear As Integer = 0
    Public Property IsVoice As Boolean = False
    Public Property IsUncredited As Boolean = False
    Public Property IsCreditOnly As Boolean = False
    Public Property IsPuppeteer As Boolean = False
    Public Property IsRegular As Boolean = False

    ''' <summary>The name the alias table maps this credit to, else FullName.</summary>
    Public ReadOnly Property CommonName() As String
        Get
            ' Without a current database the stored name is returned. Otherwise the lookup uses
            ' both the name and the birth year, so the same name with another year can map
            ' elsewhere.
            If CurrentDB Is Nothing Then Return mFullName
            Return CurrentDB.GetCommonName(mFullName, BirthYear)
        End Get
    End Property

    Public Function GetHeadshotFilePath() As String
        ' With no current database this is "", which HasHeadShot treats as having no headshot.
        If CurrentDB Is Nothing Then Return ""
        Return CurrentDB.GetHeadshotFilePath(mFullName, BirthYear)
    End Function

    Public Function HasHeadShot() As Boolean
        Dim strPath As String = GetHeadshotFilePath()
        If strPath = "" Then Return False
        Return IO.File.Exists(strPath)
    End Function

    ''' <summary>All other names stored in the alias table for this person's common name.</summary>
    Public Function GetAliasNames() As List(Of String)
        Dim lstNames As New List(Of String)
        ' The list stays empty when there is no database or it is closed.
        If CurrentDB Is Nothing OrElse Not CurrentDB.IsDBOpen Then Return lstNames
        Dim strCommonName As String = CommonName
        For Each row As DataRow In CurrentDB.OpenRecordSet("SELECT DISTINCT AliasName FROM Alias WHERE CommonName = ? ORDER BY AliasName", strCommonName).Rows
            Dim strAlias As String = ModelStr(row, "AliasName")
            ' Leaves out empty names, the common name itself and repeats, so the person's own
            ' resolved name is never listed as an alias.
            If strAlias <> "" And strAlias <> strCommonName And Not lstNames.Contains(strAlias) Then lstNames.Add(strAlias)
        Next
        Return lstNames
    End Function

    ''' <summary>"John Ronald Tolkien": first word is the first name, last word the last name.</summary>
    Private Sub SplitName()
        ' RemoveEmptyEntries keeps runs of spaces from making empty parts. "John Ronald Reuel
        ' Tolkien" gives first "John", last "Tolkien" and middle "Ronald Reuel" (two words from
        ' index 1). With two words the count is 0, so the middle name is "". No words leaves all
        ' three parts empty.
        Dim strParts() As String = mFullName.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        mFirstName = ""
        mMiddleName = ""
        mLastName = ""
        Select Case strParts.Length
            Case 0
            Case 1
                mLastName = strParts(0)
            Case Else
                mFirstName = strParts(0)
                mLastName = strParts(strParts.Length - 1)
                mMiddleName = String.Join(" ", strParts, 1, strParts.Length - 2)
        End Select
    End Sub

    ''' <summary>
    ''' Empty parts are skipped so no doubled or edge spaces appear. First "" and last "Smith" give
    ''' "Smith".
    ''' </summary>
    Private Sub JoinName()
        Dim lstParts As New List(Of String)
        If mFirstName <> "" Then lstParts.Add(mFirstName)
        If mMiddleName <> "" Then lstParts.Add(mMiddleName)
        If mLastName <> "" Then lstParts.Add(mLastName)
        mFullName = String.Join(" ", lstParts.ToArray)
    End Sub
End Class
