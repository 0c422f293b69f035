Imports System.IO
Imports System.Text
Imports System.Xml

Partial Public Class clsSkinHandler
    ''' <summary>
    ''' GetTempFileName creates an empty file in the system temp folder. Only its unique name is
    ''' reused under TempFolder.
    ''' </summary>
    Dim mHTMLTempPath As String = TempFolder & Path.GetFileName(Path.GetTempFileName())
    Dim mTools As New CCViewerUI.clsCCVTools
    Public ExportPath As String = ""

    Private Function GetCCVBarcode(ByVal TagString As String, ByVal UPC As String, ByVal OfflineHTML As Boolean)
        'UPC has to be EAN-8, UPC-A, EAN-13
        'This function actually does not check if a UPC version should be converted - it simply generates a barcode from a numeric code any numeric code should work.
        'valid formats are UPC-A (12 digits), EAN-8 (8 digits), EAN-13 (13 digits)

        Dim MyHeight As String
        Dim MyHTML As String
        Dim LeftPattern As String
        Dim RightPattern As String
        Dim StructureChar As String
        Dim BarcodeStructure As String
        Dim i As Integer

        'Remove spaces and dashes
        UPC = Replace(UPC, "-", "")
        ' Separators are removed before IsNumeric and the length test, so "0-12345-67890-5" passes
        ' as 12 digits.
        UPC = Replace(UPC, " ", "")

        MyHeight = GetAttribute(TagString, "HEIGHT", "120") 'base height of barcode in px
        ' This attribute text is appended unchanged to every image tag.
        MyHeight = " HEIGHT=" & MyHeight

        'numeric?
        If IsNumeric(UPC) = False Then
            Return ""
        End If

        'length?
        If Len(UPC) <> 8 And Len(UPC) <> 12 And Len(UPC) <> 13 Then
            Return ""
        End If

        MyHTML = ""
        'what pattern to use for left and right pattern side?
        'UPC-A - left L, right R -- 12 digits
        'EAN-8 - left L, right R -- 8 digits
        'EAN-13 - left 2-7 L or G, right 8-13 R -- 13 digits - first digit determines left structure

        'determine offset for loop counter
        '12-Digits: Left 1-6, Right 7-12
        '8-digits: Left 1-4, Right 5-8
        '13-digits: Left 2-7, Right 8-13

        'Determine Structure
        BarcodeStructure = GetBarcodeStructure(UPC)

        'Draw Structure

        If OfflineHTML = True Then
            'used for offline HTML, skin preview HTML
            LeftPattern = "../common/"
        Else
            'used in the WebBrowser control
            LeftPattern = PathToURL(AppFolder & "\html\images\")
        End If
        ' Both prefixes hold the same image folder.
        RightPattern = LeftPattern

        'Start guard
        If Len(UPC) = 13 Then
            ' An EAN-13's first digit is not encoded as bars, so it goes into the start-guard
            ' image name, e.g. "B4.png".
            MyHTML = MyHTML & "<img src='" & LeftPattern & "B" & Mid(UPC, 1, 1) & ".png'" & MyHeight & "/>"
        Else
            MyHTML = MyHTML & "<img src='" & LeftPattern & "B.png'" & MyHeight & "/>"
        End If
        MyHTML = MyHTML & "<img src='" & LeftPattern & "S.png'" & MyHeight & "/>"

        'Left Side Code
        If Len(UPC) = 13 Then
            ' The EAN-13 structure was already taken from the full 13 digits above, so this cut
            ' must stay after it. Dropping the lead digit leaves 12, which split 6 and 6.
            UPC = Right(UPC, 12)
        End If
        ' The lengths here are 8 or 12, so halving gives a whole 4 or 6. Image names are the
        ' structure letter plus the digit, e.g. "G7.png".
        For i = 1 To Len(UPC) / 2
            StructureChar = Mid(BarcodeStructure, i, 1)
            MyHTML = MyHTML & "<img src='" & LeftPattern & StructureChar & Mid(UPC, i, 1) & ".png'" & MyHeight & "/>"
        Next
        'Middle guard
        MyHTML = MyHTML & "<img src='" & LeftPattern & "M.png'" & MyHeight & "/>"

        'Right side code
        For i = Len(UPC) / 2 + 1 To Len(UPC)
            MyHTML = MyHTML & "<img src='" & RightPattern & "R" & Mid(UPC, i, 1) & ".png'" & MyHeight & "/>"
        Next

        MyHTML = MyHTML & "<img src='" & RightPattern & "E.png'" & MyHeight & "/>"

        'End guard
        MyHTML = MyHTML & "<img src='" & RightPattern & "B.png'" & MyHeight & "/>"

        Return MyHTML
    End Function

    Private Function GetBarcodeStructure(ByVal UPC As String)
        'UPC has to be EAN-8, UPC-A, EAN-13
        'This function actually does not check if a UPC version should be converted - it simply returns the correct barcode structure from a numeric code.
        'valid formats are UPC-A (12 digits), EAN-8 (8 digits), EAN-13 (13 digits)
        'Returns a string with one character for each digit of the left half, L or G.

        Dim BarcodeStructure As String

        'length?
        If Len(UPC) <> 8 And Len(UPC) <> 12 And Len(UPC) <> 13 Then
            ' Callers read this with Mid, which yields "" past the end of an empty string.
            Return ""
        End If

        BarcodeStructure = ""
        'Determine Structure
        'The first digit of an EAN-13 is not part of the bit pattern, it sets the sequence of the other 6 digits
        '|0|LLLLLL
        '|1|LLGLGG
        '|2|LLGGLG
        '|3|LLGGGL
        '|4|LGLLGG
        '|5|LGGLLG
        '|6|LGGGLL
        '|7|LGLGLG
        '|8|LGLGGL
        '|9|LGGLGL

        If Len(UPC) = 12 Then 'UPC-A
            ' There is one letter per left-half digit: 6 for UPC-A and 4 for EAN-8.
            BarcodeStructure = "LLLLLL"
        ElseIf Len(UPC) = 8 Then 'EAN-8
            BarcodeStructure = "LLLL"
        ElseIf Len(UPC) = 13 Then  'EAN-13
            ' A first character that is not a digit leaves the structure empty.
            Select Case Mid(UPC, 1, 1)
                Case "0"
                    BarcodeStructure = "LLLLLL"
                Case "1"
                    BarcodeStructure = "LLGLGG"
                Case "2"
                    BarcodeStructure = "LLGGLG"
                Case "3"
                    BarcodeStructure = "LLGGGL"
                Case "4"
                    BarcodeStructure = "LGLLGG"
                Case "5"
                    BarcodeStructure = "LGGLLG"
                Case "6"
                    BarcodeStructure = "LGGGLL"
                Case "7"
                    BarcodeStructure = "LGLGLG"
                Case "8"
                    BarcodeStructure = "LGLGGL"
                Case "9"
                    BarcodeStructure = "LGGLGL"
            End Select
        End If
        Return BarcodeStructure
    End Function

    Private Function CreateBarcodeBitPattern(ByVal UPC As String) As String
        'Will transform a numeric UPC to a bit pattern, returns a comma separated bit string
        'UPC has to be EAN-8, UPC-A, EAN-13
        'This function actually does not check if a UPC version should be converted - it simply creates a bit pattern from a numeric code any numeric code should work.
        'valid formats are UPC-A (12 digits), EAN-8 (8 digits), EAN-13 (13 digits)
        Dim SideStructure As String
        Dim ValueString As String
        Dim DigitPattern As String
        Dim StrTest As String
        Dim NumTest As String
        Dim i As Integer

        'Remove spaces and dashes
        UPC = Replace(UPC, "-", "")
        UPC = Replace(UPC, " ", "")

        'numeric?
        If IsNumeric(UPC) = False Then
            Return ""
        End If

        'length?
        If Len(UPC) <> 8 And Len(UPC) <> 12 And Len(UPC) <> 13 Then
            Return ""
        End If

        SideStructure = GetBarcodeStructure(UPC)
        DigitPattern = ""

        ' Every digit adds 7 bits and the guards add 3, 5 and 3. A UPC-A gives 3+42+5+42+3 = 95
        ' bits and an EAN-8 gives 67.
        ValueString = "101," 'start guard
        ' Right(UPC, 12) leaves 8- and 12-digit codes as they are and drops only the lead digit of
        ' an EAN-13. SideStructure was read from the full code on the line above.
        UPC = Right(UPC, 12) 'Drop the first digit of an EAN-13

        'Left Side Code
        For i = 1 To Len(UPC) / 2 'Only the left half
            'L or G structure?
            StrTest = Mid(SideStructure, i, 1)
            'Which Number
            If StrTest = "L" Then
                ' R codes are the bit inverse of L codes, and G codes are R codes reversed. For
                ' digit 0 that is L 0001101, R 1110010 and G 0100111.
                NumTest = Mid(UPC, i, 1)
                Select Case NumTest
                    Case "0"
                        DigitPattern = "0001101"
                    Case "1"
                        DigitPattern = "0011001"
                    Case "2"
                        DigitPattern = "0010011"
                    Case "3"
                        DigitPattern = "0111101"
                    Case "4"
                        DigitPattern = "0100011"
                    Case "5"
                        DigitPattern = "0110001"
                    Case "6"
                        DigitPattern = "0101111"
                    Case "7"
                        DigitPattern = "0111011"
                    Case "8"
                        DigitPattern = "0110111"
                    Case "9"
                        DigitPattern = "0001011"
                End Select
            ElseIf StrTest = "G" Then
                NumTest = Mid(UPC, i, 1)
                Select Case NumTest
                    Case "0"
                        DigitPattern = "0100111"
                    Case "1"
                        DigitPattern = "0110011"
                    Case "2"
                        DigitPattern = "0011011"
                    Case "3"
                        DigitPattern = "0100001"
                    Case "4"
                        DigitPattern = "0011101"
                    Case "5"
                        DigitPattern = "0111001"
                    Case "6"
                        DigitPattern = "0000101"
                    Case "7"
                        DigitPattern = "0010001"
                    Case "8"
                        DigitPattern = "0001001"
                    Case "9"
                        DigitPattern = "0010111"
                End Select
            End If
            ' Groups are separated by commas, e.g. "101,0001101,...,01010,...,101".
            ValueString = ValueString & DigitPattern & "," 'use the next digit
        Next 'Do the next digit

        'Middle guard, comma included.
        ValueString = ValueString & "01010,"

        'Right Side Code
        For i = ((Len(UPC) / 2) + 1) To Len(UPC) 'Only the right half
            ' The right half always uses the R set, whatever the structure.
            NumTest = Mid(UPC, i, 1)
            Select Case NumTest
                Case "0"
                    DigitPattern = "1110010"
                Case "1"
                    DigitPattern = "1100110"
                Case "2"
                    DigitPattern = "1101100"
                Case "3"
                    DigitPattern = "1000010"
                Case "4"
                    DigitPattern = "1011100"
                Case "5"
                    DigitPattern = "1001110"
                Case "6"
                    DigitPattern = "1010000"
                Case "7"
                    DigitPattern = "1000100"
                Case "8"
                    DigitPattern = "1001000"
                Case "9"
                    DigitPattern = "1110100"
            End Select
            ValueString = ValueString & DigitPattern & "," 'use the next digit
        Next 'Do the next digit
        ValueString = ValueString & "101" 'stop guard
        Return ValueString
    End Function

    Public Sub CreateSkin(ByVal SkinName As String)
        CreateFolder(DocFolder & "\Skins\" & SkinName & "\Images")

        Dim TextBuffer As String
        TextBuffer = "<HTML>" & vbCrLf
        TextBuffer = TextBuffer & "<HEAD>" & vbCrLf
        TextBuffer = TextBuffer & "<SCRIPT TYPE='text/javascript'>" & vbCrLf
        TextBuffer = TextBuffer & "<!--" & vbCrLf
        TextBuffer = TextBuffer & "<DP NAME='HEADER_VARS' Language='JavaScript' Comments='True' IncludeCast='False' IncludeCrew='False'>" & vbCrLf
        TextBuffer = TextBuffer & "//-->" & vbCrLf
        TextBuffer = TextBuffer & "</SCRIPT>" & vbCrLf
        TextBuffer = TextBuffer & "</HEAD>" & vbCrLf
        TextBuffer = TextBuffer & "<BODY>" & vbCrLf
        TextBuffer = TextBuffer & "Copy all images used by the skin into folder<br/>" & DocFolder & "\Skins\" & SkinName & "\Images<br/>" & vbCrLf
        TextBuffer = TextBuffer & "</BODY>" & vbCrLf
        TextBuffer = TextBuffer & "</HTML>" & vbCrLf
        ' The template uses single quotes and turns them into double quotes here. An apostrophe in
        ' SkinName or DocFolder on the body line also becomes a double quote.
        TextBuffer = Replace(TextBuffer, "'", """")

        Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8()
        ' This overwrites any existing Skin.html. Encoding.UTF8 writes a byte order mark.
        File.WriteAllText(DocFolder & "\Skins\" & SkinName & "\Skin.html", TextBuffer, encoding)
    End Sub

    Public Function GetCrosslinkFileName(ByVal CommonName As String) As String
        CommonName = Replace(CommonName, " ", "_")
        Dim MyFile As String
        ' Names under two characters are used whole, so an empty name gives "people-.js". Spaces
        ' are replaced first, so "J Smith" gives "people-j_.js".
        If Len(CommonName) < 2 Then
            MyFile = (LCase(CommonName))
        Else
            MyFile = Left((LCase(CommonName)), 2)
        End If
        ' All names sharing their first two characters map to the same file. Removing characters
        ' happens after the prefix is cut, so the prefix may shrink.
        Return ReplaceInvalidFileCharacters("people-" & MyFile & ".js", "")
    End Function

    Public Function GetCrosslinkName(ByVal CommonName As String) As String
        Dim MyLinkName As String
        MyLinkName = LCase(CommonName)
        MyLinkName = ReplaceInvalidFileCharacters(MyLinkName, "")
        MyLinkName = Replace(MyLinkName, " ", "_")
        MyLinkName = Replace(MyLinkName, "'", "")
        Return MyLinkName
    End Function

    Private Function ConvertJavaString(ByVal OriginalString As String) As String
        'used to encode String to be passed via JavaScript, uses backslash c-style.
        Dim MyString As String

        ' Backslashes must be doubled first. Otherwise the backslashes added by the later steps
        ' would be doubled again.
        MyString = Replace(OriginalString, "\", "\\")
        MyString = Replace(MyString, Chr(34), "\" & Chr(34))
        MyString = Replace(MyString, "'", "\'")
        ' CR and LF are replaced separately, so a CRLF becomes \r\n.
        MyString = Replace(MyString, vbCr, "\r")
        MyString = Replace(MyString, vbLf, "\n")
        Return MyString
    End Function

    Private Function GetCCVSeriesTitle(ByVal CCVEpisode As CCViewerDb.clsCCVEpisode, ByVal OriginalTitle As Boolean) As String
        Dim CCVTVShow As CCViewerDb.clsCCVTVShow
        Dim MyTitle As String

        ' An unknown SeriesID gives an empty title.
        CCVTVShow = mDB.GetTVShows.ItemByID(CCVEpisode.SeriesID)
        If CCVTVShow Is Nothing Then Return ""

        ' When the preferred title is empty the other one is used. If both are empty the result is
        ' "".
        If OriginalTitle = True Then
            MyTitle = CCVTVShow.OriginalTitle
            If MyTitle = "" Then MyTitle = CCVTVShow.Title
        Else
            MyTitle = CCVTVShow.Title
            If MyTitle = "" Then MyTitle = CCVTVShow.OriginalTitle

        End If
        Return MyTitle
    End Function

    Private Function GetCCVXML(ByVal TagString As String, ByVal CCVProfile As CCViewerDb.clsCCVProfile) As String
        Dim OutputType As String
        Dim XSL As String
        Dim IncludeAwards As Boolean
        Dim IncludeAdditionalInfos As Boolean
        Dim Includeepisodes As Boolean
        Dim mStream As MemoryStream
        Dim mReader As StreamReader
        Dim mContent As String
        Dim xtwTemp As XmlTextWriter

        ' The value is lower-cased so "Viewer" matches. Any value other than profiler or viewer
        ' writes only the declaration and any stylesheet instruction.
        OutputType = GetAttribute(TagString, "OutputType", "Profiler").ToLower
        XSL = GetAttribute(TagString, "XSL", "")
        IncludeAwards = Convert.ToBoolean(GetAttribute(TagString, "IncludeAwards", "YES"))
        Includeepisodes = Convert.ToBoolean(GetAttribute(TagString, "IncludeEpisodes", "YES"))
        IncludeAdditionalInfos = Convert.ToBoolean(GetAttribute(TagString, "IncludeAdditionalInfos", "YES"))

        mStream = New MemoryStream()
        xtwTemp = New XmlTextWriter(mStream, System.Text.Encoding.UTF8)
        xtwTemp.Formatting = Formatting.Indented
        ' Each nesting level is indented by one space.
        xtwTemp.Indentation = 1
        xtwTemp.IndentChar = " "
        xtwTemp.WriteStartDocument()

        If XSL <> "" Then
            ' This must come after the declaration and before the root element, which WriteXML
            ' writes.
            xtwTemp.WriteProcessingInstruction("xml-stylesheet", String.Format("type=""text/xsl"" href=""{0}""", XSL))
        End If

        If OutputType = "profiler" Then
            CCVProfile.WriteXML(xtwTemp, CCViewerDb.clsCCVDB.CCVExportType.cExportProfiler, IncludeAwards, IncludeAdditionalInfos, False, Includeepisodes)
        ElseIf OutputType = "viewer" Then
            CCVProfile.WriteXML(xtwTemp, CCViewerDb.clsCCVDB.CCVExportType.cExportviewer, IncludeAwards, IncludeAdditionalInfos, False, Includeepisodes)
        End If
        xtwTemp.WriteEndDocument()
        ' Flush is needed so buffered output reaches the stream before it is read.
        xtwTemp.Flush()

        ' The writer leaves the position at the end, so it is rewound before reading.
        mStream.Position = 0
        ' StreamReader skips the UTF-8 byte order mark the writer emitted, so the returned text
        ' starts with the declaration.
        mReader = New StreamReader(mStream, System.Text.Encoding.UTF8)
        mContent = mReader.ReadToEnd
        mReader.Close()
        xtwTemp.Close()
        Return mContent
    End Function

End Class
