' Builds a block of JavaScript source that a skin page runs to get one profile's or episode's
' detail lists, driven by Include… attributes read from the skin tag. The output always comes in
' three parts in this order: constructor functions for each enabled list, then arrays filled with
' calls to those constructors, then single variables for media type, titles, paths, rating and
' countries. In offline HTML export mode it also copies headshots and gallery files under
' ExportPath and writes relative paths that point at those copies instead of local file URLs. Any
' exception shows a message box and yields an empty string.
Imports System.Windows.Forms.DataVisualization

Imports CCViewer.CCViewerUI


Partial Public Class clsSkinHandler

#Region "Private Methods"


    ''' <summary>
    ''' TagString holds the skin tag whose attributes choose the sections, and Profile is late-bound
    ''' as Object, so members such as Cast or EpisodeID are resolved at run time. IsEpisode switches
    ''' Profile between an episode and a full profile: episodes get empty media, title and country
    ''' variables and no currencies. OfflineHTML switches between export output and live-viewer
    ''' output.
    ''' </summary>
    Private Function GetCCVHeaderVars(ByVal TagString As String, ByRef Profile As Object, ByVal IsEpisode As Boolean, ByVal OfflineHTML As Boolean) As String

        Try

            ' Each attribute comes back as text and is converted to Boolean by the language, so a
            ' value that is not a valid Boolean string throws and ends in the Catch. Awards are on
            ' by default and every other section is off unless the tag asks for it.
            Dim bAwards As Boolean = GetAttribute(TagString, "IncludeAwards", "True")
            Dim bAudio As Boolean = GetAttribute(TagString, "IncludeAudio", "False")
            Dim bInfos As Boolean = GetAttribute(TagString, "IncludeAdditionalInfo", "False")
            Dim bLinks As Boolean = GetAttribute(TagString, "IncludeLinks", "False")
            Dim bEvents As Boolean = GetAttribute(TagString, "IncludeEvents", "False")
            Dim bCast As Boolean = GetAttribute(TagString, "IncludeCast", "False")
            Dim bCrew As Boolean = GetAttribute(TagString, "IncludeCrew", "False")
            Dim bCurrencies As Boolean = GetAttribute(TagString, "IncludeConvertedCurrencies", "False")
            Dim bFeatures As Boolean = GetAttribute(TagString, "IncludeFeatures", "False")
            Dim bGallery As Boolean = GetAttribute(TagString, "IncludeGalleryFiles", "False")

            ' A width of 0, the default, turns off headshot copying even in offline mode.
            Dim iCopyHeadshotsWidth As Integer = GetAttribute(TagString, "CopyHeadshotsWidth", "0")

            Dim sReturn As String = ""

            ' The constructor functions are emitted before any array that calls them, so the later
            ' "new CCV_…" lines can rely on them in the same script. Their parameter order must
            ' match the argument order used in the fill loops further down.
            If bCast = True Then

                sReturn = sReturn & vbTab & "function CCV_CastEntry(name, role, voice, uncredited, creditonly, creditedAs, hasImage, birthYear, dubbingArtist)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.name = name;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.role = role;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.voice = voice;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.uncredited = uncredited;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.creditonly = creditonly;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.creditedAs = creditedAs;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.hasImage = hasImage;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.birthYear = birthYear;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.dubbingArtist = dubbingArtist;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bCrew = True Then

                sReturn = sReturn & vbTab & "function CCV_CrewEntry(name, creditType, creditSubtype, creditedAs, hasImage, birthYear)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.name = name;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.creditType = creditType;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.creditSubtype = creditSubtype;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.creditedAs = creditedAs;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.hasImage = hasImage;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.birthYear = birthYear;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bAwards = True Then

                sReturn = sReturn & vbTab & "function CCV_AwardEntry(awardName, awardYear, awardCategory, movieTitle, hasWon, nomineesEntry)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.awardName = awardName;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.awardYear = awardYear;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.awardCategory = awardCategory;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.movieTitle = movieTitle;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.hasWon = hasWon;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.nomineesEntry = nomineesEntry;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bAudio = True Then

                sReturn = sReturn & vbTab & "function CCV_AudioTrack(audioLanguage, audioLanguage_Translated, audioCompression, audioChannels)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.audioLanguage = audioLanguage;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.audioLanguage_Translated = audioLanguage_Translated;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.audioCompression = audioCompression;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.audioChannels = audioChannels;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bInfos = True Then

                sReturn = sReturn & vbTab & "function CCV_AdditionalInfo(infoName, infoValue, infoType, infoCategory)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.infoName = infoName;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.infoValue = infoValue;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.infoType = infoType;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.infoCategory = infoCategory;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bLinks = True Then

                sReturn = sReturn & vbTab & "function CCV_Link(linkName, linkURL, linkCategory)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.linkName = linkName;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.linkURL = linkURL;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.linkCategory = linkCategory;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bEvents = True Then

                sReturn = sReturn & vbTab & "function CCV_Event(eventType, eventDateTime, eventUser, eventComment)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.eventType = eventType;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.eventDateTime = eventDateTime;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.eventUser = eventUser;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.eventComment = eventComment;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If

            If bCurrencies = True Then

                sReturn = sReturn & vbTab & "function CCV_Currency(currencyId, currencyValue)" & vbCrLf
                sReturn = sReturn & vbTab & "{" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.currencyId = currencyId;" & vbCrLf
                sReturn = sReturn & vbTab & vbTab & "this.currencyValue = currencyValue;" & vbCrLf
                sReturn = sReturn & vbTab & "}" & vbCrLf

            End If


            ' One counter and one buffer are reused by every section, so each section resets both
            ' before it starts. Each section emits its "new Array(i)" declaration only after its
            ' loop, because the length is known only then, and puts it in front of the buffered
            ' assignments.
            Dim i As Int64 = 0

            Dim s As String = ""

            If bCast = True Then

                i = 0
                s = ""

                For Each oCredit As CCViewerDb.clsCCVCredit In Profile.Cast

                    ' Roles that start with "[Div" are written as placeholder entries: empty name
                    ' and role, all flags false, birth year 0, and FullName in the creditedAs
                    ' slot. The counter still advances, so these entries keep their place in the
                    ' list.
                    If Left(oCredit.Role, 4) = "[Div" Then

                        s = s & vbTab & "CCV_CastEntries[" & i & "] = new CCV_CastEntry("""","""", false, false, false, """ & ConvertJavaString(oCredit.FullName) & """, false, 0, """");" + vbCrLf

                    Else

                        ' The birth year is used twice: as an Integer for the common-name lookup
                        ' and unquoted in the output, so in JavaScript it is a number. A
                        ' non-numeric value would make CInt throw.
                        Dim sBirthYear As String = oCredit.BirthYear.ToString
                        Dim sName As String = mDB.GetCommonName(oCredit.FullName, CInt(sBirthYear))

                        Dim sCreditedAs As String
                        ' creditedAs is filled only when the common-name lookup returns something
                        ' other than the stored FullName. If the lookup returns a different name,
                        ' the page shows that name with the stored spelling as creditedAs; if the
                        ' names match, creditedAs is an empty string.
                        If sName <> oCredit.FullName Then
                            sCreditedAs = oCredit.FullName
                        Else
                            sCreditedAs = ""
                        End If

                        Dim bHeadShot As Boolean = oCredit.HasHeadShot
                        ' The Boolean text is lowercased so it reads as a JavaScript literal true
                        ' or false.
                        Dim sHeadshot As String = LCase(ConvertBooleanToString(bHeadShot))

                        ' All four conditions must hold: offline export, a width above 0, an
                        ' existing headshot, and UseCoverScansLocally off. ExportPath is joined by
                        ' plain concatenation, so it must end with a path separator. The target
                        ' folder matches the "../Headshots/" path written for offline pages near
                        ' the end.
                        If OfflineHTML = True And iCopyHeadshotsWidth > 0 And bHeadShot = True And UseCoverScansLocally = False Then

                            Dim sHeadshotPath As String = oCredit.GetHeadshotFilePath
                            Dim sHeadshotFilename As String = IO.Path.GetFileName(sHeadshotPath)
                            mDB.CopyAndResizeImage(sHeadshotPath, ExportPath & "Headshots\" & sHeadshotFilename, iCopyHeadshotsWidth, False)

                        End If

                        ' Every text argument goes through ConvertJavaString before being wrapped
                        ' in double quotes. The argument order matches the CCV_CastEntry
                        ' parameters emitted above.
                        s = s & vbTab & "CCV_CastEntries[" & i & "] = new CCV_CastEntry(""" & ConvertJavaString(sName) & """, """ & ConvertJavaString(oCredit.Role) & """, " & LCase(ConvertBooleanToString(oCredit.IsVoice)) & ", " & LCase(ConvertBooleanToString(oCredit.IsUncredited)) & ", " & LCase(ConvertBooleanToString(oCredit.IsCreditOnly)) & ", """ & ConvertJavaString(sCreditedAs) & """, " & sHeadshot & ", " & sBirthYear & ", """ & ConvertJavaString(oCredit.DubbingArtist) & """);" + vbCrLf

                    End If

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_CastEntries = new Array(" & i & ");" & vbCrLf & s

            End If

            If bCrew = True Then

                i = 0
                s = ""

                For Each oCredit As CCViewerDb.clsCCVCredit In Profile.Crew

                    If Left(oCredit.Role, 4) = "[Div" Then

                        s = s & vbTab & "CCV_CrewEntries[" & i & "] = new CCV_CrewEntry("""", """", """", """ & ConvertJavaString(oCredit.FullName) & """, false, 0);" + vbCrLf

                    Else

                        Dim sCrewType As String

                        ' The raw role becomes the credit subtype, and its mapped group becomes
                        ' the credit type. Roles missing from CrewMapping fall into the "Other"
                        ' group.
                        If mDB.CrewMapping.ContainsKey(oCredit.Role) Then
                            sCrewType = mDB.CrewMapping.Item(oCredit.Role)
                        Else
                            sCrewType = "Other"
                        End If

                        Dim sCreditSubType As String = oCredit.Role

                        Dim sBirthYear As String = oCredit.BirthYear.ToString
                        Dim sName As String = mDB.GetCommonName(oCredit.FullName, CInt(sBirthYear))

                        Dim sCreditedAs As String
                        If sName <> oCredit.FullName Then
                            sCreditedAs = oCredit.FullName
                        Else
                            sCreditedAs = ""
                        End If

                        Dim bHeadShot As Boolean = oCredit.HasHeadShot
                        Dim sHeadshot As String = LCase(ConvertBooleanToString(bHeadShot))

                        If OfflineHTML = True And iCopyHeadshotsWidth > 0 And bHeadShot = True And UseCoverScansLocally = False Then

                            Dim sHeadshotPath As String = oCredit.GetHeadshotFilePath
                            Dim sHeadshotFilename As String = IO.Path.GetFileName(sHeadshotPath)
                            mDB.CopyAndResizeImage(sHeadshotPath, ExportPath & "Headshots\" & sHeadshotFilename, iCopyHeadshotsWidth, False)

                        End If

                        s = s & vbTab & "CCV_CrewEntries[" & i & "] = new CCV_CrewEntry(""" & ConvertJavaString(sName) & """, """ & ConvertJavaString(sCrewType) & """, """ & ConvertJavaString(sCreditSubType) & """, """ & ConvertJavaString(sCreditedAs) & """, " & sHeadshot & ", " & sBirthYear & ");" + vbCrLf

                    End If

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_CrewEntries = new Array(" & i & ");" & vbCrLf & s

            End If

            If bAwards = True Then

                i = 0
                s = ""

                For Each oAward As CCViewerDb.clsCCVAward In Profile.Awards

                    ' AwardYear is written unquoted, so it is a JavaScript number. The nominee
                    ' list is flattened into one comma-and-space separated string.
                    s = s & vbTab & "CCV_Awards[" & i & "] = new CCV_AwardEntry(""" & ConvertJavaString(oAward.AwardName) & """, " & oAward.AwardYear.ToString & ", """ & ConvertJavaString(oAward.Category) & """, """ & ConvertJavaString(oAward.MovieTitle) & """, " & LCase(ConvertBooleanToString(oAward.HasWon)) & ", """ & ConvertJavaString(Join(oAward.Nominees.ToArray, ", ")) & """);" + vbCrLf

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_Awards = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bAudio = True Then

                For Each oTrack As CCViewerDb.clsCCVAudioTrack In Profile.AudioTracks

                    ' The language is written twice: once raw and once passed through GetString,
                    ' which fills the translated field.
                    s = s & vbTab & "CCV_AudioTracks[" & i & "] = new CCV_AudioTrack(""" & ConvertJavaString(oTrack.Language) & """, """ & ConvertJavaString(GetString(oTrack.Language)) & """, """ & ConvertJavaString(oTrack.Compression) & """, """ & ConvertJavaString(oTrack.Channels) & """);" + vbCrLf

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_AudioTracks = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bInfos = True Then

                For Each oInfo As CCViewerDb.clsCCVInfo In Profile.AdditionalInfos

                    s = s & vbTab & "CCV_AdditionalInfos[" & i & "] = new CCV_AdditionalInfo(""" & ConvertJavaString(oInfo.Name) & """, """ & ConvertJavaString(oInfo.Value) & """, """ & ConvertJavaString(oInfo.Type) & """, """ & ConvertJavaString(oInfo.Category) & """);" + vbCrLf

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_AdditionalInfos = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bLinks = True Then

                ' Links are not a separate list; they are picked out of AdditionalInfos. Infos
                ' typed "Link" use their Value as the URL. Other infos named "IMDb" get their
                ' Value appended to the title URL base. All other infos are skipped and do not
                ' advance the counter, so the declared length equals the number of links written.
                For Each oInfo As CCViewerDb.clsCCVInfo In Profile.AdditionalInfos

                    If oInfo.Type = "Link" Then

                        s = s & vbTab & "CCV_Links[" & i & "] = new CCV_Link(""" & ConvertJavaString(oInfo.Name) & """, """ & ConvertJavaString(oInfo.Value) & """, """ & ConvertJavaString(oInfo.Category) & """);" + vbCrLf

                        i += 1

                    ElseIf oInfo.Name = "IMDb" Then

                        s = s & vbTab & "CCV_Links[" & i & "] = new CCV_Link(""" & ConvertJavaString(oInfo.Name) & """, """ & ConvertJavaString("http://www.imdb.com/title/" & oInfo.Value) & """, """ & ConvertJavaString(oInfo.Category) & """);" + vbCrLf

                        i += 1

                    End If

                Next

                sReturn = sReturn & vbTab & "var CCV_Links = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bEvents = True Then

                For Each oEvent As CCViewerDb.clsCCVEvent In Profile.Events

                    ' JavaScript Date months run from 0 to 11, so the month is lowered by one: a
                    ' Timestamp month of 3 becomes 2. The six-part Date constructor reads these
                    ' parts as local time in the browser.
                    s = s & vbTab & "CCV_Events[" & i & "] = new CCV_Event(""" & ConvertJavaString(oEvent.EventType) & """, new Date(" & oEvent.Timestamp.Year.ToString & "," & (oEvent.Timestamp.Month - 1).ToString & "," & oEvent.Timestamp.Day.ToString & "," & oEvent.Timestamp.Hour.ToString & "," & oEvent.Timestamp.Minute.ToString & "," & oEvent.Timestamp.Second.ToString & "), """ & ConvertJavaString(oEvent.User.Name) & """, """ & ConvertJavaString(oEvent.Comment) & """);" + vbCrLf

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_Events = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bFeatures = True Then

                For Each sFeature As String In Profile.Features

                    ' Features are plain strings, so no constructor is needed for them.
                    s = s & vbTab & "CCV_Features[" & i & "] = """ & ConvertJavaString(sFeature) & """;" + vbCrLf

                    i += 1

                Next

                sReturn = sReturn & vbTab & "var CCV_Features = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bCurrencies = True Then

                ' Currencies are built only for full profiles with a non-empty currency ID and a
                ' price above 0. Otherwise CCV_Currencies is still declared, with length 0.
                If IsEpisode = False Then

                    Dim oPurchaseInfo As CCViewerDb.clsCCVPurchaseInfo = Profile.PurchaseInfo

                    If oPurchaseInfo.Currency.ID <> "" And oPurchaseInfo.Price > 0 Then

                        ' The first entry is the purchase currency itself. Its value is a string
                        ' made of the symbol followed by the price, formatted to two decimals,
                        ' with the local decimal separator swapped for a dot. With a comma
                        ' separator and symbol "$", a price of 12.5 becomes "12,50" and then
                        ' "$12.50".
                        s = s & vbTab & "CCV_Currencies[" & i & "] = new CCV_Currency(""" & ConvertJavaString(oPurchaseInfo.Currency.ID) & """, """ & ConvertJavaString(oPurchaseInfo.Currency.Symbol) & oPurchaseInfo.Price.ToString("0.00").Replace(DecSeperator, ".") & """);" + vbCrLf
                        i += 1

                        ' Each configured exchange currency other than the purchase currency gets
                        ' one converted entry at the purchase date. A result of -1 from
                        ' ConvertCurrency marks a failed conversion, and that currency is left out
                        ' without advancing the counter.
                        For Each strCurr As String In mDB.ExchangeCurrencies

                            If strCurr = oPurchaseInfo.Currency.ID Then
                                Continue For
                            End If

                            Dim dExchangeRate As Double = mDB.ConvertCurrency(oPurchaseInfo.Currency.ID, strCurr, oPurchaseInfo.Price, oPurchaseInfo.PurchaseDate)
                            If dExchangeRate <> -1 Then
                                Dim sCurrencySymbol As String = ""
                                ' Currencies missing from the Currencies dictionary are written
                                ' with an empty symbol, so only the amount appears.
                                If Not mDB.Currencies.ContainsKey(strCurr) Then
                                Else
                                    sCurrencySymbol = mDB.Currencies.Item(strCurr).Symbol
                                End If
                                s = s & vbTab & "CCV_Currencies[" & i & "] = new CCV_Currency(""" & ConvertJavaString(strCurr) & """, """ & ConvertJavaString(sCurrencySymbol) & dExchangeRate.ToString("0.00").Replace(DecSeperator, ".") & """);" + vbCrLf
                                i += 1

                            End If

                        Next

                    End If

                End If

                sReturn = sReturn & vbTab & "var CCV_Currencies = new Array(" & i & ");" & vbCrLf & s

            End If

            i = 0
            s = ""

            If bGallery = True Then

                Dim sProfileID As String = ""

                If IsEpisode = True Then

                    sProfileID = Profile.EpisodeID

                Else

                    sProfileID = Profile.ProfileID

                End If

                ' An ID of the form "Key_X" becomes "X", and that value names the gallery
                ' subfolder on both the source and the export side.
                sProfileID = sProfileID.Replace("Key_", "")

                Dim sFolder As String = mDB.GalleryPath

                ' The gallery path variable always ends in "/", so the page can append a filename
                ' from CCV_GalleryFiles directly.
                If OfflineHTML = True Then

                    ' if viewer is run in offline HTML export mode, copy gallery files to "Gallery" subfolder

                    System.IO.Directory.CreateDirectory(IO.Path.Combine(ExportPath, "Gallery"))

                    ' Offline pages point one folder level up into the exported Gallery folder,
                    ' whose per-profile subfolder is created right after.
                    sReturn = sReturn & vbTab & "var CCV_GalleryPath = ""../Gallery/" & ConvertJavaString(sProfileID) & "/"";" & vbCrLf

                    System.IO.Directory.CreateDirectory(IO.Path.Combine(ExportPath, "Gallery", sProfileID))

                Else

                    ' Live viewing points at the gallery folder through a URL built by PathToURL.
                    sReturn = sReturn & vbTab & "var CCV_GalleryPath = """ & ConvertJavaString(PathToURL(IO.Path.Combine(sFolder, sProfileID))) & "/"";" & vbCrLf

                End If

                sFolder = System.IO.Path.Combine(sFolder, sProfileID)

                ' Files are listed only when the profile's gallery folder exists. Otherwise
                ' CCV_GalleryFiles is declared with length 0.
                If IO.Directory.Exists(sFolder) Then

                    Dim oFolder As New IO.DirectoryInfo(sFolder)

                    If OfflineHTML = True Then

                        System.IO.Directory.CreateDirectory(IO.Path.Combine(ExportPath, "Gallery", sProfileID))

                    End If

                    ' Filenames come from the profile's own gallery list, and the copy source is
                    ' Profile.GetGalleryFolder. Because overwrite is True, a repeat export
                    ' replaces files already in the export Gallery folder.
                    For Each strFilename As String In Profile.GetGalleryImages

                        If OfflineHTML = True Then

                            System.IO.File.Copy(IO.Path.Combine(Profile.GetGalleryFolder, strFilename), IO.Path.Combine(ExportPath, "Gallery", sProfileID, strFilename), True)

                        End If

                        s = s & vbTab & "CCV_GalleryFiles[" & i & "] = """ & ConvertJavaString(strFilename) & """;" + vbCrLf

                        i += 1

                    Next

                End If

                sReturn = sReturn & vbTab & "var CCV_GalleryFiles = new Array(" & i & ");" & vbCrLf & s

            End If

            ' A blank line separates the list data from the single variables below.
            sReturn = sReturn & vbCrLf

            sReturn = sReturn & vbTab & "var CCV_VideoFormatColor = """ & ConvertJavaString(Profile.VideoFormat.Color) & """;" & vbCrLf

            ' Episodes still declare every variable a full profile declares, with empty strings or
            ' zero-length arrays, so skin script can refer to the same names in both cases.
            If IsEpisode = True Then

                sReturn = sReturn & vbTab & "var CCV_MediaType = """";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_MediaTypes = new Array(0);" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_CollectionTypes = new Array(0);" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_OriginalSortTitle = """";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_CustomTitle = """";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_CustomSortTitle = """";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_IsEpisode = true;" & vbCrLf

            Else

                sReturn = sReturn & vbTab & "var CCV_MediaType = """ & Profile.MediaType & """;" & vbCrLf


                ' The list length is written before the loop, using the Count of GetMediaTypes.
                ' The loop then fills the indexes from 0 up.
                sReturn = sReturn & vbTab & "var CCV_MediaTypes = new Array(" & mDB.GetMediaTypes.Count & ");" & vbCrLf

                i = 0
                For Each sMediaType As String In mDB.GetMediaTypes

                    sReturn = sReturn & vbTab & "CCV_MediaTypes[" & i & "] = """ & ConvertJavaString(sMediaType) & """;" + vbCrLf

                    i += 1
                Next

                sReturn = sReturn & vbTab & "var CCV_CollectionTypes = new Array(" & mDB.GetCollectionTypes.Count & ");" & vbCrLf

                i = 0
                For Each sCollectionType As String In mDB.GetCollectionTypes

                    sReturn = sReturn & vbTab & "CCV_CollectionTypes[" & i & "] = """ & ConvertJavaString(sCollectionType) & """;" + vbCrLf

                    i += 1
                Next

                sReturn = sReturn & vbTab & "var CCV_OriginalSortTitle = """ & ConvertJavaString(Profile.OriginalSortTitle) & """;" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_CustomTitle = """ & ConvertJavaString(Profile.CustomTitle) & """;" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_CustomSortTitle = """ & ConvertJavaString(Profile.CustomSortTitle) & """;" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_IsEpisode = false;" & vbCrLf

            End If

            ' Offline export takes the title flags from this handler's UseOriginalTitle and
            ' UseCustomTitle. Live viewing takes them from Globals. The headshot path matches the
            ' folder the copy step above writes to.
            If OfflineHTML = True Then
                sReturn = sReturn & vbTab & "var CCV_ProgramPathHeadshots = ""../Headshots/"";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_ExportedHTML = true;" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_UseOriginalTitle = " & LCase(ConvertBooleanToString(UseOriginalTitle)) & ";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_UseCustomTitle = " & LCase(ConvertBooleanToString(UseCustomTitle)) & ";" & vbCrLf
            Else
                sReturn = sReturn & vbTab & "var CCV_ProgramPathHeadshots = """ & ConvertJavaString(PathToURL(mDB.HeadshotFolderPath)) & """;" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_ExportedHTML = false;" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_UseOriginalTitle = " & LCase(ConvertBooleanToString(Globals.bUseOriginalTitle)) & ";" & vbCrLf
                sReturn = sReturn & vbTab & "var CCV_UseCustomTitle = " & LCase(ConvertBooleanToString(Globals.bUseCustomTitle)) & ";" & vbCrLf
            End If

            sReturn = sReturn & vbTab & "var CCV_RatingDescription = """ & ConvertJavaString(Profile.Rating.RatingDescription) & """;" & vbCrLf

            If IsEpisode = True Then

                sReturn = sReturn & vbTab & "var CCV_CountriesOfOrigin =  new Array(0);" & vbCrLf

            Else

                ' Countries are stored as one "|"-separated string. "A|B" gives two entries. An
                ' empty string still splits into one empty element, giving an array of length 1.
                Dim aCountries As String() = Profile.CountryOfOrigin.Split("|")

                sReturn = sReturn & vbTab & "var CCV_CountriesOfOrigin =  new Array(" & aCountries.Length.ToString & ");" & vbCrLf

                i = 0
                For Each sCountry As String In aCountries

                    sReturn = sReturn & vbTab & "CCV_CountriesOfOrigin[" & i & "] = """ & ConvertJavaString(sCountry) & """;" + vbCrLf

                    i += 1

                Next

            End If

            sReturn = sReturn & vbCrLf

            Return sReturn
        Catch ex As Exception
            ' Any failure throws away the whole partial script, so the caller gets either the full
            ' block or an empty string. Files already copied before the failure stay in the export
            ' folder.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "CCV_HEADER_VARS")
            Return ""
        End Try

    End Function


#End Region

End Class
