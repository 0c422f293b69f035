Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO

Partial Public Class clsCCVDB

    ''' <summary>
    ''' Tables holding rows of one profile (ProfileID column) that a collection import replaces.
    ''' </summary>
    Private Shared ReadOnly mProfileTables As String() = {"CastCrew", "Events", "Features", "Genres", "Subtitles", "Studios", "Locks",
        "LoanInfo", "PurchaseInfo", "SRPInfo", "Regions", "Reviews", "Tags", "VideoFormat", "AudioFormats", "Discs"}

#Region "Helpers"

    ''' <summary>
    ''' With XmlResolver set to Nothing, the document does not fetch external DTDs or entities while
    ''' it loads.
    ''' </summary>
    Private Shared Function LoadXml(ByVal FileName As String) As XmlDocument
        Dim oDoc As New XmlDocument
        oDoc.XmlResolver = Nothing
        oDoc.Load(FileName)
        Return oDoc
    End Function

    ''' <summary>
    ''' INSERT INTO Table (Columns) with one ? per column.
    ''' </summary>
    Private Sub InsertRow(ByVal Table As String, ByVal Columns As String, ByVal ParamArray Values() As Object)
        ' Columns is a comma list. Each name is trimmed and bracketed, with one placeholder per
        ' name. Example: InsertRow("Genres", "ProfileID,Genre", id, "Drama") gives INSERT INTO
        ' [Genres] ([ProfileID], [Genre]) VALUES (?, ?). Values must follow the column order.
        Dim strColumns() As String = Columns.Split(","c)
        Dim lstMarks As New List(Of String)
        For i As Integer = 0 To strColumns.Length - 1
            strColumns(i) = "[" & strColumns(i).Trim & "]"
            lstMarks.Add("?")
        Next
        ExecuteSQL(String.Format("INSERT INTO [{0}] ({1}) VALUES ({2})", Table, String.Join(", ", strColumns), String.Join(", ", lstMarks.ToArray)), Values)
    End Sub

    ''' <summary>
    ''' Inserts a record of texts (column -> text) into Table, converted to the column types;
    ''' names that are no column of Table and SkipColumn are left out.
    ''' </summary>
    Private Sub InsertRecord(ByVal Table As String, ByVal Record As Dictionary(Of String, String), Optional ByVal SkipColumn As String = "")
        ' Column names and types come from the schema, so each text is converted to its column's
        ' type before binding.
        Dim dicColumns As Dictionary(Of String, Type) = GetTableColumns(Table)
        Dim lstNames As New List(Of String)
        Dim lstValues As New List(Of Object)
        For Each oField As KeyValuePair(Of String, String) In Record
            ' Names that are not columns are dropped rather than failing, so files with extra
            ' attributes still import. ImportTVData passes EventID as SkipColumn so that column is
            ' never copied from the file.
            If Not dicColumns.ContainsKey(oField.Key) OrElse String.Equals(oField.Key, SkipColumn, StringComparison.OrdinalIgnoreCase) Then Continue For
            lstNames.Add(oField.Key)
            lstValues.Add(clsCCVArchive.FromXmlValue(oField.Value, dicColumns(oField.Key)))
        Next
        ' A record with no known column inserts nothing at all.
        If lstNames.Count > 0 Then InsertRow(Table, String.Join(",", lstNames.ToArray), lstValues.ToArray)
    End Sub

    Private Shared Function NodeRecord(ByVal Node As XmlNode) As Dictionary(Of String, String)
        ' Keys ignore case to match GetTableColumns.
        Dim dicRecord As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each oAttribute As XmlAttribute In Node.Attributes
            dicRecord(oAttribute.Name) = oAttribute.Value
        Next
        Return dicRecord
    End Function

    ''' <summary>
    ''' Reads the rows that WriteRecords writes: .txt/.csv with a header line, else the ItemName
    ''' elements of an XML file (also inside .7z/.zip/.gz).
    ''' </summary>
    Private Function ReadRecords(ByVal FileName As String, ByVal ItemName As String) As List(Of Dictionary(Of String, String))
        Dim lstRecords As New List(Of Dictionary(Of String, String))
        Dim strFolder As String = ""
        Try
            ' GetImportFile sets strFolder when it extracts an archive. The Finally deletes that
            ' folder even when reading fails.
            Dim strFile As String = clsCCVArchive.GetImportFile(FileName, strFolder)
            Dim strExt As String = Path.GetExtension(strFile).ToLower
            If strExt = ".txt" OrElse strExt = ".csv" Then
                Using oParser As New TextFieldParser(strFile, System.Text.Encoding.UTF8)
                    ' .csv is comma-separated with quoted fields, and .txt is tab-separated
                    ' without quote handling, matching WriteRecords.
                    oParser.SetDelimiters(If(strExt = ".csv", ",", vbTab))
                    oParser.HasFieldsEnclosedInQuotes = (strExt = ".csv")
                    ' The first line gives the keys for every record. An empty file is already at
                    ' EndOfData, so it yields no records.
                    Dim strHeader() As String = oParser.ReadFields()
                    While Not oParser.EndOfData
                        Dim strFields() As String = oParser.ReadFields()
                        Dim dicRecord As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                        ' Only the first min(header, fields) values are kept. Example: a row of 3
                        ' fields under a 4-column header lacks the fourth key, and InsertRecord
                        ' then leaves that column out.
                        For i As Integer = 0 To Math.Min(strHeader.Length, strFields.Length) - 1
                            dicRecord(strHeader(i)) = strFields(i)
                        Next
                        lstRecords.Add(dicRecord)
                    End While
                End Using
            Else
                ' Only direct children of the root with the given element name are read. Each
                ' one's attributes become a record.
                For Each oNode As XmlNode In LoadXml(strFile).DocumentElement.SelectNodes(ItemName)
                    lstRecords.Add(NodeRecord(oNode))
                Next
            End If
        Finally
            clsCCVArchive.DeleteTempFolder(strFolder)
        End Try
        Return lstRecords
    End Function

    ''' <summary>
    ''' A missing key gives an empty string, never Nothing, so callers can compare and parse the
    ''' result directly.
    ''' </summary>
    Private Shared Function RecordText(ByVal Record As Dictionary(Of String, String), ByVal Name As String) As String
        Dim strValue As String = Nothing
        If Record.TryGetValue(Name, strValue) Then Return strValue
        Return ""
    End Function

    ''' <summary>
    ''' An empty ID adds nothing. A new user is inserted as active only when no row with that ID
    ''' exists, and the phone and email of an existing user are not updated.
    ''' </summary>
    Private Sub EnsureUser(ByVal UserID As String, ByVal Phone As String, ByVal Email As String)
        If UserID = "" Then Exit Sub
        If CInt(ExecuteScalar("SELECT COUNT(*) FROM Users WHERE UserID = ?", UserID)) = 0 Then
            InsertRow("Users", "UserID,PhoneNumber,EmailAddress,IsActive", UserID, Phone, Email, True)
        End If
    End Sub

    ''' <summary>
    ''' The user id of a DVD Profiler user element ("First Last"), added to Users when new.
    ''' </summary>
    Private Function ImportDPUser(ByVal Node As XmlNode) As String
        If Node Is Nothing Then Return ""
        ' First and last name are joined and trimmed, so a single part leaves no stray space. When
        ' both are empty the result is "" and no user is added.
        Dim strUser As String = Trim(clsCCVArchive.AttrText(Node, "FirstName") & " " & clsCCVArchive.AttrText(Node, "LastName"))
        EnsureUser(strUser, clsCCVArchive.AttrText(Node, "PhoneNumber"), clsCCVArchive.AttrText(Node, "EmailAddress"))
        Return strUser
    End Function

    ''' <summary>
    ''' The currency id of an element with DenominationType/Desc, added to Currencies when new.
    ''' </summary>
    Private Function ImportDPCurrency(ByVal Node As XmlNode) As String
        ' The ID is also stored as the currency name, and the Desc attribute becomes the symbol.
        ' An empty ID is returned as "" with nothing inserted.
        Dim strID As String = clsCCVArchive.AttrText(Node, "DenominationType")
        If strID <> "" AndAlso CInt(ExecuteScalar("SELECT COUNT(*) FROM Currencies WHERE CurrencyID = ?", strID)) = 0 Then
            InsertRow("Currencies", "CurrencyID,CurrencyName,CurrencySymbol", strID, strID, clsCCVArchive.AttrText(Node, "DenominationDesc"))
        End If
        Return strID
    End Function

    ''' <summary>
    ''' An empty text becomes DBNull and is stored as NULL. Any other text goes through ParseDate.
    ''' </summary>
    Private Shared Function NullDate(ByVal Text As String) As Object
        If Text = "" Then Return DBNull.Value
        Return clsCCVArchive.ParseDate(Text)
    End Function

    Private Sub DeleteProfileRows(ByVal ProfileID As String, ByVal Table As String)
        ' The table name is bracketed from fixed lists; only the profile ID is bound.
        ExecuteSQL("DELETE FROM [" & Table & "] WHERE ProfileID = ?", ProfileID)
    End Sub

    ''' <summary>
    ''' Inserts CastCrew rows without deleting first, so callers clear the profile's CastCrew rows
    ''' beforehand. Position restarts at 1 for each list, and IsCast comes from the list, so cast
    ''' and crew lists must carry the right flag.
    ''' </summary>
    Private Sub SaveCreditRows(ByVal Credits As clsCCVCredits, ByVal ProfileID As String)
        Dim intPosition As Integer = 0
        For Each oCredit As clsCCVCredit In Credits
            intPosition += 1
            InsertRow("CastCrew", "Name,Role,DubbingArtist,ProfileID,Position,BirthYear,IsUncredited,IsVoice,IsCast,IsCreditOnly,IsPuppeteer",
                      oCredit.FullName, oCredit.Role, oCredit.DubbingArtist, ProfileID, intPosition, oCredit.BirthYear,
                      oCredit.IsUncredited, oCredit.IsVoice, Credits.IsCast, oCredit.IsCreditOnly, oCredit.IsPuppeteer)
        Next
    End Sub

    ''' <summary>
    ''' Copies *.jpg of SubFolder (of an extracted archive, or next to the imported file) to Target.
    ''' </summary>
    Private Sub ImportImages(ByVal Folder As String, ByVal SubFolder As String, ByVal Target As String)
        ' GetImages supplies the files of SubFolder under Folder. With no files, the target folder
        ' is not even created.
        Dim lstFiles As List(Of String) = clsCCVArchive.GetImages(Folder, SubFolder)
        If lstFiles.Count = 0 Then Exit Sub
        RaiseEventSubInfo(GetString("Copying {0} images...", lstFiles.Count))
        Directory.CreateDirectory(Target)
        For Each strFile As String In lstFiles
            ' Overwrites a file of the same name in Target.
            File.Copy(strFile, Path.Combine(Target, Path.GetFileName(strFile)), True)
        Next
    End Sub

#End Region

#Region "Credits"

    ''' <summary>
    ''' Cast from a &lt;Cast&gt; (CastMember elements) or &lt;Actors&gt; (Actor/Divider) node.
    ''' </summary>
    Public Function GetCastFromXML(ByVal Node As XmlNode) As clsCCVCredits
        Return GetCreditsFromXML(Node, True)
    End Function

    ''' <summary>
    ''' Crew from a &lt;Crew&gt; (CrewMember elements) or &lt;Credits&gt; (Credit/Divider) node.
    ''' </summary>
    Public Function GetCrewFromXML(ByVal Node As XmlNode) As clsCCVCredits
        Return GetCreditsFromXML(Node, False)
    End Function

    ''' <summary>
    ''' Reads two shapes: attribute-based Actor, Credit and Divider children, and element-based
    ''' CastMember and CrewMember children. Any other node, such as whitespace or a comment, is
    ''' skipped. A missing node gives an empty list with the right IsCast.
    ''' </summary>
    Private Function GetCreditsFromXML(ByVal Node As XmlNode, ByVal IsCast As Boolean) As clsCCVCredits
        Dim oCredits As New clsCCVCredits(IsCast)
        If Node Is Nothing Then Return oCredits
        For Each oChild As XmlNode In Node.ChildNodes
            Dim oCredit As New clsCCVCredit
            Select Case oChild.Name
                ' A divider becomes a credit with the caption as its name and a marker role:
                ' Episode gives [DivEpisode], Group gives [DivGroup], and any other or missing
                ' type gives [DivEnd].
                Case "Divider"
                    oCredit.FullName = clsCCVArchive.AttrText(oChild, "Caption")
                    Select Case clsCCVArchive.AttrText(oChild, "Type")
                        Case "Episode" : oCredit.Role = "[DivEpisode]"
                        Case "Group" : oCredit.Role = "[DivGroup]"
                        Case Else : oCredit.Role = "[DivEnd]"
                    End Select
                Case "Actor", "Credit"
                    ' Empty name parts are dropped before joining. Example: First "Ann", Middle
                    ' "", Last "Lee" gives "Ann Lee" with one space.
                    oCredit.FullName = String.Join(" ", {clsCCVArchive.AttrText(oChild, "FirstName"), clsCCVArchive.AttrText(oChild, "MiddleName"),
                                                        clsCCVArchive.AttrText(oChild, "LastName")}.Where(Function(s) s <> "").ToArray)
                    oCredit.BirthYear = clsCCVArchive.ParseInt(clsCCVArchive.AttrText(oChild, "BirthYear"))
                    If oChild.Name = "Actor" Then
                        oCredit.Role = clsCCVArchive.AttrText(oChild, "Role")
                        oCredit.IsVoice = clsCCVArchive.ParseBool(clsCCVArchive.AttrText(oChild, "Voice"))
                        oCredit.IsUncredited = clsCCVArchive.ParseBool(clsCCVArchive.AttrText(oChild, "Uncredited"))
                        oCredit.IsPuppeteer = clsCCVArchive.ParseBool(clsCCVArchive.AttrText(oChild, "Puppeteer"))
                    Else
                        ' The crew role is CreditSubtype. "Custom" switches to CustomRole, and if
                        ' the role is still empty it falls back to CreditType. Example: subtype
                        ' "Custom" with an empty CustomRole ends with CreditType.
                        oCredit.Role = clsCCVArchive.AttrText(oChild, "CreditSubtype")
                        If oCredit.Role = "Custom" Then oCredit.Role = clsCCVArchive.AttrText(oChild, "CustomRole")
                        If oCredit.Role = "" Then oCredit.Role = clsCCVArchive.AttrText(oChild, "CreditType")
                    End If
                ' Values are child elements rather than attributes. This is the only form that
                ' fills DubbingArtist, IsCreditOnly and IsRegular.
                Case "CastMember", "CrewMember"
                    oCredit.FullName = clsCCVArchive.NodeText(oChild, "FullName")
                    oCredit.Role = clsCCVArchive.NodeText(oChild, "Role")
                    oCredit.DubbingArtist = clsCCVArchive.NodeText(oChild, "DubbingArtist")
                    oCredit.BirthYear = clsCCVArchive.ParseInt(clsCCVArchive.NodeText(oChild, "BirthYear"))
                    oCredit.IsVoice = clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oChild, "IsVoice"))
                    oCredit.IsUncredited = clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oChild, "IsUncredited"))
                    oCredit.IsCreditOnly = clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oChild, "IsCreditOnly"))
                    oCredit.IsPuppeteer = clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oChild, "IsPuppeteer"))
                    oCredit.IsRegular = clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oChild, "IsRegular"))
                Case Else
                    Continue For
            End Select
            oCredits.AddCredit(oCredit)
        Next
        Return oCredits
    End Function

