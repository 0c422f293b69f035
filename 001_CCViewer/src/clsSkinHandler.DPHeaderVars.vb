' Builds a block of JavaScript source text that exposes one movie profile or one TV episode to a
' skin template as constructor functions, global DP_ variables and arrays. GetDPHeaderVars reads
' its switches from a tag string through GetAttribute. It then walks the profile's late-bound
' members section by section and appends every line to one result string. Program-wide values come
' from the shared mDB object and class fields such as mSkinName, GetString supplies translated
' captions, and text placed between quotes mostly passes through ConvertJavaString first. When
' offline HTML is requested, the cast and crew sections can also copy resized headshot images into
' the export folder.
Imports System.IO
Imports CCViewerDb

Partial Public Class clsSkinHandler

#Region "Generate JS Settings"

    ''' <summary>
    ''' Everything is accumulated in tempStr in a fixed order: constructor definitions, then the
    ''' general, formats, features, personal, review, locks, genre, studio, subtitle, audio, disc,
    ''' tag, box set and link sections, and finally cast and crew. Profile is typed Object, so every
    ''' member access is resolved at run time. The same code serves a profile and an episode, and
    ''' IsEpisode makes it write fixed placeholder values for many fields instead of reading them.
    ''' </summary>
    Private Function GetDPHeaderVars(TagString As String, ByRef Profile As Object, IsEpisode As Boolean, _
                                     OfflineHTML As Boolean) As String
        'PURPOSE: Generates a string with definitions of the DVDProfiler object models to be used in JavaScript
        'INPUT: TagString - string used for initialization of range-tag with settings
        '       Profile - DVDProfiler movie.
        '       IsEpisode - True if we a re looking at a TV Show Episode
        '       OfflineHTML - if True we need to copy images to disc and adapt the relative paths in JavaScripts 

        On Error GoTo eh

        ' Any run-time error in the steps below jumps to the eh label set just above and abandons
        ' the partially built text. This includes a late-bound member that Profile does not
        ' answer.
        Dim tempStr As String = ""
        'Return String
        Dim Language As String = GetAttribute(TagString, "Language", "JavaScript")
        Dim bComments As Boolean  'If True add comments (// ...) for each section
        Dim bIncludeCast As Boolean 'include cast definitions
        Dim bIncludeCrew As Boolean 'include crew definitions
        Dim bIncludeRest As Boolean 'include all other definitions
        Dim strIncludeSpecific As String 'comma separated list of sections to include
        Dim iCopyHeadshotsWidth As Integer '> 0: copy thumbnails for unknown persons and resize them to this size

        ' iGenre is never assigned before the genre loop, so it starts at the Integer default of
        ' 0, and the first genre gets index 0.
        Dim i, iGenre As Integer
        Dim strGenre As String
        ' ItemCount and DPStr are shared by every array section and are reset before each one, so
        ' no count or buffered element line leaks from one array into the next.
        Dim ItemCount As Integer
        Dim DPStr As String

        Dim strIDText As String

        ' Each switch is read from the tag string with a text default and converted on assignment
        ' to its Boolean or Integer local. A tag without any of these attributes therefore gives
        ' comments on, cast and crew off, the general sections on, no specific section and no
        ' headshot copying.
        bComments = GetAttribute(TagString, "Comments", "True")
        bIncludeCast = GetAttribute(TagString, "IncludeCast", "False")
        bIncludeCrew = GetAttribute(TagString, "IncludeCrew", "False")
        bIncludeRest = GetAttribute(TagString, "IncludeRest", "True")
        ' The specific-section value is compared below as a whole string, by equality or by
        ' StartsWith, so it picks out one section such as DP_Discs or DP_ReviewAudio when
        ' IncludeRest is off.
        strIncludeSpecific = GetAttribute(TagString, "IncludeSpecific", "")
        ' A width of zero or less turns headshot copying off. A positive width only has an effect
        ' together with OfflineHTML and the other conditions tested in the cast and crew sections.
        iCopyHeadshotsWidth = GetAttribute(TagString, "CopyHeadshotsWidth", "0")

        strIDText = ""

        ' Episodes are identified by EpisodeID and profiles by ProfileID. The chosen ID is later
        ' written unchanged, apart from the prefix removal, as DP_UPC.
        If IsEpisode = True Then
            strIDText = Profile.EpisodeID
        Else
            strIDText = Profile.ProfileID
        End If
        ' Replace removes every occurrence of the prefix, not only a leading one. A value such as
        ' Key_12345 becomes 12345.
        strIDText = Replace(strIDText, "Key_", "")
        ' Section headings are JavaScript line comments, so turning them off changes only how
        ' readable the output is, never the value of any variable.
        If bComments = True Then
            tempStr &= vbCrLf & "// Object Types" & vbCrLf
        End If

        'Definition of DP_CastEntry
        If bIncludeCast = True Then
            ' The constructors are written ahead of the data that calls them. DP_CastEntry takes
            ' eleven parameters, in the exact order used by both the divider and the person calls
            ' in the cast section further down. A parameter added here must be added at the same
            ' position in both of those calls.
            tempStr &= vbTab & "function DP_CastEntry(id, firstName, middleName, lastName, role, voice, uncredited, creditedAs, hasImage, " & _
                "birthYear, dividerType)" & vbCrLf
            tempStr &= vbTab & "{" & vbCrLf
            tempStr &= vbTab & vbTab & "this.id = id;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.firstName = firstName;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.middleName = middleName;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.lastName = lastName;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.role = role;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.voice = voice;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.uncredited = uncredited;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.creditedAs = creditedAs;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.hasImage = hasImage;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.birthYear = birthYear;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.dividerType = dividerType;" & vbCrLf
            tempStr &= vbTab & "}" & vbCrLf
        End If
        If bIncludeCrew = True Then
            ' DP_CrewEntry takes thirteen parameters. The divider and person calls in the crew
            ' section must supply them in this order, with creditedAs in the seventh position.
            tempStr &= vbTab & "function DP_CrewEntry(id, firstName, middleName, lastName, creditType, creditSubtype, creditedAs, " & _
                "creditType_Translated, creditSubtype_Translated, customRole, hasImage, birthYear, dividerType)" & vbCrLf
            tempStr &= vbTab & "{" & vbCrLf
            tempStr &= vbTab & vbTab & "this.id = id;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.firstName = firstName;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.middleName = middleName;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.lastName = lastName;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.creditType = creditType;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.creditSubtype = creditSubtype;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.creditedAs = creditedAs;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.creditType_Translated = creditType_Translated;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.creditSubtype_Translated = creditSubtype_Translated;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.customRole = customRole;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.hasImage = hasImage;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.birthYear = birthYear;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.dividerType = dividerType;" & vbCrLf
            tempStr &= vbTab & "}" & vbCrLf
        End If
        ' The audio-track constructor is written for the general output, or when IncludeSpecific
        ' names DP_AudioTracks exactly. The disc and link constructors below follow the same
        ' pattern with their own section names.
        If bIncludeRest = True Or strIncludeSpecific = "DP_AudioTracks" Then
            tempStr &= vbTab & "function DP_AudioTrack(audioContents, audioFormat, audioChannels, audioContents_Translated, " & _
                "audioFormat_Translated, audioChannels_Translated)" & vbCrLf
            tempStr &= vbTab & "{" & vbCrLf
            tempStr &= vbTab & vbTab & "this.audioContents = audioContents;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.audioFormat = audioFormat;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.audioChannels = audioChannels;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.audioContents_Translated = audioContents_Translated;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.audioFormat_Translated = audioFormat_Translated;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.audioChannels_Translated = audioChannels_Translated;" & vbCrLf
            tempStr &= vbTab & "}" & vbCrLf
        End If
        If bIncludeRest = True Or strIncludeSpecific = "DP_Discs" Then
            tempStr &= vbTab & "function DP_Disc(descriptionSideA, descriptionSideB, discIDSideA, discIDSideB, labelSideA, " & _
                "labelSideB, dualLayeredSideA, dualLayeredSideB, location, slot)" & vbCrLf
            tempStr &= vbTab & "{" & vbCrLf
            tempStr &= vbTab & vbTab & "this.descriptionSideA = descriptionSideA;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.descriptionSideB = descriptionSideB;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.discIDSideA = discIDSideA;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.discIDSideB = discIDSideB;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.labelSideA = labelSideA;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.labelSideB = labelSideB;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.dualLayeredSideA = dualLayeredSideA;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.dualLayeredSideB = dualLayeredSideB;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.location = location;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.slot = slot;" & vbCrLf
            tempStr &= vbTab & "}" & vbCrLf
        End If
        If bIncludeRest = True Or strIncludeSpecific = "DP_MyLinks" Then
            ' DP_MyLink takes the URL first. The link section below passes an info's Value as the
            ' URL, its Name as the description and its Category last.
            tempStr &= vbTab & "function DP_MyLink(URL, description, category)" & vbCrLf
            tempStr &= vbTab & "{" & vbCrLf
            tempStr &= vbTab & vbTab & "this.URL = URL;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.description = description;" & vbCrLf
            tempStr &= vbTab & vbTab & "this.category = category;" & vbCrLf
            tempStr &= vbTab & "}" & vbCrLf
        End If

        'I - GENERAL SECTION
        'if bIncludeRest = false skip entire section

        If bIncludeRest = True Then
            ' Everything up to the matching End If is written only when IncludeRest is on. Within
            ' this block no single variable can be selected through IncludeSpecific.
            If bComments = True Then
                tempStr &= vbCrLf & "// System Information" & vbCrLf
            End If
            ' The four version numbers come from the running application. DP_ProgramVersionRelease
            ' receives the Revision component and DP_ProgramVersionBuild receives the Build
            ' component.
            tempStr &= vbTab & "var DP_ProgramVersionMajor = " & My.Application.Info.Version.Major & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramVersionMinor = " & My.Application.Info.Version.Minor & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramVersionRelease = " & My.Application.Info.Version.Revision & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramVersionBuild = " & My.Application.Info.Version.Build & ";" & vbCrLf
            ' The beta flag is built from a constant False, so it is written as false in every
            ' case. It is lowercased like the other booleans so that it forms a JavaScript
            ' literal.
            tempStr &= vbTab & "var DP_ProgramVersionIsBeta = " & LCase(ConvertBooleanToString(False, False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramLayoutName = " & Chr(34) & mSkinName & Chr(34) & ";" & vbCrLf
            ' Only the database file name, without folder or extension, becomes
            ' DP_ProgramDatabaseName. DP_ProgramPathDatabase keeps the full path.
            Dim DatabasePath As String = Path.GetFileNameWithoutExtension(mDB.DatabasePath)
            tempStr &= vbTab & "var DP_ProgramDatabaseName = " & Chr(34) & ConvertJavaString(DatabasePath) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramPathDatabase = " & Chr(34) & ConvertJavaString(mDB.DatabasePath) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramPathImages = " & Chr(34) & ConvertJavaString(mDB.CoverPath) & Chr(34) & ";" & vbCrLf
            ' The thumbnail folder is formed by appending Thumbnails\ directly to CoverPath, so it
            ' expects CoverPath to end with a separator already.
            tempStr &= vbTab & "var DP_ProgramPathThumbnails = " & Chr(34) & ConvertJavaString(mDB.CoverPath & "Thumbnails\") & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramPathLayouts = " & Chr(34) & ConvertJavaString(DocFolder & "Skins\") & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ProgramPathTemp = " & Chr(34) & ConvertJavaString(TempFolder) & Chr(34) & ";" & vbCrLf
            ' Path.GetDirectoryName drops the last component of AppFolder, and a single backslash
            ' is then appended so the written folder ends with a separator.
            tempStr &= vbTab & "var DP_ProgramPathProgram = " & Chr(34) & ConvertJavaString(Path.GetDirectoryName(AppFolder) & "\") & Chr(34) & ";" & vbCrLf
            ' No comparison is active while this text is built, so the flag is written as a fixed
            ' false.
            tempStr &= vbTab & "var DP_IsComparing = false;" & vbCrLf
            If bComments = True Then
                tempStr &= vbCrLf & "// General Information" & vbCrLf
            End If
            tempStr &= vbTab & "var DP_UPC = " & Chr(34) & strIDText & Chr(34) & ";" & vbCrLf
            ' Episodes carry no locality, so an empty string is written for them.
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_Locality = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                tempStr &= vbTab & "var DP_Locality = " & Chr(34) & ConvertJavaString(Profile.Locality) & Chr(34) & ";" & vbCrLf
            End If
            ' Region flags are chosen in three ways. Episodes, and profiles without any region,
            ' get DP_RegionAll true and every numbered region false. Blu-ray profiles get the
            ' letter-region variables. Any other media type maps the stored region numbers 0 to 6
            ' directly, with 0 driving DP_RegionAll.
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_RegionAll = true;" & vbCrLf
                tempStr &= vbTab & "var DP_Region1 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region2 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region3 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region4 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region5 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region6 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & Chr(34) & ";" & vbCrLf
            ElseIf Profile.Regions.Count = 0 Then
                tempStr &= vbTab & "var DP_RegionAll = true;" & vbCrLf
                tempStr &= vbTab & "var DP_Region1 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region2 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region3 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region4 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region5 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_Region6 = false;" & vbCrLf
                tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                Dim rec As clsCCVRegions = Profile.Regions
                'fix for bug 93
                If Profile.MediaType = "Blu-ray Disc" Then
                    tempStr &= vbTab & "var DP_RegionAll = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_Region1 = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_Region2 = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_Region3 = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_Region4 = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_Region5 = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_Region6 = false;" & vbCrLf
                    ' Stored numbers 1, 2 and 3 stand for Blu-ray regions A, B and C. DP_RegionBD
                    ' takes only the first match in that order: a disc with regions 2 and 3 gets
                    ' B, and a disc with none of the three gets an empty string.
                    If rec.Contains(1) Then
                        tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & "A" & Chr(34) & ";" & vbCrLf
                    ElseIf rec.Contains(2) Then
                        tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & "B" & Chr(34) & ";" & vbCrLf
                    ElseIf rec.Contains(3) Then
                        tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & "C" & Chr(34) & ";" & vbCrLf
                    Else
                        tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & Chr(34) & ";" & vbCrLf
                    End If
                    ' A stored 0 sets all four Blu-ray letter flags to true at once. Otherwise
                    ' each letter follows its own number, so regions 2 and 3 give A false, B true
                    ' and C true, with DP_BDRegionAll false.
                    If rec.Contains(0) Then 'complete or special handling of all areas
                        tempStr &= vbTab & "var DP_BDRegionAll = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_BDRegionA = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_BDRegionB = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_BDRegionC = true;" & vbCrLf
                    Else
                        tempStr &= vbTab & "var DP_BDRegionAll = false;" & vbCrLf
                        If rec.Contains(1) Then
                            tempStr &= vbTab & "var DP_BDRegionA = true;" & vbCrLf
                        Else
                            tempStr &= vbTab & "var DP_BDRegionA = false;" & vbCrLf
                        End If
                        If rec.Contains(2) Then
                            tempStr &= vbTab & "var DP_BDRegionB = true;" & vbCrLf
                        Else
                            tempStr &= vbTab & "var DP_BDRegionB = false;" & vbCrLf
                        End If
                        If rec.Contains(3) Then
                            tempStr &= vbTab & "var DP_BDRegionC = true;" & vbCrLf
                        Else
                            tempStr &= vbTab & "var DP_BDRegionC = false;" & vbCrLf
                        End If
                    End If
                Else
                    ' In this branch DP_RegionBD is written empty and the DP_BDRegion variables
                    ' are not defined at all; they appear only for Blu-ray profiles.
                    tempStr &= vbTab & "var DP_RegionAll = " & LCase(ConvertBooleanToString(rec.Contains(0), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_Region1 = " & LCase(ConvertBooleanToString(rec.Contains(1), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_Region2 = " & LCase(ConvertBooleanToString(rec.Contains(2), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_Region3 = " & LCase(ConvertBooleanToString(rec.Contains(3), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_Region4 = " & LCase(ConvertBooleanToString(rec.Contains(4), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_Region5 = " & LCase(ConvertBooleanToString(rec.Contains(5), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_Region6 = " & LCase(ConvertBooleanToString(rec.Contains(6), False)) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_RegionBD = " & Chr(34) & Chr(34) & ";" & vbCrLf
                End If
            End If

            ' These values are written for episodes as well, so an episode object must answer
            ' GetFrontCoverPath, Title, Rating and OriginalTitle here just as a profile does.
            tempStr &= vbTab & "var DP_ImageFileFront = " & Chr(34) & ConvertJavaString(Profile.GetFrontCoverPath) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ImageFileBack = " & Chr(34) & ConvertJavaString(Profile.GetBackCoverPath) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_Title = " & Chr(34) & ConvertJavaString(Profile.Title) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_RatingSystem = " & Chr(34) & ConvertJavaString(Profile.Rating.RatingSystem) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_Rating = " & Chr(34) & ConvertJavaString(Profile.Rating.Rating) & Chr(34) & ";" & vbCrLf
            ' RatingAge is written without quotes, so it reaches the script as a number rather
            ' than as text.
            tempStr &= vbTab & "var DP_RatingAge = " & Profile.Rating.RatingAge & ";" & vbCrLf
            tempStr &= vbTab & "var DP_RatingDetails = " & Chr(34) & ConvertJavaString(Profile.Rating.RatingDetails) & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_OriginalTitle = " & Chr(34) & ConvertJavaString(Profile.OriginalTitle) & Chr(34) & ";" & vbCrLf
            If IsEpisode = False Then
                tempStr &= vbTab & "var DP_Edition = " & Chr(34) & ConvertJavaString(Profile.Edition) & Chr(34) & ";" & vbCrLf
            Else
                tempStr &= vbTab & "var DP_Edition = " & Chr(34) & Chr(34) & ";" & vbCrLf
            End If
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_MediaTypeDVD = false;" & vbCrLf
                tempStr &= vbTab & "var DP_MediaTypeHDDVD = false;" & vbCrLf
                tempStr &= vbTab & "var DP_MediaTypeBluRay = false;" & vbCrLf
            Else
                Dim CustomMediaType As String = ""
                ' MediaType can hold several media joined by slashes, and each standard name sets
                ' its own flag. For example, DVD/Blu-ray Disc/VHS sets the DVD and Blu-ray flags
                ' and writes VHS as the custom type, while DVD alone leaves the custom type empty.
                ' Episodes skip this step and never define DP_CustomMediaType.
                Dim lMedia As List(Of String) = Split(Profile.MediaType, "/").ToList
                tempStr &= vbTab & "var DP_MediaTypeDVD = " & ConvertBooleanToString(lMedia.Contains("DVD"), False).ToLower & ";" & vbCrLf
                tempStr &= vbTab & "var DP_MediaTypeHDDVD = " & ConvertBooleanToString(lMedia.Contains("HD DVD"), False).ToLower & ";" & vbCrLf
                tempStr &= vbTab & "var DP_MediaTypeBluRay = " & ConvertBooleanToString(lMedia.Contains("Blu-ray Disc"), False).ToLower & ";" & vbCrLf
                ' When several non-standard parts are present, each one overwrites the previous,
                ' so only the last one is kept.
                For Each item In lMedia
                    Select Case item
                        Case "DVD", "HD DVD", "Blu-ray Disc"
                        Case Else
                            CustomMediaType = item
                    End Select
                Next
                tempStr &= vbTab & "var DP_CustomMediaType = " & Chr(34) & ConvertJavaString(CustomMediaType) & Chr(34) & ";" & vbCrLf
            End If
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_ProductionYear = 0;" & vbCrLf
            Else
                ' ProductionYear is written unquoted as a number. Episodes get 0.
                tempStr &= vbTab & "var DP_ProductionYear = " & Profile.ProductionYear.ToString & ";" & vbCrLf
            End If
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_CountryOfOrigin = " & Chr(34) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_CountryOfOrigin2 = " & Chr(34) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_CountryOfOrigin3 = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                ' Up to three countries are taken from a pipe-separated value, and any fourth or
                ' later entry is dropped. Splitting an empty string still yields one element, so
                ' lCountries(0) always exists and an empty value gives three empty strings.
                Dim lCountries() As String = Profile.CountryOfOrigin.Split("|")
                If lCountries.Length <= 1 Then
                    tempStr &= vbTab & "var DP_CountryOfOrigin = " & Chr(34) & ConvertJavaString(lCountries(0)) & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_CountryOfOrigin2 = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_CountryOfOrigin3 = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                ElseIf lCountries.Length = 2 Then
                    tempStr &= vbTab & "var DP_CountryOfOrigin = " & Chr(34) & ConvertJavaString(lCountries(0)) & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_CountryOfOrigin2 = " & Chr(34) & ConvertJavaString(lCountries(1)) & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_CountryOfOrigin3 = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                Else
                    tempStr &= vbTab & "var DP_CountryOfOrigin = " & Chr(34) & ConvertJavaString(lCountries(0)) & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_CountryOfOrigin2 = " & Chr(34) & ConvertJavaString(lCountries(1)) & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_CountryOfOrigin3 = " & Chr(34) & ConvertJavaString(lCountries(2)) & Chr(34) & ";" & vbCrLf
                End If
            End If
            ' The running time is written unquoted for profiles and episodes alike.
            tempStr &= vbTab & "var DP_RunTime = " & Profile.RunningTime.ToString & ";" & vbCrLf
            ' CaseType feeds both the raw DP_CaseType and, through GetString, the translated
            ' caption, so an episode's empty value is used for both.
            Dim CaseType As String
            If IsEpisode = True Then
                CaseType = ""
            Else
                CaseType = Profile.CaseType
            End If
            tempStr &= vbTab & "var DP_CaseType = " & Chr(34) & ConvertJavaString(CaseType) & Chr(34) & ";" & vbCrLf
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_CaseSlipCover = false;" & vbCrLf
            Else
                ' SlipCover is converted with CBool before it is turned into the lowercase true or
                ' false literal.
                tempStr &= vbTab & "var DP_CaseSlipCover = " & LCase(ConvertBooleanToString(CBool(Profile.SlipCover), False)) & ";" & vbCrLf
            End If
            tempStr &= vbTab & "var DP_CaseType_Translated = " & Chr(34) & GetString(CaseType) & Chr(34) & ";" & vbCrLf

            ' Banner settings come from the profile's meta infos, with a default of auto for the
            ' front and off for the back. The value is lowercased first, so Automatic, AUTOMATIC
            ' and automatic all end up as auto.
            Dim endsetting As String = LCase(Profile.MetaInfos.InfoValueByName("MediaBannerFront", "auto"))
            'replace synonyms
            If endsetting = "automatic" Then endsetting = "auto"
            tempStr &= vbTab & "var DP_Front_Banner_Setting = """ & endsetting & """;" & vbCrLf

            endsetting = LCase(Profile.MetaInfos.InfoValueByName("MediaBannerBack", "off"))
            'replace synonyms
            If endsetting = "automatic" Then endsetting = "auto"
            tempStr &= vbTab & "var DP_Back_Banner_Setting = """ & endsetting & """;" & vbCrLf

            ' Episodes use their air date as DP_ReleaseDate, and profiles use their release date.
            ' Only year, month and day are written; the time of day is dropped.
            Dim D1 As DateTime
            If IsEpisode = True Then
                D1 = Profile.AirDate
            Else
                D1 = Profile.ReleaseDate
            End If
            ' The JavaScript Date constructor takes a zero-based month, so the .NET month (1 to 12)
            ' is passed less one: 15 March 2010 becomes new Date(2010,2,15). Every date variable
            ' below follows the same rule.
            tempStr &= vbTab & "var DP_ReleaseDate = new Date(" & D1.Year.ToString & "," & (D1.Month - 1).ToString & "," & D1.Day.ToString & ");" & vbCrLf
            If IsEpisode = False Then
                ' Without a currency, the price falls back to a fixed $0.00 whose point is
                ' replaced by DecSeperator; with a comma separator this gives $0,00. With a
                ' currency, the symbol is joined directly to the ToString of the value.
                If Profile.SRPInfo.Currency Is Nothing Then
                    tempStr &= vbTab & "var DP_SRP = " & Chr(34) & Replace("$0.00", ".", DecSeperator) & Chr(34) & ";" & vbCrLf
                Else
                    tempStr &= vbTab & "var DP_SRP = " & Chr(34) & ConvertJavaString(Profile.SRPInfo.Currency.Symbol & Profile.SRPInfo.SRPValue.ToString) & Chr(34) & ";" & vbCrLf
                End If
            Else
                tempStr &= vbTab & "var DP_SRP = " & Chr(34) & Replace("$0.00", ".", DecSeperator) & Chr(34) & ";" & vbCrLf
            End If

            'II - FORMATS
            If bComments = True Then
                tempStr &= vbCrLf & "// Formats" & vbCrLf
            End If
            Dim VF As clsCCVVideoFormat = Profile.VideoFormat
            ' Only the exact words PAL and NTSC set a flag. Any other standard, including an empty
            ' one, leaves both flags false.
            If VF.VideoStandard = "PAL" Then
                tempStr &= vbTab & "var DP_VideoStandardNTSC = false;" & vbCrLf
                tempStr &= vbTab & "var DP_VideoStandardPAL = true;" & vbCrLf
            ElseIf VF.VideoStandard = "NTSC" Then
                tempStr &= vbTab & "var DP_VideoStandardNTSC = true;" & vbCrLf
                tempStr &= vbTab & "var DP_VideoStandardPAL = false;" & vbCrLf
            Else
                tempStr &= vbTab & "var DP_VideoStandardNTSC = false;" & vbCrLf
                tempStr &= vbTab & "var DP_VideoStandardPAL = false;" & vbCrLf
            End If
            tempStr &= vbTab & "var DP_VideoFormatWidescreen = " & LCase(ConvertBooleanToString(VF.Widescreen, False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_VideoFormatPanScan = " & LCase(ConvertBooleanToString(VF.PanAndScan, False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_VideoFormatFullFrame = " & LCase(ConvertBooleanToString(VF.FullFrame, False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_VideoFormatAnamorphic = " & LCase(ConvertBooleanToString(VF.Anamorphic, False)) & ";" & vbCrLf
            ' Color can combine several modes separated by slashes. For example, Color/Black &
            ' White sets both DP_ColorColor and DP_ColorBlackAndWhite. Each part must match the
            ' tested name exactly, including case.
            Dim lColors() As String = VF.Color.Split("/")
            tempStr &= vbTab & "var DP_ColorColor = " & ConvertBooleanToString(lColors.Contains("Color"), False).ToLower & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ColorBlackAndWhite = " & ConvertBooleanToString(lColors.Contains("Black & White"), False).ToLower & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ColorColorized = " & ConvertBooleanToString(lColors.Contains("Colorized"), False).ToLower & ";" & vbCrLf
            tempStr &= vbTab & "var DP_ColorMixed = " & ConvertBooleanToString(lColors.Contains("Mixed"), False).ToLower & ";" & vbCrLf
            tempStr &= vbTab & "var DP_Dimensions2D = " & LCase(ConvertBooleanToString(VF.Is2D, False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_Dimensions3DAnaglyph = " & LCase(ConvertBooleanToString(VF.Is3DAnaglyph, False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_Dimensions3DBluRay = " & LCase(ConvertBooleanToString(VF.Is3DBluRay, False)) & ";" & vbCrLf
            'this should not occur, but has happened. Add a defensive braindead check.
            If Not IsNumeric(VF.AspectRatio) Then
                tempStr &= vbTab & "var DP_AspectRatio = 1;" & vbCrLf
            Else
                ' The aspect ratio is written without quotes so that it reaches the script as a
                ' number. The IsNumeric test above is what keeps that literal a valid number.
                tempStr &= vbTab & "var DP_AspectRatio = " & ConvertJavaString(VF.AspectRatio) & ";" & vbCrLf
            End If

            If bComments = True Then
                tempStr &= vbCrLf & "// Features" & vbCrLf
            End If
            ' Episodes and profiles without features get every flag false and an empty
            ' DP_FeatureOther. DP_FeatureBonusTrailers and DP_FeatureDigitalCopy are written only
            ' in the other branch, so they exist only when the profile lists at least one feature.
            If IsEpisode = True Or Profile.Features.Count = 0 Then
                tempStr &= vbTab & "var DP_FeatureBloopers = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureClosedCaptioned = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureCommentary = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureDeletedScenes = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureDVDROMContent = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureFeaturette = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureGallery = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureInteractiveGame = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureInterviews = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureMultiAngle = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureMusicVideos = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureProductionNotes = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureSceneAccess = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureStoryboardComparisons = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureTHXCertified = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureTrailers = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeaturePIP = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureBDLive = false;" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureOther = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                Dim fe As clsCCVFeatures = Profile.Features
                ' Some stored feature names differ from the variable names. Outtakes sets
                ' DP_FeatureBloopers, Featurettes sets DP_FeatureFeaturette, Photo Gallery sets
                ' DP_FeatureGallery and Picture-in-picture sets DP_FeaturePIP. Contains is given
                ' the exact stored text.
                tempStr &= vbTab & "var DP_FeatureBloopers = " & LCase(ConvertBooleanToString(fe.Contains("Outtakes"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureClosedCaptioned = " & LCase(ConvertBooleanToString(fe.Contains("Closed Captioned"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureCommentary = " & LCase(ConvertBooleanToString(fe.Contains("Commentary"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureDeletedScenes = " & LCase(ConvertBooleanToString(fe.Contains("Deleted Scenes"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureDVDROMContent = " & LCase(ConvertBooleanToString(fe.Contains("DVD-ROM Content"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureFeaturette = " & LCase(ConvertBooleanToString(fe.Contains("Featurettes"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureGallery = " & LCase(ConvertBooleanToString(fe.Contains("Photo Gallery"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureInteractiveGame = " & LCase(ConvertBooleanToString(fe.Contains("Interactive Game"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureInterviews = " & LCase(ConvertBooleanToString(fe.Contains("Interviews"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureMultiAngle = " & LCase(ConvertBooleanToString(fe.Contains("Multi Angle"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureMusicVideos = " & LCase(ConvertBooleanToString(fe.Contains("Music Videos"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureProductionNotes = " & LCase(ConvertBooleanToString(fe.Contains("Production Notes"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureSceneAccess = " & LCase(ConvertBooleanToString(fe.Contains("Scene Access"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureStoryboardComparisons = " & LCase(ConvertBooleanToString(fe.Contains("Storyboard Comparisons"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureTHXCertified = " & LCase(ConvertBooleanToString(fe.Contains("THX certified"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureTrailers = " & LCase(ConvertBooleanToString(fe.Contains("Trailers"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureBonusTrailers = " & LCase(ConvertBooleanToString(fe.Contains("Bonus Trailers"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeaturePIP = " & LCase(ConvertBooleanToString(fe.Contains("Picture-in-picture"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureBDLive = " & LCase(ConvertBooleanToString(fe.Contains("BD-Live"), False)) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_FeatureDigitalCopy = " & LCase(ConvertBooleanToString(fe.Contains("Digital Copy"), False)) & ";" & vbCrLf
                Dim SA As String = ""
                ' DP_FeatureOther receives the text that Globals.GetOtherFeatures builds from the
                ' whole feature list.
                If fe.Count > 0 Then SA = Globals.GetOtherFeatures(fe, True)
                tempStr &= vbTab & "var DP_FeatureOther = " & Chr(34) & ConvertJavaString(SA) & Chr(34) & ";" & vbCrLf
            End If

            ' The overview is written for profiles and episodes alike. The easter eggs that follow
            ' are left empty for episodes.
            tempStr &= vbTab & "var DP_Overview = " & Chr(34) & ConvertJavaString(Profile.Overview) & Chr(34) & ";" & vbCrLf
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_EasterEggs = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                tempStr &= vbTab & "var DP_EasterEggs = " & Chr(34) & ConvertJavaString(Profile.Eastereggs) & Chr(34) & ";" & vbCrLf
            End If

            'III - COLLECTION SECTION

            If bComments = True Then
                tempStr &= vbCrLf & "// Personal Information" & vbCrLf
            End If
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_CollectionTypeOwned = false;" & vbCrLf
                tempStr &= vbTab & "var DP_CollectionTypeOrdered = false;" & vbCrLf
                tempStr &= vbTab & "var DP_CollectionTypeWishList = false;" & vbCrLf
                tempStr &= vbTab & "var DP_CollectionTypeCustom = false;" & vbCrLf
            Else
                ' Exactly one of the four collection flags is true. Any value other than Owned,
                ' Ordered or WishList counts as custom, and only in that case is
                ' DP_CustomCollectionTypeName defined, holding the value itself.
                Select Case Profile.CollectionType
                    Case "Owned"
                        tempStr &= vbTab & "var DP_CollectionTypeOwned = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeOrdered = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeWishList = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeCustom = false;" & vbCrLf
                    Case "Ordered"
                        tempStr &= vbTab & "var DP_CollectionTypeOwned = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeOrdered = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeWishList = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeCustom = false;" & vbCrLf
                    Case "WishList"
                        tempStr &= vbTab & "var DP_CollectionTypeOwned = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeOrdered = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeWishList = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeCustom = false;" & vbCrLf
                    Case Else
                        tempStr &= vbTab & "var DP_CollectionTypeOwned = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeOrdered = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeWishList = false;" & vbCrLf
                        tempStr &= vbTab & "var DP_CollectionTypeCustom = true;" & vbCrLf
                        tempStr &= vbTab & "var DP_CustomCollectionTypeName = " & Chr(34) & ConvertJavaString(Profile.CollectionType) & Chr(34) & ";" & vbCrLf
                End Select
            End If
            If IsEpisode = True Then
                ' Episodes use their episode number, padded to two digits, as the collection
                ' number: 3 becomes 03, while 12 or 123 stay unchanged. Their sort title is left
                ' empty.
                tempStr &= vbTab & "var DP_CollectionNumber = " & Chr(34) & ConvertJavaString(Profile.EpisodeNumber.ToString.PadLeft(2, "0")) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_SortTitle = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                tempStr &= vbTab & "var DP_CollectionNumber = " & Chr(34) & ConvertJavaString(Profile.CollectionNumber) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_SortTitle = " & Chr(34) & ConvertJavaString(Profile.SortTitle) & Chr(34) & ";" & vbCrLf
            End If
            Dim Priority As String
            If IsEpisode = True Then
                Priority = ""
            Else
                Priority = Profile.WishListPriority
            End If
            ' The priority codes 1 to 5 become English labels, which then also feed GetString for
            ' the translated variable. Any other value, including the empty one used for episodes,
            ' passes through to DP_WishPriority unchanged.
            Select Case Priority
                Case "1" : Priority = "Vague interest"
                Case "2" : Priority = "Like to Have It"
                Case "3" : Priority = "Want It"
                Case "4" : Priority = "Really Want"
                Case "5" : Priority = "Need It"
            End Select
            tempStr &= vbTab & "var DP_WishPriority = " & Chr(34) & Priority & Chr(34) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_WishPriority_Translated = " & Chr(34) & ConvertJavaString(GetString(Priority)) & Chr(34) & ";" & vbCrLf
            If IsEpisode = True Then
                ' This date stands for "no date". It uses the same 1899-12-30 value as the
                ' LastWatched default, written with the zero-based month like the real dates.
                tempStr &= vbTab & "var DP_PurchaseDate = new Date(1899,11,30);" & vbCrLf
                tempStr &= vbTab & "var DP_PurchasePlace = " & Chr(34) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_PurchasePrice = " & Chr(34) & Replace("$0.00", ".", DecSeperator) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_ReceivedAsGift = false;" & vbCrLf
                tempStr &= vbTab & "var DP_GiftFrom = " & Chr(34) & Chr(34) & ";" & vbCrLf
            Else
                ' A purchase record without a currency is written as no purchase: the placeholder
                ' date, an empty place and a zero price. The gift status is read separately
                ' afterwards, so a gift can still be flagged in that case.
                If Profile.PurchaseInfo.Currency Is Nothing Then
                    tempStr &= vbTab & "var DP_PurchaseDate = new Date(1899,11,30);" & vbCrLf
                    tempStr &= vbTab & "var DP_PurchasePlace = " & Chr(34) & Chr(34) & ";" & vbCrLf
                    tempStr &= vbTab & "var DP_PurchasePrice = " & Chr(34) & Replace("$0.00", ".", DecSeperator) & Chr(34) & ";" & vbCrLf
                Else
                    Dim PI As clsCCVPurchaseInfo = Profile.PurchaseInfo
                    tempStr &= vbTab & "var DP_PurchaseDate = new Date(" & PI.PurchaseDate.Year.ToString & "," & (PI.PurchaseDate.Month - 1).ToString & "," & PI.PurchaseDate.Day.ToString & ");" & vbCrLf
                    tempStr &= vbTab & "var DP_PurchasePlace = " & Chr(34) & ConvertJavaString(PI.PurchasePlace.Name) & Chr(34) & ";" & vbCrLf
                    ' The escaped currency symbol is followed directly by the price exactly as
                    ' PI.Price turns into text.
                    tempStr &= vbTab & "var DP_PurchasePrice = " & Chr(34) & ConvertJavaString(PI.Currency.Symbol) & PI.Price & Chr(34) & ";" & vbCrLf
                End If
                If Profile.PurchaseInfo.IsGift Then
                    tempStr &= vbTab & "var DP_ReceivedAsGift = true;" & vbCrLf
                    tempStr &= vbTab & "var DP_GiftFrom = " & Chr(34) & ConvertJavaString(Profile.PurchaseInfo.ReceivedFrom.Name) & Chr(34) & ";" & vbCrLf
                Else
                    tempStr &= vbTab & "var DP_ReceivedAsGift = false;" & vbCrLf
                    tempStr &= vbTab & "var DP_GiftFrom = " & Chr(34) & Chr(34) & ";" & vbCrLf
                End If
            End If
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_LastEdited = new Date(1899,11,30);" & vbCrLf
            Else
                ' DP_LastEdited is the only date here that also carries hour, minute and second.
                tempStr &= vbTab & "var DP_LastEdited = new Date(" & Profile.LastEdited.Year.ToString & "," & (Profile.LastEdited.Month - 1).ToString & "," & Profile.LastEdited.Day.ToString & "," & Profile.LastEdited.Hour.ToString & "," & Profile.LastEdited.Minute.ToString & "," & Profile.LastEdited.Second.ToString & ");" & vbCrLf
            End If
            Dim EventCollection As clsCCVEvents = Profile.Events
            ' With no events at all, the no-date placeholder is written directly.
            If EventCollection.Count = 0 Then
                tempStr &= vbTab & "var DP_LastWatched = new Date(1899,11,30);" & vbCrLf
            Else
                ' The loop keeps the timestamp of the last Watched event in the collection's
                ' enumeration order, which is not necessarily the latest date. If none of the
                ' events is Watched, the 1899-12-30 start value remains, and 12 minus 1 makes it
                ' new Date(1899,11,30), the same as the placeholder.
                Dim D As Date = #12/30/1899# 'initialization
                Dim E As clsCCVEvent
                For Each E In EventCollection
                    If E.EventType = "Watched" Then D = E.Timestamp
                Next
                tempStr &= vbTab & "var DP_LastWatched = new Date(" & D.Year.ToString & "," & (D.Month - 1).ToString & "," & D.Day.ToString & ");" & vbCrLf
            End If
            If IsEpisode = True Then
                tempStr &= vbTab & "var DP_LoanedTo = " & Chr(34) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_LoanDue = new Date(1899,11,30);" & vbCrLf
            ElseIf Profile.LoanInfo.User Is Nothing Then
                tempStr &= vbTab & "var DP_LoanedTo = " & Chr(34) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_LoanDue = new Date(1899,11,30);" & vbCrLf
            Else
                Dim LI As clsCCVLoanInfo = Profile.LoanInfo
                tempStr &= vbTab & "var DP_LoanedTo = " & Chr(34) & ConvertJavaString(LI.User.Name) & Chr(34) & ";" & vbCrLf
                tempStr &= vbTab & "var DP_LoanDue = new Date(" & LI.LoanDue.Year.ToString & "," & (LI.LoanDue.Month - 1).ToString & "," & LI.LoanDue.Day.ToString & ");" & vbCrLf
            End If
        End If

        'REVIEW
        'bIncludeRest simply controls the DefaultBehaviour
        If bIncludeRest = True Or strIncludeSpecific.StartsWith("DP_Review") Then
            ' The review block opens when IncludeRest is on or when IncludeSpecific starts with
            ' DP_Review. Each score line then needs IncludeRest or an exact name: DP_ReviewAudio
            ' writes only DP_ReviewAudio, while a bare DP_Review writes the heading and no score
            ' at all.
            If bComments = True Then
                tempStr &= vbCrLf & "// Review" & vbCrLf
            End If
            Dim DPRV As clsCCVReview = Profile.Review
            ' Scores are written unquoted through ToString, so the skin receives them as numbers.
            If bIncludeRest = True Or strIncludeSpecific.Equals("DP_ReviewFilm") Then tempStr &= vbTab & "var DP_ReviewFilm = " & DPRV.Film.ToString & ";" & vbCrLf
            If bIncludeRest = True Or strIncludeSpecific.Equals("DP_ReviewVideo") Then tempStr &= vbTab & "var DP_ReviewVideo = " & DPRV.Video.ToString & ";" & vbCrLf
            If bIncludeRest = True Or strIncludeSpecific.Equals("DP_ReviewAudio") Then tempStr &= vbTab & "var DP_ReviewAudio = " & DPRV.Audio.ToString & ";" & vbCrLf
            If bIncludeRest = True Or strIncludeSpecific.Equals("DP_ReviewExtras") Then tempStr &= vbTab & "var DP_ReviewExtras = " & DPRV.Extras.ToString & ";" & vbCrLf
        End If

        'Section LOCKS

        If bIncludeRest = True Then
            If bComments = True Then
                tempStr &= vbCrLf & "// Locks" & vbCrLf
            End If
            ' Some stored lock names differ from the variable names. BoxSet feeds
            ' DP_LockBoxSetContents, Discs feeds DP_LockDiscInformation, RunningTime feeds
            ' DP_LockRunTime, Covers feeds DP_LockScans, SRPInfo feeds DP_LockSRP and Medium feeds
            ' DP_LockMediaType.
            Dim Locks As clsCCVLocks = Profile.Locks
            tempStr &= vbTab & "var DP_LockEntire = " & LCase(ConvertBooleanToString(Locks.Contains("Entire"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockAudioTracks = " & LCase(ConvertBooleanToString(Locks.Contains("AudioTracks"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockBoxSetContents = " & LCase(ConvertBooleanToString(Locks.Contains("BoxSet"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockCaseType = " & LCase(ConvertBooleanToString(Locks.Contains("CaseType"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockCast = " & LCase(ConvertBooleanToString(Locks.Contains("Cast"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockCrew = " & LCase(ConvertBooleanToString(Locks.Contains("Crew"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockDiscInformation = " & LCase(ConvertBooleanToString(Locks.Contains("Discs"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockEasterEggs = " & LCase(ConvertBooleanToString(Locks.Contains("EasterEggs"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockFeatures = " & LCase(ConvertBooleanToString(Locks.Contains("Features"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockGenres = " & LCase(ConvertBooleanToString(Locks.Contains("Genres"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockOverview = " & LCase(ConvertBooleanToString(Locks.Contains("Overview"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockProductionYear = " & LCase(ConvertBooleanToString(Locks.Contains("ProductionYear"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockRating = " & LCase(ConvertBooleanToString(Locks.Contains("Rating"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockRegions = " & LCase(ConvertBooleanToString(Locks.Contains("Regions"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockReleaseDate = " & LCase(ConvertBooleanToString(Locks.Contains("ReleaseDate"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockRunTime = " & LCase(ConvertBooleanToString(Locks.Contains("RunningTime"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockScans = " & LCase(ConvertBooleanToString(Locks.Contains("Covers"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockSRP = " & LCase(ConvertBooleanToString(Locks.Contains("SRPInfo"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockSubtitles = " & LCase(ConvertBooleanToString(Locks.Contains("Subtitles"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockStudios = " & LCase(ConvertBooleanToString(Locks.Contains("Studios"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockTitle = " & LCase(ConvertBooleanToString(Locks.Contains("Title"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockVideoFormats = " & LCase(ConvertBooleanToString(Locks.Contains("VideoFormats"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_LockMediaType = " & LCase(ConvertBooleanToString(Locks.Contains("Medium"), False)) & ";" & vbCrLf
            tempStr &= vbTab & "var DP_Notes = " & Chr(34) & ConvertJavaString(Profile.Notes) & Chr(34) & ";" & vbCrLf

            If bComments = True Then
                tempStr &= vbCrLf & "// Temporary Data" & vbCrLf
            End If

            ' Within this function the flag is written as a fixed false.
            tempStr &= vbTab & "var DP_IsFlagged = false;" & vbCrLf

            ItemCount = 0

            'Section GENRES
            DPStr = ""

            If bComments = True Then
                tempStr &= vbCrLf & "// Genres" & vbCrLf
            End If

            ' The element lines are collected in DPStr first and appended only after the line var
            ' DP_Genres = new Array(n). This way the script creates each array before assigning
            ' into it, and n can already be the final count. Every array below uses the same
            ' buffering.
            Dim Gens As clsCCVGenres = Profile.Genres
            For Each strGenre In Gens
                DPStr &= vbTab & "DP_Genres[" & iGenre & "] = " & Chr(34) & ConvertJavaString(strGenre) & Chr(34) & ";" & vbCrLf
                iGenre += 1
            Next

            ' The genre array is padded with empty strings up to five entries. With two genres, i
            ' runs from 3 to 5 and adds indexes 2, 3 and 4, leaving iGenre at 5. With five or more
            ' genres the loop does not run and the array keeps its real length.
            For i = iGenre + 1 To 5
                DPStr &= vbTab & "DP_Genres[" & iGenre & "] = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                iGenre += 1
            Next

            ' The declared length is the padded count, so it is five when the profile has two
            ' genres.
            tempStr &= vbTab & "var DP_Genres = new Array(" & iGenre & ");" & vbCrLf
            tempStr &= DPStr

            ' NOTE: use Genre itself as Textstring if not translation  is available
            iGenre = 0

            ' iGenre was reset to 0 just above, so the translated array gets the same indexes and
            ' the same padding as DP_Genres.
            DPStr = ""

            For Each strGenre In Gens
                ' Each genre passes through GetString, and the translated entries stay in the same
                ' order as the raw ones.
                DPStr &= vbTab & "DP_Genres_Translated[" & iGenre & "] = " & Chr(34) & ConvertJavaString(GetString(strGenre)) & Chr(34) & ";" & vbCrLf
                iGenre += 1
            Next

            For i = iGenre + 1 To 5
                DPStr &= vbTab & "DP_Genres_Translated[" & iGenre & "] = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                iGenre += 1
            Next

            tempStr &= vbTab & "var DP_Genres_Translated = new Array(" & iGenre & ");" & vbCrLf
            tempStr &= DPStr

            'Section STUDIOS
            ItemCount = 0
            DPStr = ""

            If bComments = True Then
                tempStr &= vbCrLf & "// Studios" & vbCrLf
            End If

            Dim Studs As clsCCVStudios = Profile.Studios

            ' Studios whose Type is Media Company are skipped here and listed in DP_MediaCompanies
            ' below, so each studio lands in exactly one of the two arrays.
            For Each stud As clsCCVStudio In Studs
                If stud.Type <> "Media Company" Then
                    DPStr &= vbTab & "DP_Studios[" & ItemCount & "]" & " = " & Chr(34) & ConvertJavaString(stud.Name) & Chr(34) & ";" & vbCrLf
                    ItemCount += 1
                End If
            Next

            ' The studio array is padded to three entries. A single studio gives empty strings at
            ' indexes 1 and 2, while three or more studios leave the loop idle.
            For i = ItemCount + 1 To 3
                DPStr &= vbTab & "DP_Studios[" & ItemCount & "]" & " = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                ItemCount += 1
            Next

            ' The declared length is the count after padding, so it is never below three.
            tempStr &= vbTab & "var DP_Studios = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            'REVISED MEDIA COMPANIES

            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// MediaCompanies" & vbCrLf
            End If


            For Each stud As clsCCVStudio In Studs
                If stud.Type = "Media Company" Then
                    DPStr &= vbTab & "DP_MediaCompanies[" & ItemCount & "]" & " = " & Chr(34) & ConvertJavaString(stud.Name) & Chr(34) & ";" & vbCrLf
                    ItemCount += 1
                End If
            Next

            ' Media companies are padded to three entries in the same way as the studios.
            For i = ItemCount + 1 To 3
                DPStr &= vbTab & "DP_MediaCompanies[" & ItemCount & "]" & " = " & Chr(34) & "" & Chr(34) & ";" & vbCrLf
                ItemCount += 1
            Next

            tempStr &= vbTab & "var DP_MediaCompanies = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            'Section SUBTITLES

            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Subtitles" & vbCrLf
            End If

            Dim Subs As clsCCVSubtitles = Profile.Subtitles

            ' Subtitles are not padded, so a profile without subtitles yields new Array(0) and no
            ' element lines. The loop reuses the Language local as its loop variable.
            For Each Language In Subs
                DPStr &= vbTab & "DP_Subtitles[" & ItemCount & "]" & " = " & Chr(34) & ConvertJavaString(Language) & Chr(34) & ";" & vbCrLf
                ItemCount += 1
            Next

            tempStr &= vbTab & "var DP_Subtitles = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            ItemCount = 0

            DPStr = ""
            ' The translated array runs through the same collection again, so its indexes match
            ' DP_Subtitles one for one.
            For Each Language In Subs
                DPStr &= vbTab & "DP_Subtitles_Translated[" & ItemCount & "]" & " = " & Chr(34) & ConvertJavaString(GetString(Language)) & Chr(34) & ";" & vbCrLf
                ItemCount += 1
            Next

            tempStr &= vbTab & "var DP_Subtitles_Translated = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            'Section AUDIO TRACKS

            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Audio Tracks" & vbCrLf
            End If


            Dim ATS As clsCCVAudioTracks = Profile.AudioTracks
            For Each AT As clsCCVAudioTrack In ATS
                ' Each track passes three raw values followed by the same three through GetString,
                ' which fills the six DP_AudioTrack parameters in order. The language fills
                ' audioContents, the compression fills audioFormat and the channels fill
                ' audioChannels.
                DPStr &= vbTab & "DP_AudioTracks[" & ItemCount & "]" & " = new DP_AudioTrack(" _
                    & Chr(34) & ConvertJavaString(AT.Language) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(AT.Compression) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(AT.Channels) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(GetString(AT.Language)) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(GetString(AT.Compression)) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(GetString(AT.Channels)) & Chr(34) & ");" & vbCrLf
                ItemCount += 1
            Next

            ' Audio tracks are not padded, so the length is the real track count.
            tempStr &= vbTab & "var DP_AudioTracks = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            ItemCount = 0

            'Section DISCS
            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Discs" & vbCrLf
            End If
            ' Episodes write no disc entries and get an empty DP_Discs array.
            If IsEpisode = False Then
                Dim Disks As clsCCVDiscs = Profile.Discs
                For Each Disk As clsCCVDisc In Disks
                    ' The two dual-layer flags go in unquoted as booleans. Slot is wrapped in
                    ' quotes without passing through ConvertJavaString.
                    DPStr &= vbTab & "DP_Discs[" & ItemCount & "]" & " = new DP_Disc(" _
                        & Chr(34) & ConvertJavaString(Disk.DescriptionA) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(Disk.DescriptionB) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(Disk.DiscIDA) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(Disk.DiscIDB) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(Disk.LabelA) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(Disk.LabelB) & Chr(34) & ", " _
                        & LCase(ConvertBooleanToString(Disk.DualLayeredA, False)) & ", " _
                        & LCase(ConvertBooleanToString(Disk.DualLayeredB, False)) & ", " _
                        & Chr(34) & ConvertJavaString(Disk.Location) & Chr(34) & ", " _
                        & Chr(34) & Disk.Slot & Chr(34) & ");" & vbCrLf
                    ItemCount += 1
                Next
            End If
            tempStr &= vbTab & "var DP_Discs = " & " new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            'Section TAGS

            ItemCount = 0
            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Tags" & vbCrLf
            End If
            For Each Tag As clsCCVTag In Profile.Tags
                ' Each double quote in a tag's full name is prefixed with a backslash before
                ' ConvertJavaString is applied.
                DPStr &= vbTab & "DP_Tags[" & ItemCount & "]" & " = " & Chr(34) & ConvertJavaString(Replace(Tag.FullName, Chr(34), "\" & Chr(34))) & Chr(34) & ";" & vbCrLf
                ItemCount += 1
            Next

            tempStr &= vbTab & "var DP_Tags = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            'Section BOXSET CONTENTS
            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Box Set Contents" & vbCrLf
            End If
            If IsEpisode = False Then
                ' The box set contents list the ProfileID of each child profile, in enumeration
                ' order. Episodes get an empty array.
                For Each Prof As clsCCVProfile In Profile.BoxsetChilds
                    DPStr &= vbTab & "DP_BoxSetContents[" & ItemCount & "]" & " = " & Chr(34) & ConvertJavaString(Prof.ProfileID) & Chr(34) & ";" & vbCrLf
                    ItemCount += 1
                Next
            End If
            tempStr &= vbTab & "var DP_BoxSetContents = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr

            'Section MY LINKS

            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// My Links" & vbCrLf
            End If

            For Each AI As clsCCVInfo In Profile.AdditionalInfos
                ' Only additional infos of Type Link become entries, so ItemCount counts links
                ' only and the array has no gaps.
                If AI.Type = "Link" Then
                    DPStr &= vbTab & "DP_MyLinks[" & ItemCount & "]" & " = new DP_MyLink(" _
                        & Chr(34) & ConvertJavaString(AI.Value) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(AI.Name) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(AI.Category) & Chr(34) & ");" & vbCrLf
                    ItemCount += 1
                End If
            Next

            tempStr &= vbTab & "var DP_MyLinks = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr
        End If

        '===================================================================================================================
        'CAST DEFINITIONS AS DYNAMIC VAR NAMES
        'Section CAST
        'NOTE: if the cast members are not available in general database they have to be accessed individually via two arrays with the same items
        If bIncludeCast = True Then 'Use for compatibility to older skins
            ' The cast section lies outside the IncludeRest block, so IncludeCast alone produces
            ' cast entries even when the general sections are off.
            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Cast - NOTE: Dividers are cast entries with no name; creditedAs is the caption" & vbCrLf
            End If

            For Each c As clsCCVCredit In Profile.Cast
                ' A role starting with [Div marks a divider rather than a person. A divider gets a
                ' negative id (-3 for [DivGroup], -5 for [DivEnd] and -1 for any other divider),
                ' empty name and role fields, false flags, birth year 0, and its caption from
                ' FullName as creditedAs.
                If Left(c.Role, 4) = "[Div" Then
                    DPStr &= vbTab & "DP_CastEntries[" & ItemCount & "]" & " = " & "new DP_CastEntry("
                    If c.Role = "[DivGroup]" Then
                        DPStr &= "-3, "
                    ElseIf c.Role = "[DivEnd]" Then
                        DPStr &= "-5, "
                    Else
                        DPStr &= "-1, "
                    End If
                    DPStr &= Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & "false, " _
                        & "false, " _
                        & Chr(34) & ConvertJavaString(c.FullName) & Chr(34) & ", " _
                        & "false, " _
                        & "0, " _
                        & Chr(34)
                    ' The dividerType text is paired with the role as follows: [DivGroup] gives
                    ' "Group", [DivEnd] gives "EndDiv", and every other divider gives "Episode".
                    ' Templates that read dividerType depend on these exact pairings.
                    If c.Role = "[DivGroup]" Then
                        DPStr &= "Group"
                    ElseIf c.Role = "[DivEnd]" Then
                        DPStr &= "EndDiv"
                    Else
                        DPStr &= "Episode"
                    End If
                    DPStr &= Chr(34) & ");" & vbCrLf
                Else
                    'NOTE: c.hasHeadshot is only an indicator that a head shot exists that has a path of GetHeadShotFilePath
                    'BUT: there might be another file with allready the same name, therefore get the path and lose it to source that might be some other file
                    Dim bhasHeadshot As Boolean
                    Dim strHasHeadshot As String
                    Dim baseFileName As String

                    ' A separate credit is built from the same name and role, and only that copy
                    ' is edited, so the profile's own credit keeps its name.
                    Dim tempCreditX As New clsCCVCredit(c.FullName, c.Role)
                    Dim birthYearX As String
                    Dim singleName As String
                    Dim strChar As String
                    Dim headshotPath As String

                    birthYearX = c.BirthYear.ToString

                    ' The birth year goes through a string and back through CInt for the lookup.
                    ' When mDB.GetCommonName returns a different name, the name fields and the
                    ' headshot lookup use that name and creditedAs carries the profile's spelling.
                    ' When the two names match, creditedAs is empty.
                    singleName = mDB.GetCommonName(c.FullName, CInt(birthYearX))
                    If singleName <> c.FullName Then
                        strChar = c.FullName  ' no replacement as before so both name will be writen in skin
                        tempCreditX.FullName = singleName ' a word processing capable name 
                    Else
                        strChar = ""
                    End If

                    ' The headshot test runs on the adjusted copy, so it follows the common name
                    ' whenever one was substituted.
                    bhasHeadshot = tempCreditX.HasHeadShot
                    strHasHeadshot = LCase(ConvertBooleanToString(bhasHeadshot, False))

                    ' A headshot is copied only when all four conditions hold: offline output, a
                    ' positive width, an existing headshot and UseCoverScansLocally off. The copy
                    ' keeps the source file name and goes, resized to iCopyHeadshotsWidth, into
                    ' the Headshots subfolder of ExportPath.
                    If (OfflineHTML) And (iCopyHeadshotsWidth > 0) And (bhasHeadshot) And (UseCoverScansLocally = False) Then
                        'HEADSHOT POSITION CHANGED SO THIS METHOD NEEDS TO BE USED

                        headshotPath = tempCreditX.GetHeadshotFilePath
                        baseFileName = Path.GetFileName(headshotPath)
                        mDB.CopyAndResizeImage(headshotPath, ExportPath & "Headshots\" & baseFileName, iCopyHeadshotsWidth, False)
                    End If

                    ' A person always gets id 0 and an empty dividerType. The role is the
                    ' profile's role unchanged, and the birth year is written as an unquoted
                    ' number.
                    DPStr &= vbTab & "DP_CastEntries[" & ItemCount & "]" & " = new DP_CastEntry(" _
                    & "0, " _
                    & Chr(34) & ConvertJavaString(tempCreditX.FirstName) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(tempCreditX.MiddleName) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(tempCreditX.LastName) & Chr(34) & ", " _
                    & Chr(34) & ConvertJavaString(tempCreditX.Role) & Chr(34) & ", " _
                    & LCase(ConvertBooleanToString(c.IsVoice, False)) & ", " _
                    & LCase(ConvertBooleanToString(c.IsUncredited, False)) & ", " _
                    & Chr(34) & ConvertJavaString(strChar) & Chr(34) & ", " _
                    & strHasHeadshot & ", " _
                    & birthYearX & "" & ", " _
                    & Chr(34) & Chr(34) & ");" & vbCrLf
                End If
                ' ItemCount counts dividers and persons alike, so the indexes follow the profile's
                ' cast order without gaps.
                ItemCount += 1
            Next
            ' The cast array length includes the dividers, and a skin can tell them apart from
            ' persons by their negative id.
            tempStr &= vbTab & "var DP_CastEntries = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr
        End If

        'NOTE: SWITCHED PLACE OF CREW AND CAST
        'Section CREW
        'NOTE: if the crew members are not available in general database they have to be accessed individually via different arrays for each crewType with the same items
        'In addtion the individual crew types of the profile are written into a subset
        If bIncludeCrew = True Then
            ' Like the cast, the crew section lies outside the IncludeRest block, so IncludeCrew
            ' alone is enough to produce it.
            ItemCount = 0

            DPStr = ""
            If bComments = True Then
                tempStr &= vbCrLf & "// Crew - NOTE: Dividers are crew entries with no name; creditedAs is the caption" & vbCrLf
            End If

            For Each cr As clsCCVCredit In Profile.Crew
                'Sub types are already translated
                If Left(cr.Role, 4) = "[Div" Then
                    ' Crew dividers use the same id codes and caption rule as cast dividers, laid
                    ' out in the thirteen-parameter crew order.
                    DPStr &= vbTab & "DP_CrewEntries[" & ItemCount & "]" & " = new DP_CrewEntry("
                    If cr.Role = "[DivGroup]" Then
                        DPStr &= "-3, "
                    ElseIf cr.Role = "[DivEnd]" Then
                        DPStr &= "-5, "
                    Else
                        DPStr &= "-1, "
                    End If
                    ' In the crew layout the caption lands in creditedAs, the seventh argument. It
                    ' follows five empty strings for the three name fields, the credit type and
                    ' the subtype, and is followed by three more for the translations and the
                    ' custom role.
                    DPStr &= Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(cr.FullName) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & Chr(34) & Chr(34) & ", " _
                        & "false, " _
                        & "0, " _
                        & Chr(34)
                    ' The dividerType pairing is the same as for cast dividers: [DivGroup] gives
                    ' "Group", [DivEnd] gives "EndDiv", anything else gives "Episode".
                    If cr.Role = "[DivGroup]" Then
                        DPStr &= "Group"
                    ElseIf cr.Role = "[DivEnd]" Then
                        DPStr &= "EndDiv"
                    Else
                        DPStr &= "Episode"
                    End If
                    DPStr &= Chr(34) & ");" & vbCrLf
                Else
                    Dim CrewDonorCreditType As String = ""
                    Dim CrewDonorCreditSubtype As String = ""

                    ' A role found as a key in mDB.GetDPCrewTypes takes the mapped credit type and
                    ' keeps the role itself as the subtype. Any other role becomes credit type
                    ' Other with subtype Custom, and the role text moves to customRole; a role of
                    ' Stunt Coordinator missing from the map would give Other, Custom and Stunt
                    ' Coordinator.
                    If mDB.GetDPCrewTypes.ContainsKey(cr.Role) Then
                        CrewDonorCreditType = mDB.GetDPCrewTypes()(cr.Role) 'Must be the translated role
                    Else
                        CrewDonorCreditType = "Other"
                    End If
                    Dim CrewDonorCustomRole As String = ""
                    If mDB.GetDPCrewTypes.ContainsKey(cr.Role) Then
                        CrewDonorCreditSubtype = cr.Role
                        CrewDonorCustomRole = ""
                    Else
                        CrewDonorCreditSubtype = "Custom"
                        CrewDonorCustomRole = cr.Role
                    End If

                    Dim birthYearX As String = cr.BirthYear.ToString

                    ' The common-name substitution works exactly as in the cast section. When the
                    ' name differs, creditedAs keeps the profile's spelling.
                    Dim singleName As String = mDB.GetCommonName(cr.FullName, CInt(birthYearX))
                    Dim tempCreditX As New clsCCVCredit(cr.FullName, cr.Role)
                    Dim strChar As String
                    If singleName <> cr.FullName Then
                        strChar = cr.FullName  ' no replacement as before so both name will be writen in skin
                        tempCreditX.FullName = singleName ' a word processing capable name 
                    Else
                        strChar = ""
                    End If
                    Dim bHasHeadshot As Boolean = tempCreditX.HasHeadShot
                    Dim strHasHeadshot As String = LCase(ConvertBooleanToString(bHasHeadshot, False))

                    ' The headshot copy conditions and the target folder are the same as in the
                    ' cast section.
                    If (OfflineHTML) And (iCopyHeadshotsWidth > 0) And (bHasHeadshot) And (UseCoverScansLocally = False) Then
                        'Because the headshot handling has changed the creditX variable that used to contain the path has to be reconstructed
                        Dim headshotPath As String = tempCreditX.GetHeadshotFilePath
                        Dim baseFileName As String = Path.GetFileName(headshotPath)
                        mDB.CopyAndResizeImage(headshotPath, ExportPath & "Headshots\" & baseFileName, iCopyHeadshotsWidth, False)
                    End If
                    DPStr &= vbTab & "DP_CrewEntries[" & ItemCount & "]" & " = new DP_CrewEntry("
                    ' Both the raw and the GetString-translated credit type and subtype are
                    ' written, followed by the custom role, the headshot flag, the unquoted birth
                    ' year and an empty dividerType.
                    DPStr &= "0, " _
                        & Chr(34) & ConvertJavaString(tempCreditX.FirstName) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(tempCreditX.MiddleName) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(tempCreditX.LastName) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(CrewDonorCreditType) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(CrewDonorCreditSubtype) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(strChar) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(GetString(CrewDonorCreditType)) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(GetString(CrewDonorCreditSubtype)) & Chr(34) & ", " _
                        & Chr(34) & ConvertJavaString(CrewDonorCustomRole) & Chr(34) & ", " _
                        & strHasHeadshot & ", " _
                        & birthYearX & ", " _
                        & Chr(34) & Chr(34) & ");" & vbCrLf
                End If
                ' The counter advances for dividers and crew members alike, so the indexes follow
                ' the profile's crew order.
                ItemCount += 1
            Next
            tempStr &= vbTab & "var DP_CrewEntries = new Array(" & ItemCount & ");" & vbCrLf
            tempStr &= DPStr
        End If
        ' A final line break closes the block, and the caller receives the whole accumulated text.
        tempStr &= vbCrLf
        Return tempStr
eh:
        ' After the error text is shown, the function reaches End Function without a Return, so it
        ' yields Nothing rather than the partly built text.
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "HEADER_VARS")
    End Function

#End Region

End Class
