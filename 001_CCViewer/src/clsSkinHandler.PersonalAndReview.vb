' Turns skin tags into HTML or text fragments for one profile: parent links, the last watched
' event, loan and gift details, disc details, review bars, award lists and headshot images. Each
' function reads its options from the tag string through GetAttribute, using the default shown
' when an attribute is absent. It then walks a collection from the CCViewerDb objects and joins
' the items with a divider, trimming the trailing divider once the loop ends. Most functions trap
' errors with On Error, show a message box titled with the tag name, and return whatever they had
' built. Offline HTML mode points links at exported file names and copies resized headshots into
' the export folder.
Imports CCViewerDb
Imports System.Drawing.Drawing2D
Imports System.IO


Partial Public Class clsSkinHandler

#Region "Class Variables"

#End Region

#Region "Translate Parent Tag"

    '**************************************************
    '* FUNCTION:    GetCCVParent
    '* PURPOSE:     Parses string returning list of parents in requested format.
    '* PARAMETERS:  Tag string to be parsed
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetCCVParent(ByVal TagString As String, ByRef Episode As clsCCVEpisode, Offlinehtml As Boolean) As String
        ' The handler is reached only on an error, because the normal path returns at the end of
        ' the loop; it then returns the parents joined so far, which may end in a divider.
        On Error GoTo ErrHandler
        Dim ReturnString As String = ""
        Dim ParentInfo As String
        Dim Parents As List(Of String)
        Dim Index As Integer
        Dim ShowUPC As Boolean = CBool(GetAttribute(TagString, "ShowUPCs", "NO"))
        Dim Divider As String = GetAttribute(TagString, "Divider", ", ")
        Dim ShowCover As Boolean = CBool(GetAttribute(TagString, "ShowCover", "NO"))
        ' Episode.Parents holds profile IDs; each ID is turned into a clsCCVProfile only to look
        ' up its title and UPC.
        Parents = Episode.Parents
        For Index = 0 To Parents.Count - 1
            Dim CCVProfile As New clsCCVProfile(Parents.Item(Index))
            ParentInfo = Globals.GetTitle(CCVProfile)
            If ShowUPC Then
                ParentInfo = ParentInfo & " (" & CCVProfile.UPC & ")"
            End If
            ' A cover image replaces the whole text built above, so ShowUPCs has no visible effect
            ' when ShowCover is on.
            If ShowCover Then
                ParentInfo = GetDPImage(TagString, Parents.Item(Index), Offlinehtml, True)
            Else
                ' Online links go to blank.html with the profile ID as a query value; offline
                ' links name the exported page after the ID with "Key_" removed, so "Key_123"
                ' links to "123.html".
                If Not Offlinehtml Then
                    ParentInfo = "<A HREF=""blank.html?profileid=" & Parents.Item(Index) & """>" & ParentInfo & "</A>"
                Else
                    ParentInfo = "<A HREF=""" & Replace(Parents.Item(Index), "Key_", "") & ".html"">" & ParentInfo & "</A>"
                End If
            End If
            ' NOBR keeps each parent on one line. The divider follows every entry, so two parents
            ' with ", " give "A, B, " before trimming.
            ReturnString = ReturnString & "<NOBR>" & ParentInfo & "</NOBR>" & Divider
        Next Index
        ' The check skips trimming when there are no parents, which would otherwise cut a negative
        ' length from an empty string.
        If ReturnString <> "" Then
            ReturnString = Left$(ReturnString, Len(ReturnString) - Len(Divider))
        End If
        Return ReturnString
ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "PARENT")
        Return ReturnString
    End Function

#End Region

#Region "Translate Last Watched Tag"

    '**************************************************
    '* FUNCTION:    GetDPLastWatched
    '* PURPOSE:     Parses string returning last watched value
    '* PARAMETERS:  Events collection
    '*              GetName Flag: True = Name
    '*                            False = Timestamp
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetDPLastWatched(ByVal CCVEvents As clsCCVEvents, ByVal GetName As Boolean) As String
        On Error GoTo ErrHandler
        Dim ReturnString As String
        Dim LastUser As String
        Dim LastEvent As clsCCVEvent = Nothing
        ' Only events whose type is "Watched" count. The latest Timestamp wins, and because the
        ' test is strictly greater, the first of two equal timestamps is kept.
        For Each event_loopVariable As clsCCVEvent In CCVEvents
            Dim CCVEvent = event_loopVariable
            If CCVEvent.EventType = "Watched" Then
                If LastEvent Is Nothing Then
                    LastEvent = CCVEvent
                ElseIf CCVEvent.Timestamp > LastEvent.Timestamp Then
                    LastEvent = CCVEvent
                End If
            End If
        Next
        ' When there is no watched event the result is an empty string, for both the name and the
        ' timestamp request.
        If LastEvent IsNot Nothing Then
            If GetName Then
                Return LastEvent.UserName
            Else
                Return LastEvent.Timestamp.ToString
            End If
        End If
        Return ""