#End Region

#Region "DVD Profiler"

    ''' <summary>
    ''' Imports a DVD Profiler collection (&lt;Collection&gt;&lt;DVD&gt;...) from .xml or an
    ''' archive; each DVD replaces the stored profile of its ID unless its MD5 is unchanged.
    ''' Covers in Images\ go to CoverPath.
    ''' </summary>
    Public Sub ImportProfiler3XML(ByVal FileName As String)
        ImportXmlFile(FileName, "Collection", "{0} is no DVD Profiler collection file.", "Loading XML...", Nothing,
            Sub(oDoc As XmlDocument, strFile As String, strFolder As String)
                Dim oNodes As XmlNodeList = oDoc.DocumentElement.SelectNodes("DVD")
                RaiseEventInfo(GetString("Importing {0} profiles...", oNodes.Count))
                ProgressStart(oNodes.Count)
                ' One transaction covers the whole file. If a DVD fails, ImportXmlFile commits the
                ' rows written so far.
                BeginTransaction()
                For Each oNode As XmlNode In oNodes
                    ImportDVD(oNode)
                    ProgressItem(clsCCVArchive.NodeText(oNode, "Title"))
                Next
                ' The marker is written inside the same transaction as the profiles.
                WriteDbInfo("Profiler3", "True")
                CommitTransaction()
                ' For a plain file, Images is looked up next to the XML, using the full path so a
                ' relative name works. For an archive it is looked up inside the extracted folder.
                ImportImages(If(strFolder = "", Path.GetDirectoryName(Path.GetFullPath(strFile)), Path.GetDirectoryName(strFile)), "Images", CoverPath)
            End Sub)
    End Sub

    ''' <summary>
    ''' The frame of the XML imports: loads FileName (also from an archive), checks its root element
    ''' and runs Body with the document, the XML file and the temp folder. A failure commits what was
    ''' written, is reported and closes the progress; the temp folder and the caches are dropped always.
    ''' </summary>
    Private Sub ImportXmlFile(ByVal FileName As String, ByVal RootName As String, ByVal WrongRootMessage As String, ByVal Info As String,
                              ByVal InfoArg As Object, ByVal Body As Action(Of XmlDocument, String, String))
        Dim strFolder As String = ""
        Try
            RaiseEventInfo(If(InfoArg Is Nothing, GetString(Info), GetString(Info, InfoArg)))
            ' strFolder receives the extraction folder when FileName is an archive, so the Finally
            ' can delete it.
            Dim strFile As String = clsCCVArchive.GetImportFile(FileName, strFolder)
            Dim oDoc As XmlDocument = LoadXml(strFile)
            ' A wrong root element becomes an XmlException and goes through the same Catch as any
            ' other failure.
            If oDoc.DocumentElement.Name <> RootName Then Throw New XmlException(GetString(WrongRootMessage, FileName))
            Body(oDoc, strFile, strFolder)
        Catch ex As Exception
            ' The Catch commits rather than rolls back, so rows inserted before the failure are
            ' kept.
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
            ProgressFinish()
        Finally
            ' These cleanups run after both success and failure.
            clsCCVArchive.DeleteTempFolder(strFolder)
            ClearCaches()
        End Try
    End Sub

    Private Sub ImportDVD(ByVal Node As XmlNode)
        Dim strID As String = clsCCVArchive.NodeText(Node, "ID")
        Dim strMD5 As String
        Using oMD5 As MD5 = MD5.Create()
            ' Hashes the DVD element's full XML text into 32 uppercase hex digits with the dashes
            ' removed. Any change to the element's text, even whitespace or attribute order, gives
            ' a new hash.
            strMD5 = BitConverter.ToString(oMD5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Node.OuterXml))).Replace("-", "")
        End Using
        ' When the hash is unchanged, the stored profile and all its rows are kept and the rest is
        ' skipped. A missing profile gives Nothing, which becomes "" and never equals a hash.
        If CStr(If(ExecuteScalar("SELECT MD5 FROM Profiles WHERE ProfileID = ?", strID), "")) = strMD5 Then Exit Sub
        RaiseEventSubInfo(clsCCVArchive.NodeText(Node, "Title"))

        ' Full replacement: the profile row and its rows in each mProfileTables table are deleted
        ' before anything is inserted.
        ExecuteSQL("DELETE FROM Profiles WHERE ProfileID = ?", strID)
        For Each strTable As String In mProfileTables
            DeleteProfileRows(strID, strTable)
        Next

        Dim lstMedia As New List(Of String)
        ' Media flags become one '/'-joined text. Example: DVD and BluRay true plus a custom type
        ' "VHS" give "DVD/Blu-ray Disc/VHS".
        Dim oMedia As XmlNode = Node.SelectSingleNode("MediaTypes")
        If oMedia IsNot Nothing Then
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oMedia, "DVD")) Then lstMedia.Add("DVD")
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oMedia, "HDDVD")) Then lstMedia.Add("HD DVD")
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oMedia, "BluRay")) Then lstMedia.Add("Blu-ray Disc")
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oMedia, "UltraHD")) Then lstMedia.Add("Ultra HD")
            For Each oCustom As XmlNode In oMedia.SelectNodes("CustomMediaType")
                If oCustom.InnerText <> "" Then lstMedia.Add(oCustom.InnerText)
            Next
        End If
        Dim lstCountries As New List(Of String)
        ' Up to three countries are joined with '|', skipping empty ones.
        For Each strName As String In {"CountryOfOrigin", "CountryOfOrigin2", "CountryOfOrigin3"}
            If clsCCVArchive.NodeText(Node, strName) <> "" Then lstCountries.Add(clsCCVArchive.NodeText(Node, strName))
        Next
        Dim strDataSource As String = clsCCVArchive.NodeText(Node, "DataSource")
        Dim strCountAs As String = clsCCVArchive.NodeText(Node, "CountAs")

        ' Values are positional against this column list. DistTrait is stored as Description,
        ' "Wish List" becomes "WishList", an empty DataSource gets a fixed default, an empty
        ' CountAs becomes 1, and empty dates become NULL.
        InsertRow("Profiles", "ProfileID,Medium,Title,OriginalTitle,SortTitle,OriginalSortTitle,CustomTitle,CustomSortTitle,Description,ColNo,ColType,UPC," &
                  "ProfileTimestamp,Rating,RatingSystem,RatingDetails,ProdYear,Released,Runtime,CaseType,Overview,Notes,Eastereggs,LastEdited," &
                  "WishListPriority,DataSource,Locality,CountryOfOrigin,MD5,CountAs,SlipCover",
                  strID, String.Join("/", lstMedia.ToArray), clsCCVArchive.NodeText(Node, "Title"), clsCCVArchive.NodeText(Node, "OriginalTitle"),
                  clsCCVArchive.NodeText(Node, "SortTitle"), clsCCVArchive.NodeText(Node, "OriginalSortTitle"), clsCCVArchive.NodeText(Node, "CustomTitle"),
                  clsCCVArchive.NodeText(Node, "CustomSortTitle"), clsCCVArchive.NodeText(Node, "DistTrait"), clsCCVArchive.NodeText(Node, "CollectionNumber"),
                  clsCCVArchive.NodeText(Node, "CollectionType").Replace("Wish List", "WishList"), clsCCVArchive.NodeText(Node, "UPC"), NullDate(clsCCVArchive.NodeText(Node, "ProfileTimestamp")),
                  clsCCVArchive.NodeText(Node, "Rating"), clsCCVArchive.NodeText(Node, "RatingSystem"), clsCCVArchive.NodeText(Node, "RatingDetails"),
                  clsCCVArchive.ParseInt(clsCCVArchive.NodeText(Node, "ProductionYear")), NullDate(clsCCVArchive.NodeText(Node, "Released")),
                  clsCCVArchive.ParseInt(clsCCVArchive.NodeText(Node, "RunningTime")), clsCCVArchive.NodeText(Node, "CaseType"),
                  clsCCVArchive.NodeText(Node, "Overview"), clsCCVArchive.NodeText(Node, "Notes"), clsCCVArchive.NodeText(Node, "EasterEggs"),
                  NullDate(clsCCVArchive.NodeText(Node, "LastEdited")), clsCCVArchive.ParseInt(clsCCVArchive.NodeText(Node, "WishPriority")),
                  If(strDataSource = "", "DVD Profiler", strDataSource), clsCCVArchive.NodeText(Node, "Locality"), String.Join("|", lstCountries.ToArray),
                  strMD5, If(strCountAs = "", 1, clsCCVArchive.ParseInt(strCountAs)), clsCCVArchive.ParseBool(clsCCVArchive.NodeText(Node, "CaseSlipCover")))

        For Each oGenre As XmlNode In Node.SelectNodes("Genres/Genre")
            InsertRow("Genres", "ProfileID,Genre", strID, oGenre.InnerText)
        Next
        For Each oRegion As XmlNode In Node.SelectNodes("Regions/Region")
            ' Region texts are stored as integers through ParseInt.
            InsertRow("Regions", "ProfileID,Region", strID, clsCCVArchive.ParseInt(oRegion.InnerText))
        Next

        Dim oFormat As XmlNode = Node.SelectSingleNode("Format")
        If oFormat IsNot Nothing Then
            Dim lstColors As New List(Of String)
            ' Color flags are joined with '/'. Example: Color and Black and White give
            ' "Color/Black & White".
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Color/Color")) Then lstColors.Add("Color")
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Color/BlackAndWhite")) Then lstColors.Add("Black & White")
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Color/Colorized")) Then lstColors.Add("Colorized")
            If clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Color/Mixed")) Then lstColors.Add("Mixed")
            ' Dim2D is True when the file has no Dimensions element at all. Otherwise all three
            ' dimension flags are read as given.
            Dim bHasDimensions As Boolean = oFormat.SelectSingleNode("Dimensions") IsNot Nothing
            InsertRow("VideoFormat", "ProfileID,AspectRatio,LetterBox,PanAndScan,FullFrame,F16X9,VideoStandard,Color,Dim2D,Dim3DAnaglyph,Dim3DBluRay",
                      strID, clsCCVArchive.NodeText(oFormat, "FormatAspectRatio"), clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "FormatLetterBox")),
                      clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "FormatPanAndScan")), clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "FormatFullFrame")),
                      clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Format16X9")), clsCCVArchive.NodeText(oFormat, "FormatVideoStandard"),
                      String.Join("/", lstColors.ToArray), Not bHasDimensions OrElse clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Dimensions/Dim2D")),
                      clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Dimensions/Dim3DAnaglyph")), clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oFormat, "Dimensions/Dim3DBluRay")))
        End If

        ' Each child of Features is a flag named by its element and stored under that name when
        ' true. OtherFeatures is different: it is a free list split on ", ", and each part becomes
        ' its own row.
        For Each oFeature As XmlNode In Node.SelectNodes("Features/*")
            If oFeature.Name = "OtherFeatures" Then
                For Each strFeature As String In oFeature.InnerText.Split(New String() {", "}, StringSplitOptions.RemoveEmptyEntries)
                    InsertRow("Features", "ProfileID,Feature", strID, strFeature)
                Next
            ElseIf clsCCVArchive.ParseBool(oFeature.InnerText) Then
                InsertRow("Features", "ProfileID,Feature", strID, oFeature.Name)
            End If
        Next
        ' Studios and media companies share one table and are told apart by Type.
        For Each oStudio As XmlNode In Node.SelectNodes("Studios/Studio")
            InsertRow("Studios", "ProfileID,Studio,Type", strID, oStudio.InnerText, "Studio")
        Next
        For Each oStudio As XmlNode In Node.SelectNodes("MediaCompanies/MediaCompany")
            InsertRow("Studios", "ProfileID,Studio,Type", strID, oStudio.InnerText, "Media Company")
        Next
        Dim intPosition As Integer = 0
        ' Audio tracks are numbered 1 to n in file order into OrderPos.
        For Each oTrack As XmlNode In Node.SelectNodes("Audio/AudioTrack")
            intPosition += 1
            InsertRow("AudioFormats", "ProfileID,OrderPos,Language,Compression,Channels", strID, intPosition, clsCCVArchive.NodeText(oTrack, "AudioContent"),
                      clsCCVArchive.NodeText(oTrack, "AudioFormat"), clsCCVArchive.NodeText(oTrack, "AudioChannels"))
        Next
        For Each oSubtitle As XmlNode In Node.SelectNodes("Subtitles/Subtitle")
            InsertRow("Subtitles", "ProfileID,Subtitle", strID, oSubtitle.InnerText)
        Next

        ' A missing Actors or Credits node gives an empty list, so no rows are written.
        SaveCreditRows(GetCastFromXML(Node.SelectSingleNode("Actors")), strID)
        SaveCreditRows(GetCrewFromXML(Node.SelectSingleNode("Credits")), strID)

        Dim oReview As XmlNode = Node.SelectSingleNode("Review")
        If oReview IsNot Nothing Then
            ' Only the four scores are read, as integers.
            InsertRow("Reviews", "ProfileID,Film,Video,Audio,Extras", strID, clsCCVArchive.ParseInt(clsCCVArchive.AttrText(oReview, "Film")),
                      clsCCVArchive.ParseInt(clsCCVArchive.AttrText(oReview, "Video")), clsCCVArchive.ParseInt(clsCCVArchive.AttrText(oReview, "Audio")),
                      clsCCVArchive.ParseInt(clsCCVArchive.AttrText(oReview, "Extras")))
        End If

        ' The position is reset so discs are numbered from 1. DualLayeredSideA feeds the
        ' DualLayered column.
        intPosition = 0
        For Each oDisc As XmlNode In Node.SelectNodes("Discs/Disc")
            intPosition += 1
            InsertRow("Discs", "ProfileID,DiscNo,Description,DiscIDSideA,LabelSideA,DescriptionSideB,DiscIDSideB,LabelSideB,DualSided,DualLayered,DualLayeredSideB,Flipper,Location,Slot",
                      strID, intPosition, clsCCVArchive.NodeText(oDisc, "DescriptionSideA"), clsCCVArchive.NodeText(oDisc, "DiscIDSideA"),
                      clsCCVArchive.NodeText(oDisc, "LabelSideA"), clsCCVArchive.NodeText(oDisc, "DescriptionSideB"), clsCCVArchive.NodeText(oDisc, "DiscIDSideB"),
                      clsCCVArchive.NodeText(oDisc, "LabelSideB"), clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oDisc, "DualSided")),
                      clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oDisc, "DualLayeredSideA")), clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oDisc, "DualLayeredSideB")),
                      clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oDisc, "Flipper")), clsCCVArchive.NodeText(oDisc, "Location"), clsCCVArchive.NodeText(oDisc, "Slot"))
        Next

        Dim oSRP As XmlNode = Node.SelectSingleNode("SRP")
        ' ImportDPCurrency adds the SRP's currency to Currencies before its ID is stored.
        If oSRP IsNot Nothing Then InsertRow("SRPInfo", "ProfileID,SRPValue,CurrencyID", strID, clsCCVArchive.ParseDouble(oSRP.InnerText), ImportDPCurrency(oSRP))

        Dim oPurchase As XmlNode = Node.SelectSingleNode("PurchaseInfo")
        If oPurchase IsNot Nothing Then
            Dim strPlace As String = clsCCVArchive.NodeText(oPurchase, "PurchasePlace")
            ' A purchase place not yet stored is added to Retailers as active. Known places are
            ' left unchanged.
            If strPlace <> "" AndAlso CInt(ExecuteScalar("SELECT COUNT(*) FROM Retailers WHERE Name = ?", strPlace)) = 0 Then
                InsertRow("Retailers", "Name,Type,Website,IsActive", strPlace, clsCCVArchive.NodeText(oPurchase, "PurchasePlaceType"),
                          clsCCVArchive.NodeText(oPurchase, "PurchasePlaceWebsite"), True)
            End If
            ' The currency is read from the PurchasePrice element, and the giver from GiftFrom,
            ' added to Users when new.
            InsertRow("PurchaseInfo", "ProfileID,Price,CurrencyID,PurchaseDate,PurchasePlace,IsGift,ReceivedFrom", strID,
                      clsCCVArchive.ParseDouble(clsCCVArchive.NodeText(oPurchase, "PurchasePrice")), ImportDPCurrency(oPurchase.SelectSingleNode("PurchasePrice")),
                      NullDate(clsCCVArchive.NodeText(oPurchase, "PurchaseDate")), strPlace,
                      clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oPurchase, "ReceivedAsGift")), ImportDPUser(oPurchase.SelectSingleNode("GiftFrom")))
        End If

        Dim oLoan As XmlNode = Node.SelectSingleNode("LoanInfo")
        ' A loan row is written only when Loaned is true.
        If oLoan IsNot Nothing AndAlso clsCCVArchive.ParseBool(clsCCVArchive.NodeText(oLoan, "Loaned")) Then
            InsertRow("LoanInfo", "ProfileID,UserID,LoanedDue", strID, ImportDPUser(oLoan.SelectSingleNode("User")), NullDate(clsCCVArchive.NodeText(oLoan, "Due")))
        End If

        ' Each event's user is added to Users when new.
        For Each oEvent As XmlNode In Node.SelectNodes("Events/Event")
            InsertRow("Events", "ProfileID,UserID,EventType,EventTimeStamp,Comment", strID, ImportDPUser(oEvent.SelectSingleNode("User")),
                      clsCCVArchive.NodeText(oEvent, "EventType"), NullDate(clsCCVArchive.NodeText(oEvent, "Timestamp")), clsCCVArchive.NodeText(oEvent, "Note"))
        Next

        ' Box set links are rebuilt. This DVD's children are removed, and each listed child is
        ' detached from any other box set before being linked here, so a child keeps one parent.
        ' The parent link is added only if it is missing.
        ExecuteSQL("DELETE FROM BoxSet WHERE BoxSetID = ?", strID)
        For Each oContent As XmlNode In Node.SelectNodes("BoxSet/Contents/Content")
            ExecuteSQL("DELETE FROM BoxSet WHERE ChildID = ?", oContent.InnerText)
            InsertRow("BoxSet", "ChildID,BoxSetID", oContent.InnerText, strID)
        Next
        Dim strParent As String = clsCCVArchive.NodeText(Node, "BoxSet/Parent")
        If strParent <> "" AndAlso CInt(ExecuteScalar("SELECT COUNT(*) FROM BoxSet WHERE ChildID = ? AND BoxSetID = ?", strID, strParent)) = 0 Then
            InsertRow("BoxSet", "ChildID,BoxSetID", strID, strParent)
        End If

        For Each oTag As XmlNode In Node.SelectNodes("Tags/Tag")
            InsertRow("Tags", "ProfileID,TagName,FullyQualifiedName", strID, clsCCVArchive.AttrText(oTag, "Name"), clsCCVArchive.AttrText(oTag, "FullName"))
        Next
        For Each oLock As XmlNode In Node.SelectNodes("Locks/*")
            If clsCCVArchive.ParseBool(oLock.InnerText) Then InsertRow("Locks", "ProfileID,LockName", strID, oLock.Name)
        Next

        ' AdditionalInfo, MetaInfo and Profile2Episodes are not in mProfileTables. They are
        ' replaced only when the DVD carries that section, so existing rows survive a file without
        ' it.
        If Node.SelectSingleNode("AdditionalInfos") IsNot Nothing Then
            DeleteProfileRows(strID, "AdditionalInfo")
            For Each oInfo As XmlNode In Node.SelectNodes("AdditionalInfos/Info")
                InsertRow("AdditionalInfo", "ProfileID,InfoName,InfoValue,InfoType,InfoCategory", strID, clsCCVArchive.AttrText(oInfo, "Name"), oInfo.InnerText,
                          clsCCVArchive.AttrText(oInfo, "Type"), clsCCVArchive.AttrText(oInfo, "Category"))
            Next
        End If
        If Node.SelectSingleNode("MetaInfos") IsNot Nothing Then
            DeleteProfileRows(strID, "MetaInfo")
            For Each oInfo As XmlNode In Node.SelectNodes("MetaInfos/Info")
                InsertRow("MetaInfo", "ProfileID,InfoName,InfoValue", strID, clsCCVArchive.AttrText(oInfo, "Name"), oInfo.InnerText)
            Next
        End If
        If Node.SelectSingleNode("Episodes") IsNot Nothing Then
            DeleteProfileRows(strID, "Profile2Episodes")
            For Each oEpisode As XmlNode In Node.SelectNodes("Episodes/Episode")
                InsertRow("Profile2Episodes", "ProfileID,EpisodeID", strID, clsCCVArchive.AttrText(oEpisode, "ID"))
            Next
        End If
    End Sub

