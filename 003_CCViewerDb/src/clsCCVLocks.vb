''' <summary>Names of the locked fields of a profile, episode or series (table Locks).</summary>
Public Class clsCCVLocks
    Inherits List(Of String)

    ''' <summary>Adds a lock name once; a second Add of the same name does nothing.</summary>
    Public Shadows Sub Add(ByVal LockName As String)
        ' Contains uses case-sensitive equality, so "Title" and "title" are both kept.
        If Not MyBase.Contains(LockName) Then MyBase.Add(LockName)
    End Sub

    Public Shadows Sub Remove(ByVal LockName As String)
        ' Removes every entry equal to LockName, including duplicates added through the base list.
        ' An absent name does nothing.
        MyBase.RemoveAll(Function(s As String) s = LockName)
    End Sub

    ''' <summary>All lock names a profile can carry.</summary>
    Public Function AvailableLocks() As List(Of String)
        ' Builds a new list on each call, so a caller can change it without affecting later calls.
        Return New List(Of String)(New String() {"Entire", "AdditionalInfo", "AudioTracks", "BoxSet", "CaseType", "Cast",
            "CollectionNumber", "CollectionType", "CountryOfOrigin", "Covers", "Crew", "DataSource", "Discs", "EasterEggs",
            "Description", "Events", "Features", "Genres", "IMDbData", "IMDbLink", "LoanInfo", "Locality", "Medium", "Notes",
            "OriginalSortTitle", "OriginalTitle", "Overview", "ProductionYear", "PurchaseInfo", "Rating", "Regions",
            "ReleaseDate", "Reviews", "RunningTime", "SortTitle", "SRPInfo", "Studios", "Subtitles", "Tags", "Title", "UPC",
            "VideoFormats", "WishListPriority"})
    End Function

    ''' <summary>
    ''' Goes through the shadowing Add, so duplicate rows in Locks collapse to one name.
    ''' </summary>
    Friend Shared Function Load(ByVal ID As String) As clsCCVLocks
        Dim oLocks As New clsCCVLocks
        For Each row As DataRow In ModelQuery("SELECT LockName FROM Locks WHERE ProfileID = ?", ID).Rows
            oLocks.Add(ModelStr(row, "LockName"))
        Next
        Return oLocks
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Deletes all lock rows of the ID before inserting the current names, so removed locks
        ' drop out of the table.
        DB.ExecuteSQL("DELETE FROM Locks WHERE ProfileID = ?", ID)
        For Each strLock As String In Me
            DB.ExecuteSQL("INSERT INTO Locks (ProfileID, LockName) VALUES (?, ?)", ID, strLock)
        Next
    End Sub
End Class
