' Central module that holds the viewer's folder paths, user settings and the two shared service
' objects, plus the helpers the rest of the program calls. The setting fields act as defaults: the
' one-argument title helpers, GetAppearances and the export code read them, so changing a flag
' changes output everywhere. mTools exists from startup, but mDB is Nothing until it is assigned
' outside this module. Only the GetString overloads check for that; every other helper that uses
' mDB needs it to be set first. Data moves from database queries into UI controls, the clipboard,
' XML nodes or cover files on disk.
Imports System.IO
Imports System.Text
Imports CCViewerUI
Imports CCViewerDb

Module Globals
    Public Const IsBeta As Boolean = False
    ''' <summary>
    ''' Built from the user's Personal (documents) folder and ends with a backslash, so callers can
    ''' append names directly, as GetSkinList does with "Skins".
    ''' </summary>
    Public DocFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\CCViewer3\"
    ''' <summary>
    ''' Path.GetTempPath already ends with a separator, so this is the temp folder plus CCViewer3\.
    ''' Nothing here creates the folder.
    ''' </summary>
    Public TempFolder As String = Path.GetTempPath() & "CCViewer3\"
    ''' <summary>
    ''' Directory of the running executable plus a trailing backslash. GetSkinList appends "Skins"
    ''' to it for the built-in skins.
    ''' </summary>
    Public AppFolder As String = System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath) & "\"
    Public CurrentSkin As String = ""
    Public VersionString As String = String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Revision)
    ''' <summary>
    ''' Created eagerly, while mDB stays Nothing until assigned elsewhere. GetString and its
    ''' ParamArray overload check mDB for Nothing; the other helpers below dereference it directly.
    ''' </summary>
    Public mTools As New clsCCVTools
    Public mDB As clsCCVDB

    'Settings
    Public IsViewerDatabase As Boolean = True
    ''' <summary>
    ''' The title flags below are passed by the one-argument GetTitle and GetSortTitle wrappers, so
    ''' they decide which title variant every caller of those wrappers sees.
    ''' </summary>
    Public bUseOriginalTitle As Boolean = False
    Public bUseCustomTitle As Boolean = False
    Public bUseEdition As Boolean = True
    Public bShowMediaTypeIcon As Boolean = False
    Public bAutoExpandBoxsets As Boolean = True
    Public bIncludeAwardsInProfilerExport As Boolean = False
    Public bIncludeAdditionalInfosInProfilerExport As Boolean = False
    Public bIncludeEpisodesInProfilerExport As Boolean = False
    Public bIncludeCoversInExport As Boolean = False
    Public intLoanPeriod As Integer = 0
    Public bLastNameFirst As Boolean = False
    Public bIncludeTVData As Boolean = True
    Public bIncludeMovieData As Boolean = True
    Public bIncludeAssignedEpisodes As Boolean = False
    Public strFontName As String = "Arial"
    Public decFontSize As Decimal = 8.25D
    Public bShowCollectionCount As Boolean = True
    Public strDisplayCurrency As String = ""
    Public bIncludeBYinAwardsSearch As Boolean = False
    ''' <summary>
    ''' Read once from the current culture when the module initialises, for example "," under many
    ''' European cultures. A later change of the thread culture is not reflected here.
    ''' </summary>
    Public DecSeperator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

    ''' <summary>
    ''' Applies the global title flags to the three-argument overload below.
    ''' </summary>
    Public Function GetSortTitle(ByRef CCVProfile As CCViewerDb.clsCCVProfile) As String
        Return GetSortTitle(CCVProfile, bUseOriginalTitle, bUseCustomTitle)
    End Function

    ''' <summary>
    ''' Returns the first non-empty value in a fixed priority order: custom sort title, then custom
    ''' title when UseCustomTitles is set; original sort title, then original title when
    ''' UseOriginalTitle is set; then the normal sort title. Example: with both flags False,
    ''' SortTitle "Alien, The" is returned as is.
    ''' </summary>
    Public Function GetSortTitle(ByRef CCVProfile As CCViewerDb.clsCCVProfile, UseOriginalTitle As Boolean, UseCustomTitles As Boolean) As String
        Dim strSortTitle As String = ""

        If UseCustomTitles = True Then
            strSortTitle = CCVProfile.CustomSortTitle
            If strSortTitle <> "" Then
                Return strSortTitle
            Else
                strSortTitle = CCVProfile.CustomTitle
                If strSortTitle <> "" Then
                    Return strSortTitle
                End If
            End If
        End If

        If UseOriginalTitle = True Then
            strSortTitle = CCVProfile.OriginalSortTitle
            If strSortTitle <> "" Then
                Return strSortTitle
            Else
                strSortTitle = CCVProfile.OriginalTitle
                If strSortTitle <> "" Then
                    Return strSortTitle
                End If
            End If
        End If

        strSortTitle = CCVProfile.SortTitle
        If strSortTitle <> "" Then
            Return strSortTitle
        Else
            strSortTitle = CCVProfile.Title
            ' Reached only when SortTitle is empty. When Title is also empty and original titles
            ' were not tried yet, the call repeats with UseOriginalTitle True, so an original
            ' title can still supply the value. The second call has UseOriginalTitle True, so it
            ' cannot recurse again. The custom-title argument comes from the global
            ' bUseCustomTitle, not from the parameter.
            If UseOriginalTitle = False And strSortTitle = "" Then
                Return GetSortTitle(CCVProfile, True, bUseCustomTitle)
            End If
        End If

        Return strSortTitle
    End Function

    ''' <summary>
    ''' TV shows pass only the original-title flag to mTools, so custom titles do not affect their
    ''' sort order.
    ''' </summary>
    Public Function GetSortTitle(ByRef CCVTVShow As clsCCVTVShow) As String
        Return mTools.GetSortTitle(CCVTVShow, bUseOriginalTitle)
    End Function

    ''' <summary>
    ''' Profiles are the only type that also get the custom-title and edition flags. Shows and
    ''' episodes below pass only the original-title flag.
    ''' </summary>
    Public Function GetTitle(ByRef CCVProfile As CCViewerDb.clsCCVProfile) As String
        Return mTools.GetTitle(CCVProfile, bUseOriginalTitle, bUseCustomTitle, bUseEdition)
    End Function

    Public Function GetTitle(ByRef CCVTVShow As CCViewerDb.clsCCVTVShow) As String
        Return mTools.GetTitle(CCVTVShow, bUseOriginalTitle)
    End Function

    Public Function GetTitle(ByRef CCVEpisode As CCViewerDb.clsCCVEpisode) As String
        Return mTools.GetTitle(CCVEpisode, bUseOriginalTitle)
    End Function

    ''' <summary>
    ''' Falls back to the normal title when no original title is stored, so the result is empty only
    ''' when both values are empty.
    ''' </summary>
    Public Function GetOriginalTitle(ByRef CCVProfile As CCViewerDb.clsCCVProfile) As String
        Dim strOriginalTitle As String = ""
        strOriginalTitle = CCVProfile.OriginalTitle
        If strOriginalTitle <> "" Then
            Return strOriginalTitle
        Else
            Return CCVProfile.Title
        End If
    End Function

    Public Function GetOriginalTitle(ByRef CCVTVShow As CCViewerDb.clsCCVTVShow) As String
        Dim strOriginalTitle As String = ""

        strOriginalTitle = CCVTVShow.OriginalTitle
        If strOriginalTitle <> "" Then
            Return strOriginalTitle
        Else
            Return CCVTVShow.Title
        End If
    End Function

    ''' <summary>
    ''' Doubles each apostrophe so a value can sit inside a single-quoted SQL literal: O'Brien
    ''' becomes O''Brien. Every hand-built query in this module passes its values through here.
    ''' </summary>
    Public Function ReplaceApos(ByVal str As String) As String
        Return str.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Removes or replaces each character that Path.GetInvalidFileNameChars reports. On Windows,
    ''' "a/b:c" with the default argument becomes "abc". With ReplaceWith "_" it becomes "a_b_c".
    ''' </summary>
    Public Function ReplaceInvalidFileCharacters(InputString As String, Optional ReplaceWith As String = "") As String
        Dim chInvalidChar As Char
        For Each chInvalidChar In System.IO.Path.GetInvalidFileNameChars
            InputString = InputString.Replace(CStr(chInvalidChar), ReplaceWith)
        Next

        Return InputString
    End Function

    ''' <summary>
    ''' Encodes only double quote, space and apostrophe. Other characters that are special in URLs
    ''' are left as they are.
    ''' </summary>
    Public Function EscapeURLcharacters(ByVal input As String)
        input = input.Replace("""", "%22")
        input = input.Replace(" ", "%20")
        input = input.Replace("'", "%27")

        Return input
    End Function

    Public Function PathToURL(Path As String) As String
        Path = "file:///" & Replace(EscapeURLcharacters(Path), "\", "/")
        Return Path
    End Function

    ''' <summary>
    ''' Directory.CreateDirectory also creates missing parent folders and does nothing when the
    ''' folder already exists. The path is returned so a call can be nested inside a string
    ''' expression.
    ''' </summary>
    Public Function CreateFolder(FolderPath As String) As String
        System.IO.Directory.CreateDirectory(FolderPath)
        Return FolderPath
    End Function

    ''' <summary>
    ''' A role gets a mapped type only when it is a key in both CrewMapping and the dictionary from
    ''' GetDPCrewTypes. In every other case, including an empty role, the result is "Other".
    ''' </summary>
    Public Function GetCustomRoleType(Role As String) As String
        If mDB.CrewMapping.ContainsKey(Role) = True Then
            If mDB.GetDPCrewTypes().ContainsKey(Role) = True Then
                Return mDB.GetDPCrewTypes()(Role)
            End If
        End If
        Return "Other"
    End Function

    ''' <summary>
    ''' Gives back the text unchanged while no database is loaded, so this can be called during
    ''' startup before mDB is assigned.
    ''' </summary>
    Public Function GetString(str As String) As String
        If mDB Is Nothing Then Return str
        Return mDB.GetString(str)
    End Function

    ''' <summary>
    ''' Without a database the arguments are still filled in by String.Format, so "{0} items" with 3
    ''' gives "3 items" even before mDB exists.
    ''' </summary>
    Public Function GetString(str As String, ParamArray args0() As Object) As String
        If mDB Is Nothing Then Return String.Format(str, args0)
        Return mDB.GetString(str, args0)
    End Function

    ''' <summary>
    ''' Unlike GetString, this does not check mDB, so it can only be called once a database is
    ''' loaded.
    ''' </summary>
    Public Function GetRevString(str As String) As String
        Return mDB.GetRevString(str)
    End Function

    ''' <summary>
    ''' A loan counts as overdue when its due date has passed and no "Returned" event for the same
    ''' user and profile has a time stamp at or after the due date.
    ''' </summary>
    Public Function ProfileDue(LoanedDue As Date, UserID As String, ProfileID As String) As Boolean
        Dim LoanedDays As Integer
        Dim dtEvents As DataTable
        Dim row As DataRow

        ' Whole days from the due date to now. A due date 10 days ahead gives -10 and returns
        ' False straight away. A due date of today gives 0, which goes on to the event check.
        LoanedDays = DateDiff("d", LoanedDue, Now())
        If LoanedDays < 0 Then
            Return False
        Else
            dtEvents = mDB.OpenRecordSet("SELECT * FROM Events WHERE UserID = '" & ReplaceApos(UserID) & _
                    "' AND EventType = 'Returned' AND ProfileID = '" & ReplaceApos(ProfileID) & "'")

            For Each row In dtEvents.Rows
                ' A return recorded before the due date does not count, so an earlier loan's
                ' return cannot clear a later one. Any single qualifying return is enough to
                ' return False.
                If row.Item("EventTimeStamp") >= LoanedDue Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' Boolean.ToString gives "True" or "False". LowerCase turns these into "true" or "false", for
    ''' targets that need the lower-case form.
    ''' </summary>
    Public Function ConvertBooleanToString(bool As Boolean, Optional LowerCase As Boolean = False) As String
        Dim str As String = bool.ToString

        If LowerCase = True Then
            str = str.ToLower
        End If

        Return str
    End Function

    ''' <summary>
    ''' Joins into one comma-separated string the features that are not already shown elsewhere. For
    ''' example, {"Commentary", "Outtakes", "Karaoke"} gives "Karaoke" when Profiler3 is True and
    ''' "Outtakes, Karaoke" when it is False. No remaining features gives an empty string.
    ''' </summary>
    Public Function GetOtherFeatures(ByRef Features As clsCCVFeatures, Profiler3 As Boolean) As String
        Dim strFeature As String
        Dim strFeatureList As New List(Of String)

        For Each strFeature In Features
            'ignore features already displayed in other places
            If strFeature <> "Scene Access" And _
                strFeature <> "Commentary" And _
                strFeature <> "Trailers" And _
                strFeature <> "Photo Gallery" And _
                strFeature <> "Deleted Scenes" And _
                strFeature <> "Featurettes" And _
                strFeature <> "Production Notes" And _
                strFeature <> "Interactive Game" And _
                strFeature <> "DVD-ROM Content" And _
                strFeature <> "Multi Angle" And _
                strFeature <> "Music Videos" And _
                strFeature <> "Closed Captioned" And _
                strFeature <> "THX certified" Then
                ' The second exclusion list applies only when Profiler3 is True. With Profiler3
                ' False, these seven features stay in the output.
                If Profiler3 = False OrElse (strFeature <> "Storyboard Comparisons" And _
                    strFeature <> "Outtakes" And _
                    strFeature <> "Interviews" And _
                    strFeature <> "Picture-in-picture" And _
                    strFeature <> "BD-Live" And _
                    strFeature <> "Bonus Trailers" And _
                    strFeature <> "Digital Copy") Then
                    strFeatureList.Add(strFeature)
                End If
            End If
        Next

        Return Join(strFeatureList.ToArray, ", ")
    End Function

    ''' <summary>
    ''' Rewrites quoted boolean literals as bare True or False, so that "WHERE Seen = 'yes'" becomes
    ''' "WHERE Seen = True" and 'x' becomes True. Only the exact spellings listed are changed, and
    ''' they are replaced anywhere in the text.
    ''' </summary>
    Public Function ReplaceOldBoolInSQL(SQL As String) As String
        SQL = Replace(SQL, "'true'", "True")
        SQL = Replace(SQL, "'True'", "True")
        SQL = Replace(SQL, "'yes'", "True")

        SQL = Replace(SQL, "'false'", "False")
        SQL = Replace(SQL, "'False'", "False")
        SQL = Replace(SQL, "'no'", "False")

        SQL = Replace(SQL, "'X'", "True")
        SQL = Replace(SQL, "'x'", "True")

        Return SQL
    End Function

    ''' <summary>
    ''' Fills in $name$ placeholders in a user query by prompting for each value. The input is split
    ''' on ";": the first part is the SQL and later parts may define choices as $name$ = "value".
    ''' Example: SELECT * FROM Profiles WHERE Title = '$Name$';$Name$ = "A|B" offers A and B.
    ''' Returns Nothing if any prompt is cancelled. Otherwise it returns a Collection with the
    ''' finished SQL as item 1 and the raw values, in order of first appearance, as item 2.
    ''' </summary>
    Public Function UserInputSQLQuery(SQLInput As String, ByRef OwnerForm As Form) As Collection
        Dim SQL As String = SQLInput

        Dim RegexVariable As New Text.RegularExpressions.Regex("\$([\w\s_\d]+)\$")
        Dim RegexValue As Text.RegularExpressions.Regex
        Dim matches As Text.RegularExpressions.MatchCollection
        Dim col As Collection
        Dim colVariables As New List(Of String)
        Dim SQLSplit() As String
        Dim VariableValues As List(Of String)
        Dim VariableValue As String
        Dim strMatchedVariable As String

        ' Anything after the first semicolon is treated as variable definitions, so the SQL part
        ' itself cannot contain a semicolon.
        SQLSplit = Split(SQLInput, ";")
        SQL = SQLSplit(0)

        ' Each name is collected once in order of first use. The user is therefore asked once per
        ' name, even if it appears several times in the SQL.
        matches = RegexVariable.Matches(SQL)
        For Each match As Text.RegularExpressions.Match In matches
            If colVariables.Contains(match.Groups(1).Value) = False Then
                colVariables.Add(match.Groups(1).Value)
            End If
        Next

        ' Allows at most one whitespace character on each side of "=". The value is everything
        ' between the first quote and the last quote in that definition part.
        RegexValue = New Text.RegularExpressions.Regex("\$([\w\s_\d]+)\$\s?=\s?""(.*)""")

        VariableValues = New List(Of String)
        For Each strVariable As String In colVariables
            VariableValue = ""
            ' Starts at index 1 so the SQL part is never read as a definition. Only the first
            ' match in each part is checked.
            For i = 1 To UBound(SQLSplit)
                If RegexValue.IsMatch(SQLSplit(i)) = True Then
                    Dim m = RegexValue.Match(SQLSplit(i))

                    ' In this single-line If, Exit For belongs to the Then branch, so the first
                    ' definition that matches the name wins and later ones are ignored.
                    If m.Groups(1).Value = strVariable Then VariableValue = m.Groups(2).Value : Exit For
                End If
            Next

            strMatchedVariable = GetString("Please enter the value for the variable") & " '" & GetString(strVariable) & "'"
            ' A definition containing "select " (any case) is run as a query and its result fills
            ' a fixed drop-down. Other definitions are split on "|" into fixed choices. Without a
            ' definition, an editable empty combo lets the user type any value.
            If VariableValue.ToLower.Contains("select ") Then
                VariableValue = mTools.InputCombo(strMatchedVariable, _
                                              ComboBoxStyle.DropDownList, _
                                              mDB.OpenRecordSet(VariableValue), _
                                              GetString("Enter Value For Variable"), OwnerForm, "")
            ElseIf VariableValue <> "" Then
                VariableValue = mTools.InputCombo(strMatchedVariable, _
                                              ComboBoxStyle.DropDownList, _
                                              VariableValue.Split("|"c).ToList, _
                                              GetString("Enter Value For Variable"), OwnerForm, "")
            Else
                VariableValue = mTools.InputCombo(strMatchedVariable, _
                                              ComboBoxStyle.DropDown, _
                                              New List(Of String), _
                                              GetString("Enter Value For Variable"), OwnerForm, "")
            End If
            ' Nothing means the prompt was cancelled, and the whole query is abandoned rather than
            ' run with a placeholder left in.
            If VariableValue Is Nothing Then Return Nothing
            ' Every occurrence of the placeholder gets the apostrophe-doubled value. The list
            ' keeps the value without that escaping.
            SQL = Replace(SQL, "$" & strVariable & "$", ReplaceApos(VariableValue))
            VariableValues.Add(VariableValue)
        Next

        col = New Collection
        col.Add(SQL)
        col.Add(VariableValues)

        Return col

    End Function

    ''' <summary>
    ''' Asks which column separator to use. The choices are the translated word for Tabstop,
    ''' "bbcode" and "html". Because the combo is editable, any typed text becomes the divider
    ''' itself. Cancelling returns Nothing.
    ''' </summary>
    Public Function GetDivider() As String
        Dim strDivider As String
        Dim choices As List(Of String)

        strDivider = GetString("Which divider should be used for columns?")
        choices = New List(Of String)
        choices.Add(GetString("Tabstop"))
        choices.Add("bbcode")
        choices.Add("html")

        strDivider = mTools.InputCombo(strDivider, ComboBoxStyle.DropDown, choices, GetString("Divider"), Nothing, "|")
        If strDivider Is Nothing Then Return Nothing

        ' The chosen text is compared with what GetRevString returns for "Tabstop", and on a match
        ' it becomes an actual tab character. Any other choice is returned exactly as selected or
        ' typed.
        If strDivider = GetRevString("Tabstop") Then strDivider = vbTab

        Return strDivider

    End Function

    ''' <summary>
    ''' Copies the visible columns and rows of a ListView to the clipboard as divider-separated
    ''' text, an HTML table, or the same table in bbcode. Columns with width 0 are treated as hidden
    ''' and left out of both the header and the data.
    ''' </summary>
    Public Sub CopyListToClipboard(ByRef list As ListView)
        Dim result As String
        Dim divider As String
        Dim IsHTML As Boolean = False

        'get divider
        If list.Columns.Count > 1 Then
            ' The divider prompt only appears for multi-column lists. A single column uses a
            ' space, which never appears between values since each row has one value.
            divider = GetDivider()
            If divider Is Nothing Then Exit Sub
        Else
            divider = " "
        End If

        ' A typed "xml" ends the method without touching the clipboard.
        If LCase(divider) = "xml" Then Exit Sub

        ' Both html and bbcode are built as HTML tags first. The bbcode tags are swapped in at the
        ' end.
        If LCase(divider) = "html" Then
            IsHTML = True
        End If
        If LCase(divider) = "bbcode" Then
            IsHTML = True
        End If

        'captions
        If IsHTML = True Then
            ' In HTML mode the header row opens here, and each visible caption becomes a bold
            ' cell.
            result = "<table>" & vbNewLine & "<tr>"
        Else
            result = ""
        End If

        Dim Column As ColumnHeader
        For Each Column In list.Columns
            ' In text mode every visible caption is followed by the divider. With tab divider and
            ' captions Title and Year, the header becomes "Title<tab>Year" plus a newline once the
            ' trailing divider is removed.
            If Column.Width > 0 Then
                If IsHTML = True Then
                    result &= "<td><b>" & Column.Text & "</b></td>"
                Else
                    result &= Column.Text & divider
                End If
            End If
        Next

        If IsHTML = True Then
            result &= "</tr>" & vbNewLine
        Else
            ' Drops the divider left after the last caption. This removes the whole divider.
            result = Left(result, Len(result) - Len(divider)) & vbNewLine
        End If

        'Data

        Dim aItem As ListViewItem
        Dim aSubItem As ListViewItem.ListViewSubItem
        Dim bFirstColumn As Boolean

        For Each aItem In list.Items
            If IsHTML = True Then
                result &= "<tr>"
            End If

            bFirstColumn = True
            For Each aSubItem In aItem.SubItems
                ' Each subitem's position in the item is used as its column index, so a subitem is
                ' skipped when the column at the same position is hidden.
                If list.Columns(aItem.SubItems.IndexOf(aSubItem)).Width > 0 Then
                    If IsHTML = True Then
                        result &= "<td>" & aSubItem.Text & "</td>"
                    ElseIf bFirstColumn = True Then
                        result &= aSubItem.Text
                    Else
                        result &= divider & aSubItem.Text
                    End If
                    bFirstColumn = False
                End If
            Next

            If IsHTML = True Then
                result &= "</tr>"
            End If

            result &= vbNewLine
        Next

        If IsHTML = True Then result = result & "</table>"
        ' Bbcode output is the finished HTML string with each of the four tag pairs swapped for
        ' square-bracket equivalents. The HTML is built with only these four tags, so the whole
        ' table is converted.
        If LCase(divider) = "bbcode" Then
            result = Replace(result, "<table>", "[table]")
            result = Replace(result, "</table>", "[/table]")

            result = Replace(result, "<tr>", "[tr]")
            result = Replace(result, "</tr>", "[/tr]")

            result = Replace(result, "<td>", "[td]")
            result = Replace(result, "</td>", "[/td]")

            result = Replace(result, "<b>", "[b]")
            result = Replace(result, "</b>", "[/b]")

        End If

        ' Replaces whatever text was on the clipboard.
        Clipboard.SetText(result)

    End Sub

    ''' <summary>
    ''' NodeName is an XPath expression relative to ParentNode, and the first match is used. A
    ''' missing node gives DefaultValue, while a node that exists but is empty gives "".
    ''' </summary>
    Public Function GetNodeValue(ByRef ParentNode As Xml.XmlNode, NodeName As String, Optional DefaultValue As String = "") As String
        Dim selNode As Xml.XmlNode = ParentNode.SelectSingleNode(NodeName)

        If Not IsNothing(selNode) Then
            Return selNode.InnerText
        Else
            Return DefaultValue
        End If
    End Function

    ''' <summary>
    ''' Scans the attributes in order and returns the first one whose name equals AttributName
    ''' exactly, or DefaultValue when none does.
    ''' </summary>
    Public Function GetAttributValue(ByRef XMLNode As System.Xml.XmlNode, AttributName As String, Optional DefaultValue As String = "") As String
        Dim atr As Xml.XmlAttribute
        Dim Value As String = DefaultValue

        For Each atr In XMLNode.Attributes
            If atr.Name = AttributName Then
                Value = atr.Value
                Exit For
            End If
        Next

        Return Value

    End Function

    ''' <summary>
    ''' SetNamedItem replaces an existing attribute with the same name. Calling this twice with one
    ''' name updates the value rather than adding a duplicate.
    ''' </summary>
    Public Sub SetAttribute(ByRef XMLDoc As Xml.XmlDocument, ByRef XMLNode As Xml.XmlNode, AttributeName As String, AttributeValue As String)
        Dim atr As Xml.XmlAttribute
        atr = XMLDoc.CreateAttribute(AttributeName)
        atr.Value = AttributeValue
        XMLNode.Attributes.SetNamedItem(atr)
    End Sub

    ''' <summary>
    ''' An empty NodeValue leaves the new element without a text node, so it serialises as an empty
    ''' element. The new child is returned so callers can append beneath it.
    ''' </summary>
    Public Function AppendNode(ByRef XMLDoc As Xml.XmlDocument, ByRef ParentNode As Xml.XmlNode, NodeName As String, NodeValue As String) As Xml.XmlNode
        Dim child As Xml.XmlNode
        child = XMLDoc.CreateElement(NodeName)
        If NodeValue <> "" Then child.InnerText = NodeValue
        ParentNode.AppendChild(child)
        Return child
    End Function

    ''' <summary>
    ''' Same as the four-argument form with an empty value, but typed as Object.
    ''' </summary>
    Public Function AppendNode(ByRef XMLDoc As Xml.XmlDocument, ByRef ParentNode As Xml.XmlNode, NodeName As String) As Object
        Return AppendNode(XMLDoc, ParentNode, NodeName, "")
    End Function

    ''' <summary>
    ''' Recursively copies files and subfolders, creating destination folders as needed. With
    ''' Overwrite False, files already in the destination are kept and only new ones are copied.
    ''' </summary>
    Public Sub CopyDirectory(SourcePath As String, DestPath As String, Optional Overwrite As Boolean = False)
        Dim src As DirectoryInfo = New DirectoryInfo(SourcePath)
        Dim dest As DirectoryInfo = New DirectoryInfo(DestPath)

        If Not dest.Exists Then dest.Create()

        For Each fi As FileInfo In src.GetFiles
            If Overwrite = True Then
                fi.CopyTo(IO.Path.Combine(dest.FullName, fi.Name), True)
            Else
                If Not File.Exists(IO.Path.Combine(dest.FullName, fi.Name)) Then
                    fi.CopyTo(IO.Path.Combine(dest.FullName, fi.Name), False)
                End If
            End If
        Next

        For Each di As DirectoryInfo In src.GetDirectories
            CopyDirectory(di.FullName, IO.Path.Combine(dest.FullName, di.Name), Overwrite)
        Next

    End Sub

    ''' <summary>
    ''' Shows a localised warning naming the missing path before returning False, so callers only
    ''' need to stop on False.
    ''' </summary>
    Public Function CheckFileExists(FilePath As String) As Boolean
        If File.Exists(FilePath) = False Then
            MsgBox(GetString("File") & " " & FilePath & " " & GetString("is missing!"), MsgBoxStyle.Exclamation, GetString("Missing File"))
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when a copy was made. It returns False when the source is missing, or when
    ''' the destination exists and both files have the same last-write time, which counts as
    ''' unchanged. Any time difference, including a destination newer than the source, triggers an
    ''' overwrite.
    ''' </summary>
    Public Function CheckFileAndCopy(SrcPath As String, DestPath As String) As Boolean
        If File.Exists(SrcPath) = False Then Return False

        If File.Exists(DestPath) = True Then
            'File Exists
            If File.GetLastWriteTime(SrcPath) = File.GetLastWriteTime(DestPath) Then
                Return False
            End If
        End If

        File.Copy(SrcPath, DestPath, True)
        Return True

    End Function

    ''' <summary>
    ''' Swaps the selected item one place up or down and keeps it selected. Nothing happens without
    ''' a selection or when the move would go past either end.
    ''' </summary>
    Public Sub MoveListboxItem(List1 As ListBox, Up As Boolean)
        Dim intSelectedIndex As Integer = List1.SelectedIndex
        If intSelectedIndex = -1 Then Exit Sub

        Dim intNewIndex As Integer
        If Up = True Then
            intNewIndex = intSelectedIndex - 1
        Else
            intNewIndex = intSelectedIndex + 1
        End If

        ' Moving down from the last item gives an index equal to Count, and moving up from the
        ' first gives -1. Both cases leave the list untouched.
        If List1.Items.Count = intNewIndex Or intNewIndex < 0 Then Exit Sub

        ' The item is held as a String while it is removed and inserted again, so it goes back in
        ' that form.
        Dim x As String = List1.Items(intSelectedIndex)
        List1.Items.RemoveAt(intSelectedIndex)
        List1.Items.Insert(intNewIndex, x)

        List1.SelectedIndex = intNewIndex
    End Sub

    ''' <summary>
    ''' Fills the ListView with every TV episode and movie credit for a person, found under the
    ''' common name and under each stored alias. BirthYear "" matches credits with any birth year.
    ''' The special value "DubbingArtist" searches the dubbing-artist column instead and also
    ''' ignores the birth year. Any other value keeps only rows whose BirthYear text is equal to it.
    ''' </summary>
    Public Sub GetAppearances(CastName As String, BirthYear As String, ByRef ListView As ListView)
        Dim strName As String
        Dim dtReader As Data.DataTable
        Dim dtAlias As Data.DataTable
        Dim Query As String
        Dim strTitle As String
        Dim strEpisodeTitle As String
        Dim OrderByClause As String
        Dim intRecordCount As Integer
        Dim ColCount As Integer
        Dim NameField As String

        ' Returns before the list is cleared, so an empty name or both data kinds switched off
        ' leaves the current contents in place.
        If CastName = "" Then Exit Sub
        If bIncludeTVData = False And bIncludeMovieData = False Then Exit Sub
        NameField = "c.Name"
        If BirthYear = "DubbingArtist" Then
            NameField = "c.DubbingArtist"
            BirthYear = "0"
        End If

        ' Pads the episode number to three digits so that text ordering matches numeric ordering:
        ' episode 2 becomes "002" and sorts before 10 ("010"). Databases whose Type is ".db3"
        ' order by EpisodeNo directly.
        OrderByClause = " ORDER BY s.SeriesID, e.Season, right('000' & e.EpisodeNo, 3)"
        If mDB.Type = ".db3" Then
            OrderByClause = " ORDER BY s.SeriesID, e.Season, e.EpisodeNo"
        End If


        With ListView
            Dim lvItem As ListViewItem
            Dim strCreditAsName As String

            .BeginUpdate()
            .Sorting = SortOrder.None
            ListView.Columns.Clear()
            ListView.Items.Clear()
            .Columns.Add(GetString("Movie/Series"))
            .Columns.Add(GetString("Role"))
            .Columns.Add(GetString("Episode Title"))
            .Columns.Add(GetString("Credited as"))
            .Columns.Add(GetString("Dubbing Artist"))

            ' Each column gets 98% of the control width divided by ColCount. At width 800 and
            ' ColCount 4 that is 196 per column, so the five columns are wider than the control. A
            ' ListView with an empty Name uses 5, which gives 157 each.
            ColCount = 4
            If ListView.Name = "" Then ColCount = 5

            For Each x As ColumnHeader In .Columns
                x.Width = 0.98 / ColCount * .Width
            Next

            ' A blank birth year is looked up as 0 and then set to "0", which the row filters
            ' below treat as matching every birth year.
            If BirthYear = "" Then
                strName = ReplaceApos(mDB.GetCommonName(CastName, 0))
                BirthYear = "0"
            Else
                strName = ReplaceApos(mDB.GetCommonName(CastName, BirthYear))
            End If
            ' Alias names for the common name are read once here and reused for both the TV and
            ' the movie passes.
            dtAlias = mDB.OpenRecordSet("SELECT DISTINCT AliasName FROM Alias WHERE CommonName = '" & strName & "'")
            intRecordCount = dtAlias.Rows.Count

            If bIncludeTVData = True Then
                ' With assigned episodes included, the extra join to Profile2Episodes keeps only
                ' episodes that appear in that table.
                If bIncludeAssignedEpisodes = True Then
                    Query = "SELECT s.OriginalTitle, s.Title, s.SortTitle, s.OriginalSortTitle, s.SeriesID, " & _
                    "c.Role, c.Name, c.DubbingArtist, e.EpisodeTitle, e.EpisodeOriginalTitle, e.Season, e.EpisodeNo, c.IsCast, " & _
                    "e.EpisodeID, c.BirthYear, c.IsVoice, c.IsUncredited, c.IsCreditOnly FROM TVCastCrew c," & _
                  "TVSeries s, Episodes e, Profile2Episodes ep WHERE " & NameField & " = '" & strName & "' AND " & _
                  "s.SeriesID = e.SeriesID AND c.EpisodeID = e.EpisodeID AND c.EpisodeID = ep.EpisodeID AND " & _
                  "c.Role NOT LIKE '?Div%' AND c.IsCreditOnly = false" & OrderByClause
                Else
                    Query = "SELECT s.OriginalTitle, s.Title, s.SortTitle, s.OriginalSortTitle, s.SeriesID, " & _
                "c.Role, c.Name, c.DubbingArtist, e.EpisodeTitle, e.EpisodeOriginalTitle, e.Season, e.EpisodeNo, c.IsCast, " & _
                "e.EpisodeID, c.BirthYear, c.IsVoice, c.IsUncredited, c.IsCreditOnly FROM TVCastCrew c, TVSeries s, Episodes e " & _
                "WHERE " & NameField & " = '" & strName & "' AND s.SeriesID = e.SeriesID AND c.EpisodeID = e.EpisodeID AND " & _
                "c.Role NOT LIKE '?Div%' AND c.IsCreditOnly = false" & OrderByClause
                End If

                dtReader = mDB.OpenRecordSet(Query)

                For Each row As Data.DataRow In dtReader.Rows
                    ' BirthYear is compared as text, so the filter needs an exact string match
                    ' with the stored value.
                    If BirthYear = "0" Or (row.Item("BirthYear").ToString = BirthYear) Then
                        Dim CCVTV As CCViewerDb.clsCCVTVShow
                        Dim CCVEpisode As CCViewerDb.clsCCVEpisode
                        Dim strRole As String
                        Dim rolecolor As System.Drawing.Color

                        ' Rows whose episode cannot be found in the loaded TV show list are
                        ' skipped, so the list only holds items whose Tag refers to an existing
                        ' object.
                        CCVEpisode = mDB.GetTVShows.GetEpisodeByID(row.Item("EpisodeID").ToString)
                        If CCVEpisode Is Nothing Then Continue For
                        CCVTV = mDB.GetTVShows.ItemByID(row.Item("SeriesID").ToString)

                        strTitle = GetTitle(CCVTV)
                        lvItem = .Items.Add(strTitle)
                        lvItem.Tag = CCVEpisode
                        ' Turning off the item style is required for the role colour set on
                        ' subitem 1 below to be shown.
                        lvItem.UseItemStyleForSubItems = False

                        ' Cast roles keep their stored text, may get "(voice)" and are shown in
                        ' dark green. Crew roles are passed through GetString for translation and
                        ' shown in midnight blue. Either kind may then get "(uncredited)".
                        If row.Item("IsCast") = True Then
                            strRole = row.Item("Role").ToString
                            If row.Item("IsVoice") = True Then
                                strRole = strRole & " " & GetString("(voice)")
                            End If
                            rolecolor = Color.DarkGreen
                        Else
                            strRole = GetString(row.Item("Role").ToString)
                            rolecolor = Color.MidnightBlue
                        End If
                        If row.Item("IsUncredited") = True Then
                            strRole = strRole & " " & GetString("(uncredited)")
                        End If
                        strRole = Trim(strRole)
                        lvItem.SubItems.Add(strRole)
                        lvItem.SubItems(1).ForeColor = rolecolor

                        strEpisodeTitle = GetTitle(CCVEpisode)
                        lvItem.SubItems.Add(strEpisodeTitle)
                        lvItem.SubItems.Add(row.Item("Name").ToString)
                        lvItem.SubItems.Add(row.Item("DubbingArtist").ToString)
                    End If
                Next

                ' Aliases run the same query again under each alternative name. The list keeps no
                ' sort order, so these rows follow the common-name rows.
                If intRecordCount <> 0 Then
                    For Each aliasrow As Data.DataRow In dtAlias.Rows
                        strCreditAsName = ReplaceApos(aliasrow.Item("AliasName").ToString)
                        ' The alias and the common name are both apostrophe-escaped here, so
                        ' comparing them case-insensitively skips an alias that only differs from
                        ' the common name by case. Those credits were already added above.
                        If LCase(strCreditAsName) <> LCase(strName) Then
                            If bIncludeAssignedEpisodes = True Then
                                Query = "SELECT s.OriginalTitle, s.Title, s.SortTitle, s.OriginalSortTitle, e.SeriesID, " & _
                            "c.Role, c.Name, c.DubbingArtist, e.EpisodeTitle, e.EpisodeOriginalTitle, e.Season, e.EpisodeNo, c.IsCast, " & _
                            "e.EpisodeID,  c.BirthYear, c.IsVoice, c.IsUncredited, c.IsCreditOnly FROM TVCastCrew c, TVSeries s, " & _
                          "Episodes e, Profile2Episodes ep WHERE " & NameField & " = '" & strCreditAsName & "' AND e.SeriesID = s.SeriesID " & _
                          "AND c.EpisodeID = e.EpisodeID AND c.EpisodeID = ep.EpisodeID AND c.Role NOT LIKE '?Div%' AND c.IsCreditOnly = false" & OrderByClause
                            Else
                                Query = "SELECT s.OriginalTitle, s.Title, s.SortTitle, s.OriginalSortTitle, e.SeriesID, " & _
                            "c.Role, c.Name, c.DubbingArtist, e.EpisodeTitle, e.EpisodeOriginalTitle, e.Season, e.EpisodeNo, c.IsCast, " & _
                            "e.EpisodeID, c.BirthYear,  c.IsVoice, c.IsUncredited, c.IsCreditOnly " & _
                          "FROM TVCastCrew c, TVSeries s, Episodes e  WHERE " & NameField & " = '" & strCreditAsName & "' AND " & _
                          "e.SeriesID = s.SeriesID AND c.EpisodeID = e.EpisodeID AND c.Role NOT LIKE '?Div%' AND c.IsCreditOnly = false" & OrderByClause
                            End If

                            dtReader = mDB.OpenRecordSet(Query)
                            For Each row As Data.DataRow In dtReader.Rows
                                If BirthYear = "0" Or (row.Item("BirthYear").ToString = BirthYear) Then
                                    Dim CCVTV As CCViewerDb.clsCCVTVShow
                                    Dim CCVEpisode As CCViewerDb.clsCCVEpisode
                                    Dim strRole As String
                                    Dim rolecolor As System.Drawing.Color

                                    CCVEpisode = mDB.GetTVShows.GetEpisodeByID(row.Item("EpisodeID").ToString)
                                    If CCVEpisode Is Nothing Then Continue For
                                    CCVTV = mDB.GetTVShows.ItemByID(row.Item("SeriesID").ToString)

                                    strTitle = GetTitle(CCVTV)
                                    lvItem = .Items.Add(strTitle)
                                    lvItem.Tag = CCVEpisode
                                    lvItem.UseItemStyleForSubItems = False

                                    If row.Item("IsCast") = True Then
                                        strRole = row.Item("Role").ToString
                                        If row.Item("IsVoice") = True Then
                                            strRole = strRole & " " & GetString("(voice)")
                                        End If
                                        rolecolor = Color.DarkGreen
                                    Else
                                        strRole = GetString(row.Item("Role").ToString)
                                        rolecolor = Color.MidnightBlue
                                    End If
                                    If row.Item("IsUncredited") = True Then
                                        strRole = strRole & " " & GetString("(uncredited)")
                                    End If
                                    strRole = Trim(strRole)
                                    lvItem.SubItems.Add(strRole)
                                    lvItem.SubItems(1).ForeColor = rolecolor

                                    strEpisodeTitle = GetTitle(CCVEpisode)
                                    lvItem.SubItems.Add(strEpisodeTitle)
                                    lvItem.SubItems.Add(row.Item("Name").ToString)
                                    lvItem.SubItems.Add(row.Item("DubbingArtist").ToString)
                                End If
                            Next
                        End If
                    Next
                End If
            End If

            ' Movie rows come after all TV rows. Their episode column is filled with an empty
            ' string so the later columns stay aligned.
            If bIncludeMovieData Then
                ' No ORDER BY is used here, so movie credits appear in the order the database
                ' returns them.
                Query = "SELECT m.Title, m.SortTitle, m.OriginalSortTitle, m.CustomTitle, m.CustomSortTitle, " & _
                           "c.ProfileID, c.Role, c.Name, c.DubbingArtist, m.OriginalTitle, c.IsCast, c.BirthYear, " & _
                           "c.IsVoice, c.IsUncredited, c.IsCreditOnly FROM CastCrew c, Profiles m WHERE " & NameField & _
                           " = '" & strName & "' AND c.ProfileID = m.ProfileID AND " & _
                           "c.Role NOT LIKE '?Div%' AND c.IsCreditOnly = false"

                dtReader = mDB.OpenRecordSet(Query)

                For Each row As Data.DataRow In dtReader.Rows
                    If BirthYear = "0" Or (row.Item("BirthYear").ToString = BirthYear) Then
                        Dim CCVProfile As CCViewerDb.clsCCVProfile
                        Dim strRole As String
                        Dim rolecolor As System.Drawing.Color


                        ' A credit whose profile is not in the loaded profile list is skipped. The
                        ' Tag holds the profile, while TV rows hold the episode.
                        CCVProfile = mDB.GetProfiles.ItemByID(row.Item("ProfileID").ToString)
                        If CCVProfile Is Nothing Then Continue For
                        strTitle = GetTitle(CCVProfile)

                        lvItem = .Items.Add(strTitle)
                        lvItem.Tag = CCVProfile
                        lvItem.UseItemStyleForSubItems = False

                        If row.Item("IsCast") = True Then
                            strRole = row.Item("Role").ToString
                            If row.Item("IsVoice") = True Then
                                strRole = strRole & " " & GetString("(voice)")
                            End If
                            rolecolor = Color.DarkGreen
                        Else
                            strRole = GetString(row.Item("Role").ToString)
                            rolecolor = Color.MidnightBlue
                        End If
                        If row.Item("IsUncredited") = True Then
                            strRole = strRole & " " & GetString("(uncredited)")
                        End If

                        strRole = Trim(strRole)
                        lvItem.SubItems.Add(strRole)
                        lvItem.SubItems(1).ForeColor = rolecolor
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(row.Item("Name").ToString)
                        lvItem.SubItems.Add(row.Item("DubbingArtist").ToString)
                    End If
                Next

                If intRecordCount <> 0 Then
                    For Each aliasrow As Data.DataRow In dtAlias.Rows
                        strCreditAsName = ReplaceApos(aliasrow.Item("AliasName").ToString)
                        If LCase(strCreditAsName) <> LCase(strName) Then
                            Query = "SELECT m.Title, m.SortTitle, m.OriginalSortTitle, m.CustomTitle, m.CustomSortTitle, " & _
                           "c.ProfileID, c.Role, c.Name, c.DubbingArtist, m.OriginalTitle, c.IsCast, c.BirthYear, " & _
                           "c.IsVoice, c.IsUncredited, c.IsCreditOnly FROM CastCrew c, Profiles m WHERE " & NameField & " = '" & _
                           strCreditAsName & "' AND c.ProfileID = m.ProfileID AND " & _
                           "c.Role NOT LIKE '?Div%' AND c.IsCreditOnly = false"

                            dtReader = mDB.OpenRecordSet(Query)

                            For Each row As Data.DataRow In dtReader.Rows
                                If BirthYear = "0" Or (row.Item("BirthYear").ToString = BirthYear) Then
                                    Dim CCVProfile As CCViewerDb.clsCCVProfile
                                    Dim strRole As String
                                    Dim rolecolor As System.Drawing.Color

                                    CCVProfile = mDB.GetProfiles.ItemByID(row.Item("ProfileID").ToString)
                                    If CCVProfile Is Nothing Then Continue For

                                    strTitle = GetTitle(CCVProfile)

                                    lvItem = .Items.Add(strTitle)
                                    lvItem.Tag = CCVProfile
                                    lvItem.UseItemStyleForSubItems = False

                                    If row.Item("IsCast") = True Then
                                        strRole = row.Item("Role").ToString
                                        If row.Item("IsVoice") = True Then
                                            strRole = strRole & " " & GetString("(voice)")
                                        End If
                                        rolecolor = Color.DarkGreen
                                    Else
                                        strRole = GetString(row.Item("Role").ToString)
                                        rolecolor = Color.MidnightBlue
                                    End If
                                    If row.Item("IsUncredited") = True Then
                                        strRole = strRole & " " & GetString("(uncredited)")
                                    End If

                                    strRole = Trim(strRole)
                                    lvItem.SubItems.Add(strRole)
                                    lvItem.SubItems(1).ForeColor = rolecolor
                                    lvItem.SubItems.Add("")
                                    lvItem.SubItems.Add(row.Item("Name").ToString)
                                    lvItem.SubItems.Add(row.Item("DubbingArtist").ToString)
                                End If
                            Next
                        End If
                    Next
                End If
            End If

            ' Ends the BeginUpdate from the start of the With block, so the control redraws once
            ' with all rows added.
            .EndUpdate()

        End With
    End Sub

    ''' <summary>
    ''' Turns the lower-case bold, italic and underline tags into HTML and each CR LF pair into a
    ''' line break. Upper-case tags and bare line feeds are left unchanged.
    ''' </summary>
    Public Function ConvertBBTextForBrowser(strText As String) As String
        strText = strText.Replace("[b]", "<b>")
        strText = strText.Replace("[/b]", "</b>")

        strText = strText.Replace("[i]", "<i>")
        strText = strText.Replace("[/i]", "</i>")

        strText = strText.Replace("[u]", "<u>")
        strText = strText.Replace("[/u]", "</u>")

        strText = strText.Replace(vbNewLine, "<br/>")

        Return strText
    End Function

    ''' <summary>
    ''' Reads a database setting as a boolean. A missing or empty value gives DefaultValue. A
    ''' numeric value gives False only when it is exactly "0", so "1" or "-1" gives True. Any
    ''' non-numeric text, such as "True", also falls back to DefaultValue.
    ''' </summary>
    Public Function LoadReadBoolDatabaseSetting(InfoName As String, Optional DefaultValue As Boolean = False) As Boolean
        Dim value As String = mDB.ReadDbInfo(InfoName, "")

        If value = "" Then Return DefaultValue

        If IsNumeric(value) Then
            If value <> "0" Then
                Return True
            Else
                Return False
            End If
        End If

        Return DefaultValue
    End Function

    ''' <summary>
    ''' Collects the names of skin folders that contain Skin.html, from the documents folder and
    ''' then the application folder. A name found in both places is listed once.
    ''' </summary>
    Public Function GetSkinList() As List(Of String)
        Dim SkinList As New List(Of String)
        Dim sInfo As String
        Dim templateDoc As String
        Dim templateApp As String

        ' Skins in the documents folder are listed first, then those in the application folder. A
        ' folder counts only if it contains Skin.html.
        If Directory.Exists(DocFolder & "Skins") = True Then
            For Each templateDoc In Directory.GetDirectories(DocFolder & "Skins")
                If File.Exists(templateDoc & "\Skin.html") = True Then
                    sInfo = Path.GetFileName(templateDoc)
                    If SkinList.Contains(sInfo) = False Then SkinList.Add(sInfo)
                End If
            Next
        End If

        If Directory.Exists(AppFolder & "Skins") = True Then
            For Each templateApp In Directory.GetDirectories(AppFolder & "Skins")
                If File.Exists(templateApp & "\Skin.html") = True Then
                    sInfo = Path.GetFileName(templateApp)
                    If SkinList.Contains(sInfo) = False Then SkinList.Add(sInfo)
                End If
            Next
        End If

        ' The final sort puts the names in alphabetical order, whichever folder each one came
        ' from.
        SkinList.Sort()
        Return SkinList

    End Function

    ''' <summary>
    ''' Takes a cover from the clipboard. A dropped file is handed to CopyCover, using only the
    ''' first file. Bitmap data is saved as JPEG at the profile's cover path. Any other format, or
    ''' any exception, returns False.
    ''' </summary>
    Public Function PasteCoverImageFromClipboard(ProfileID As String, IsFront As Boolean) As Boolean
        Try
            Dim formats() As String = Clipboard.GetDataObject.GetFormats(True)

            If formats.Contains("FileDrop") Then
                Dim FilePath As String = Clipboard.GetFileDropList.Item(0)
                Return CopyCover(ProfileID, FilePath, IsFront)

            ElseIf formats.Contains("DeviceIndependentBitmap") Then
                ' The Using block disposes the clipboard image once it has been written to disk.
                Using img As Image = System.Windows.Forms.Clipboard.GetImage
                    img.Save(GetCoverPath(ProfileID, IsFront), System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using

                Return True

            End If
            Return False

        Catch ex As Exception
            ' Errors while reading the clipboard or saving are not reported, so the caller only
            ' sees False.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the cover file name from the profile ID without invalid file-name characters and
    ''' without "Key_". For example, "Key_12345" gives CoverPath &amp; "12345f.jpg" for the front
    ''' and "12345b.jpg" for the back.
    ''' </summary>
    Public Function GetCoverPath(ProfileID As String, IsFront As Boolean) As String
        ProfileID = ReplaceInvalidFileCharacters(ProfileID, "")
        Dim FilePath As String
        ' CoverPath is joined without adding a separator, so it needs its own trailing backslash.
        FilePath = mDB.CoverPath & ProfileID.Replace("Key_", "")

        If IsFront = True Then
            FilePath = FilePath & "f"
        Else
            FilePath = FilePath & "b"
        End If
        FilePath = FilePath & ".jpg"
        Return FilePath
    End Function

    ''' <summary>
    ''' Copies a JPEG file over the profile's front or back cover. The extension test ignores case,
    ''' so ".JPG" is accepted, and any other extension returns False without a message.
    ''' </summary>
    Public Function CopyCover(ProfileID As String, SourcePath As String, IsFront As Boolean) As Boolean
        Dim DestPath As String

        If LCase(Path.GetExtension(SourcePath)) <> ".jpg" Then Return False

        DestPath = GetCoverPath(ProfileID, IsFront)

        Try
            If File.Exists(DestPath) Then
                Dim fi As FileInfo = New FileInfo(DestPath)
                ' Setting the attributes to Normal clears read-only, so the overwriting copy below
                ' does not fail on a protected cover.
                fi.Attributes = FileAttributes.Normal
            End If
            File.Copy(SourcePath, DestPath, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message, GetString("Error copying image"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Zoom mode scales each cover to fit its box while keeping its aspect ratio. A missing file
    ''' sets ImageLocation to "", which leaves the box blank instead of showing an earlier profile's
    ''' cover.
    ''' </summary>
    Public Sub ShowCovers(ProfileID As String, ByRef picFrontCover As PictureBox, ByRef picBackCover As PictureBox)
        picFrontCover.SizeMode = PictureBoxSizeMode.Zoom
        picBackCover.SizeMode = PictureBoxSizeMode.Zoom

        Dim strFrontCoverPath As String = GetCoverPath(ProfileID, True)

        If File.Exists(strFrontCoverPath) Then
            picFrontCover.ImageLocation = strFrontCoverPath
        Else
            picFrontCover.ImageLocation = ""
        End If
        picFrontCover.Refresh()

        ' The same variable now holds the back cover path.
        strFrontCoverPath = GetCoverPath(ProfileID, False)

        If File.Exists(strFrontCoverPath) Then
            picBackCover.ImageLocation = strFrontCoverPath
        Else
            picBackCover.ImageLocation = ""
        End If
        picBackCover.Refresh()

    End Sub

    ''' <summary>
    ''' Builds a tree from tag names whose levels are separated by "/", such as "Genre/Comedy". Each
    ''' node's key is its full path from the root, and its text is the last segment.
    ''' </summary>
    Public Sub DisplayTagsTree(ByRef tv As TreeView)
        tv.BeginUpdate()
        tv.Nodes.Clear()

        Dim dtRowsTags As Data.DataTable
        ' Tags are read in sorted order, and a shared prefix reuses nodes that already exist, so
        ' each path segment appears once under its parent.
        dtRowsTags = mDB.OpenRecordSet("SELECT DISTINCT FullyQualifiedName FROM Tags ORDER BY 1")

        Dim nodeCollection As TreeNodeCollection
        Dim strRows As String
        For Each row As Data.DataRow In dtRowsTags.Rows
            Dim splitter() As String = row.Item("FullyQualifiedName").ToString.Split(New Char() {"/"c})
            strRows = ""
            nodeCollection = tv.Nodes

            'loop through the token building our tree of nodes
            For n As Integer = 0 To (splitter.Length - 1)


                ' The first step joins "" with the segment, which gives "/Genre". The leading
                ' slash is then removed, giving the key "Genre". Later steps give "Genre/Comedy"
                ' and so on.
                strRows = String.Join("/", {strRows, splitter(n)})
                If strRows.StartsWith("/") Then strRows = strRows.Replace("/", "")
                'if the node is not there add it
                If Not nodeCollection.ContainsKey(strRows) Then
                    ' ContainsKey only looks at the current level. The search then moves down into
                    ' the new or existing node for the next segment.
                    nodeCollection = nodeCollection.Add(strRows, splitter(n)).Nodes
                Else
                    'otherwise traverse the tree 
                    nodeCollection = nodeCollection(strRows).Nodes
                End If

            Next
        Next
        'expand the tree
        tv.ExpandAll()
        tv.EndUpdate()
        ' Scrolls back to the top once the fully expanded tree is drawn.
        If tv.Nodes.Count > 0 Then tv.Nodes(0).EnsureVisible()
    End Sub

End Module