#End Region

#Region "Database"

    ''' <summary>
    ''' Replaces all data by a file of ExportDatabaseTables; covers and headshots of the archive
    ''' go to the folders the imported settings name.
    ''' </summary>
    Public Sub ImportTables(ByVal FileName As String)
        ' The table list is taken from the schema before the file is loaded. The body deletes and
        ' refills exactly these tables.
        Dim lstTables As List(Of String) = GetTableNames()
        ImportXmlFile(FileName, "CCVDatabase", "{0} is no database tables file.", "Loading XML...", Nothing,
            Sub(oDoc As XmlDocument, strFile As String, strFolder As String)
                ProgressStart(lstTables.Count)
                BeginTransaction()
                ' Every schema table is emptied, including tables the file has no rows for, so the
                ' database ends up holding only the file's data.
                For Each strTable As String In lstTables
                    RaiseEventSubInfo(strTable)
                    ExecuteSQL("DELETE FROM [" & strTable & "]")
                    ' Rows are found by element name, which ExportDatabaseTables sets to the table
                    ' name.
                    For Each oNode As XmlNode In oDoc.DocumentElement.SelectNodes(strTable)
                        InsertRecord(strTable, NodeRecord(oNode))
                    Next
                    ProgressItem(strTable)
                Next
                CommitTransaction()
                ' Images are copied after the commit. CoverPath and HeadshotFolderPath are read
                ' only after the tables have been replaced.
                ImportImages(strFolder, "Covers", CoverPath)
                ImportImages(strFolder, "Headshots", HeadshotFolderPath)
            End Sub)
    End Sub

