Imports CCViewer.clsCCViewer
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.Serialization.Formatters.Binary


Partial Public Class clsSkinHandler


    ' <CCVEpisodes ShowEpNumber="YES" ShowTitle="YES" ShowAirDate="NO" Divider="BREAK" ShowSeasonHeader="YES"/>
    'replaces all CCVEpisodes markups
    Private Function GetCCVEpisodes(ByVal TagString As String, ByRef CCVProfile As CCViewerDb.clsCCVProfile, _
                                    ByVal OfflineHTML As Boolean) As String

        On Error GoTo GetCCVEpisodesErr

        Dim strReturn, strLine, strCurrentSeason, strDivider As String
        Dim blnShowAirDate As Boolean
        Dim blnShowSeasonHeader As Boolean
        Dim blnUseOriginalTitle As Boolean
        Dim strTitle, strOriginalTitle As String

        Dim blnShowEpNumber As Boolean
        Dim blnShowTitle As Boolean


        'read the attributes
        blnShowEpNumber = GetAttribute(TagString, "ShowEpNumber", "YES")
        blnShowTitle = GetAttribute(TagString, "ShowTitle", "YES")
        blnUseOriginalTitle = GetAttribute(TagString, "UseOriginalTitle", "NO")
        blnShowAirDate = GetAttribute(TagString, "ShowAirDate", "NO")
        strDivider = GetAttribute(TagString, "Divider", "BREAK")
        blnShowSeasonHeader = GetAttribute(TagString, "ShowSeasonHeader", "NO")
        strReturn = ""
        strCurrentSeason = ""

        If blnShowSeasonHeader And CCVProfile.Episodes.Count > 0 Then
            ' Only the first and last episode are compared, so the header is dropped whenever
            ' those two share a season.
            If CCVProfile.Episodes.Item(CCVProfile.Episodes.Count - 1).Season = CCVProfile.Episodes.Item(0).Season Then _
                blnShowSeasonHeader = False 'do not show seasonheader if there is only one season
        End If

        For Each CCVEpisode As CCViewerDb.clsCCVEpisode In CCVProfile.Episodes
            'only add a seasonheader when ShowSeasonHeader is true
            'when the season of the previous episode is not the same as the current episode 
            If blnShowSeasonHeader And strCurrentSeason <> CCVEpisode.Season Then
                strReturn += "<u>" + CCVEpisode.Season + ":</u>" + strDivider
                strCurrentSeason = CCVEpisode.Season
            End If
            strLine = ""


            If blnShowEpNumber Then strLine &= CCVEpisode.EpisodeNumber

            If blnShowTitle Then
                ' The ". " goes in only when an episode number was already written.
                If strLine <> "" Then strLine += ". "

                strOriginalTitle = CCVEpisode.OriginalTitle
                strTitle = CCVEpisode.Title

                ' Each title falls back to the other, so a line still gets text when only one of
                ' them is filled.
                If strOriginalTitle = "" Then strOriginalTitle = strTitle
                If strTitle = "" Then strTitle = strOriginalTitle

                If blnUseOriginalTitle Then
                    strLine += strOriginalTitle
                Else
                    strLine += strTitle
                End If
            End If
            
            If blnShowAirDate Then
                ' A date of "00:00:00" means no air date, so nothing is shown for it.
                If CCVEpisode.AirDate <> "00:00:00" Then strLine += " (" + CCVEpisode.AirDate + ")"
            End If
            If OfflineHTML = False Then
                ' Episode id and profile id are escaped separately and joined by "|" in a single
                ' episodeid value.
                strLine = "<NOBR><A HREF=" & Chr(34) & "blank.html?episodeid=" & EscapeURLcharacters(CCVEpisode.EpisodeID) & _
                    "|" & EscapeURLcharacters(CCVProfile.ProfileID) & Chr(34) & ">" & strLine & "</A>" & "</NOBR>"
            Else
                ' CreateEpisodeHTML is only read for offline output.
                If CreateEpisodeHTML Then 'add linking to episodePages
                    'the episodeids stored in DB are not accepted for use in filenames,so some adaptations must be done
                    '"Key_" must be stripped at the start
                    strLine = "<NOBR><A HREF='../Episodes/" + _
                        Replace(ReplaceInvalidFileCharacters(Replace(CCVEpisode.EpisodeID, "Key_", "", 1, -1, CompareMethod.Binary), ""), _
                        " ", "%20", 1, -1, CompareMethod.Binary) + _
                        ".html'>" + strLine + "</A></NOBR>"
                Else
                    strLine = "<NOBR>" + strLine + "</NOBR>"
                End If

            End If

            strReturn += strLine + strDivider 'remove the extra divider at the end later
        Next

        'delete extra divider at the end 
        If strReturn <> "" Then strReturn = Left(strReturn, Len(strReturn) - Len(strDivider))

        Return strReturn

