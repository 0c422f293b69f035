' Turns one product profile into display strings for the skin handler, mostly HTML fragments. The
' data covered is tags, studios, UPC or episode number, runtime, regions, dates, ownership, locks,
' purchase details, disc sides and layers, video and audio formats, box-set children and the
' parent profile. Each function reads its options from the raw tag text through GetAttribute,
' passing a default for every option, and then formats one object from the CCViewerDb model. The
' list builders wrap each item in <NOBR>, append the divider after every item and cut the last
' divider off at the end. Functions with an error handler show the error in a message box and
' return the text built so far, or an empty string.
Imports CCViewerDb

Partial Public Class clsSkinHandler

    ''' <summary>
    ''' Joins tag names with the Divider attribute, using either the short Name or the FullName.
    ''' With RemoveParents set, a tag is dropped when the next tag's FullName starts with its
    ''' FullName. For example, "Genre" followed by "Genre/Action" leaves only the Action entry. Only
    ''' the tag just before is compared, so parents are removed only when they sit directly before
    ''' their children in the collection.
    ''' </summary>
    Private Function GetCCVTagNames(ByRef CCVTags As clsCCVTags, ByVal TagString As String) As String

        Dim Divider As String = GetAttribute(TagString, "Divider", ", ")
        Dim bUseFullName As Boolean = GetAttribute(TagString, "UseFullName", "NO")
        Dim bRemoveParents As Boolean = GetAttribute(TagString, "RemoveParents", "NO")
        Dim sNewTags As String

        sNewTags = ""

        Dim sLastFullName As String = ""
        Dim sLastName As String = ""

        Dim oTag As clsCCVTag

        For Each oTag In CCVTags

            If bRemoveParents Then

                ' Left of an empty string's length is always empty, so on the first tag this test
                ' is true. The inner check for an empty sLastFullName keeps it from removing
                ' anything there.
                If Left(oTag.FullName, Len(sLastFullName)) = sLastFullName Then
                    If sLastFullName <> "" Then

                        If bUseFullName Then
                            ' The removed text must match exactly what was appended for the
                            ' previous tag, including its <NOBR> wrapper and trailing divider,
                            ' which is why the same Name-or-FullName choice is made here.
                            sNewTags = Replace(sNewTags, "<NOBR>" & sLastFullName & "</NOBR>" & Divider, "")
                        Else
                            sNewTags = Replace(sNewTags, "<NOBR>" & sLastName & "</NOBR>" & Divider, "")
                        End If

                    End If
                End If

                ' The tag is remembered only in RemoveParents mode, because only that mode
                ' compares against it.
                sLastFullName = oTag.FullName
                sLastName = oTag.Name
            End If


            If bUseFullName Then
                sNewTags = sNewTags & "<NOBR>" & oTag.FullName & "</NOBR>" & Divider
            Else
                sNewTags = sNewTags & "<NOBR>" & oTag.Name & "</NOBR>" & Divider
            End If

        Next

        ' Strips the divider left after the last item. An empty collection returns an empty
        ' string.
        If sNewTags <> "" Then sNewTags = Left(sNewTags, Len(sNewTags) - Len(Divider))

        Return sNewTags
    End Function


    ''' <summary>
    ''' Returns the name of the first studio whose Type is "Media Company", or an empty string if
    ''' none has that type.
    ''' </summary>
    Private Function GetDPDistributor(ByVal TagString As String, ByRef CCVStudios As clsCCVStudios) As String

        Dim oStudio As clsCCVStudio

        For Each oStudio In CCVStudios
            If oStudio.Type = "Media Company" Then Return oStudio.Name
        Next

        Return ""

    End Function


    ''' <summary>
    ''' IsPublisher picks which side of the "Media Company" split is listed. True lists only media
    ''' companies, and False lists every other studio, including those with an empty Type. With
    ''' ShowType set, a non-empty Type is appended in brackets, and it is passed through GetString
    ''' when Translate is set.
    ''' </summary>
    Private Function GetDPStudios(ByVal TagString As String, ByRef CCVStudios As clsCCVStudios, ByVal IsPublisher As Boolean) As String

        Dim Divider As String = GetAttribute(TagString, "Divider", ", ")
        Dim bShowTypes As Boolean = GetAttribute(TagString, "ShowType", "NO")
        Dim bTranslate As Boolean = GetAttribute(TagString, "Translate", "NO")
        Dim sNewStudios As String

        sNewStudios = ""

        Dim oStudio As clsCCVStudio

        For Each oStudio In CCVStudios
            If (oStudio.Type = "Media Company") = IsPublisher Then
                sNewStudios = sNewStudios & "<NOBR>" & oStudio.Name
                If bShowTypes And (oStudio.Type <> "") Then
                    If bTranslate Then
                        sNewStudios = sNewStudios & " (" & GetString(oStudio.Type) & ")"
                    Else
                        sNewStudios = sNewStudios & " (" & oStudio.Type & ")"
                    End If
                End If
                sNewStudios = sNewStudios & "</NOBR>" & Divider
            End If
        Next

        If sNewStudios <> "" Then sNewStudios = Left(sNewStudios, Len(sNewStudios) - Len(Divider))

        Return sNewStudios
    End Function

    ''' <summary>
    ''' BarcodeEncoding is checked first and overrides Formatted. It returns CreateBarcodeBitPattern
    ''' of the UPC instead of text. Formatted, which defaults to YES, returns the stored UPC.
    ''' Otherwise it returns the profile ID with "Key_" removed, so "Key_123" becomes "123".
    ''' </summary>
    Private Function GetDPUPC(ByVal TagString As String, ByRef Profile As clsCCVProfile) As String
        On Error GoTo ErrorHandler

        Dim bFormatted As Boolean = GetAttribute(TagString, "Formatted", "YES")
        Dim UPC As String

        If GetAttribute(TagString, "BarcodeEncoding", "NO") Then
            UPC = CreateBarcodeBitPattern(Profile.UPC)
            Return (UPC)
        End If


        If bFormatted Then
            UPC = Profile.UPC
        Else
            UPC = Replace(Profile.ProfileID, "Key_", "")
        End If

        Return (UPC)

        Exit Function