#End Region

#Region "TV"

    ''' <summary>
    ''' Imports a TV collection file of ExportTVCollection: each series replaces the stored one;
    ''' personal rows (events, reviews, tags, profile links) only when the file holds them.
    ''' </summary>
    Public Sub ImportTVData(ByVal FileName As String)
        ImportXmlFile(FileName, "TVCollection", "{0} is no TV collection file.", "Importing TV data {0}", Path.GetFileName(FileName),
            Sub(oDoc As XmlDocument, strFile As String, strFolder As String)
                Dim oSeriesNodes As XmlNodeList = oDoc.DocumentElement.SelectNodes("Series")
                ProgressStart(oSeriesNodes.Count)
                BeginTransaction()
                For Each oSeries As XmlNode In oSeriesNodes
                    ' Without Personal, events, reviews, tags and profile links of each episode
                    ' are neither deleted nor written, so the stored ones are kept.
                    Dim bPersonal As Boolean = clsCCVArchive.ParseBool(clsCCVArchive.AttrText(oSeries, "Personal"))
                    Dim oRow As XmlNode = oSeries.SelectSingleNode("TVSeries")
                    Dim strSeriesID As String = clsCCVArchive.AttrText(oRow, "SeriesID")
                    RaiseEventSubInfo(clsCCVArchive.AttrText(oRow, "Title"))
                    ' The series row and its locks are replaced by series ID. Stored episodes of
                    ' the series that are absent from the file are not deleted.
                    ExecuteSQL("DELETE FROM TVSeries WHERE SeriesID = ?", strSeriesID)
                    DeleteProfileRows(strSeriesID, "Locks")
                    InsertRecord("TVSeries", NodeRecord(oRow))
                    For Each oLock As XmlNode In oSeries.SelectNodes("Locks")
                        InsertRecord("Locks", NodeRecord(oLock))
                    Next
                    For Each oEpisode As XmlNode In oSeries.SelectNodes("Episode")
                        ' The episode ID comes from the Episodes child's attribute and keys every
                        ' delete below.
                        Dim strEpisodeID As String = clsCCVArchive.AttrText(oEpisode.SelectSingleNode("Episodes"), "EpisodeID")
                        ExecuteSQL("DELETE FROM Episodes WHERE EpisodeID = ?", strEpisodeID)
                        InsertRecord("Episodes", NodeRecord(oEpisode.SelectSingleNode("Episodes")))
                        ' Uses the same table list as the export. Each table's rows for the
                        ' episode are deleted by its key column and then reinserted from the child
                        ' elements of that name.
                        For i As Integer = 0 To mEpisodeTables.GetUpperBound(0)
                            If mEpisodeTables(i, 2) = "P" AndAlso Not bPersonal Then Continue For
                            ExecuteSQL(String.Format("DELETE FROM [{0}] WHERE [{1}] = ?", mEpisodeTables(i, 0), mEpisodeTables(i, 1)), strEpisodeID)
                            For Each oChild As XmlNode In oEpisode.SelectNodes(mEpisodeTables(i, 0))
                                ' EventID is left out of every insert. Tables without that column
                                ' are unaffected.
                                InsertRecord(mEpisodeTables(i, 0), NodeRecord(oChild), "EventID")
                            Next
                        Next
                    Next
                    ProgressItem(clsCCVArchive.AttrText(oRow, "Title"))
                Next
                CommitTransaction()
            End Sub)
    End Sub

