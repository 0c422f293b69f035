' Turns parsed skin-tag attributes plus profile, episode and credit data into HTML fragments for
' titles, cover images, ratings, cast, crew and simple lists. Each Get* function reads its options
' from the tag string through GetAttribute, then walks the data and joins entries with a
' configurable divider, trimming the last one off. Cast and crew both build each person's name
' through CreateNameString, which adds links, crosslinks and headshots. The OfflineHTML flag
' decides whether links point at the in-app "blank.html?..." handler or at static pages and
' relative cover paths. Most functions trap errors with On Error, show a message box titled with
' the tag name and return whatever had been built so far.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.IO
Imports CCViewerDb
Imports CCViewerUI
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class clsSkinHandler

    ''' <summary>
    ''' Falls back to Title when OriginalTitle is blank (unless UseTitleIfBlank is NO), then may
    ''' append the description. For example, OriginalTitle "", Title "X" and Desc "Extended" with
    ''' ShowDesc YES give "X: Extended". Episodes never get the description appended.
    ''' </summary>
    Private Function GetDPOriginalTitle(ByVal TagString As String, ByVal Title As String, ByVal OriginalTitle As String, ByVal Desc As String, Optional ByVal IsEpisode As Boolean = False) As String
        On Error GoTo ErrorHandler
        Dim OriginalTitleString As String
        Dim UseTitleIfBlank As Boolean
        Dim ShowDesc As Boolean

        UseTitleIfBlank = CBool(GetAttribute(TagString, "UseTitleIfBlank", "YES"))
        ShowDesc = CBool(GetAttribute(TagString, "ShowDesc", "NO"))
        OriginalTitleString = OriginalTitle
        If UseTitleIfBlank And OriginalTitleString = "" Then
            OriginalTitleString = Title
        End If
        ' If the chosen title is still empty, only the description is returned, so the output
        ' never starts with ": ".
        If ShowDesc = True And Not Desc = "" And Not IsEpisode Then
            If OriginalTitleString = "" Then
                Return Desc
            End If
            Return OriginalTitleString & ": " & Desc
        End If
        Return OriginalTitleString
' Only reached on a runtime error, since every normal path returns above; the partly built title
' is returned after the message.
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "ORIGINAL_TITLE")
        Return OriginalTitleString
    End Function


    ''' <summary>
    ''' Returns OriginalSortTitle, or SortTitle when it is blank and the UseSortTitleIfBlank
    ''' attribute (default YES) allows it.
    ''' </summary>
    Private Function GetCCVOriginalSortTitle(ByVal TagString As String, SortTitle As String, OriginalSortTitle As String) As String
        On Error GoTo ErrorHandler
        Dim OriginalTitleString As String
        Dim UseTitleIfBlank As Boolean

        UseTitleIfBlank = CBool(GetAttribute(TagString, "UseSortTitleIfBlank", "YES"))
        OriginalTitleString = OriginalSortTitle
        If UseTitleIfBlank And OriginalTitleString = "" Then
            Return SortTitle
        End If
        Return OriginalTitleString
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "ORIGINALTITLE")
        Return OriginalTitleString
    End Function

    ''' <summary>
    ''' Title priority is CustomTitle, then OriginalTitle if UseOriginalTitleIfBlank (default NO),
    ''' then Title if UseTitleIfBlank (default YES); each fallback applies only while the string is
    ''' still empty.
    ''' </summary>
    Private Function GetCCVCustomTitle(ByVal TagString As String, ByVal Title As String, CustomTitle As String, ByVal OriginalTitle As String, ByVal Desc As String, IsEpisode As Boolean) As String
        On Error GoTo ErrorHandler
        Dim CustomTitleString As String
        Dim UseOriginalTitleIfBlank As Boolean
        Dim UseTitleIfBlank As Boolean
        Dim ShowDesc As Boolean

        ' Episodes skip every option and show their plain Title, so no attribute affects them.
        If IsEpisode Then
            Return Title
        End If
        UseTitleIfBlank = CBool(GetAttribute(TagString, "UseTitleIfBlank", "YES"))
        UseOriginalTitleIfBlank = CBool(GetAttribute(TagString, "UseOriginalTitleIfBlank", "NO"))
        ShowDesc = CBool(GetAttribute(TagString, "ShowDesc", "NO"))
        CustomTitleString = CustomTitle
        If UseOriginalTitleIfBlank And CustomTitleString = "" Then
            CustomTitleString = OriginalTitle
        End If
        If UseTitleIfBlank And CustomTitleString = "" Then
            CustomTitleString = Title
        End If

        ' Same description rule as GetDPOriginalTitle: description alone when no title survived,
        ' otherwise "title: description".
        If ShowDesc = True And Not Desc = "" Then
            If CustomTitleString = "" Then
                Return Desc
            End If
            Return CustomTitleString & ": " & Desc
        End If
        Return CustomTitleString
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "CUSTOM_TITLE")
        Return CustomTitleString
    End Function

    ''' <summary>
    ''' Builds an IMG tag wrapped in a link for the front, back or spine scan named by the Face
    ''' attribute. For example, Face BACK and ProfileID "Key_ABC" look for the cover path plus "ABC"
    ''' (after invalid-character replacement) plus "b.jpg". An empty string is returned when the
    ''' face is unknown or no image can be offered.
    ''' </summary>
    Private Function GetDPImage(ByVal TagString As String, ByVal ProfileID As String, ByVal OfflineHTML As Boolean, Optional ByVal BoxsetImages As Boolean = False) As String
        On Error GoTo ErrorHandler
        Dim Face As String
        Dim DefaultHeight As String
        Dim Height As String
        Dim Width As String
        Dim Style As String
        Dim BareProfileID As String
        Dim ImageFile As String
        Dim ImageCode As String
        Dim URL As String
        Dim ImageString As String

        Face = UCase(GetAttribute(TagString, "Face", "FRONT"))
        'Link will be to the profile ID regardless of whether we 
        'want to show the front or back or spine
        BareProfileID = ProfileID
        ' BareProfileID keeps the "Key_" text for the box-set link, while the file name and page
        ' name use the ID with it removed.
        ProfileID = Replace(ProfileID, "Key_", "")
        ImageFile = mDB.CoverPath & ReplaceInvalidFileCharacters(ProfileID, "")
        ImageCode = ""
        If UCase(Face) = "FRONT" Then
            ImageCode = "f"
        End If
        If UCase(Face) = "BACK" Then
            ImageCode = "b"
        End If
        If UCase(Face) = "SPINE" Then
            ImageCode = "s"
        End If
        ' Any Face value other than FRONT, BACK or SPINE yields no image at all.
        If ImageCode = "" Then
            Return ""
        End If
        ' Offline output that uses the online scan source has no spine images, so spine requests
        ' return nothing there.
        If OfflineHTML Then
            If UseMyProfilerScans And ImageCode = "s" Then
                Return ""
            End If
        End If
        ImageFile = ImageFile & ImageCode & ".jpg"
        ' Width defaults to 160 only when no HEIGHT is given; with a HEIGHT the width stays empty
        ' unless set, so the browser keeps the aspect ratio.
        DefaultHeight = GetAttribute(TagString, "HEIGHT", "")
        If Not DefaultHeight = "" Then
            Width = GetAttribute(TagString, "WIDTH", "")
        Else
            Width = GetAttribute(TagString, "WIDTH", "160")
        End If
        Style = ""
        If Not Width = "" Then
            Style = " WIDTH=" & Width
        End If
        If Not DefaultHeight = "" Then
            Style = Style & " HEIGHT=" & DefaultHeight
        End If
        URL = ""
        If Not BoxsetImages Then
            If Not OfflineHTML Then
                If File.Exists(ImageFile) Then
                    ' In the viewer the link goes to blank.html with the cover path, spaces
                    ' encoded as %20, while the image itself uses PathToURL.
                    URL = "<A HREF=""" & "blank.html?cover=" & ImageFile.Replace(" ", "%20") & """><IMG SRC=""" & PathToURL(ImageFile) & """" & Style & "></A>"
                End If
            Else
                ImageString = """" & PathToURL(ImageFile) & """"
                'Use online covers
                If VB.Left(LCase(ProfileID), 3) = "ccv" And Not UseCoverScansLocally Then
                    ImageString = VB.Replace(ImageString, PathToURL(mDB.CoverPath), "../Covers/")
                End If
                ' For offline output the image is also emitted for profiles without a local file
                ' when the online scan source is enabled, except for "ccv" profiles, which always
                ' need the file.
                If File.Exists(ImageFile) Or (UseMyProfilerScans And Not (VB.Left(LCase(ProfileID), 3) = "ccv")) Then
                    URL = "<A HREF=" & ImageString & "><IMG SRC=" & ImageString & Style & "></A>"
                End If
            End If
        Else
            'If we are getting the box set images then we want to show the CCV front image and
            'link to the box set
            If Not OfflineHTML Then
                If File.Exists(ImageFile) Then
                    URL = "<A HREF=""" & "blank.html?profileid=" & BareProfileID & """><IMG SRC=""" & PathToURL(ImageFile) & """" & Style & "></A>"
                End If

            Else
                If UseMyProfilerScans And Not (VB.Left(LCase(ProfileID), 3) = "ccv") Then
                    ' Non-"ccv" profiles point at an online image path grouped by the first two
                    ' characters of the ID, with the same face letter and ".jpg" suffix.
                    ImageString = """http://www.invelos.com/mpimages/" & VB.Left(ProfileID, 2) & "/" & ReplaceInvalidFileCharacters(ProfileID, "") & ImageCode & ".jpg"""
                Else
                    ImageString = """" & PathToURL(ImageFile) & """"
                End If
                'Use online covers
                If VB.Left(LCase(ProfileID), 3) = "ccv" And Not UseCoverScansLocally Then
                    ImageString = VB.Replace(ImageString, PathToURL(mDB.CoverPath), "../Covers/")
                End If
                If File.Exists(ImageFile) Or (UseMyProfilerScans And Not (VB.Left(LCase(ProfileID), 3) = "ccv")) Then
                    ' Offline box-set images link to the member's own page, named by the ID plus
                    ' ".html".
                    URL = "<A HREF=""" & ProfileID & ".html""><IMG SRC=" & ImageString & Style & "></A>"
                End If
            End If
        End If
        Return URL
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "IMAGE")
        ' On error the message is shown and any tag built so far is returned.
        GetDPImage = URL
        Exit Function
    End Function

    ''' <summary>
    ''' Returns the rating text, and with ShowDetails YES appends the localized word "for" and the
    ''' rating details when those are not empty.
    ''' </summary>
    Private Function GetDPRating(ByVal TagString As String, ByRef Profile As clsCCVProfile) As String
        On Error GoTo ErrorHandler
        Dim RatingDetails As Boolean
        Dim RatingString As String

        RatingDetails = CBool(GetAttribute(TagString, "ShowDetails", "NO"))
        RatingString = Profile.Rating.Rating
        If RatingDetails = True Then
            If Not Profile.Rating.RatingDetails = "" Then
                RatingString = RatingString & " " & GetString("for") & " " & Profile.Rating.RatingDetails
            End If
        End If
        Return RatingString
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "RATING")
        Exit Function
    End Function
    ''' <summary>
    ''' Episode overload: only the bare rating, ignoring every tag attribute.
    ''' </summary>
    Private Function GetDPRating(ByVal TagString As String, ByRef Episode As clsCCVEpisode) As String
        On Error GoTo ErrorHandler
        Return Episode.Rating.Rating
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "RATING")
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the cast list as a sequence of NOBREAK-wrapped entries joined by the Divider
    ''' attribute. Role entries starting with "[Div" are headings rather than people; a "[DivGroup]"
    ''' heading starts a group whose members get a "* " prefix until the next heading. Only real
    ''' cast members count toward MaxList.
    ''' </summary>
    Private Function GetDPCast(ByVal TagString As String, ByRef CCVCast As clsCCVCredits, ByVal IsEpisode As Boolean, OfflineHTML As Boolean) As String
        On Error GoTo ErrorHandler
        Dim CastSeperator As String
        Dim ColorNames As Boolean
        Dim Divider As Boolean
        Dim RolesFirst As Boolean
        Dim RoleSeparator As String
        Dim ShowHeadshot As Boolean
        Dim ShowRoles As Boolean
        Dim UseCommonName As Boolean
        Dim HeadshotWidth As String
        Dim HeadshotRight As Boolean
        Dim NameClass As String
        Dim RoleClass As String
        Dim DividerClass As String
        Dim numCast As Integer
        Dim MaxList As Integer
        Dim CastString As String = ""
        Dim CastMember As clsCCVCredit
        Dim NameString As String
        Dim RoleString As String
        Dim Role As String
        Dim RoleDivGroup As String
        Dim ShowRoleTypes As Boolean
        Dim InGroup As Boolean
        Dim ShowBirthYears As Boolean
        Dim ShowDubbingArtists As Boolean
        Dim ShowNoDividers As Boolean
        Dim RoleDiv As Boolean

        RoleDiv = CBool(GetAttribute(TagString, "RoleDivIfBlank", "NO"))
        RolesFirst = CBool(GetAttribute(TagString, "RolesFirst", "NO"))
        ColorNames = CBool(GetAttribute(TagString, "ColorNames", "NO"))
        RoleSeparator = GetAttribute(TagString, "RoleDivider", " as ")
        ShowRoles = CBool(GetAttribute(TagString, "ShowRoles", "NO"))
        CastSeperator = GetAttribute(TagString, "Divider", ", ")
        MaxList = 0
        ' MaxList stays 0 (no limit) when the attribute is not numeric.
        If IsNumeric(GetAttribute(TagString, "MaxList", "0")) Then
            MaxList = CInt(GetAttribute(TagString, "MaxList", "0"))
        End If

        ShowHeadshot = CBool(GetAttribute(TagString, "ShowHeadshot", "NO"))
        HeadshotWidth = GetAttribute(TagString, "HeadshotWidth", "30")
        HeadshotRight = CBool(GetAttribute(TagString, "HeadshotRight", "NO"))
        UseCommonName = CBool(GetAttribute(TagString, "UseCommonName", "NO"))
        Dim AsCredited = CBool(GetAttribute(TagString, "AsCredited", "YES"))
        ' AsCredited NO forces the common-name lookup even when UseCommonName is NO.
        UseCommonName = UseCommonName Or Not AsCredited
        ShowNoDividers = CBool(GetAttribute(TagString, "ShowNoDividers", "NO"))

        NameClass = GetAttribute(TagString, "NameClass", "")
        RoleClass = GetAttribute(TagString, "RoleClass", "")
        DividerClass = GetAttribute(TagString, "DividerClass", "")
        ShowRoleTypes = CBool(GetAttribute(TagString, "RoleTypes", "YES"))
        ShowBirthYears = CBool(GetAttribute(TagString, "ShowBirthYears", "NO"))
        ShowDubbingArtists = CBool(GetAttribute(TagString, "ShowDubbingArtists", "NO"))
        numCast = 1
        RoleDivGroup = ""
        InGroup = False
        For Each CastMember In CCVCast
            RoleString = ""
            ' Every entry opens a NOBREAK, except headings when ShowNoDividers is set, because
            ' those headings are skipped entirely below.
            If Not (Left(CastMember.Role, 4) = "[Div" And ShowNoDividers) Then CastString = CastString & "<NOBREAK>"
            Role = CastMember.Role
            NameString = CastMember.FullName
            If UseCommonName Then
                ' The common name is looked up by full name and birth year, so two people with the
                ' same name can map differently.
                NameString = mDB.GetCommonName(NameString, CStr(CastMember.BirthYear))
            End If
            If Left(Role, 4) = "[Div" Then
                If Not ShowNoDividers Then
                    ' A group heading remembers its name so members whose role equals it can drop
                    ' the duplicate role text below; any other heading ends the group.
                    If Role = "[DivGroup]" Then
                        InGroup = True
                        RoleDivGroup = NameString
                    Else
                        InGroup = False
                        RoleDivGroup = ""
                    End If
                    RoleString = NameString
                    If Not DividerClass = "" Then
                        NameString = "<SPAN CLASS=""" & DividerClass & """>" & NameString & "</SPAN>"
                    End If
                    CastString = CastString & NameString
                    CastString = CastString & "</NOBREAK>"
                    CastString = CastString & CastSeperator
                End If
            Else
                NameString = CreateNameString(CastMember, ColorNames, ShowHeadshot, HeadshotWidth, HeadshotRight, OfflineHTML, ShowBirthYears, NameString)
                If Not NameClass = "" Then
                    NameString = "<SPAN CLASS=""" & NameClass & """>" & NameString & "</SPAN>"
                End If
                If ShowRoles Then
                    ' A member whose role repeats the group heading shows no role, because the
                    ' heading already says it.
                    If RoleDivGroup = Role Then
                        Role = ""
                    End If
                    If ShowRoleTypes Then
                        ' Voice plus uncredited uses one combined string; otherwise each flag adds
                        ' its own parenthesised, localized label.
                        If CastMember.IsVoice And CastMember.IsUncredited Then
                            Role = Role & " " & GetString("(voice, uncredited)")
                        Else
                            If CastMember.IsVoice Then
                                Role = Role & " " & GetString("(voice)")
                            End If
                            If CastMember.IsUncredited Then
                                Role = Role & " " & GetString("(uncredited)")
                            End If
                            If CastMember.IsCreditOnly Then
                                Role = Role & " " & GetString("(credit only)")
                            End If
                        End If
                    End If
                    If ShowDubbingArtists And Not CastMember.DubbingArtist = "" Then
                        Role = Role & "<br/>" & "(" & CastMember.DubbingArtist & ")"
                    End If
                    If Not RoleClass = "" Then
                        Role = "<SPAN CLASS=""" & RoleClass & """>" & Role & "</SPAN>"
                    End If
                    If Not RolesFirst Then
                        ' The role divider is added when there is role text, or when it is empty
                        ' and RoleDivIfBlank is YES; for example, "Ann" with role "Nurse" and the
                        ' default divider becomes "Ann as Nurse".
                        If (RoleDiv And Role = "") Or Not Role = "" Then
                            NameString = NameString & RoleSeparator & Role
                        End If
                    Else
                        If (RoleDiv And Role = "") Or Not Role = "" Then
                            NameString = Role & RoleSeparator & NameString
                        End If
                    End If
                End If
                If InGroup Then
                    CastString = CastString & "* " & NameString
                Else
                    CastString = CastString & NameString
                End If
                CastString = CastString & "</NOBREAK>"
                CastString = CastString & CastSeperator
                numCast = numCast + 1
                ' numCast starts at 1 and grows after each member, so with MaxList 3 the loop
                ' stops after the third member; headings are not counted.
                If Not MaxList = 0 And numCast > MaxList Then
                    Exit For
                End If
            End If
        Next
        If Not CastString = "" Then
            ' Each entry ends with the separator, so cutting its length off the end removes
            ' exactly the trailing one; for example, "A, B, " becomes "A, B".
            CastString = Left(CastString, Len(CastString) - Len(CastSeperator))
        End If
        Return CastString
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "CAST")
        Return CastString
    End Function

    ''' <summary>
    ''' Joins first, middle and last name with single spaces, skipping empty parts, and can colour
    ''' each part with its own FONT tag. The result is then optionally replaced by the common name,
    ''' given a birth year, wrapped in a link and given a headshot, in that order.
    ''' </summary>
    Private Function CreateNameString(ByRef CastMember As clsCCVCredit, ByVal ColorNames As Boolean, ByVal ShowHeadshot As Boolean, ByVal HeadshotWidth As String, ByVal RightSide As Boolean, OfflineHTML As Boolean, ShowBirthYear As Boolean, Optional ByVal CommonName As String = "")
        Dim NameString As Object
        Dim NameBirthYear As Integer
        NameBirthYear = CastMember.BirthYear
        NameString = ""
        If Not CastMember.FirstName = "" Then
            If ColorNames Then
                NameString = NameString & "<FONT COLOR='#000080'>"
            End If
            NameString = NameString & CastMember.FirstName
            If ColorNames Then
                NameString = NameString & "</FONT>"
            End If
        End If
        If Not CastMember.MiddleName = "" Then
            If NameString <> "" Then
                NameString = NameString & " "
            End If
            If ColorNames Then
                NameString = NameString & "<FONT COLOR='#800000'>"
            End If
            NameString = NameString & CastMember.MiddleName
            If ColorNames Then
                NameString = NameString & "</FONT>"
            End If
        End If
        If Not CastMember.LastName = "" Then
            If NameString <> "" Then
                NameString = NameString & " "
            End If
            If ColorNames Then
                NameString = NameString & "<FONT COLOR='#008000'>"
            End If
            NameString = NameString & CastMember.LastName
            If ColorNames Then
                NameString = NameString & "</FONT>"
            End If
        End If
        ' A common name other than the credited one is shown whole, in place of the name parts.
        If CommonName <> "" And CommonName <> CastMember.FullName Then NameString = CommonName
        ' A birth year of 0 is treated as unknown and not shown; for example, "Ann Lee" with 1950
        ' becomes "Ann Lee (1950)".
        If ShowBirthYear And Not NameBirthYear = 0 Then
            NameString = NameString & " (" & NameBirthYear.ToString & ")"
        End If
        If Not OfflineHTML Then
            ' The in-app link sends full name and birth year separated by "|", so an unknown year
            ' is sent as "|0".
            NameString = "<A HREF=""" & "blank.html?actorid=" & CastMember.FullName & "|" & NameBirthYear.ToString & """" & ">" & NameString & "</A>"
        Else
            ' Offline pages get a script crosslink only when crosslinks are enabled; the target
            ' key comes from the common name, so all credits for one person share it.
            If GenerateCrosslinks Then
                NameString = "<a href=""" & "#" & """ onclick=""displayCrossLink('person-" & GetCrosslinkName(mDB.GetCommonName(CastMember.FullName, NameBirthYear.ToString)) & "'); return false;"">" & NameString & "</a>"
            End If
        End If
        ' The headshot goes after the name with one space when HeadshotRight is YES, otherwise
        ' before it with two spaces.
        If ShowHeadshot Then
            If RightSide Then
                NameString = NameString & " " & DisplayHeadshot(CastMember, HeadshotWidth, OfflineHTML)
            Else
                NameString = DisplayHeadshot(CastMember, HeadshotWidth, OfflineHTML) & "  " & NameString
            End If
        End If
        Return NameString
    End Function

    ''' <summary>
    ''' Builds the crew list for one category, or for every category when Category is empty. Each
    ''' role is sorted into a type either through the database's crew-type dictionary (unknown roles
    ''' become "Other") or through GetCustomRoleType, and compared case-insensitively with Category.
    ''' Prefix and Suffix wrap the result only when it is not empty.
    ''' </summary>
    Private Function GetDPCrew(ByVal Category As String, ByVal TagString As String, ByRef CCVCrew As clsCCVCredits, Optional UseProfilerCategories As Boolean = False, Optional ByVal IsEpisode As Boolean = False, Optional OfflineHTML As Boolean = False) As String
        On Error GoTo ErrorHandler
        Dim CrewSeperator As String
        Dim ColorNames As Boolean
        Dim Divider As Boolean
        Dim RolesFirst As Boolean
        Dim RoleSeparator As String
        Dim ShowHeadshot As Boolean
        Dim ShowRoles As Boolean
        Dim UseCommonName As Boolean
        Dim numCrew As Integer
        Dim MaxList As Integer
        Dim CrewString As String
        Dim CrewMember As clsCCVCredit
        Dim NameString As String
        Dim PrefixString As String
        Dim SuffixString As String
        Dim HeadshotWidth As String
        Dim HeadshotRight As Boolean
        Dim NameClass As String
        Dim RoleClass As String
        Dim DividerClass As String
        Dim ShowBirthYears As Boolean
        Dim ShowNoDividers As Boolean
        Dim Role As String
        Dim RoleType As String
        Dim CrewDict As Dictionary(Of String, String)

        RolesFirst = CBool(GetAttribute(TagString, "RolesFirst", "NO"))
        ColorNames = CBool(GetAttribute(TagString, "ColorNames", "NO"))
        RoleSeparator = GetAttribute(TagString, "RoleDivider", "...")
        ShowRoles = CBool(GetAttribute(TagString, "ShowRoles", "NO"))
        CrewSeperator = GetAttribute(TagString, "Divider", ", ")
        MaxList = 0
        If IsNumeric(GetAttribute(TagString, "MaxList", "0")) Then
            MaxList = CInt(GetAttribute(TagString, "MaxList", "0"))
        End If


        PrefixString = GetAttribute(TagString, "Prefix", "")
        SuffixString = GetAttribute(TagString, "Suffix", "")

        UseCommonName = CBool(GetAttribute(TagString, "UseCommonName", "NO"))
        Dim AsCredited = CBool(GetAttribute(TagString, "AsCredited", "YES"))
        UseCommonName = UseCommonName Or Not AsCredited
        ShowNoDividers = CBool(GetAttribute(TagString, "ShowNoDividers", "NO"))

        NameClass = GetAttribute(TagString, "NameClass", "")
        RoleClass = GetAttribute(TagString, "RoleClass", "")
        DividerClass = GetAttribute(TagString, "DividerClass", "")
        ShowBirthYears = CBool(GetAttribute(TagString, "ShowBirthYears", "NO"))

        ShowHeadshot = CBool(GetAttribute(TagString, "ShowHeadshot", "NO"))
        HeadshotWidth = GetAttribute(TagString, "HeadshotWidth", "30")
        HeadshotRight = CBool(GetAttribute(TagString, "HeadshotRight", "NO"))
        ' A negative MaxList is turned into 1, so only the first matching crew member is listed.
        If MaxList < 0 Then MaxList = 1
        CrewString = ""
        numCrew = 1
        CrewDict = mDB.GetDPCrewTypes()
        Dim CategoryCount As Integer = 0
        For Each CrewMember In CCVCrew
            NameString = ""
            RoleType = ""
            Role = CrewMember.Role
            ' Headings are emitted whatever Category is, so a filtered list can still contain
            ' headings with no members under them.
            If Left(Role, 4) = "[Div" Then
                If Not ShowNoDividers Then
                    NameString = CrewMember.FullName
                    If Not DividerClass = "" Then
                        NameString = "<SPAN CLASS=""" & DividerClass & """>" & NameString & "</SPAN>"
                    End If
                    CrewString = CrewString & "<NOBREAK>" & NameString & "</NOBREAK>" & CrewSeperator
                End If
            Else
                If UseProfilerCategories Then
                    If CrewDict.ContainsKey(Role) Then
                        RoleType = CrewDict(Role)
                    Else
                        RoleType = "Other"
                    End If
                Else
                    RoleType = GetCustomRoleType(Role)
                End If

                If LCase(RoleType) = LCase(Category) Or Category = "" Then  ' Ignore crew positions that are not in this category
                    Dim NameHold = CrewMember.FullName
                    If UseCommonName Then
                        ' Unlike the cast, the name passed on is the full name unless the common
                        ' name is requested, and CreateNameString swaps it in only when it
                        ' differs.
                        NameHold = mDB.GetCommonName(CrewMember.FullName, CrewMember.BirthYear.ToString)
                    End If
                    NameString = CreateNameString(CrewMember, ColorNames, ShowHeadshot, HeadshotWidth, HeadshotRight, OfflineHTML, ShowBirthYears, NameHold)
                    If Not NameClass = "" Then
                        NameString = "<SPAN CLASS=""" & NameClass & """>" & NameString & "</SPAN>"
                    End If
                    If ShowRoles Then
                        If Not RoleClass = "" Then
                            Role = "<SPAN CLASS=""" & RoleClass & """>" & Role & "</SPAN>"
                        End If
                        If Not RolesFirst Then
                            ' Crew roles are always joined with the separator, default "...", even
                            ' when the role text is empty.
                            NameString = NameString & RoleSeparator & Role
                        Else
                            NameString = Role & RoleSeparator & NameString
                        End If
                    End If

                    CrewString = CrewString & "<NOBREAK>" & NameString & "</NOBREAK>" & CrewSeperator
                    ' Only matching crew members count toward MaxList; with MaxList 2 the loop
                    ' stops after the second match.
                    numCrew = numCrew + 1
                    If Not MaxList = 0 And numCrew > MaxList Then
                        Exit For
                    End If
                End If
            End If
        Next
        If Not CrewString = "" Then
            ' The trailing separator is removed before Prefix and Suffix are added, so neither is
            ' emitted for an empty list.
            CrewString = PrefixString & Left(CrewString, Len(CrewString) - Len(CrewSeperator)) & SuffixString
        End If
        Return CrewString
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "CREW_" & Category)
        Return CrewString
    End Function

    ''' <summary>
    ''' Joins each entry of the collection with the Divider attribute, translating it through
    ''' GetString when Translate is YES; the trailing separator is trimmed in the same way as for
    ''' cast and crew.
    ''' </summary>
    Private Function GetDPSimpleTable(ByVal TagString As String, ByRef SimpleColl As Object) As String
        Dim SimpleSeparator As String
        Dim Entry As String
        Dim SimpleString As String
        SimpleSeparator = GetAttribute(TagString, "Divider", ", ")
        Dim Translate = CBool(GetAttribute(TagString, "Translate", "NO"))
        SimpleString = ""
        ' Entry is a String, so every item of the collection has to convert to text.
        For Each Entry In SimpleColl
            If Translate Then
                SimpleString = SimpleString & GetString(Entry) & SimpleSeparator
            Else
                SimpleString = SimpleString & "" & Entry & SimpleSeparator
            End If
        Next
        If Not SimpleString = "" Then
            SimpleString = Left(SimpleString, Len(SimpleString) - Len(SimpleSeparator))
        End If
        Return SimpleString
    End Function

End Class