' ReturnString is never assigned in this function, so the value after an error comes only from its
' declaration.
ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "LASTWATCHED")
        Return ReturnString
    End Function

#End Region

#Region "Translate DPLoanedTo Tag"

    '**************************************************
    '* FUNCTION:    GetDPLoanedTo
    '* PURPOSE:     Parses string returning loaned i
    '* PARAMETERS:  Tag string to be parsed
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetDPLoanedTo(ByVal TagString As String, ByRef LoanInfo As clsCCVLoanInfo) As String
        ' A loan exists when LoanInfo.User is set. The IfLoaned text, when given, is shown instead
        ' of the borrower's name; with no loan the IfNotLoaned text (default empty) is shown.
        If LoanInfo.User IsNot Nothing Then
            GetDPLoanedTo = GetAttribute(TagString, "IfLoaned", "")
            If GetDPLoanedTo = "" Then
                GetDPLoanedTo = LoanInfo.User.Name
            End If
        Else
            GetDPLoanedTo = GetAttribute(TagString, "IfNotLoaned", "")
        End If
    End Function

#End Region

#Region "Translate DPLoanedDue Tag"

    '**************************************************
    '* FUNCTION:    GetDPLoanedDue
    '* PURPOSE:     Parses string returning loaned date
    '* PARAMETERS:  Tag string to be parsed
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetDPLoanedDue(ByVal TagString As String, ByRef LoanInfo As clsCCVLoanInfo, ByVal ProfileID As String) As Object
        On Error GoTo ErrHandler
        Dim IfOverdue As String
        Dim ReturnString As String
        Dim LoanDue As Date

        ' IfOverdue is read once and used in both branches of the ProfileDue test below.
        IfOverdue = GetAttribute(TagString, "IfOverdue", "")
        If LoanInfo.User IsNot Nothing Then
            ' When ProfileDue returns True, the result is empty unless IfOverdue is set, in which
            ' case it is the due date. Otherwise the IfOverdue text replaces the due date whenever
            ' it is set.
            If Globals.ProfileDue(LoanInfo.LoanDue, LoanInfo.User.Name, ProfileID) Then
                If IfOverdue = "" Then
                    GetDPLoanedDue = ""
                Else
                    ' The return type is Object, so the due date is returned as a Date value
                    ' rather than as formatted text.
                    GetDPLoanedDue = LoanInfo.LoanDue
                End If
            Else
                If IfOverdue <> "" Then
                    GetDPLoanedDue = IfOverdue
                Else
                    GetDPLoanedDue = LoanInfo.LoanDue
                End If
            End If
        Else
            ' Without a borrower there is no due date to show.
            GetDPLoanedDue = ""
        End If
        Exit Function
' After an error the function exits without assigning a result, so the caller gets Nothing.
ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "LOANEDDUE")
        Exit Function
    End Function

#End Region

#Region "Translate DPGiftFrom Tag"

    '**************************************************
    '* FUNCTION:    GetDPGiftFrom
    '* PURPOSE:     Parses string returning gift source
    '* PARAMETERS:  Tag string to be parsed
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetDPGiftFrom(ByVal TagString As String, ByRef CCVPurchaseInfo As clsCCVPurchaseInfo) As Object
        ' The Prefix attribute is put in front of the giver's name, and only for gifts; non-gifts
        ' always give an empty string.
        Dim IfIsGift As String = GetAttribute(TagString, "Prefix", "")

        If CCVPurchaseInfo.IsGift Then
            Return IfIsGift & CCVPurchaseInfo.ReceivedFrom.Name
        Else
            Return ""
        End If
    End Function

#End Region