#End Region

#Region "MyMovies"

    ''' <summary>
    ''' Imports a MyMovies titles file (&lt;Titles&gt;&lt;Title&gt;...). A title whose Barcode is
    ''' the UPC of a stored profile overwrites that profile's data, else it becomes a new profile.
    ''' </summary>
    Public Sub ImportMyMoviesXML(ByVal FileName As String)
        ImportXmlFile(FileName, "Titles", "{0} is no MyMovies titles file.", "Loading XML...", Nothing,
            Sub(oDoc As XmlDocument, strFile As String, strFolder As String)
                Dim oNodes As XmlNodeList = oDoc.DocumentElement.SelectNodes("Title")
                ProgressStart(oNodes.Count)
                BeginTransaction()
                ' All titles run in one transaction. If one fails, ImportXmlFile commits what was
                ' written.
                For Each oNode As XmlNode In oNodes
                    ImportMyMoviesTitle(oNode)
                    ProgressItem(clsCCVArchive.NodeText(oNode, "LocalTitle"))
                Next
                CommitTransaction()
            End Sub)
    End Sub

    Private Sub ImportMyMoviesTitle(ByVal Node As XmlNode)
        Dim strBarcode As String = clsCCVArchive.NodeText(Node, "Barcode")
        Dim strTitle As String = clsCCVArchive.NodeText(Node, "LocalTitle")
        Dim strID As String = ""
        ' The barcode is matched against stored UPCs. ExecuteScalar yields the ID of one matching
        ' profile, and none gives "". An empty barcode always creates a new profile.
        If strBarcode <> "" Then strID = CStr(If(ExecuteScalar("SELECT ProfileID FROM Profiles WHERE UPC = ?", strBarcode), ""))
        RaiseEventSubInfo(strTitle)
        Dim oValues() As Object = {strTitle, clsCCVArchive.NodeText(Node, "OriginalTitle"), clsCCVArchive.NodeText(Node, "SortTitle"),
                                   clsCCVArchive.ParseInt(clsCCVArchive.NodeText(Node, "ProductionYear")), clsCCVArchive.ParseInt(clsCCVArchive.NodeText(Node, "RunningTime")),
                                   clsCCVArchive.NodeText(Node, "Description"), clsCCVArchive.NodeText(Node, "ParentalRating/Value"),
                                   clsCCVArchive.NodeText(Node, "Country"), clsCCVArchive.NodeText(Node, "Type"), "MyMovies"}
        ' The order must match oValues, because both the INSERT and the UPDATE bind by position.
        Const strColumns As String = "Title,OriginalTitle,SortTitle,ProdYear,Runtime,Overview,Rating,CountryOfOrigin,Medium,DataSource"
        If strID = "" Then
            ' A new ID is a fixed prefix plus the title's ID. A profile with that ID is deleted
            ' first, so importing the same file again replaces it.
            strID = "Key_MM" & clsCCVArchive.NodeText(Node, "ID")
            ExecuteSQL("DELETE FROM Profiles WHERE ProfileID = ?", strID)
            Dim lstValues As New List(Of Object)(oValues)
            ' The appended values follow the extra column names: ID, barcode as UPC, "Owned", a
            ' count of 1 and the current time as LastEdited.
            lstValues.AddRange({strID, strBarcode, "Owned", 1, Now})
            InsertRow("Profiles", strColumns & ",ProfileID,UPC,ColType,CountAs,LastEdited", lstValues.ToArray)
        Else
            Dim lstValues As New List(Of Object)(oValues)
            lstValues.Add(strID)
            ' Builds "UPDATE Profiles SET Title = ?, OriginalTitle = ?, ..., DataSource = ? , MD5
            ' = '' WHERE ProfileID = ?". Clearing MD5 makes a later collection import of this
            ' profile rewrite it instead of skipping it.
            ExecuteSQL("UPDATE Profiles SET " & String.Join(" = ?, ", strColumns.Split(","c)) & " = ?, MD5 = '' WHERE ProfileID = ?", lstValues.ToArray)
        End If
        ' Only genres, studios and credits are replaced. Other rows of the profile stay as they
        ' were.
        For Each strTable As String In {"Genres", "Studios", "CastCrew"}
            DeleteProfileRows(strID, strTable)
        Next
        For Each oGenre As XmlNode In Node.SelectNodes("Genres/Genre")
            InsertRow("Genres", "ProfileID,Genre", strID, oGenre.InnerText)
        Next
        For Each oStudio As XmlNode In Node.SelectNodes("Studios/Studio")
            InsertRow("Studios", "ProfileID,Studio,Type", strID, oStudio.InnerText, "Studio")
        Next
        Dim oCast As New clsCCVCredits(True)
        Dim oCrew As New clsCCVCredits(False)
        For Each oPerson As XmlNode In Node.SelectNodes("Persons/Person")
            Dim strType As String = clsCCVArchive.NodeText(oPerson, "Type")
            ' Type "Actor" or "1" goes to the cast with its Role. Any other type goes to the crew,
            ' with the type text as the role.
            If strType = "Actor" OrElse strType = "1" Then
                oCast.AddCredit(New clsCCVCredit(clsCCVArchive.NodeText(oPerson, "Name"), clsCCVArchive.NodeText(oPerson, "Role")))
            Else
                oCrew.AddCredit(New clsCCVCredit(clsCCVArchive.NodeText(oPerson, "Name"), strType))
            End If
        Next
        SaveCreditRows(oCast, strID)
        SaveCreditRows(oCrew, strID)
        Dim strIMDb As String = clsCCVArchive.NodeText(Node, "IMDB")
        ' Stored as additional info only when the title has a value, replacing an earlier row of
        ' the same info name.
        If strIMDb <> "" Then
            ExecuteSQL("DELETE FROM AdditionalInfo WHERE ProfileID = ? AND InfoName = 'IMDb'", strID)
            InsertRow("AdditionalInfo", "ProfileID,InfoName,InfoValue,InfoType,InfoCategory", strID, "IMDb", strIMDb, "", "")
        End If
    End Sub