ErrorHandler:

        MsgBox(Err.Description, MsgBoxStyle.Exclamation, Err.Number)
        Return ("")


    End Function

    ''' <summary>
    ''' The episode overload of GetDPUPC. Formatted returns the episode number padded to at least
    ''' two digits, so 7 gives "07" and 12 stays "12". Otherwise it returns the episode ID without
    ''' "Key_".
    ''' </summary>
    Private Function GetDPUPC(ByVal TagString As String, ByRef Episode As clsCCVEpisode) As String
        On Error GoTo ErrorHandler


        If GetAttribute(TagString, "Formatted", "YES") Then
            Return (Episode.EpisodeNumber.ToString.PadLeft(2, "0"c))
        Else
            Return (Replace(Episode.EpisodeID, "Key_", ""))
        End If

        Exit Function
ErrorHandler:

        MsgBox(Err.Description, MsgBoxStyle.Exclamation, Err.Number)
        Return ("")

    End Function


    ''' <summary>
    ''' An empty runtime is treated as 0 minutes. TotalInMins returns the value unchanged. Otherwise
    ''' the minutes become a TimeSpan, so 135 gives "2:15", HoursOnly gives "2" and MinsOnly gives
    ''' "15". HoursOnly wins when both are set.
    ''' </summary>
    Private Function GetDPRuntime(ByVal TagString As String, ByVal Runtime As String) As String

        On Error GoTo ErrorHandler

        If Runtime = "" Then
            Runtime = "0"
        End If
        Dim bTotalMins As Boolean = GetAttribute(TagString, "TotalInMins", "NO")

        If bTotalMins Then
            Return (Runtime)
        End If

        Dim bMinsOnly As Boolean = GetAttribute(TagString, "MinsOnly", "NO")
        Dim bHoursOnly As Boolean = GetAttribute(TagString, "HoursOnly", "NO")

        Dim tTemp As TimeSpan
        ' CInt fails on non-numeric text. The handler below then shows the error and returns the
        ' runtime text as it was passed in, or "0" if it was empty.
        tTemp = New TimeSpan(0, CInt(Runtime), 0)

        If Not bMinsOnly And Not bHoursOnly Then
            Return (String.Format("{0}:{1:00}", tTemp.Hours, tTemp.Minutes))
        ElseIf bHoursOnly Then
            Return (tTemp.Hours)
        Else
            Return (tTemp.Minutes)
        End If

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "RUNTIME")
        Return (Runtime)

    End Function


    ''' <summary>
    ''' Each region number is put in front of the text built so far, so the output is in reverse
    ''' order. Regions 1, 2, 4 build "4,2,1," and the trailing comma is trimmed to give "4,2,1".
    ''' With OnlyFirst, the text is replaced by the first region alone and the loop stops, leaving
    ''' no comma.
    ''' </summary>
    Private Function GetDPRegions(ByVal TagString As String, ByRef CCVRegions As clsCCVRegions, ByVal OnlyFirst As Boolean, ByVal Medium As String) As String

        On Error GoTo ErrorHandler
        Dim sNewRegions As String = ""
        Dim Prefix As String
        Dim Region As Integer

        Prefix = GetAttribute(TagString, "Prefix", "")

        For Each Region In CCVRegions
            sNewRegions = Region.ToString & "," & sNewRegions
            If OnlyFirst Then
                sNewRegions = Region.ToString
                Exit For
            End If
        Next
        If Len(sNewRegions) > 1 Then sNewRegions = Left(sNewRegions, Len(sNewRegions) - 1) 'Remove last ,

        ' Blu-ray discs use letter regions, so the digits 1, 2 and 3 become A, B and C. For
        ' example, "2,1" becomes "B,A".
        If Medium = "Blu-ray Disc" Or Medium = "BluRay" Then
            sNewRegions = Replace(sNewRegions, "1", "A")
            sNewRegions = Replace(sNewRegions, "2", "B")
            sNewRegions = Replace(sNewRegions, "3", "C")
        End If

        ' Region 0 or no regions at all gives the NoRegion attribute text, which defaults to
        ' "Region 0". The Prefix is applied only to real region lists.
        If sNewRegions = "0" Or sNewRegions = "" Then
            sNewRegions = GetAttribute(TagString, "NoRegion", "Region 0")
        Else
            sNewRegions = Prefix & sNewRegions
        End If


        Return (sNewRegions)

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "REGIONS")
        Return (sNewRegions)
    End Function


    ''' <summary>
    ''' With no currency object there is no price to show, so it returns an empty string. Otherwise
    ''' the currency symbol goes before the value. If an error reaches the handler, no return value
    ''' is assigned, so the function returns Nothing.
    ''' </summary>
    Private Function GetDPSRP(ByRef SRPInfo As clsCCVSRPInfo) As String

        On Error GoTo ErrorHandler

        If SRPInfo.Currency Is Nothing Then
            Return ("")
        Else
            Return (SRPInfo.Currency.Symbol & SRPInfo.SRPValue)
        End If

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "SRP")
    End Function


    ''' <summary>
    ''' 1899-12-30 counts as "no date" and gives the Blank attribute text. It is tested both as a
    ''' whole value and by its date part alone, so a time component does not hide it. The checks run
    ''' in order, so YearOnly wins over DateFormat. With YearOnly, only YearDigits of 2 ("yy") or 4
    ''' ("yyyy") produce text, and any other number returns an empty string.
    ''' </summary>
    Private Function GetDPReleaseDate(ByVal TagString As String, ByVal ReleaseDate As Date) As String

        On Error GoTo ErrorHandler

        Dim Blank As String = GetAttribute(TagString, "Blank", "")
        Dim DateFormat As String
        Dim YearOnly As Boolean = GetAttribute(TagString, "YearOnly", "NO")
        Dim YearDigits As Integer = 2
        Dim sTemp As String = ""

        DateFormat = GetAttribute(TagString, "DateFormat", "")

        ' A non-numeric YearDigits attribute is ignored and the default of 2 is kept.
        If IsNumeric(GetAttribute(TagString, "YearDigits", "2")) Then
            YearDigits = GetAttribute(TagString, "YearDigits", "2")
        End If

        If ReleaseDate = CDate("1899-12-30") Then
            sTemp = Blank
        ElseIf ReleaseDate.ToString("yyyy-MM-dd") = "1899-12-30" Then
            sTemp = Blank
        ElseIf YearOnly Then
            If YearDigits = 2 Then sTemp = ReleaseDate.ToString("yy")
            If YearDigits = 4 Then sTemp = ReleaseDate.ToString("yyyy")
        ElseIf DateFormat <> "" Then
            sTemp = ReleaseDate.ToString(DateFormat)
        Else
            ' Without a DateFormat, the date goes through the default Date-to-String conversion.
            sTemp = ReleaseDate
        End If

        Return (sTemp)

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "RELEASEDATE")
        Return (sTemp)
    End Function

    ''' <summary>
    ''' The three known collection types map to labels that the IfWishList, IfOrdered and IfOwned
    ''' attributes can override. Any other value is passed to GetDPSingleField as the field text.
    ''' </summary>
    Private Function GetDPOwnership(ByVal TagString As String, ByVal CollectionType As String) As String
        Select Case CollectionType
            Case "WishList"
                Return (GetAttribute(TagString, "IfWishList", "Wishlist"))
            Case "Ordered"
                Return (GetAttribute(TagString, "IfOrdered", "Ordered"))
            Case "Owned"
                Return (GetAttribute(TagString, "IfOwned", "Owned"))
            Case Else
                Return (GetDPSingleField(TagString, CollectionType))
        End Select

    End Function


    ''' <summary>
    ''' Returns the IfSet text, default "Locked", when the named lock is in the collection.
    ''' Otherwise it returns the IfNotSet text, default empty.
    ''' </summary>
    Private Function GetDPLock(ByVal LockName As String, ByVal TagString As String, ByRef CCVLocks As clsCCVLocks) As String
        If CCVLocks.Contains(LockName) Then
            Return (GetAttribute(TagString, "IfSet", "Locked"))
        Else
            Return (GetAttribute(TagString, "IfNotSet", ""))
        End If

    End Function


    Private Function GetDPPurchDate(ByVal TagString As String, ByRef PurchaseInfo As clsCCVPurchaseInfo) As String
        Dim Temp As String

        Temp = PurchaseInfo.PurchaseDate

        ' A purchase date that converts to "00:00:00" is treated as having no date.
        If Temp = "00:00:00" Then Temp = ""

        ' The Prefix is added only to a non-empty value, so a missing date does not leave a lone
        ' prefix behind.
        If Temp <> "" Then
            Temp = GetAttribute(TagString, "Prefix", "") & Temp
        End If
        Return (Temp)

    End Function


    ''' <summary>
    ''' A missing purchase place, or a place with an empty name, returns an empty string and no
    ''' Prefix.
    ''' </summary>
    Private Function GetDPPurchPlace(ByVal TagString As String, ByRef PurchaseInfo As clsCCVPurchaseInfo) As String
        Dim Temp As String = ""

        If PurchaseInfo.PurchasePlace IsNot Nothing Then
            Temp = PurchaseInfo.PurchasePlace.Name
        End If

        If Temp <> "" Then
            Temp = GetAttribute(TagString, "Prefix", "") & Temp
        End If

        Return (Temp)
    End Function


    ''' <summary>
    ''' Works like GetDPSRP: there is no price text without a currency, and otherwise the symbol
    ''' goes before the price.
    ''' </summary>
    Private Function GetDPPurchPrice(ByRef PurchaseInfo As clsCCVPurchaseInfo) As String

        If PurchaseInfo.Currency Is Nothing Then
            Return ("")
        Else
            Return (PurchaseInfo.Currency.Symbol & PurchaseInfo.Price)
        End If

    End Function


    ''' <summary>
    ''' Only the first disc is inspected, and an empty disc collection returns an empty string.
    ''' GetLayer chooses between the layer wording, taken from DualLayeredA, and the side wording.
    ''' The attribute names Dual and Single are reused with different defaults in each mode.
    ''' </summary>
    Private Function GetDPSidesLayers(ByVal TagString As String, ByRef CCVDiscs As clsCCVDiscs, ByVal GetLayer As Boolean) As String

        Dim sTemp As String
        Dim bFlipper As Boolean = False
        Dim bSide As Boolean = False
        Dim bLayer As Boolean = False

        Dim CCVDisc As clsCCVDisc

        Try

            If CCVDiscs.Count = 0 Then Return ("")

            CCVDisc = CCVDiscs.Item(0)

            bSide = CCVDisc.DualSided
            bFlipper = CCVDisc.Flipper
            bLayer = CCVDisc.DualLayeredA

            If GetLayer Then
                If bLayer Then
                    sTemp = GetAttribute(TagString, "Dual", "Double-Layered")
                Else
                    sTemp = GetAttribute(TagString, "Single", "Single-Layered")
                End If

                Return (sTemp)
            End If

            ' Flipper is tested before DualSided, so a disc with both flags set is reported as a
            ' flipper.
            If bFlipper Then
                sTemp = GetAttribute(TagString, "Flipper", "Flipper")
            ElseIf bSide Then
                sTemp = GetAttribute(TagString, "Dual", "Double-Sided")
            Else
                sTemp = GetAttribute(TagString, "Single", "Single-Sided")
            End If

            Return (sTemp)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "SIDES_LAYERS")
            Return ("")
        End Try

    End Function

    ''' <summary>
    ''' Returns the Text attribute only for anamorphic video, and an empty string otherwise.
    ''' </summary>
    Private Function GetDPAnamorph(ByVal TagString As String, ByRef CCVVid As clsCCVVideoFormat) As String
        If CCVVid.Anamorphic Then
            Return (GetAttribute(TagString, "Text", "Anamorphic Widescreen"))
        Else
            Return ("")
        End If
    End Function

    Private Function GetDPVidStandard(ByRef CCVVid As clsCCVVideoFormat) As String
        Return (CCVVid.VideoStandard)
    End Function

    ''' <summary>
    ''' Lists the set dimension flags in the fixed order 2D, 3D Anaglyph, 3D Blu-ray, separated by
    ''' ", ". It returns an empty string when no flag is set.
    ''' </summary>
    Private Function GetDPDimensions(ByRef CCVVid As clsCCVVideoFormat) As String

        Dim oDims As New List(Of String)

        If CCVVid.Is2D Then oDims.Add("2D")
        If CCVVid.Is3DAnaglyph Then oDims.Add("3D Anaglyph")
        If CCVVid.Is3DBluRay Then oDims.Add("3D Blu-ray")

        Return (Join(oDims.ToArray, ", "))

    End Function

    Private Function GetDPVidFormats(ByVal TagString As String, ByRef CCVVid As clsCCVVideoFormat) As String

        Dim MaxList As Integer = 0

        On Error GoTo ErrorHandler

        ' MaxList caps how many format entries are added, and 0 means no limit. A non-numeric
        ' value keeps 0.
        If IsNumeric(GetAttribute(TagString, "MaxList", "0")) Then MaxList = GetAttribute(TagString, "MaxList", "0")

        Dim bShowRatios As Boolean = GetAttribute(TagString, "Ratios", "NO")
        Dim Divider As String = GetAttribute(TagString, "Divider", ", ")
        Dim Screens As Integer = 0
        Dim sNewFormats As String = ""


        ' Anamorphic takes precedence, so at most one widescreen entry is added. With Ratios set,
        ' the aspect ratio follows it. Screens counts that entry for the MaxList test below.
        If CCVVid.Anamorphic Then
            sNewFormats = "Anamorphic Widescreen"
            If bShowRatios Then sNewFormats = sNewFormats & " " & CCVVid.AspectRatio
            Screens += 1
        ElseIf CCVVid.Widescreen Then
            sNewFormats = "Widescreen"
            If bShowRatios Then sNewFormats = sNewFormats & " " & CCVVid.AspectRatio
            Screens += 1
        End If

        If sNewFormats <> "" Then sNewFormats &= Divider
        ' With MaxList 1 and a widescreen entry, Screens is 1, so Full Frame and Pan & Scan are
        ' left out. The result is just "Widescreen".
        If CCVVid.FullFrame And (Screens < MaxList Or MaxList = 0) Then sNewFormats = sNewFormats & "Full Frame 1.33:1" & Divider
        If CCVVid.PanAndScan And (Screens < MaxList Or MaxList = 0) Then sNewFormats = sNewFormats & "Pan & Scan 1.33:1" & Divider
        If sNewFormats <> "" Then sNewFormats = Left(sNewFormats, Len(sNewFormats) - Len(Divider))

        Return (sNewFormats)


        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "VIDFORMATS")
        Return (sNewFormats)
    End Function

    ''' <summary>
    ''' Builds "Language: Compression Channels" for each audio track, joined by the Divider
    ''' attribute. Long compression and channel names are shortened. For example, English, "DD
    ''' (Dolby Digital)" and "5.1 Surround" give "English: DD 5.1". Values not listed in the Select
    ''' Case blocks pass through unchanged.
    ''' </summary>
    Private Function GetDPAudioFormats(ByVal TagString As String, ByRef CCVAudioTracks As clsCCVAudioTracks) As Object

        Dim Channels As String, Compression As String, vTemp As Object, sDivider As String


        On Error GoTo ErrorHandler

        vTemp = ""

        sDivider = GetAttribute(TagString, "Divider", ", ")

        Dim bTranslate As Boolean = GetAttribute(TagString, "Translate", "NO")
        Dim oAudioTrack As clsCCVAudioTrack

        For Each oAudioTrack In CCVAudioTracks

            Compression = oAudioTrack.Compression
            Channels = oAudioTrack.Channels

            Select Case Compression
                Case "DD (Dolby Digital)"
                    Compression = "DD"
                Case "PCM (Pulse Code Modulation)"
                    Compression = "PCM"
                Case "DTS (Digital Theater Systems)"
                    Compression = "DTS"
                Case "MPEG Audio Stream"
                    Compression = "MPEG"
            End Select

            Select Case Channels
                Case "Mono"
                    Channels = "1"
                Case "Stereo"
                    Channels = "2"
                Case "Dolby Surround"
                    Channels = "3"
                Case "Pro-logic"
                    Channels = "4"
                Case "5.0 Surround"
                    Channels = "5"
                Case "5.1 Surround"
                    Channels = "5.1"
                Case "6.1 Surround"
                    Channels = "6.1"
                Case "7.1 Surround"
                    Channels = "7.1"
            End Select


            ' When translating, the language and compression go through GetString and the channels
            ' are always added after a space. The plain branch adds the channels only when they
            ' are non-empty.
            If bTranslate Then
                vTemp = vTemp & GetString(oAudioTrack.Language) & ": " & GetString("" & Compression) & " " & Channels & sDivider
            Else
                vTemp = vTemp & oAudioTrack.Language & ": " & Compression
                If Channels <> "" Then vTemp = vTemp & " " & Channels
                vTemp = vTemp & sDivider
            End If


        Next

        If vTemp <> "" Then vTemp = Left(vTemp, Len(vTemp) - Len(sDivider))


        Return (vTemp)

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "AUDIOTRACKS")
        Return (vTemp)

    End Function


    ''' <summary>
    ''' Sorts the box set's child profiles in place before listing them, using the class's
    ''' original-title and custom-title flags. This changes the order stored on the profile. Each
    ''' child becomes a link, or a cover image when ShowCovers is set, and the links are joined by
    ''' the Divider attribute.
    ''' </summary>
    Private Function GetDPBoxsetContent(ByVal TagString As String, _
                ByRef CCVProfile As clsCCVProfile, ByVal OfflineHTML As Boolean) As String

        On Error GoTo ErrorHandler
        Dim BoxsetFeatures As String = ""
        Dim Column As String = ""
        Dim Divider As String

        CCVProfile.BoxsetChilds.SortByTitle(bUseOriginalTitle, bUseCustomTitle)

        Divider = GetAttribute(TagString, "Divider", ", ")
        Dim bShowUPCs As Boolean = GetAttribute(TagString, "ShowUPCs", "NO")
        Dim bShowCovers As Boolean = GetAttribute(TagString, "ShowCovers", "NO")
        Dim Title As String

        Dim Movie As clsCCVProfile
        For Each Movie In CCVProfile.BoxsetChilds
            Title = ""

            Title = GetTitle(Movie)

            If bShowUPCs Then
                ' The UPC text is added to the title, but ShowCovers then replaces the whole title
                ' with the image markup. So the UPC appears only in link mode.
                Title = Title & " (" & Movie.UPC & ")"
            End If
            If bShowCovers Then
                Title = GetDPImage(TagString, Movie.ProfileID, OfflineHTML, True)
            Else
                ' Online pages link through blank.html with the full profile ID in the query
                ' string. Offline HTML links to a per-profile file named after the ID without
                ' "Key_", so "Key_123" gives "123.html".
                If Not OfflineHTML Then
                    Title = "<A HREF=""blank.html?profileid=" & Movie.ProfileID & """>" & Title & "</A>"
                Else
                    Title = "<A HREF=""" & Replace(Movie.ProfileID, "Key_", "") & ".html"">" & Title & "</A>"
                End If
            End If
            BoxsetFeatures = BoxsetFeatures & "<NOBR>" & Title & "</NOBR>" & Divider

        Next
        If BoxsetFeatures <> "" Then BoxsetFeatures = Left(BoxsetFeatures, Len(BoxsetFeatures) - Len(Divider))

        Return (BoxsetFeatures)

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "BOXSETCONTENTS")
        Return (BoxsetFeatures)

    End Function


    ''' <summary>
    ''' Formats the single parent profile the same way as a box-set child. It returns an empty
    ''' string when the profile has no Parent. The cover option is read from "ShowCover", singular,
    ''' not the "ShowCovers" attribute used for box sets.
    ''' </summary>
    Private Function GetCCVParent(ByVal TagString As String, ByRef Profile As clsCCVProfile, ByVal OfflineHTML As Boolean) As String
        On Error GoTo ErrorHandler
        Dim mParent As clsCCVProfile
        Dim Column As String = ""
        Dim NewColumn As String = ""
        Dim Divider As String

        Dim ShowUPCs As Boolean = GetAttribute(TagString, "ShowUPCs", "NO")
        Divider = GetAttribute(TagString, "Divider", ", ")
        Dim ShowCovers As Boolean = GetAttribute(TagString, "ShowCover", "NO")
        If Profile.Parent = "" Then Return ("")

        ' A new profile object is built from the Parent value to get the parent's title, UPC and
        ' ID.
        mParent = New clsCCVProfile(Profile.Parent)

        NewColumn = GetTitle(mParent)
        If ShowUPCs Then
            NewColumn = NewColumn & " (" & mParent.UPC & ")"
        End If
        If ShowCovers Then
            NewColumn = GetDPImage(TagString, mParent.ProfileID, OfflineHTML, True)
        Else
            If Not OfflineHTML Then
                NewColumn = "<A HREF=""blank.html?profileid=" & mParent.ProfileID & """>" & NewColumn & "</A>"
            Else
                NewColumn = "<A HREF=""" & Replace(mParent.ProfileID, "Key_", "") & ".html"">" & NewColumn & "</A>"
            End If
        End If
        ' There is only one item, so the divider appended here is always removed on the next line.
        Column = Column & "<NOBR>" & NewColumn & "</NOBR>" & Divider

        If Column <> "" Then Column = Left(Column, Len(Column) - Len(Divider))
        Return (Column)

        Exit Function
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "PARENT")
        Return (Column)

    End Function

End Class