' Any error shows a message box and returns the text built up to that point.
GetCCVEpisodesErr:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "EPISODES")

        Return strReturn

    End Function

    'replaces all CCVAdditionalInfo markups
    ' <CCVAdditionalInfo InfoName="InfoName" Divider="BREAK"/>
    'if InfoName is specified only show the AdditionalInfos that matches the name
    'if InfoName is empty, all Info's are shown with the name in bold and a <br/> added
    Private Function GetCCVAdditionalInfo(ByVal TagString As String, ByRef CCVAdditionalInfos As CCViewerDb.clsCCVInfos) As String

        Dim strInfoName, strDivider As String

        Dim strReturn As String
        Dim CCVAdditionalInfo As CCViewerDb.clsCCVInfo


        strInfoName = GetAttribute(TagString, "InfoName", "")
        strDivider = GetAttribute(TagString, "Divider", "BREAK")

        strReturn = ""


        For Each CCVAdditionalInfo In CCVAdditionalInfos

            If strInfoName = "" Then strReturn += "<b>" + GetDPSingleField(TagString, CCVAdditionalInfo.Name) + "</b><br/>"

            If strInfoName = "" Or strInfoName = CCVAdditionalInfo.Name Then
                strReturn += Replace(CCVAdditionalInfo.Value, vbCrLf, "<br/>")
                ' The loop stops at the first matching name, so a later info with the same name is
                ' never shown.
                If strInfoName = CCVAdditionalInfo.Name Then
                    Exit For
                End If
            End If

            If strInfoName = "" Then 'add a break between all info's
                strReturn += strDivider
            End If

        Next

        ' The divider is only added when no InfoName is given, so only then is there one to trim.
        If strInfoName = "" And strReturn <> "" Then
            'delete extra break at the end 
            strReturn = Left(strReturn, Len(strReturn) - Len(strDivider))
        End If

        Return strReturn

    End Function

    ' <CCVEvents Divider="BREAK" SubDivider=": " OnlyShowType="AA" GroupNames="yes/no" NameDivider=", "/>
    'replaces markup av the events
    '- SubDivider: text to put between eventtype and eventtime/name (default ", ")
    '- OnlyShowType: only show events with the specified type
    '- GroupNames: only display the eventname once (use nameDivider to seperate names) for events with the same date
    '- nameDivider: text to put between eventtype and names (default ", ")
    Private Function GetCCVEvents(ByVal TagString As String, ByRef CCVEvents As CCViewerDb.clsCCVEvents) As String

        On Error GoTo GetCCVEventsErr

        'markup options
        Dim strDivider As String
        Dim strReturn As String
        Dim CCVEvent As CCViewerDb.clsCCVEvent
        Dim strEventDate As String
        Dim blnGroupNames As Boolean
        Dim strPrevDate As String
        Dim strSubDivider As String
        Dim strOnlyShowType As String
        Dim strDateFormat As String
        Dim blnShowType As Boolean
        Dim strNameDivider As String

        'read the attributes
        strDivider = GetAttribute(TagString, "Divider", "BREAK")
        strSubDivider = GetAttribute(TagString, "SubDivider", ", ")
        strOnlyShowType = GetAttribute(TagString, "OnlyShowType", "")
        strDateFormat = GetAttribute(TagString, "DateFormat", "")
        blnShowType = GetAttribute(TagString, "ShowType", "YES")
        strNameDivider = GetAttribute(TagString, "NameDivider", ", ")
        blnGroupNames = GetAttribute(TagString, "GroupNames", "NO")

        strReturn = ""
        ' "None" marks that no event has been written yet, so it is not confused with an event
        ' whose date is empty. In grouped mode, no divider goes before the first group.
        strPrevDate = "None"

        For Each CCVEvent In CCVEvents

            'only show item with the right type (if applied)
            If strOnlyShowType <> "" And strOnlyShowType <> CCVEvent.EventType Then Continue For
            strEventDate = ""
            'get the eventtime
            strEventDate = CCVEvent.Timestamp.ToString
            'if the time is 00:00:00 then no time was provided, so we dont show the time
            If strEventDate = "00:00:00" Then
                strEventDate = ""
            ElseIf strDateFormat <> "" Then
                strEventDate = CCVEvent.Timestamp.ToString(strDateFormat)
            End If
            'when names are only listed on the first item (with the same datetime) then add the divider only when the date is a different
            If blnGroupNames And strPrevDate <> strEventDate And strPrevDate <> "None" Then strReturn += strDivider
            ' In grouped mode the date is written only when it differs from the previous event's,
            ' so only neighbouring events with the same date share one date.
            If Not blnGroupNames Or strPrevDate <> strEventDate Then strReturn += strEventDate
            If Not blnGroupNames Then
                If blnShowType Then strReturn += strSubDivider + GetDPSingleField(TagString, CCVEvent.EventType)
                strReturn += strSubDivider + CCVEvent.User.Name
            Else 'when grouping on the user take the type of the first event with that day (so do not show the event.type for the others!)
                ' Grouped mode shows the event type only for the first event of a date and puts NameDivider between the names.
                If blnShowType And strPrevDate <> strEventDate Then strReturn += strSubDivider + GetDPSingleField(TagString, CCVEvent.EventType)
                If strPrevDate <> strEventDate Then strReturn += strSubDivider + CCVEvent.User.Name Else strReturn += strNameDivider + CCVEvent.User.Name
            End If
            ' In grouped mode the divider is written before each new date instead of after each
            ' event, so there is no trailing divider to trim.
            If Not blnGroupNames Then strReturn += strDivider
            strPrevDate = strEventDate
        Next
        If Not blnGroupNames And strReturn <> "" Then
            'delete extra divider at the end 
            strReturn = Left(strReturn, Len(strReturn) - Len(strDivider))
        End If

        Return strReturn