#End Region

#Region "IMDb"

    ''' <summary>
    ''' Imports an IMDb plain-text list (.list or .list.gz). Entries are matched to profiles by
    ''' "Title (Year)" and stored as additional info "IMDb &lt;List&gt;" (profiles locked with
    ''' IMDbData are left out); aka-names.list fills the alias table.
    ''' </summary>
    Public Sub ImportIMDbData(ByVal FileName As String)
        Dim strFolder As String = ""
        Try
            Dim strFile As String = clsCCVArchive.GetImportFile(FileName, strFolder)
            ' The list name comes from the file name, lower-cased with ".list" removed. Example:
            ' "aka-titles.list" gives "aka-titles".
            Dim strList As String = Path.GetFileName(strFile).ToLower.Replace(".list", "")
            Dim bNames As Boolean = (strList = "aka-names")
            ' In these lists an entry's header line starts in column 1 and its items follow as
            ' indented lines.
            Dim bIndentedItems As Boolean = {"aka-titles", "movie-links", "aka-names"}.Contains(strList)
            ' Example: "movie-links" becomes "Movie Links", giving info name "IMDb Movie Links".
            Dim strInfoName As String = "IMDb " & StrConv(strList.Replace("-", " "), VbStrConv.ProperCase)
            Dim dicProfiles As Dictionary(Of String, List(Of String)) = GetIMDbTitleKeys()
            ' File length and characters read, each counted as length + 1 per line, drive an
            ' approximate percentage.
            Dim lngLength As Long = New FileInfo(strFile).Length
            Dim lngRead As Long = 0
            Dim intPercent As Integer = 0
            Dim intMatched As Integer = 0
            Dim strTitle As String = ""
            Dim lstItems As New List(Of String)
            Dim strItem As String = ""
            Dim bData As Boolean = False

            RaiseEventInfo(GetString("Importing {0}...", Path.GetFileName(FileName)))
            RaiseEventMaxValueSet(100)
            BeginTransaction()
            ' A single-byte encoding, so the characters counted track the bytes read closely.
            Using oReader As New StreamReader(strFile, System.Text.Encoding.GetEncoding("ISO-8859-1"))
                Dim strLine As String = oReader.ReadLine()
                While strLine IsNot Nothing
                    lngRead += strLine.Length + 1
                    If Not bData Then
                        ' Every line up to and including the first line starting with "====" is
                        ' header and is skipped.
                        bData = strLine.StartsWith("====")
                    ElseIf strLine.StartsWith("MV: ") OrElse strLine.StartsWith("# ") OrElse
                           (bIndentedItems AndAlso strLine <> "" AndAlso Not Char.IsWhiteSpace(strLine(0))) Then
                        ' A new entry starts at "MV: ", at "# " or, in indented lists, at any
                        ' non-blank line starting in column 1. The pending item is closed, the
                        ' previous entry is saved, and the title is taken after the prefix.
                        ' Example: "MV: Title (1999)" gives "Title (1999)".
                        If strItem <> "" Then lstItems.Add(strItem.Trim)
                        intMatched += SaveIMDbEntry(strTitle, lstItems, strInfoName, bNames, dicProfiles)
                        strTitle = strLine.Substring(If(strLine.StartsWith("MV: "), 4, If(strLine.StartsWith("# "), 2, 0))).Trim
                        lstItems = New List(Of String)
                        strItem = ""
                    ElseIf strLine.Trim = "" OrElse strLine.StartsWith("---") OrElse strLine.StartsWith("BY: ") OrElse strLine.StartsWith("- ") OrElse
                           (bIndentedItems AndAlso strLine.TrimStart.StartsWith("(")) Then
                        ' Blank, "---", "BY: " and "- " lines end the current item, and "- "
                        ' starts a new one with the rest of the line. In indented lists any
                        ' non-blank line here becomes an item, with parentheses trimmed and tabs
                        ' turned into spaces. The names list also drops a leading "aka ".
                        If strItem <> "" Then lstItems.Add(strItem.Trim)
                        strItem = ""
                        If strLine.StartsWith("- ") Then strItem = strLine.Substring(2)
                        If bIndentedItems AndAlso strLine.Trim <> "" Then strItem = strLine.Trim.Trim("("c, ")"c).Replace(")" & vbTab, " ").Replace(vbTab, " ")
                        If bNames AndAlso strItem.StartsWith("aka ") Then strItem = strItem.Substring(4)
                    Else
                        ' A continuation line loses a leading "PL: " or "RE: " and is appended to
                        ' the current item after a space.
                        For Each strPrefix As String In {"PL: ", "RE: "}
                            If strLine.StartsWith(strPrefix) Then strLine = strLine.Substring(strPrefix.Length)
                        Next
                        strItem &= " " & strLine.Trim
                    End If
                    ' Progress is sent only after it passes the last reported value by more than 4
                    ' and is capped at 99 until the end. Example: 60 of 1000 characters gives 6,
                    ' which exceeds 0 + 4, so 6 is reported.
                    If lngLength > 0 AndAlso CInt(100 * lngRead / lngLength) > intPercent + 4 Then
                        intPercent = Math.Min(99, CInt(100 * lngRead / lngLength))
                        RaiseEventSetProgress(intPercent)
                    End If
                    strLine = oReader.ReadLine()
                End While
            End Using
            ' An entry is saved only when the next one begins, so the last one is closed and saved
            ' here.
            If strItem <> "" Then lstItems.Add(strItem.Trim)
            intMatched += SaveIMDbEntry(strTitle, lstItems, strInfoName, bNames, dicProfiles)
            CommitTransaction()
            RaiseEventInfo(GetString("{0} entries imported", intMatched))
        Catch ex As Exception
            ' On failure, the entries saved so far are committed and kept.
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
        Finally
            clsCCVArchive.DeleteTempFolder(strFolder)
            ClearCaches()
        End Try
        ' Runs after both success and failure, closing the progress at 100.
        RaiseEventSetProgress(100)
    End Sub

    ''' <summary>
    ''' "title (year)" in lower case -> profile ids, by title and original title; profiles
    ''' locked with IMDbData are left out.
    ''' </summary>
    Private Function GetIMDbTitleKeys() As Dictionary(Of String, List(Of String))
        ' Example: Title "The Matrix" with ProdYear 1999 gives the key "the matrix (1999)". A
        ' profile is listed under both its title and original title, and a key shared by several
        ' profiles collects all of their IDs.
        Dim dicKeys As New Dictionary(Of String, List(Of String))
        For Each oRow As DataRow In OpenRecordSet("SELECT ProfileID, Title, OriginalTitle, ProdYear FROM Profiles WHERE ProfileID NOT IN " &
                                                  "(SELECT ProfileID FROM Locks WHERE LockName = 'IMDbData')").Rows
            For Each strTitle As String In {clsCCVArchive.RowText(oRow, "Title"), clsCCVArchive.RowText(oRow, "OriginalTitle")}
                If strTitle = "" Then Continue For
                Dim strKey As String = LCase(strTitle & " (" & clsCCVArchive.RowText(oRow, "ProdYear") & ")")
                If Not dicKeys.ContainsKey(strKey) Then dicKeys(strKey) = New List(Of String)
                If Not dicKeys(strKey).Contains(CStr(oRow("ProfileID"))) Then dicKeys(strKey).Add(CStr(oRow("ProfileID")))
            Next
        Next
        Return dicKeys
    End Function

    ''' <summary>
    ''' Stores the items of one list entry; gives 1 when it matched something.
    ''' </summary>
    Private Function SaveIMDbEntry(ByVal Title As String, ByVal Items As List(Of String), ByVal InfoName As String, ByVal IsNames As Boolean,
                                   ByVal Profiles As Dictionary(Of String, List(Of String))) As Integer
        ' An entry with no title or no items saves nothing. This covers the first call, made
        ' before any entry has been read.
        If Title = "" OrElse Items.Count = 0 Then Return 0
        If IsNames Then
            Dim strName As String = Title.Trim
            ' In the names list "Last, First" becomes "First Last". Example: "Smith, John" gives
            ' "John Smith". Each alias replaces the same alias and name pair, and every such entry
            ' counts as 1.
            Dim intComma As Integer = strName.IndexOf(", ")
            If intComma > 0 Then strName = strName.Substring(intComma + 2) & " " & strName.Substring(0, intComma)
            For Each strAlias As String In Items
                ExecuteSQL("DELETE FROM Alias WHERE AliasName = ? AND CommonName = ?", strAlias, strName)
                InsertRow("Alias", "AliasName,CommonName,BirthYear,Comment", strAlias, strName, 0, "IMDb")
            Next
            Return 1
        End If
        ' "Title (1999/I) (V) {Episode}" -> "title (1999)"; "Matrix, The (1999)" also as "the matrix (1999)"
        Dim oMatch As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Title, "^""?(.+?)""? \((\d{4})(/[IVX]+)?\)")
        ' Group 1 is the bare title without surrounding quotes and group 2 the year. A roman
        ' suffix and anything after the year are ignored.
        If Not oMatch.Success Then Return 0
        Dim strBareTitle As String = oMatch.Groups(1).Value
        Dim lstKeys As New List(Of String) From {LCase(strBareTitle & " (" & oMatch.Groups(2).Value & ")")}
        Dim oArticle As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strBareTitle, "^(.+), (The|A|An)$")
        ' Example: "Matrix, The" from 1999 gives the keys "matrix, the (1999)" and "the matrix
        ' (1999)".
        If oArticle.Success Then lstKeys.Add(LCase(oArticle.Groups(2).Value & " " & oArticle.Groups(1).Value & " (" & oMatch.Groups(2).Value & ")"))
        For Each strKey As String In lstKeys
            If Not Profiles.ContainsKey(strKey) Then Continue For
            For Each strID As String In Profiles(strKey)
                ' Items are joined with blank lines and replace that info of every profile listed
                ' under the key.
                ExecuteSQL("DELETE FROM AdditionalInfo WHERE ProfileID = ? AND InfoName = ?", strID, InfoName)
                InsertRow("AdditionalInfo", "ProfileID,InfoName,InfoValue,InfoType,InfoCategory", strID, InfoName, String.Join(vbCrLf & vbCrLf, Items.ToArray), "", "IMDb")
            Next
            ' Returns after the first key that exists, so when both forms match, only the first is
            ' stored.
            Return 1
        Next
        Return 0
    End Function

