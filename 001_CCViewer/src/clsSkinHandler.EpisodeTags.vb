' Turns skin template tags into HTML or text for one TV episode. GetDPTags collects every CCV or
' DP tag in a skin's HTML. For each tag, SwitchByTagName receives the tag's name and its full
' text, and returns the fragment to put in its place. Most branches hand off to a GetDP* or
' GetCCV* helper. Those helpers, like the local ones, read their options from the tag text through
' GetAttribute. GetAttribute turns yes/no into true/false, so that CBool can parse both the
' attribute values and the defaults.
Imports System.Windows.Forms
Imports System.IO
Imports CCViewerDb
Partial Public Class clsSkinHandler



    ''' <summary>
    ''' Several names share one branch (for example ACTORS and CAST), so both spellings give the
    ''' same output. TagString is passed on unchanged so each helper can read its own attributes. A
    ''' name with no case, or a COLLNUM case that finds no digits, falls through to the empty string
    ''' at the end.
    ''' </summary>
    Private Function SwitchByTagName(ByVal TagName As String, ByVal TagString As String, ByRef Episode As CCViewerDb.clsCCVEpisode, ByVal OfflineHTML As Boolean) As String
        Select Case TagName
            Case "HEADER_VARS"
                Return GetDPHeaderVars(TagString, Episode, True, OfflineHTML)

            Case "16X9"
                Return GetDPAnamorph(TagString, Episode.VideoFormat)

            Case "AUDIOTRACKS"
                Return GetDPAudioFormats(TagString, Episode.AudioTracks)

            Case "ACTORS", "CAST"
                Return GetDPCast(TagString, Episode.Cast, True, OfflineHTML)

            Case "CREDITS_ART", "CREW_ART"
                ' Each CREDITS_/CREW_ pair uses a fixed crew category. The generic CREW tag
                ' further down reads the category from the tag's Category attribute instead, and
                ' passes False as the fourth argument.
                Return GetDPCrew("Art", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREDITS_CINEMATOGRAPHY", "CREW_CINEMATOGRAPHY"
                Return GetDPCrew("Cinematography", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREW_DIRECTION", "CREDITS_DIRECTION", "DIRECTORS"
                Return GetDPCrew("Direction", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREDITS_FILMEDITING", "CREW_FILMEDITING"
                Return GetDPCrew("Film Editing", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREDITS_MUSIC", "CREW_MUSIC"
                Return GetDPCrew("Music", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREW_OTHER"
                Return GetDPCrew("Other", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREDITS_PRODUCTION", "CREW_PRODUCTION"
                Return GetDPCrew("Production", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREDITS_SOUND", "CREW_SOUND"
                Return GetDPCrew("Sound", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "CREDITS_WRITING", "CREW_WRITING"
                Return GetDPCrew("Writing", TagString, Episode.Crew, True, True, OfflineHTML)

            Case "COLLNUM"
                ' The lazy prefix stops at the first digit run, and the optional 0 drops one
                ' leading zero. For example, Season "Season 03" gives "3", "12" gives "12", and
                ' "0" gives "0", because the regex backtracks so that \d+ can take the zero.
                Dim testRegex As New System.Text.RegularExpressions.Regex(".*?0?(\d+)")
                If testRegex.IsMatch(Episode.Season) Then Return testRegex.Match(Episode.Season).Groups(1).Value

            Case "DIMENSIONS"
                Return GetDPDimensions(Episode.VideoFormat)

            Case "DISTRIBUTOR", "MEDIA_PUBLISHER"
                Return GetDPDistributor(TagString, Episode.Studios)

            Case "FEATURES"
                Return GetDPSimpleTable(TagString, Episode.Features)

            Case "GENRES"
                Return GetDPSimpleTable(TagString, Episode.Genres)

            Case "IMAGE"
                Return GetDPImage(TagString, Episode.EpisodeID, OfflineHTML, False)

            Case "LAST_WATCHED_BY"
                Return GetDPLastWatched(Episode.Events, True)

            Case "LAST_WATCHED_ON"
                Return GetDPLastWatched(Episode.Events, False)

            Case "LOCK_AUDIOTRACKS"
                Return GetDPLock("AudioTracks", TagString, Episode.Locks)

            Case "LOCK_CASETYPE"
                Return GetDPLock("CaseType", TagString, Episode.Locks)

            Case "LOCK_CAST"
                Return GetDPLock("Cast", TagString, Episode.Locks)

            Case "LOCK_COVERIMAGES"
                Return GetDPLock("Covers", TagString, Episode.Locks)

            Case "LOCK_CREW"
                Return GetDPLock("Crew", TagString, Episode.Locks)

            Case "LOCK_EASTEREGGS"
                Return GetDPLock("EasterEggs", TagString, Episode.Locks)

            Case "LOCK_ENTIRE"
                Return GetDPLock("Entire", TagString, Episode.Locks)

            Case "LOCK_FEATURES"
                Return GetDPLock("Features", TagString, Episode.Locks)

            Case "LOCK_GENRES"
                Return GetDPLock("Genres", TagString, Episode.Locks)

            Case "LOCK_OVERVIEW"
                Return GetDPLock("Overview", TagString, Episode.Locks)

            Case "LOCK_PRODUCTIONYEAR"
                Return GetDPLock("ProductionYear", TagString, Episode.Locks)

            Case "LOCK_RATING"
                Return GetDPLock("Rating", TagString, Episode.Locks)

            Case "LOCK_RELEASEDATE"
                Return GetDPLock("AirDate", TagString, Episode.Locks)

            Case "LOCK_RUNNINGTIME"
                Return GetDPLock("RunningTime", TagString, Episode.Locks)

            Case "LOCK_SRP"
                Return GetDPLock("SRPInfo", TagString, Episode.Locks)

            Case "LOCK_STUDIOS"
                Return GetDPLock("Studios", TagString, Episode.Locks)

            Case "LOCK_SUBTITLES"
                Return GetDPLock("Subtitles", TagString, Episode.Locks)

            Case "LOCK_TITLE"
                Return GetDPLock("Title", TagString, Episode.Locks)

            Case "LOCK_VIDEOFORMATS"
                Return GetDPLock("VideoFormats", TagString, Episode.Locks)

            Case "MEDIA_COMPANIES"
                Return GetDPStudios(TagString, Episode.Studios, True)

            Case "NOTES"
                ' Stored CRLF line breaks become <br/> before paths inside the notes are
                ' rewritten, so multi-line notes keep their layout in HTML.
                Return ReplacePathInNotes(Replace(Episode.Notes, vbCrLf, "<br/>"))

            Case "ORIGINAL_TITLE"
                Return GetDPOriginalTitle(TagString, Episode.Title, Episode.OriginalTitle, "", True)

            Case "OVERVIEW"
                Return Replace(Episode.Overview, vbCrLf, "<br/>")

            Case "OWNERSHIP", "STATUS"
                ' The value is always the constant "TV". The Translate attribute only decides
                ' whether it passes through Globals.GetString.
                Return GetDPSingleField(TagString, "TV")

            Case "PROGRAM_BUILD", "PROGRAM_VERSION"
                Return Application.ProductVersion

            Case "PROGRAM_LANGUAGE"
                Return GetDPLanguage()

            Case "PROGRAM_LOCATION"
                Return Globals.PathToURL(Globals.AppFolder)

            Case "RATING"
                Return GetDPRating(TagString, Episode)

            Case "RELDATE"
                Return GetDPReleaseDate(TagString, Episode.AirDate)

            Case "REVIEW"
                Return GetDPReview(TagString, Episode.Review)

            Case "RUNTIME"
                Return GetDPRuntime(TagString, Episode.RunningTime)

            Case "STUDIOS"
                Return GetDPStudios(TagString, Episode.Studios, False)

            Case "SUBTITLES"
                Return GetDPSimpleTable(TagString, Episode.Subtitles)

            Case "TITLE"
                Return GetDPTitle(TagString, Episode)

            Case "UPC"
                Return GetDPUPC(TagString, Episode)

            Case "VIDFORMATS"
                Return GetDPVidFormats(TagString, Episode.VideoFormat)

            Case "VIDSTANDARD"
                Return GetDPVidStandard(Episode.VideoFormat)

            Case "ADDITIONAL_INFO"
                Return GetCCVAdditionalInfo(TagString, Episode.AdditionalInfos)

            Case "AWARDS"
                Return GetCCVAwards(TagString, Episode.Awards, True, OfflineHTML)

            Case "CCV_HEADER_VARS"
                Return GetCCVHeaderVars(TagString, Episode, True, OfflineHTML)

            Case "CUSTOM_TITLE"
                Return Episode.Title

            Case "COVER_PATH"
                ' Database folders are turned into URLs so skins can link to cover and headshot
                ' files.
                Return Globals.PathToURL(Globals.mDB.CoverPath)

            Case "CREW"
                ' The category comes from the tag itself. If Category is missing, an empty
                ' category name is passed.
                Return GetDPCrew(GetAttribute(TagString, "Category", ""), TagString, Episode.Crew, False, True, OfflineHTML)

            Case "CREW_CATEGORIES"
                Return GetCCVCrewCategories(TagString)

            Case "DB_NAME"
                Return System.IO.Path.GetFileNameWithoutExtension(Globals.mDB.DatabasePath)

            Case "DB_OWNER"
                Return Globals.mDB.ReadDbInfo("Owner", "")

            Case "DB_SCHEMA"
                Return Globals.mDB.ReadDbInfo("Schema", "")

            Case "EVENTS"
                Return GetCCVEvents(TagString, Episode.Events)

            Case "HEADSHOT_DISPLAY"
                Dim headshot As New clsCCVCredit(GetAttribute(TagString, "CreditName", ""), "")
                ' BirthYear defaults to "0". CInt throws on non-numeric text, and this function
                ' has no error handler, so the exception reaches the caller.
                headshot.BirthYear = CInt(GetAttribute(TagString, "BirthYear", "0"))
                ' Width is passed as the raw attribute string, with "80" as the default.
                Return DisplayHeadshot(headshot, GetAttribute(TagString, "Width", "80"), OfflineHTML)

            Case "HEADSHOT_PATH"
                Return Globals.PathToURL(Globals.mDB.HeadshotFolderPath)

            Case "PARENT"
                Return GetCCVParent(TagString, Episode, OfflineHTML)

            Case "SERIESTITLE"
                Return GetCCVSeriesTitle(Episode, False)

            Case "SERIESORIGINALTITLE"
                Return GetCCVSeriesTitle(Episode, True)

            Case "SKIN_NAME"
                Return mSkinName

            Case "TRANSLATION"
                Return Globals.GetString(GetAttribute(TagString, "Original", ""))

            Case "TAGS"
                Return GetCCVTagNames(Episode.Tags, TagString)

        End Select

        ' Reached for tag names with no matching case, and for COLLNUM when Season holds no
        ' digits.
        Return ""
    End Function

    ''' <summary>
    ''' Matches are returned in document order, with duplicates kept and the full tag text as
    ''' written. The pattern is case-insensitive and needs exactly one space before Name. Because
    ''' .*? can run past the closing quote of Name to a later quote, tags with more attributes, such
    ''' as Width="80", still match as long as the tag fits on one line.
    ''' </summary>
    Private Function GetDPTags(ByVal SkinHTML As String) As List(Of String)

        Dim tagsRegex As New System.Text.RegularExpressions.Regex("<(CCV|DP) Name=\"".*?\""\s*/?>", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        Dim foundTags = tagsRegex.Matches(SkinHTML)
        Dim sortedTagList As New List(Of String)

        For Each tag As System.Text.RegularExpressions.Match In foundTags
            sortedTagList.Add(tag.Value)
        Next

        Return sortedTagList

    End Function

    ''' <summary>
    ''' Returns the value of the first AttributName="..." in the tag, or DefaultValue if there is
    ''' none. The leading \b keeps a lookup of Width from matching MaxWidth="...". The normalisation
    ''' below applies to defaults too. For example, a missing Translate with default "NO" comes back
    ''' as "false", and a value of BREAK comes back as an HTML line break.
    ''' </summary>
    Private Function GetAttribute(ByVal TagString As String, ByVal AttributName As String, Optional ByVal DefaultValue As String = "") As String
        GetAttribute = DefaultValue
        Dim genRegex As New System.Text.RegularExpressions.Regex("\b" & AttributName & "=\""([^\""]*?)""", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If genRegex.IsMatch(TagString) Then GetAttribute = genRegex.Match(TagString).Groups(1).Value

        If LCase(GetAttribute) = "yes" Then GetAttribute = "true"
        If LCase(GetAttribute) = "no" Then GetAttribute = "false"
        If UCase(GetAttribute) = "BREAK" Then GetAttribute = "<br/>"
    End Function

    Private Function GetDPSingleField(ByVal TagString As String, ByVal FieldValue As String) As String
        ' Translation is opt-in. Without a Translate attribute, the default "NO" becomes "false",
        ' so FieldValue is returned unchanged.
        If CBool(GetAttribute(TagString, "Translate", "NO")) = True Then
            GetDPSingleField = Globals.GetString(FieldValue)
        Else
            GetDPSingleField = FieldValue
        End If
    End Function

    ''' <summary>
    ''' Builds a title from a profile. The title is shown by default and falls back to OriginalTitle
    ''' when Title is blank. Edition is added only when ShowDesc is set. For example, Title "Alien"
    ''' with Edition "Director's Cut" gives "Alien: Director's Cut". With ShowTitle="No", the
    ''' edition alone is returned.
    ''' </summary>
    Private Function GetDPTitle(ByVal TagString As String, ByRef Profile As CCViewerDb.clsCCVProfile) As String
        ' Any error, such as an attribute value that CBool cannot parse, shows a message box
        ' captioned TITLE. The function then returns whatever it had assigned so far, which is at
        ' least the empty string.
        On Error GoTo ERR_HANDLER

        GetDPTitle = ""

        Dim showTitle, showDesc As Boolean
        showTitle = CBool(GetAttribute(TagString, "ShowTitle", "YES"))
        showDesc = CBool(GetAttribute(TagString, "ShowDesc", "NO"))
        Dim UseOriginal As Boolean = CBool(GetAttribute(TagString, "UseOriginalTitleIfBlank", "YES"))

        If showTitle = True Then
            GetDPTitle = Profile.Title
            If GetDPTitle = "" And UseOriginal = True Then GetDPTitle = Profile.OriginalTitle
        End If
        If showDesc = True And Profile.Edition <> "" Then
            If GetDPTitle = "" Then
                GetDPTitle = Profile.Edition
            Else
                GetDPTitle = GetDPTitle & ": " & Profile.Edition
            End If
        End If

        Exit Function
ERR_HANDLER:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "TITLE")

    End Function

    ''' <summary>
    ''' The episode overload has no Edition step. The TITLE case in SwitchByTagName resolves here
    ''' because it passes a clsCCVEpisode. With ShowTitle="No", the result is the empty string.
    ''' </summary>
    Private Function GetDPTitle(ByVal TagString As String, ByRef Episode As CCViewerDb.clsCCVEpisode) As String
        On Error GoTo ERR_HANDLER

        GetDPTitle = ""

        Dim showTitle As Boolean = CBool(GetAttribute(TagString, "ShowTitle", "YES"))
        Dim UseOriginal As Boolean = CBool(GetAttribute(TagString, "UseOriginalTitleIfBlank", "YES"))

        If showTitle = True Then
            GetDPTitle = Episode.Title
            ' Returns OriginalTitle directly when Title is blank and UseOriginalTitleIfBlank is
            ' left at its default or set to Yes.
            If GetDPTitle = "" And UseOriginal = True Then Return Episode.OriginalTitle
        End If

        Exit Function
ERR_HANDLER:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "TITLE")

    End Function


End Class