GetCCVEventsErr:

        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "EVENTS")

        Return strReturn

    End Function

    'return the current language
    Private Function GetDPLanguage() As String
        ' This gives the English culture name, such as "English (United States)", not a language
        ' code.
        Return System.Globalization.CultureInfo.CurrentCulture.EnglishName
    End Function

    ' <CCVCrewCategories Divider=","/>
    'returns a list of the different crew categories (like writers, actors, composers etc.)
    Private Function GetCCVCrewCategories(ByVal TagString As String) As String

        Dim strCrewCategoriesmappings() As String
        Dim strCrewCategories() As String

        Dim strReturn As String
        Dim i As Integer
        Dim strDivider As String
        Dim dicKnownCategories As Dictionary(Of String, String) 'use dictionary to check if categoryname already is "added"

        strReturn = ""
        dicKnownCategories = New Dictionary(Of String, String)
        strDivider = GetAttribute(TagString, "Divider", ",")

        'the crewmapping is defined like CCVCategory=DPCategory, separated by |
        strCrewCategoriesmappings = Split(mDB.ReadDbInfo("CrewMapping", ""), "|")

        ' An empty CrewMapping splits into one empty entry, which has no "=" and is skipped.
        ' Entries without exactly one "=" are ignored too. For example,
        ' "Writer=Writers|Author=Writers|Actor=Cast" gives "Writers,Cast".
        For i = 0 To UBound(strCrewCategoriesmappings)
            strCrewCategories = Split(strCrewCategoriesmappings(i), "=")
            'only add if the category doesnt exists
            If UBound(strCrewCategories) = 1 Then
                ' Duplicates are checked on the mapped name with the dictionary's default
                ' case-sensitive comparison.
                If Not dicKnownCategories.ContainsKey(strCrewCategories(1)) Then
                    strReturn += strCrewCategories(1) + strDivider
                    dicKnownCategories.Add(strCrewCategories(1), "")
                End If
            End If
        Next

        If strReturn <> "" Then
            'delete extra divider at the end 
            strReturn = Left(strReturn, Len(strReturn) - Len(strDivider))
        End If

        Return strReturn

    End Function

End Class