#Region "Translate Discs Tag"

    '**************************************************
    '* FUNCTION:    GetDPDiscs
    '* PURPOSE:     Parses string returning disc string
    '* PARAMETERS:  Tag string to be parsed
    '*              Discs collection
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetDPDiscs(ByVal TagString As String, ByRef CCVDiscs As clsCCVDiscs) As String
        On Error GoTo ErrHandler
        Dim ReturnString As String
        Dim OneDiscString As String
        ' Subdivider separates the fields within one disc; Divider, read below, separates the
        ' discs.
        Dim Subdivider As String = GetAttribute(TagString, "Subdivider", " - ")
        Dim ShowDiscIDs As Boolean = CBool(GetAttribute(TagString, "ShowDiscIDs", "NO"))
        Dim ShowSides As Boolean = CBool(GetAttribute(TagString, "ShowSides", "NO"))
        Dim ShowLabels As Boolean = CBool(GetAttribute(TagString, "ShowLabels", "NO"))
        Dim ShowSlots As Boolean = CBool(GetAttribute(TagString, "ShowSlots", "NO"))
        Dim ShowLocations As Boolean = CBool(GetAttribute(TagString, "ShowLocations", "NO"))
        Dim ShowDescriptions As Boolean = CBool(GetAttribute(TagString, "ShowDescriptions", "NO"))
        Dim Divider As String = GetAttribute(TagString, "Divider", ", ")
        Dim WriteFlag As Boolean

        OneDiscString = ""
        ReturnString = ""
        ' Every field appended to a disc ends with Subdivider, so the trim after the field checks
        ' always removes exactly one trailing Subdivider.
        For Each CCVDisc As clsCCVDisc In CCVDiscs
            OneDiscString = ""
            ' Concatenating with "" turns a Nothing field into an empty string, so the comparison
            ' does not fail on missing values.
            If ShowDescriptions And ("" & CCVDisc.DescriptionA <> "") Then
                OneDiscString = CCVDisc.DescriptionA & Subdivider
            End If
            If ShowLocations And ("" & CCVDisc.Location <> "") Then
                OneDiscString = OneDiscString & CCVDisc.Location & Subdivider
            End If
            If ShowSlots And ("" & CCVDisc.Slot <> "") Then
                OneDiscString = OneDiscString & CCVDisc.Slot & Subdivider
            End If
            ' Side A and side B IDs are joined by a fixed ", ". If only side B has an ID, the text
            ' starts with ", ". The Subdivider is added only if at least one ID was written.
            If ShowDiscIDs Then
                WriteFlag = False
                If CCVDisc.DiscIDA <> "" Then
                    OneDiscString = OneDiscString & CCVDisc.DiscIDA
                    WriteFlag = True
                End If
                If "" & CCVDisc.DiscIDB <> "" Then
                    OneDiscString = OneDiscString & ", " & CCVDisc.DiscIDB
                    WriteFlag = True
                End If
                If WriteFlag Then
                    OneDiscString = OneDiscString & Subdivider
                End If
            End If
            ' Labels follow the same A/B joining and Subdivider rule as the disc IDs.
            If ShowLabels Then
                WriteFlag = False
                If CCVDisc.LabelA <> "" Then
                    OneDiscString = OneDiscString & CCVDisc.LabelA
                    WriteFlag = True
                End If
                If CCVDisc.LabelB <> "" Then
                    OneDiscString = OneDiscString & ", " & CCVDisc.LabelB
                    WriteFlag = True
                End If
                If WriteFlag Then
                    OneDiscString = OneDiscString & Subdivider
                End If
            End If
            ' Flipper takes precedence over DualSided. The wording for each side and layer value
            ' comes from GetDPSingleField with that field name, and the layer text is always added
            ' when ShowSides is on.
            If ShowSides Then
                If CCVDisc.Flipper Then
                    OneDiscString = OneDiscString & GetDPSingleField(TagString, "Flipper")
                ElseIf CCVDisc.DualSided Then
                    OneDiscString = OneDiscString & GetDPSingleField(TagString, "Double-Sided")
                Else
                    OneDiscString = OneDiscString & GetDPSingleField(TagString, "Single-Sided")
                End If
                OneDiscString = OneDiscString & Subdivider
                If CCVDisc.DualLayeredA Then
                    OneDiscString = OneDiscString & GetDPSingleField(TagString, "Double-Layered")
                Else
                    OneDiscString = OneDiscString & GetDPSingleField(TagString, "Single-Layered")
                End If
                OneDiscString = OneDiscString & Subdivider
            End If
            ' A disc with no shown fields stays empty but still gets a Divider, so such discs show
            ' up as consecutive dividers.
            If OneDiscString <> "" Then
                OneDiscString = Left$(OneDiscString, Len(OneDiscString) - Len(Subdivider))
            End If
            ReturnString = ReturnString & OneDiscString & Divider
        Next
        ' The last disc's Divider is removed; an empty disc collection gives an empty string.
        If ReturnString <> "" Then
            ReturnString = Left$(ReturnString, Len(ReturnString) - Len(Divider))
        End If
        Return ReturnString
ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "DISCS")
        Return ReturnString
    End Function