#End Region

#Region "Lists"

    ''' <summary>
    ''' Imports award rows (XML, .txt or .csv of ExportAwards); every award/year in the file
    ''' replaces the stored rows of that award/year.
    ''' </summary>
    Public Sub ImportAward(ByVal FileName As String)
        Try
            RaiseEventInfo(GetString("Importing awards {0}", Path.GetFileName(FileName)))
            Dim lstRecords As List(Of Dictionary(Of String, String)) = ReadRecords(FileName, "Award")
            Dim lstDone As New List(Of String)
            ProgressStart(lstRecords.Count)
            BeginTransaction()
            For Each dicRecord As Dictionary(Of String, String) In lstRecords
                ' The key is "Award|Year". The first record of each key deletes the stored rows of
                ' that award and year, and later records with the same key only insert. Example:
                ' two "X|2001" rows give one delete and two inserts.
                Dim strKey As String = RecordText(dicRecord, "Award") & "|" & RecordText(dicRecord, "Year")
                If Not lstDone.Contains(strKey) Then
                    lstDone.Add(strKey)
                    RaiseEventSubInfo(strKey.Replace("|", " "))
                    ' Year is parsed to an integer for the delete. The inserted row gets its value
                    ' through InsertRecord's own type conversion.
                    ExecuteSQL("DELETE FROM Awards WHERE Award = ? AND [Year] = ?", RecordText(dicRecord, "Award"), clsCCVArchive.ParseInt(RecordText(dicRecord, "Year")))
                End If
                InsertRecord("Awards", dicRecord)
                ProgressItem("")
            Next
            CommitTransaction()
        Catch ex As Exception
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
            ProgressFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Imports alias rows (XML or .txt of ExportAliases); a row replaces the same alias/common name.
    ''' </summary>
    Public Sub ImportAliases(ByVal FileName As String)
        Try
            RaiseEventInfo(GetString("Importing aliases {0}", Path.GetFileName(FileName)))
            ' The records are read before the transaction starts, so an unreadable file changes
            ' nothing.
            Dim lstRecords As List(Of Dictionary(Of String, String)) = ReadRecords(FileName, "Alias")
            ProgressStart(lstRecords.Count)
            BeginTransaction()
            For Each dicRecord As Dictionary(Of String, String) In lstRecords
                ' The alias and common name pair acts as the key: the old row is deleted and the
                ' record inserted.
                ExecuteSQL("DELETE FROM Alias WHERE AliasName = ? AND CommonName = ?", RecordText(dicRecord, "AliasName"), RecordText(dicRecord, "CommonName"))
                InsertRecord("Alias", dicRecord)
                ProgressItem("")
            Next
            CommitTransaction()
            CrossLinks = Nothing
        Catch ex As Exception
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
            ProgressFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Imports saved queries; a query replaces the stored one of its name (also in GetSQLQueries).
    ''' </summary>
    Public Sub ImportSQLQueries(ByVal FileName As String)
        Try
            RaiseEventInfo(GetString("Importing SQL queries {0}", Path.GetFileName(FileName)))
            ' The in-memory query list is updated alongside the table, so it matches the imported
            ' rows without reloading.
            Dim oQueries As clsCCVSQLQueries = GetSQLQueries()
            BeginTransaction()
            For Each dicRecord As Dictionary(Of String, String) In ReadRecords(FileName, "SQLQuery")
                Dim strName As String = RecordText(dicRecord, "Name")
                ExecuteSQL("DELETE FROM SQLQueries WHERE Name = ?", strName)
                InsertRecord("SQLQueries", dicRecord)
                ' A name without a stored query gets a new entry appended to the list.
                Dim oQuery As clsCCVSQLQuery = oQueries.GetItemByName(strName)
                If oQuery Is Nothing Then
                    oQuery = New clsCCVSQLQuery
                    oQuery.Name = strName
                    oQueries.AddSQLQuery(oQuery)
                End If
                oQuery.Statement = RecordText(dicRecord, "SQLStatement")
                oQuery.IsFilter = clsCCVArchive.ParseBool(RecordText(dicRecord, "IsFilter"))
                RaiseEventSubInfo(strName)
            Next
            CommitTransaction()
        Catch ex As Exception
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
        End Try
    End Sub

    ''' <summary>
    ''' Imports exchange rates (XML or .csv of ExportExchangeRates); a rate replaces the stored
    ''' rate of the same date and currencies.
    ''' </summary>
    Public Sub ImportExchangeRates(ByVal FileName As String)
        Try
            RaiseEventInfo(GetString("Importing exchange rates {0}", Path.GetFileName(FileName)))
            BeginTransaction()
            For Each dicRecord As Dictionary(Of String, String) In ReadRecords(FileName, "Rate")
                ' The date is parsed before binding so it compares as a date. Date plus both
                ' currency IDs identify the rate being replaced.
                ExecuteSQL("DELETE FROM CurrencyRates WHERE ExchangeDate = ? AND CurrencyID_from = ? AND CurrencyID_to = ?",
                           clsCCVArchive.ParseDate(RecordText(dicRecord, "ExchangeDate")), RecordText(dicRecord, "CurrencyID_from"), RecordText(dicRecord, "CurrencyID_to"))
                InsertRecord("CurrencyRates", dicRecord)
            Next
            CommitTransaction()
            ' Runs only after a successful commit. On failure, the loaded rates are not refreshed.
            ReloadExchangeRates()
        Catch ex As Exception
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the translation table by the strings of the file.
    ''' </summary>
    Public Sub ImportTranslation(ByVal FileName As String)
        Try
            RaiseEventInfo(GetString("Importing translation {0}", Path.GetFileName(FileName)))
            Dim lstRecords As List(Of Dictionary(Of String, String)) = ReadRecords(FileName, "String")
            BeginTransaction()
            ' Full replacement in one transaction. The records were read before it began, so a
            ' file that fails to read leaves the table as it was.
            ExecuteSQL("DELETE FROM Translation")
            For Each dicRecord As Dictionary(Of String, String) In lstRecords
                InsertRecord("Translation", dicRecord)
            Next
            CommitTransaction()
            ' Set to Nothing only after a successful commit.
            Translation = Nothing
        Catch ex As Exception
            CommitTransaction()
            RaiseEventError(ex, "Error importing {0}", FileName)
        End Try
    End Sub

#End Region

End Class
