''' <summary>Additional infos (table AdditionalInfo) or meta infos (table MetaInfo) of a profile/episode.</summary>
Public Class clsCCVInfos
    Inherits List(Of clsCCVInfo)

    ' The list this one was copied from (see Copy), else Nothing.
    Private mOriginal As clsCCVInfos

    ''' <summary>
    ''' Appends without checking names, so a second info with the same name can be added. On a copy,
    ''' the addition stays in the copy only and does not reach the original list.
    ''' </summary>
    Public Sub AddInfo(ByVal Info As clsCCVInfo)
        MyBase.Add(Info)
    End Sub

    ''' <summary>
    ''' Name is matched without regard to case, so "link" updates an existing "Link". An empty Type
    ''' keeps the type the info already has. On a copy, the same call is repeated on the list it was
    ''' copied from, which applies the same rules there.
    ''' </summary>
    Public Sub AddOrUpdateInfo(ByVal Name As String, ByVal Value As String, Optional ByVal Type As String = "")
        Dim oInfo As clsCCVInfo = FindInfo(Name)
        If oInfo Is Nothing Then
            oInfo = New clsCCVInfo(Name, Value)
            MyBase.Add(oInfo)
        Else
            oInfo.Value = Value
        End If
        If Type <> "" Then oInfo.Type = Type
        If mOriginal IsNot Nothing Then mOriginal.AddOrUpdateInfo(Name, Value, Type)
    End Sub

    ''' <summary>
    ''' A copy with infos of its own, so an editor that changes them (and is cancelled) leaves this
    ''' list as it is; AddOrUpdateInfo on the copy updates this list too.
    ''' </summary>
    Friend Function Copy() As clsCCVInfos
        ' Setting mOriginal here is what lets AddOrUpdateInfo on the copy reach this list.
        Dim oCopy As New clsCCVInfos With {.mOriginal = Me}
        For Each oInfo As clsCCVInfo In Me
            ' New clsCCVInfo objects are made, so changing Value on an item of the copy leaves the
            ' matching item here unchanged.
            oCopy.Add(New clsCCVInfo(oInfo.Name, oInfo.Value) With {.Type = oInfo.Type, .Category = oInfo.Category})
        Next
        Return oCopy
    End Function

    ''' <summary>
    ''' Uses the same case-insensitive match as AddOrUpdateInfo. DefaultValue comes back only when
    ''' no info has that name; an info whose Value is "" still gives "".
    ''' </summary>
    Public Function InfoValueByName(ByVal Name As String, ByVal DefaultValue As String) As String
        Dim oInfo As clsCCVInfo = FindInfo(Name)
        If oInfo Is Nothing Then Return DefaultValue
        Return oInfo.Value
    End Function

    ''' <summary>
    ''' Linear search; when names are duplicated, the first one in list order is found.
    ''' </summary>
    Private Function FindInfo(ByVal Name As String) As clsCCVInfo
        For Each oInfo As clsCCVInfo In Me
            If String.Equals(oInfo.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return oInfo
        Next
        Return Nothing
    End Function

    Friend Shared Function LoadAdditional(ByVal ID As String) As clsCCVInfos
        Dim oInfos As New clsCCVInfos
        ' There is no ORDER BY, so the list keeps whatever order the database returns.
        For Each row As DataRow In ModelQuery("SELECT InfoName, InfoValue, InfoType, InfoCategory FROM AdditionalInfo WHERE ProfileID = ?", ID).Rows
            Dim oInfo As New clsCCVInfo(ModelStr(row, "InfoName"), ModelStr(row, "InfoValue"))
            oInfo.Type = ModelStr(row, "InfoType")
            oInfo.Category = ModelStr(row, "InfoCategory")
            oInfos.Add(oInfo)
        Next
        Return oInfos
    End Function

    Friend Shared Function LoadMeta(ByVal ID As String) As clsCCVInfos
        Dim oInfos As New clsCCVInfos
        ' MetaInfo holds only name and value, so Type and Category stay "".
        For Each row As DataRow In ModelQuery("SELECT InfoName, InfoValue FROM MetaInfo WHERE ProfileID = ?", ID).Rows
            oInfos.Add(New clsCCVInfo(ModelStr(row, "InfoName"), ModelStr(row, "InfoValue")))
        Next
        Return oInfos
    End Function

    Friend Sub SaveAdditional(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Deletes, then re-inserts all rows of the ID, so infos removed from the list also
        ' disappear from the table.
        DB.ExecuteSQL("DELETE FROM AdditionalInfo WHERE ProfileID = ?", ID)
        For Each oInfo As clsCCVInfo In Me
            DB.ExecuteSQL("INSERT INTO AdditionalInfo (ProfileID, InfoName, InfoValue, InfoType, InfoCategory) VALUES (?, ?, ?, ?, ?)",
                          ID, oInfo.Name, oInfo.Value, oInfo.Type, oInfo.Category)
        Next
    End Sub

    ''' <summary>
    ''' Type and Category are not written, so a later LoadMeta gives them back as "".
    ''' </summary>
    Friend Sub SaveMeta(ByVal DB As clsCCVDB, ByVal ID As String)
        DB.ExecuteSQL("DELETE FROM MetaInfo WHERE ProfileID = ?", ID)
        For Each oInfo As clsCCVInfo In Me
            DB.ExecuteSQL("INSERT INTO MetaInfo (ProfileID, InfoName, InfoValue) VALUES (?, ?, ?)", ID, oInfo.Name, oInfo.Value)
        Next
    End Sub
End Class