#End Region

#Region "Translate Review Tag"

    '**************************************************
    '* FUNCTION:    GetDPReview
    '* PURPOSE:     Parses string returning review
    '* PARAMETERS:  Tag string to be parsed
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetDPReview(ByVal TagString As String, ByRef CCVReview As clsCCVReview) As String
        On Error GoTo ErrHandler
        Dim ReturnString As String
        Dim WidthUsed As Integer
        Dim Index As Integer
        Dim Width As Integer = 100
        Dim TotalEntries As Integer

        ' A non-numeric Width keeps 100. Height and BGColor are inserted as given, without checks.
        If IsNumeric(GetAttribute(TagString, "Width", "100")) Then
            Width = CInt(GetAttribute(TagString, "Width", "100"))
        End If
        ReturnString = "<TABLE CELLPADDING=0 CELLSPACING=0 WIDTH=" & Width

        ReturnString = ReturnString & " HEIGHT=" & GetAttribute(TagString, "Height", "20") & " BORDER=1 "
        ReturnString = ReturnString & "BGCOLOR=""" & GetAttribute(TagString, "BGColor", "") & """>" & "<TR>"

        WidthUsed = 0
        ' Each score becomes score+1 half-units, and zero adds no cells. Every pair of half-units
        ' draws a full cell of Width/20, and an odd leftover draws a half cell. For Width 100 and
        ' Film 4 the count is 5, giving two cells of 5 and one of 2.5.
        TotalEntries = CCVReview.Film
        If TotalEntries <> 0 Then TotalEntries = TotalEntries + 1
        For Index = 1 To Int(TotalEntries / 2)
            ' The written cell width is one less than the width counted in WidthUsed, which leaves
            ' room for the cell border.
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 - 1 & " BGCOLOR=""#0080FF""></TD>"
            WidthUsed = WidthUsed + Width / 20
        Next Index
        If TotalEntries Mod 2 <> 0 Then
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 / 2 - 1 & " BGCOLOR=""#0080FF""></TD>"
            ' WidthUsed is an Integer, so adding a fractional half-cell width rounds the running
            ' total.
            WidthUsed = WidthUsed + Width / 20 / 2
        End If
        ' Video, Audio and Extras repeat the Film steps with their own colours, appended in that
        ' order to the same row.
        TotalEntries = CCVReview.Video
        If TotalEntries <> 0 Then TotalEntries = TotalEntries + 1
        For Index = 1 To Int(TotalEntries / 2)
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 - 1 & " BGCOLOR=""#00FF80""></TD>"
            WidthUsed = WidthUsed + Width / 20
        Next Index
        If TotalEntries Mod 2 <> 0 Then
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 / 2 - 1 & " BGCOLOR=""#00FF80""></TD>"
            WidthUsed = WidthUsed + Width / 20 / 2
        End If
        TotalEntries = CCVReview.Audio
        If TotalEntries <> 0 Then TotalEntries = TotalEntries + 1
        For Index = 1 To Int(TotalEntries / 2)
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 - 1 & " BGCOLOR=""#FF8080""></TD>"
            WidthUsed = WidthUsed + Width / 20
        Next Index
        If TotalEntries Mod 2 <> 0 Then
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 / 2 - 1 & "  BGCOLOR=""#FF8080""></TD>"
            WidthUsed = WidthUsed + Width / 20 / 2
        End If
        TotalEntries = CCVReview.Extras
        If TotalEntries <> 0 Then TotalEntries = TotalEntries + 1
        For Index = 1 To Int(TotalEntries / 2)
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 - 1 & " BGCOLOR=""#FFFF80""></TD>"
            WidthUsed = WidthUsed + Width / 20
        Next Index
        If TotalEntries Mod 2 <> 0 Then
            ReturnString = ReturnString & "<TD WIDTH=" & Width / 20 / 2 - 1 & " BGCOLOR=""#FFFF80""></TD>"
            WidthUsed = WidthUsed + Width / 20 / 2
        End If
        ' The final uncoloured cell takes the width not used by the score cells, so the row adds
        ' up to the table width.
        ReturnString = ReturnString & "<TD WIDTH=" & (Width - WidthUsed) & "></TD></TR></TABLE>"

        Return ReturnString
ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "REVIEW")
        Return ReturnString
    End Function

#End Region

#Region "Translate Awards Tag"

    '**************************************************
    '* FUNCTION:    GetCCVAwards
    '* PURPOSE:     Parses string returning award data
    '* PARAMETERS:  Tag string to be parsed
    '*              Awards collection
    '*              Flag controlling whether to pass actual award or just award list.
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetCCVAwards(ByVal TagString As String, ByRef CCVAwards As clsCCVAwards, Optional IsEpisode As Boolean = False, Optional Offlinehtml As Boolean = False) As String
        On Error GoTo ErrHandler
        Dim Index As Integer
        Dim CCVAward As clsCCVAward
        Dim GetAwardList As Boolean
        Dim AwardString As String
        Dim ColorNames As Boolean
        Dim FoundAwards As New List(Of String)
        Dim AwardHeader As String
        Dim AwardList As List(Of String)
        Dim Divider As String
        Dim WroteIt As Boolean
        Dim NameError As Boolean
        Dim LastAwardName As String
        Dim ReturnString As String
        Dim IfWon As String
        Dim IfNotWon As String
        Dim IfNoAwards As String
        Dim NomineeString As String
        Dim NomineesDivider As String
        Dim SubDividers(3) As String
        Dim NameOnlyOnceDivider As String
        Dim NameAwardOnce As Boolean
        Dim SubIndex As Integer
        Dim ShowOnlyAward As String

        Dim ShowAwardName As Boolean
        Dim ShowYear As Boolean
        Dim ShowCategory As Boolean
        Dim ShowNominees As Boolean
        Dim ShowHeadshot As Boolean
        Dim HeadshotWidth As String
        Dim HeadshotRight As Boolean
        Dim ShowBirthYear As String

        IfNoAwards = GetAttribute(TagString, "IfNoAwards", "")
        ' GetAwardList switches to listing distinct award names only; every other display option
        ' applies only in the detailed mode.
        GetAwardList = CBool(GetAttribute(TagString, "GetAwardList", "NO"))
        ShowOnlyAward = GetAttribute(TagString, "ShowOnlyAward", "")
        ShowAwardName = CBool(GetAttribute(TagString, "ShowAwardName", "YES"))
        ShowCategory = CBool(GetAttribute(TagString, "ShowCategory", "YES"))
        ShowYear = CBool(GetAttribute(TagString, "ShowYear", "YES"))
        ShowNominees = CBool(GetAttribute(TagString, "ShowNominees", "YES"))
        ' The default divider is the literal text "BREAK".
        Divider = GetAttribute(TagString, "Divider", "BREAK")
        NameAwardOnce = CBool(GetAttribute(TagString, "NameAwardOnce", "NO"))
        NameOnlyOnceDivider = GetAttribute(TagString, "NameOnlyOnceDivider", "")
        ' The four subdividers are used in order of the fields actually shown, so the first shown
        ' field is followed by SubDivider1 even if the award name is hidden.
        SubDividers(0) = GetAttribute(TagString, "SubDivider1", " - ")
        SubDividers(1) = GetAttribute(TagString, "SubDivider2", " - ")
        SubDividers(2) = GetAttribute(TagString, "SubDivider3", " - ")
        SubDividers(3) = GetAttribute(TagString, "SubDivider4", " - ")
        SubIndex = 0
        NomineesDivider = GetAttribute(TagString, "NomineesDivider", ", ")
        IfWon = GetAttribute(TagString, "IfWon", "X")
        IfNotWon = GetAttribute(TagString, "IfNotWon", "")
        ColorNames = CBool(GetAttribute(TagString, "ColorNames", "YES"))
        ShowHeadshot = CBool(GetAttribute(TagString, "ShowHeadshot", "NO"))
        HeadshotWidth = GetAttribute(TagString, "HeadshotWidth", "30")
        HeadshotRight = CBool(GetAttribute(TagString, "HeadshotRight", "NO"))
        ShowBirthYear = CBool(GetAttribute(TagString, "ShowBirthYear", "NO"))

        AwardString = ""
        FoundAwards = New List(Of String)
        ' "None" marks that no award has been written yet, so the change-of-name handling below is
        ' skipped on the first award.
        LastAwardName = "None"
        For Each CCVAward In CCVAwards
            WroteIt = False
            AwardHeader = ""
            If GetAwardList = False Then
                ' When NameAwardOnce is on and the award name changes, the Divider just appended
                ' is swapped for NameOnlyOnceDivider. Each earlier iteration ends with Divider, so
                ' the trim removes exactly that.
                If NameAwardOnce And LastAwardName <> "None" And LastAwardName <> CCVAward.AwardName Then
                    AwardString = Left$(AwardString, Len(AwardString) - Len(Divider))
                    AwardString = AwardString & NameOnlyOnceDivider
                End If

                SubIndex = 0
                If ShowAwardName Then
                    ' A repeated award name is left out under NameAwardOnce, but SubIndex still
                    ' advances, so the later fields keep the same subdividers as the first entry.
                    If Not (NameAwardOnce And LastAwardName = CCVAward.AwardName) Then
                        AwardHeader = AwardHeader & CCVAward.AwardName & SubDividers(SubIndex)
                    End If
                    SubIndex = SubIndex + 1
                End If
                If ShowYear Then
                    AwardHeader = AwardHeader & CCVAward.AwardYear.ToString & SubDividers(SubIndex)
                    SubIndex = SubIndex + 1
                End If
                If ShowCategory Then
                    AwardHeader = AwardHeader & CCVAward.Category & SubDividers(SubIndex)
                    SubIndex = SubIndex + 1
                End If
                ' The won or not-won marker is followed by the next subdivider. SubIndex is not
                ' advanced afterwards, so at most index 3 is used, within the four-element array.
                If CCVAward.HasWon Then
                    AwardHeader = AwardHeader & "<NOBR>" & IfWon & "</NOBR>" & SubDividers(SubIndex)
                Else
                    AwardHeader = AwardHeader & "<NOBR>" & IfNotWon & "</NOBR>" & SubDividers(SubIndex)
                End If
                If ShowNominees Then
                    AwardList = CCVAward.Nominees

                    NomineeString = ""
                    ' A nominee written as "Name (Role)" is split. For "Abc (Writer)" the "(" is
                    ' at 5, the role is "Writer", and Left(Nominee, 3) gives "Abc", dropping the
                    ' space before the bracket.
                    For Each Nominee As String In AwardList
                        ' The episode or song title is repeated in front of every nominee, not
                        ' once per award.
                        If CCVAward.EpisodeNameSongTitle <> "" Then
                            NomineeString = NomineeString & CCVAward.EpisodeNameSongTitle & ": "
                        End If
                        Dim Role As String = ""
                        If InStr(1, Nominee, "(") <> 0 Then
                            Dim Open As Integer = InStr(1, Nominee, "(")
                            If InStr(Open + 1, Nominee, ")") <> 0 Then
                                Role = Mid(Nominee, Open + 1, InStr(Open + 1, Nominee, ")") - Open - 1)
                                ' A "(" at position 1 leaves no name text, so the name is set to
                                ' empty instead of taking a negative Left length.
                                If Open - 2 >= 0 Then
                                    Nominee = Left(Nominee, Open - 2)
                                Else
                                    Nominee = ""
                                End If
                            End If
                        End If
                        Dim Person As New clsCCVCredit(Nominee, "")
                        ' A numeric bracket value is taken as a birth year for the credit and is
                        ' not shown as a role.
                        If IsNumeric(Role) Then
                            Person.BirthYear = Convert.ToInt32(Role)
                            Role = ""
                        End If
                        ' CreateNameString formats the nominee with the colour, headshot and
                        ' birth-year options read above.
                        NomineeString = NomineeString & CreateNameString(Person, ColorNames, ShowHeadshot, HeadshotWidth, HeadshotRight, Offlinehtml, ShowBirthYear)
                        If Role <> "" Then
                            NomineeString = NomineeString & " (" & Role & ")"
                        End If
                        NomineeString = NomineeString & NomineesDivider
                    Next
                    If NomineeString <> "" Then
                        NomineeString = Left$(NomineeString, Len(NomineeString) - Len(NomineesDivider))
                    End If
                    AwardHeader = AwardHeader & NomineeString
                End If
                AwardString = AwardString & AwardHeader & Divider
            Else
                ' In list mode each award name is written once, in order of first appearance,
                ' using FoundAwards as the record of names already written.
                If Not FoundAwards.Contains(CCVAward.AwardName) Then
                    AwardString = AwardString & CCVAward.AwardName & Divider
                    FoundAwards.Add(CCVAward.AwardName)
                End If
            End If
            LastAwardName = CCVAward.AwardName
        Next
        ' Only the last Divider is trimmed; with no awards at all the IfNoAwards text is returned
        ' instead.
        If AwardString <> "" Then
            AwardString = Left$(AwardString, Len(AwardString) - Len(Divider))
        Else
            AwardString = IfNoAwards
        End If
        Return AwardString

ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "AWARDS")
        Return AwardString
    End Function

#End Region

#Region "Translate Award_List Tag"

    '**************************************************
    '* FUNCTION:    GetCCVAwardList
    '* PURPOSE:     Parses string returning list of awards
    '* PARAMETERS:  Tag string to be parsed
    '* RETURNS:     String containing filled tag
    '**************************************************
    Private Function GetCCVAwardList(ByVal TagString As String) As String
        On Error GoTo ErrHandler
        Dim ReturnString As String = ""
        Dim DividerString As String
        Dim DBTable As DataTable
        Dim DBRow As DataRow

        ' Without the viewer database there is no Awards table to query, so the tag becomes empty.
        If Not Globals.IsViewerDatabase Then Return ""

        DividerString = GetAttribute(TagString, "Divider", ",")

        ' The query returns each award name once, sorted by name, from the whole database rather
        ' than from one profile.
        DBTable = Globals.mDB.OpenRecordSet("SELECT DISTINCT Award FROM Awards ORDER BY Award")
        For Each DBRow In DBTable.Rows
            ReturnString = ReturnString & DBRow("Award").ToString & DividerString
        Next
        ' An empty table returns early, so no divider trim is made on an empty string.
        If ReturnString = "" Then Return ReturnString
        Return Left$(ReturnString, Len(ReturnString) - Len(DividerString))
ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, "AWARD_LIST")
        Return ReturnString
    End Function

#End Region

#Region "Replace relative links with absolute"

    ''' <summary>
    ''' Every "..\" and "../" in the notes is replaced by the URL of DocFolder, turning relative
    ''' links into absolute ones; both separator styles are handled because notes may use either.
    ''' </summary>
    Private Function ReplacePathInNotes(Notes As String) As String
        Dim NewString As String = Replace(Notes, "..\", Globals.PathToURL(Globals.DocFolder & "\"))
        NewString = Replace(NewString, "../", Globals.PathToURL(Globals.DocFolder & "\"))
        Return NewString
    End Function

#End Region

    ''' <summary>
    ''' A credit without a headshot file on disk gives an empty string, so no broken image tag is
    ''' written.
    ''' </summary>
    Private Function DisplayHeadshot(Credit As clsCCVCredit, Width As String, OfflineHTML As Boolean) As String
        Dim HeadshotPath As String = Credit.GetHeadshotFilePath
        If File.Exists(HeadshotPath) Then
            If OfflineHTML Then
                ' When exported pages may use local cover scans, the image points at the original
                ' file; otherwise it points at a copy in the export's Headshots folder.
                If UseCoverScansLocally Then
                    Return "<IMG SRC='" & Globals.PathToURL(HeadshotPath) & "' WIDTH=" & Width & ">"
                Else
                    Dim FileName As String = Path.GetFileName(HeadshotPath)
                    ' Spaces and apostrophes in the file name are percent-encoded because the name
                    ' sits inside a single-quoted SRC value.
                    Dim ReturnValue = "<IMG SRC='../Headshots/" & Replace((Replace(FileName, " ", "%20")), "'", "%27") & "' WIDTH=" & Width & ">"
                    ' The copy is resized to the display width. A non-numeric Width makes
                    ' Convert.ToInt32 throw, and with no handler here the exception goes to the
                    ' caller.
                    Globals.mDB.CopyAndResizeImage(HeadshotPath, ExportPath & "Headshots\" & FileName, Convert.ToInt32(Width), False)
                    Return ReturnValue
                End If
            Else
                Return "<IMG SRC='" & Globals.PathToURL(HeadshotPath) & "' WIDTH=" & Width & ">"
            End If
        End If
        Return ""
    End Function

End Class
