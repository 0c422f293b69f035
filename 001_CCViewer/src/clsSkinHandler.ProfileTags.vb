Imports System.IO
Imports CCViewerDb
Imports CCViewer.CCViewerUI
Imports CCViewer.Viewer.frmMain
Imports System.Drawing
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports CCViewer.Viewer
Imports CCViewer.XSLTUtils
Imports CCViewer.CCViewerUI.clsSettings

Partial Public Class clsSkinHandler


#Region "skin pre processing tags"
  ''' <summary>
  ''' Turns one skin tag into the text that replaces it in the page, reading from the given profile
  ''' or from program and database state. Most cases hand TagString to a helper so the helper can
  ''' read the tag's own attributes. OfflineHTML is passed only to helpers that take it, and several
  ''' tags read fixed fields without it.
  ''' </summary>
  Private Function SwitchByTagName(TagName As String, TagString As String, ByRef Profile As clsCCVProfile, OfflineHTML As Boolean) As String
    ' Cases that list more than one name are aliases. For example, "CAST" and "ACTORS" give the
    ' same output, so either name works in a skin.
    Select Case TagName

      'DataPage tags
      Case "HEADER_VARS" : Return GetDPHeaderVars(TagString, Profile, False, OfflineHTML)
      ' Several DataPage helpers take only the part of the profile they need, such as VideoFormat
      ' here, rather than the whole profile.
      Case "16X9" : Return GetDPAnamorph(TagString, Profile.VideoFormat)
      Case "AUDIOTRACKS" : Return GetDPAudioFormats(TagString, Profile.AudioTracks)
      Case "BOXSETCONTENTS" : Return GetDPBoxsetContent(TagString, Profile, OfflineHTML)
      Case "CASETYPE" : Return GetDPSingleField(TagString, Profile.CaseType)

      Case "CAST", "ACTORS" : Return GetDPCast(TagString, Profile.Cast, False, OfflineHTML)

      ' Each fixed crew tag passes its category name as a literal, so "CREW_ART" and "CREDITS_ART"
      ' both ask for "Art". The generic "CREW" tag below reads the category from the tag's
      ' Category attribute and leaves the next two optional arguments at their defaults.
      Case "CREW_ART", "CREDITS_ART" : Return GetDPCrew("Art", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_CINEMATOGRAPHY", "CREDITS_CINEMATOGRAPHY" : Return GetDPCrew("Cinematography", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_DIRECTION", "CREDITS_DIRECTION", "DIRECTORS" : Return GetDPCrew("Direction", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_FILMEDITING", "CREDITS_FILMEDITING" : Return GetDPCrew("Film Editing", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_MUSIC", "CREDITS_MUSIC" : Return GetDPCrew("Music", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_OTHER" : Return GetDPCrew("Other", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_PRODUCTION", "CREDITS_PRODUCTION" : Return GetDPCrew("Production", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_SOUND", "CREDITS_SOUND" : Return GetDPCrew("Sound", TagString, Profile.Crew, True, False, OfflineHTML)
      Case "CREW_WRITING", "CREDITS_WRITING" : Return GetDPCrew("Writing", TagString, Profile.Crew, True, False, OfflineHTML)

      ' Returned as stored, with no helper and no attribute handling.
      Case "COLLNUM" : Return Profile.CollectionNumber
      Case "DIMENSIONS" : Return GetDPDimensions(Profile.VideoFormat)
      Case "DISCS" : Return GetDPDiscs(TagString, Profile.Discs)
      Case "DISTRIBUTOR", "MEDIA_PUBLISHER" : Return GetDPDistributor(TagString, Profile.Studios)
      ' Concatenating with "" yields a String even when the field is Nothing, so Replace always
      ' gets text. Each NewLine becomes <br/> so that line breaks show in the HTML.
      Case "EASTEREGGS" : Return Replace("" & Profile.Eastereggs, System.Environment.NewLine, "<br/>")
      Case "FEATURES" : Return GetDPSimpleTable(TagString, Profile.Features)
      Case "GENRES" : Return GetDPSimpleTable(TagString, Profile.Genres)
      Case "GIFTFROM" : Return GetDPGiftFrom(TagString, Profile.PurchaseInfo)
      Case "IMAGE" : Return GetDPImage(TagString, Profile.ProfileID, OfflineHTML)
      ' Both LAST_WATCHED tags use the same helper over the event list. The flag chooses between
      ' the viewer's name (True) and the date (False).
      Case "LAST_WATCHED_BY" : Return GetDPLastWatched(Profile.Events, True)
      Case "LAST_WATCHED_ON" : Return GetDPLastWatched(Profile.Events, False)
      ' LAYERS and SIDES share one helper over the disc list, told apart by the final flag (True
      ' for layers).
      Case "LAYERS" : Return GetDPSidesLayers(TagString, Profile.Discs, True)
      Case "LOANDUE" : Return GetDPLoanedDue(TagString, Profile.LoanInfo, Profile.ProfileID)
      Case "LOANEDTO" : Return GetDPLoanedTo(TagString, Profile.LoanInfo)
      Case "LOCALITY" : Return GetDPSingleField(TagString, Profile.Locality)

      ' Each LOCK_ tag maps to a lock field name, which does not always match the tag. For
      ' example, LOCK_COVERIMAGES asks for "Covers", LOCK_DISCINFO for "Discs" and LOCK_SRP for
      ' "SRPInfo".
      Case "LOCK_AUDIOTRACKS" : Return GetDPLock("AudioTracks", TagString, Profile.Locks)
      Case "LOCK_CASETYPE" : Return GetDPLock("CaseType", TagString, Profile.Locks)
      Case "LOCK_CAST" : Return GetDPLock("Cast", TagString, Profile.Locks)
      Case "LOCK_COVERIMAGES" : Return GetDPLock("Covers", TagString, Profile.Locks)
      Case "LOCK_CREW" : Return GetDPLock("Crew", TagString, Profile.Locks)
      Case "LOCK_DISCINFO" : Return GetDPLock("Discs", TagString, Profile.Locks)
      Case "LOCK_EASTEREGGS" : Return GetDPLock("EasterEggs", TagString, Profile.Locks)
      Case "LOCK_ENTIRE" : Return GetDPLock("Entire", TagString, Profile.Locks)
      Case "LOCK_FEATURES" : Return GetDPLock("Features", TagString, Profile.Locks)
      Case "LOCK_GENRES" : Return GetDPLock("Genres", TagString, Profile.Locks)
      Case "LOCK_OVERVIEW" : Return GetDPLock("Overview", TagString, Profile.Locks)
      Case "LOCK_PRODUCTIONYEAR" : Return GetDPLock("ProductionYear", TagString, Profile.Locks)
      Case "LOCK_RATING" : Return GetDPLock("Rating", TagString, Profile.Locks)
      Case "LOCK_REGIONS" : Return GetDPLock("Regions", TagString, Profile.Locks)
      Case "LOCK_RELEASEDATE" : Return GetDPLock("ReleaseDate", TagString, Profile.Locks)
      Case "LOCK_RUNNINGTIME" : Return GetDPLock("RunningTime", TagString, Profile.Locks)
      Case "LOCK_SRP" : Return GetDPLock("SRPInfo", TagString, Profile.Locks)
      Case "LOCK_STUDIOS" : Return GetDPLock("Studios", TagString, Profile.Locks)
      Case "LOCK_SUBTITLES" : Return GetDPLock("Subtitles", TagString, Profile.Locks)
      Case "LOCK_TITLE" : Return GetDPLock("Title", TagString, Profile.Locks)
      Case "LOCK_VIDEOFORMATS" : Return GetDPLock("VideoFormats", TagString, Profile.Locks)

      ' MEDIA_COMPANIES and STUDIOS share GetDPStudios and differ only in the final flag (True
      ' here).
      Case "MEDIA_COMPANIES" : Return GetDPStudios(TagString, Profile.Studios, True)
      Case "MEDIA_TYPE", "MEDIUM" : Return Profile.MediaType
      ' Newlines become <br/> first, and ReplacePathInNotes then runs on that already converted
      ' text.
      Case "NOTES" : Return ReplacePathInNotes(Replace(Profile.Notes, System.Environment.NewLine, "<br/>"))
      Case "ORIGINAL_TITLE" : Return GetDPOriginalTitle(TagString, Profile.Title, Profile.OriginalTitle, Profile.Edition)
      ' Newlines in the overview become <br/> so paragraphs survive in HTML.
      Case "OVERVIEW" : Return Replace(Profile.Overview, System.Environment.NewLine, "<br/>")
      Case "OWNERSHIP", "STATUS" : Return GetDPOwnership(TagString, Profile.CollectionType)
      Case "PRODYEAR"
        ' A production year of 0 means no year was set and gives an empty string, while any other
        ' value comes back as digits, e.g. 1999 gives "1999".
        Select Case Profile.ProductionYear.ToString
          Case "0" : Return "" ' if 0, return nothing
          Case Else : Return Profile.ProductionYear.ToString
        End Select
      ' PROGRAM_BUILD and PROGRAM_VERSION return the same value, Application.ProductVersion.
      Case "PROGRAM_BUILD" : Return Application.ProductVersion()
      Case "PROGRAM_LANGUAGE" : Return GetDPLanguage()
      ' Folder paths are passed through PathToURL so the skin can use them in links and image
      ' sources. The same applies to COVER_PATH and HEADSHOT_PATH.
      Case "PROGRAM_LOCATION" : Return PathToURL(AppFolder)
      Case "PROGRAM_VERSION" : Return Application.ProductVersion()
      Case "PURCHDATE" : Return GetDPPurchDate(TagString, Profile.PurchaseInfo)
      Case "PURCHPLACE" : Return GetDPPurchPlace(TagString, Profile.PurchaseInfo)
      Case "PURCHPRICE" : Return GetDPPurchPrice(Profile.PurchaseInfo)
      Case "RATING" : Return GetDPRating(TagString, Profile)
      ' REGION and REGIONS share one helper. The flag (True for REGION) and the media type decide
      ' how the region list is rendered.
      Case "REGION" : Return GetDPRegions(TagString, Profile.Regions, True, Profile.MediaType)
      Case "REGIONS" : Return GetDPRegions(TagString, Profile.Regions, False, Profile.MediaType)
      Case "RELDATE" : Return GetDPReleaseDate(TagString, Profile.ReleaseDate)
      Case "REVIEW" : Return GetDPReview(TagString, Profile.Review)
      Case "RUNTIME" : Return GetDPRuntime(TagString, Profile.RunningTime)
      Case "SIDES" : Return GetDPSidesLayers(TagString, Profile.Discs, False)
      Case "SORTTITLE" : Return Profile.SortTitle
      Case "SRP" : Return GetDPSRP(Profile.SRPInfo)
      Case "STUDIOS" : Return GetDPStudios(TagString, Profile.Studios, False)
      Case "SUBTITLES" : Return GetDPSimpleTable(TagString, Profile.Subtitles)
      Case "TITLE" : Return GetDPTitle(TagString, Profile)
      Case "UPC" : Return GetDPUPC(TagString, Profile)
      Case "VIDFORMATS" : Return GetDPVidFormats(TagString, Profile.VideoFormat)
      Case "VIDSTANDARD" : Return GetDPVidStandard(Profile.VideoFormat)

      'CCV tags
      Case "ADDITIONAL_INFO" : Return GetCCVAdditionalInfo(TagString, Profile.AdditionalInfos)
      ' The third argument is left out, so GetCCVAwards uses its default for it.
      Case "AWARDS" : Return GetCCVAwards(TagString, Profile.Awards, , OfflineHTML)
      Case "BARCODE" : Return GetCCVBarcode(TagString, Profile.UPC, OfflineHTML)
      Case "CCV_HEADER_VARS" : Return GetCCVHeaderVars(TagString, Profile, False, OfflineHTML)
      Case "CUSTOM_TITLE" : Return GetCCVCustomTitle(TagString, Profile.Title, Profile.CustomTitle, Profile.OriginalTitle, Profile.Edition, False)
      Case "COUNTRY_OF_ORIGIN", "COUNTRY_ORIGIN" : Return GetDPSingleField(TagString, Profile.CountryOfOrigin)
      Case "COVER_PATH" : Return PathToURL(mDB.CoverPath)
      ' The category comes from the tag's Category attribute, with "" when the attribute is
      ' missing.
      Case "CREW" : Return GetDPCrew(GetAttribute(TagString, "Category", ""), TagString, Profile.Crew, , , OfflineHTML)
      Case "CREW_CATEGORIES" : Return GetCCVCrewCategories(TagString)
      ' Gives only the database file's name, with no folder and no extension.
      Case "DB_NAME" : Return Path.GetFileNameWithoutExtension(mDB.DatabasePath)
      ' Values are read from the database info by key, with "" when the key is absent.
      Case "DB_OWNER" : Return mDB.ReadDbInfo("Owner", "")
      Case "DB_SCHEMA" : Return mDB.ReadDbInfo("Schema", "")
      Case "EPISODES" : Return GetCCVEpisodes(TagString, Profile, OfflineHTML)
      Case "EVENTS" : Return GetCCVEvents(TagString, Profile.Events)
      ' Builds a temporary credit from the tag's attributes alone, with no profile involved.
      ' BirthYear defaults to "0" and the width to "80" when those attributes are missing.
      Case "HEADSHOT_DISPLAY"
        Dim Credit As New clsCCVCredit(GetAttribute(TagString, "CreditName", ""))
        Credit.BirthYear = GetAttribute(TagString, "BirthYear", "0")
        Return DisplayHeadshot(Credit, GetAttribute(TagString, "Width", "80"), OfflineHTML)
      Case "HEADSHOT_PATH" : Return PathToURL(mDB.HeadshotFolderPath)
      Case "ORIGINAL_SORTTITLE" : Return GetCCVOriginalSortTitle(TagString, Profile.SortTitle, Profile.OriginalSortTitle)
      Case "PARENT" : Return GetCCVParent(TagString, Profile, OfflineHTML)
      Case "SKIN_NAME" : Return mSkinName
      ' Passes the tag's Original attribute through GetString, so the skin can show translated
      ' text for a fixed phrase.
      Case "TRANSLATION" : Return GetString(GetAttribute(TagString, "Original", ""))
      Case "TAGS" : Return GetCCVTagNames(Profile.Tags, TagString)
      Case "XML" : Return GetCCVXML(TagString, Profile)


      ' Any tag name not listed above gives an empty string, so an unknown tag drops out of the
      ' output instead of raising an error.
      Case Else : Return ""

    End Select

  End Function

#End Region

End Class
