Imports System.Globalization

Partial Public Class clsCCVProfile

    ''' <summary>
    ''' Feature flags of the DVD Profiler layout; other features go to OtherFeatures.
    ''' </summary>
    Friend Shared ReadOnly DPFeatures As String() = {"SceneAccess", "Commentary", "Trailer", "PhotoGallery", "DeletedScenes",
        "MakingOf", "ProductionNotes", "Game", "DVDROMContent", "MultiAngle", "MusicVideos", "Interviews", "StoryboardComparisons",
        "Outtakes", "ClosedCaptioned", "THXCertified", "PIP", "BDLive", "BonusTrailers", "DigitalCopy", "DBOX", "CineChat", "PlayAll", "MovieIQ"}

    ''' <summary>
    ''' Writes this profile as one element: &lt;DVD&gt; in the DVD Profiler collection layout, or
    ''' &lt;Profile&gt; (the same layout plus the viewer's own fields) for cExportviewer.
    ''' IncludeCovers names the cover files (Images\...) that an export packs next to the XML.
    ''' </summary>
    Public Sub WriteXML(ByVal w As XmlTextWriter, ByVal Type As clsCCVDB.CCVExportType, ByVal IncludeAwards As Boolean,
                        ByVal IncludeAdditionalInfos As Boolean, ByVal IncludeCovers As Boolean, ByVal IncludeEpisodes As Boolean)
        ' cExportviewer switches the root element to Profile and adds the viewer-only fields near
        ' the end.
        Dim bViewer As Boolean = (Type = clsCCVDB.CCVExportType.cExportviewer)
        ' Every export type except DVDProfiler31 counts as the latest layout, which adds UltraHD,
        ' the extra CountryOfOrigin elements and the 3D Dimensions.
        Dim bLatest As Boolean = (Type <> clsCCVDB.CCVExportType.DVDProfiler31)
        ' MediaType holds names joined by "/". For example, "DVD/Blu-ray Disc/VHS" gives DVD true,
        ' HDDVD false, BluRay true, UltraHD false and one CustomMediaType "VHS". An empty
        ' MediaType gives one "" entry, which the loop below skips.
        Dim lstMedia As List(Of String) = Split(MediaType, "/").ToList

        w.WriteStartElement(If(bViewer, "Profile", "DVD"))
        w.WriteElementString("ProfileTimestamp", XmlDateTime(ProfileTimestamp))
        w.WriteElementString("ID", ProfileID)
        w.WriteStartElement("MediaTypes")
        w.WriteElementString("DVD", XmlBool(lstMedia.Contains("DVD")))
        w.WriteElementString("HDDVD", XmlBool(lstMedia.Contains("HD DVD")))
        w.WriteElementString("BluRay", XmlBool(lstMedia.Contains("Blu-ray Disc")))
        If bLatest Then w.WriteElementString("UltraHD", XmlBool(lstMedia.Contains("Ultra HD")))
        For Each strMedia As String In lstMedia
            ' Contains on the array is exact and case-sensitive, so "blu-ray disc" would be
            ' written as a custom media type.
            If strMedia <> "" AndAlso Not {"DVD", "HD DVD", "Blu-ray Disc", "Ultra HD"}.Contains(strMedia) Then w.WriteElementString("CustomMediaType", strMedia)
        Next
        w.WriteEndElement()
        w.WriteElementString("UPC", UPC)
        w.WriteElementString("CollectionNumber", CollectionNumber)
        w.WriteStartElement("CollectionType")
        ' True only when CollectionType is exactly "Owned".
        w.WriteAttributeString("IsPartOfOwnedCollection", XmlBool(CollectionType = "Owned"))
        ' DVD Profiler writes the program's "WishList" as "Wish List".
        w.WriteString(CollectionType.Replace("WishList", "Wish List"))
        w.WriteEndElement()
        w.WriteElementString("Title", Title)
        w.WriteElementString("DistTrait", Edition)
        w.WriteElementString("OriginalTitle", OriginalTitle)
        ' Countries are joined by "|". Splitting an empty string still gives one "" element, so
        ' strCountries(0) exists. For "A|B|C|D", the latest layout writes A, CountryOfOrigin2 B
        ' and CountryOfOrigin3 C and drops D, while DVDProfiler31 writes only A.
        Dim strCountries() As String = Split(CountryOfOrigin, "|")
        w.WriteElementString("CountryOfOrigin", strCountries(0))
        If bLatest Then
            For i As Integer = 1 To Math.Min(2, strCountries.Length - 1)
                w.WriteElementString("CountryOfOrigin" & (i + 1), strCountries(i))
            Next
        End If
        ' A year of 0 means no year and is written as an empty element.
        w.WriteElementString("ProductionYear", If(ProductionYear = 0, "", ProductionYear.ToString))
        w.WriteElementString("Released", XmlDate(ReleaseDate))
        w.WriteElementString("RunningTime", RunningTime.ToString)
        w.WriteElementString("SortTitle", SortTitle)
        w.WriteElementString("RatingSystem", Rating.RatingSystem)
        w.WriteElementString("Rating", Rating.Rating)
        w.WriteElementString("RatingDetails", Rating.RatingDetails)
        w.WriteElementString("CaseType", CaseType)
        w.WriteElementString("CaseSlipCover", XmlBool(SlipCover))
        w.WriteElementString("Locality", Locality)

        w.WriteStartElement("Genres")
        For Each strGenre As String In Genres
            w.WriteElementString("Genre", strGenre)
        Next
        w.WriteEndElement()

        w.WriteStartElement("Regions")
        For Each intRegion As Integer In Regions
            w.WriteElementString("Region", intRegion.ToString)
        Next
        w.WriteEndElement()

        WriteFormat(w, bLatest)
        WriteFeatures(w)

        w.WriteStartElement("Studios")
        For Each oStudio As clsCCVStudio In Studios
            ' Studios and media companies share one list and are split by Type. Only the exact
            ' Type "Media Company" goes under MediaCompanies; every other type counts as a studio.
            If oStudio.Type <> "Media Company" Then w.WriteElementString("Studio", oStudio.Name)
        Next
        w.WriteEndElement()
        w.WriteStartElement("MediaCompanies")
        For Each oStudio As clsCCVStudio In Studios
            If oStudio.Type = "Media Company" Then w.WriteElementString("MediaCompany", oStudio.Name)
        Next
        w.WriteEndElement()

        w.WriteStartElement("Audio")
        For Each oTrack As clsCCVAudioTrack In AudioTracks
            w.WriteStartElement("AudioTrack")
            w.WriteElementString("AudioContent", oTrack.Language)
            w.WriteElementString("AudioFormat", oTrack.Compression)
            w.WriteElementString("AudioChannels", oTrack.Channels)
            w.WriteEndElement()
        Next
        w.WriteEndElement()

        w.WriteStartElement("Subtitles")
        For Each strSubtitle As String In Subtitles
            w.WriteElementString("Subtitle", strSubtitle)
        Next
        w.WriteEndElement()

        ' Cast and Crew write their own elements. Both get the Base type and False whatever
        ' options this export uses.
        Cast.WriteXML(w, clsCCVDB.CCVExportType.Base, False)
        Crew.WriteXML(w, clsCCVDB.CCVExportType.Base, False)

        w.WriteStartElement("Review")
        w.WriteAttributeString("Film", Review.Film.ToString)
        w.WriteAttributeString("Video", Review.Video.ToString)
        w.WriteAttributeString("Audio", Review.Audio.ToString)
        w.WriteAttributeString("Extras", Review.Extras.ToString)
        w.WriteEndElement()

        w.WriteStartElement("Discs")
        For Each oDisc As clsCCVDisc In Discs
            w.WriteStartElement("Disc")
            w.WriteElementString("DescriptionSideA", oDisc.DescriptionA)
            w.WriteElementString("DescriptionSideB", oDisc.DescriptionB)
            w.WriteElementString("DiscIDSideA", oDisc.DiscIDA)
            w.WriteElementString("DiscIDSideB", oDisc.DiscIDB)
            w.WriteElementString("LabelSideA", oDisc.LabelA)
            w.WriteElementString("LabelSideB", oDisc.LabelB)
            w.WriteElementString("DualLayeredSideA", XmlBool(oDisc.DualLayeredA))
            w.WriteElementString("DualLayeredSideB", XmlBool(oDisc.DualLayeredB))
            w.WriteElementString("DualSided", XmlBool(oDisc.DualSided))
            w.WriteElementString("Flipper", XmlBool(oDisc.Flipper))
            w.WriteElementString("Location", oDisc.Location)
            w.WriteElementString("Slot", oDisc.Slot)
            w.WriteEndElement()
        Next
        w.WriteEndElement()

        w.WriteElementString("Overview", Overview)
        w.WriteElementString("EasterEggs", Eastereggs)
        w.WriteElementString("Notes", Notes)

        w.WriteStartElement("SRP")
        ' XmlTextWriter needs attributes before any text content, which is why the currency
        ' attributes come before WriteString.
        WriteCurrencyAttributes(w, SRPInfo.Currency)
        ' Two decimals with a dot in every culture; for example, 12.5 gives "12.50".
        w.WriteString(XmlDouble(SRPInfo.SRPValue))
        w.WriteEndElement()

        w.WriteStartElement("PurchaseInfo")
        w.WriteStartElement("PurchasePrice")
        WriteCurrencyAttributes(w, PurchaseInfo.Currency)
        w.WriteString(XmlDouble(PurchaseInfo.Price))
        w.WriteEndElement()
        ' A purchase without a place gives an empty PurchasePlace element.
        w.WriteElementString("PurchasePlace", If(PurchaseInfo.PurchasePlace Is Nothing, "", PurchaseInfo.PurchasePlace.Name))
        w.WriteElementString("PurchaseDate", XmlDate(PurchaseInfo.PurchaseDate))
        w.WriteElementString("ReceivedAsGift", XmlBool(PurchaseInfo.IsGift))
        ' GiftFrom is written only for a giver with a non-empty name; WriteUser looks up that
        ' user's email and phone in Users.
        If PurchaseInfo.ReceivedFrom IsNot Nothing AndAlso PurchaseInfo.ReceivedFrom.Name <> "" Then WriteUser(w, "GiftFrom", PurchaseInfo.ReceivedFrom.Name)
        w.WriteEndElement()

        w.WriteStartElement("LoanInfo")
        ' Loaned depends on the user alone: a due date without a user still gives "false", with
        ' the date written in Due.
        w.WriteElementString("Loaned", XmlBool(LoanInfo.User IsNot Nothing AndAlso LoanInfo.User.Name <> ""))
        ' ModelNoDate, meaning not lent, is written as "".
        w.WriteElementString("Due", XmlDate(LoanInfo.LoanDue))
        If LoanInfo.User IsNot Nothing AndAlso LoanInfo.User.Name <> "" Then WriteUser(w, "User", LoanInfo.User.Name)
        w.WriteEndElement()

        w.WriteStartElement("Events")
        For Each oEvent As clsCCVEvent In Events
            w.WriteStartElement("Event")
            w.WriteElementString("EventType", oEvent.EventType)
            w.WriteElementString("Note", oEvent.Comment)
            w.WriteElementString("Timestamp", XmlDateTime(oEvent.Timestamp))
            ' An event without a user gets no User child element.
            If oEvent.UserName <> "" Then WriteUser(w, "User", oEvent.UserName)
            w.WriteEndElement()
        Next
        w.WriteEndElement()

        w.WriteStartElement("BoxSet")
        ' A Parent of Nothing is written as an empty element.
        w.WriteElementString("Parent", If(Parent, ""))
        w.WriteStartElement("Contents")
        For Each oChild As clsCCVProfile In BoxsetChilds
            ' Only the IDs of box set children are written, not the children themselves.
            w.WriteElementString("Content", oChild.ProfileID)
        Next
        w.WriteEndElement()
        w.WriteEndElement()

        w.WriteStartElement("Tags")
        For Each oTag As clsCCVTag In Tags
            w.WriteStartElement("Tag")
            w.WriteAttributeString("Name", oTag.Name)
            w.WriteAttributeString("FullName", oTag.FullName)
            w.WriteEndElement()
        Next
        w.WriteEndElement()

        w.WriteStartElement("Locks")
        For Each strLock As String In Locks
            ' Each lock becomes an element named after the lock with the text "true", for example
            ' a Title element; an unlocked field has no element at all.
            w.WriteElementString(strLock, "true")
        Next
        w.WriteEndElement()

        w.WriteElementString("LastEdited", XmlDateTime(LastEdited))
        w.WriteElementString("WishPriority", WishlistPriority.ToString)
        w.WriteElementString("CountAs", CountAs.ToString)

        ' Viewer-only fields come after the common layout, so everything written before them
        ' matches the DVD layout.
        If bViewer Then
            w.WriteElementString("CustomTitle", CustomTitle)
            w.WriteElementString("CustomSortTitle", CustomSortTitle)
            w.WriteElementString("OriginalSortTitle", OriginalSortTitle)
            w.WriteElementString("DataSource", DataSource)
            w.WriteStartElement("MetaInfos")
            ' Meta infos carry only a name and a value, so Type and Category are not written.
            For Each oInfo As clsCCVInfo In MetaInfos
                w.WriteStartElement("Info")
                w.WriteAttributeString("Name", oInfo.Name)
                w.WriteString(oInfo.Value)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End If

        If IncludeAdditionalInfos Then
            w.WriteStartElement("AdditionalInfos")
            ' AdditionalInfos hands out a copy, so this loop reads a snapshot of the stored list.
            For Each oInfo As clsCCVInfo In AdditionalInfos
                w.WriteStartElement("Info")
                w.WriteAttributeString("Name", oInfo.Name)
                w.WriteAttributeString("Type", oInfo.Type)
                w.WriteAttributeString("Category", oInfo.Category)
                w.WriteString(oInfo.Value)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End If

        If IncludeAwards Then
            w.WriteStartElement("Awards")
            For Each oAward As clsCCVAward In Awards
                w.WriteStartElement("Award")
                w.WriteAttributeString("Name", oAward.AwardName)
                w.WriteAttributeString("Year", oAward.AwardYear.ToString)
                w.WriteAttributeString("Category", oAward.Category)
                w.WriteAttributeString("Won", XmlBool(oAward.HasWon))
                ' Nominees are joined with "|": two nominees X and Y give "X|Y", and no nominees
                ' give "".
                w.WriteAttributeString("Nominees", String.Join("|", oAward.Nominees.ToArray))
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End If

        If IncludeEpisodes Then
            w.WriteStartElement("Episodes")
            For i As Integer = 0 To Episodes.Count - 1
                Dim oEpisode As clsCCVEpisode = Episodes.Item(i)
                w.WriteStartElement("Episode")
                w.WriteAttributeString("ID", oEpisode.EpisodeID)
                w.WriteAttributeString("SeriesID", oEpisode.SeriesID)
                w.WriteAttributeString("Season", oEpisode.Season)
                w.WriteAttributeString("EpisodeNumber", oEpisode.EpisodeNumber.ToString)
                w.WriteString(oEpisode.Title)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End If

        If IncludeCovers Then
            w.WriteStartElement("Covers")
            ' An attribute is added only when its cover file exists, so a profile without covers
            ' gives an empty Covers element. The value is "Images/" plus the file name, whatever
            ' folder the cover sits in.
            If File.Exists(GetFrontCoverPath()) Then w.WriteAttributeString("Front", "Images/" & Path.GetFileName(GetFrontCoverPath()))
            If File.Exists(GetBackCoverPath()) Then w.WriteAttributeString("Back", "Images/" & Path.GetFileName(GetBackCoverPath()))
            w.WriteEndElement()
        End If

        ' Closes the Profile or DVD element opened at the start.
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Color holds names joined by "/"; for example, "Color/Black &amp; White" gives Color and
    ''' BlackAndWhite true and Colorized and Mixed false. Dimensions are written only in the latest
    ''' layout.
    ''' </summary>
    Private Sub WriteFormat(ByVal w As XmlTextWriter, ByVal bLatest As Boolean)
        Dim lstColors As List(Of String) = Split(VideoFormat.Color, "/").ToList
        w.WriteStartElement("Format")
        w.WriteElementString("FormatAspectRatio", VideoFormat.AspectRatio)
        w.WriteElementString("FormatVideoStandard", VideoFormat.VideoStandard)
        w.WriteElementString("FormatLetterBox", XmlBool(VideoFormat.Widescreen))
        w.WriteElementString("FormatPanAndScan", XmlBool(VideoFormat.PanAndScan))
        w.WriteElementString("FormatFullFrame", XmlBool(VideoFormat.FullFrame))
        w.WriteElementString("Format16X9", XmlBool(VideoFormat.Anamorphic))
        w.WriteStartElement("Color")
        w.WriteElementString("Color", XmlBool(lstColors.Contains("Color")))
        w.WriteElementString("BlackAndWhite", XmlBool(lstColors.Contains("Black & White")))
        w.WriteElementString("Colorized", XmlBool(lstColors.Contains("Colorized")))
        w.WriteElementString("Mixed", XmlBool(lstColors.Contains("Mixed")))
        w.WriteEndElement()
        If bLatest Then
            w.WriteStartElement("Dimensions")
            w.WriteElementString("Dim2D", XmlBool(VideoFormat.Is2D))
            w.WriteElementString("Dim3DAnaglyph", XmlBool(VideoFormat.Is3DAnaglyph))
            w.WriteElementString("Dim3DBluRay", XmlBool(VideoFormat.Is3DBluRay))
            w.WriteEndElement()
        End If
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Each DPFeatures entry becomes a true/false element, and features outside that list are
    ''' joined with ", " into OtherFeatures. For example, Features {"Commentary", "Intro"} gives
    ''' Commentary true, every other flag false and OtherFeatures "Intro".
    ''' </summary>
    Private Sub WriteFeatures(ByVal w As XmlTextWriter)
        Dim lstOther As New List(Of String)
        w.WriteStartElement("Features")
        For Each strFeature As String In DPFeatures
            w.WriteElementString(strFeature, XmlBool(Features.Contains(strFeature)))
        Next
        For Each strFeature As String In Features
            ' The match against DPFeatures is case-sensitive, so "commentary" ends up in
            ' OtherFeatures.
            If Not DPFeatures.Contains(strFeature) Then lstOther.Add(strFeature)
        Next
        w.WriteElementString("OtherFeatures", String.Join(", ", lstOther.ToArray))
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Currency is late-bound, so the object passed must have ID and Symbol at run time. With no
    ''' currency the element gets no attributes.
    ''' </summary>
    Private Shared Sub WriteCurrencyAttributes(ByVal w As XmlTextWriter, ByVal Currency As Object)
        If Currency Is Nothing Then Exit Sub
        w.WriteAttributeString("DenominationType", Currency.ID)
        w.WriteAttributeString("DenominationDesc", Currency.Symbol)
    End Sub

    ''' <summary>
    ''' A user as DVD Profiler writes one: the first word is the first name, the rest the last name.
    ''' </summary>
    Friend Shared Sub WriteUser(ByVal w As XmlTextWriter, ByVal ElementName As String, ByVal UserID As String)
        ' Splits at the first space: "First Middle Last" gives FirstName "First" and LastName
        ' "Middle Last". Without a space, the whole ID becomes the first name and LastName is "".
        Dim intSpace As Integer = UserID.IndexOf(" "c)
        Dim dtUser As DataTable = CurrentDB.OpenRecordSet("SELECT PhoneNumber, EmailAddress FROM Users WHERE UserID = ?", UserID)
        w.WriteStartElement(ElementName)
        w.WriteAttributeString("FirstName", If(intSpace < 0, UserID, UserID.Substring(0, intSpace)))
        w.WriteAttributeString("LastName", If(intSpace < 0, "", UserID.Substring(intSpace + 1)))
        ' Email and phone are written only when Users has a row for the ID; otherwise the element
        ' carries just the two name attributes.
        If dtUser.Rows.Count > 0 Then
            w.WriteAttributeString("EmailAddress", clsCCVArchive.RowText(dtUser.Rows(0), "EmailAddress"))
            w.WriteAttributeString("PhoneNumber", clsCCVArchive.RowText(dtUser.Rows(0), "PhoneNumber"))
        End If
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Writes lower-case "true" and "false" as XML booleans, not Boolean.ToString's "True" and
    ''' "False".
    ''' </summary>
    Friend Shared Function XmlBool(ByVal Value As Boolean) As String
        Return If(Value, "true", "false")
    End Function

    Friend Shared Function XmlDouble(ByVal Value As Double) As String
        Return Value.ToString("0.00", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' yyyy-MM-dd; the empty date (12/30/1899 or earlier) gives "".
    ''' </summary>
    Friend Shared Function XmlDate(ByVal Value As Date) As String
        ' The invariant culture keeps "-" separators and Gregorian digits whatever the current
        ' culture is.
        If Value <= ModelNoDate Then Return ""
        Return Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
    End Function

    Friend Shared Function XmlDateTime(ByVal Value As Date) As String
        If Value <= ModelNoDate Then Return ""
        ' Writes local time with no time-zone suffix, to whole seconds; ModelNoDate or anything
        ' earlier gives "".
        Return Value.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
    End Function

End Class
