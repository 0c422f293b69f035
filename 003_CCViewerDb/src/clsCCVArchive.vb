Imports System.Globalization
Imports System.IO.Compression

''' <summary>
''' File helpers of the imports and exports: archives by extension (.7z through the 7-Zip command
''' line, .zip, .gz), temp folders and the text form of values in the XML files.
''' </summary>
Friend Class clsCCVArchive

    Private Shared ReadOnly mArchiveTypes As String() = {".7z", ".zip", ".gz"}
    Private Shared ReadOnly mDataTypes As String() = {".xml", ".txt", ".csv", ".list"}

    Friend Shared Function IsArchive(ByVal FileName As String) As Boolean
        Return mArchiveTypes.Contains(Path.GetExtension(FileName).ToLower)
    End Function

    ''' <summary>
    ''' A new empty folder below the temp folder.
    ''' </summary>
    Friend Shared Function CreateTempFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "CCViewerDb", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    Friend Shared Sub DeleteTempFolder(ByVal Folder As String)
        If Folder <> "" AndAlso Directory.Exists(Folder) Then Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' The file to read: FileName itself, or for an archive the first xml/txt/csv/list file it
    ''' holds, extracted to a temp folder (ExtractFolder; "" when nothing was extracted).
    ''' </summary>
    Friend Shared Function GetImportFile(ByVal FileName As String, ByRef ExtractFolder As String) As String
        ExtractFolder = ""
        If Not IsArchive(FileName) Then Return FileName
        ExtractFolder = CreateTempFolder()
        Select Case Path.GetExtension(FileName).ToLower
            Case ".7z"
                Run7z(String.Format("x -y -o""{0}"" ""{1}""", ExtractFolder, FileName))
            Case ".zip"
                Using oZip As ZipArchive = ZipFile.OpenRead(FileName)
                    For Each oEntry As ZipArchiveEntry In oZip.Entries
                        If oEntry.Name = "" Then Continue For
                        Dim strTarget As String = Path.Combine(ExtractFolder, oEntry.FullName.Replace("\", "/"))
                        Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
                        oEntry.ExtractToFile(strTarget, True)
                    Next
                End Using
            Case ".gz"
                Using oIn As New GZipStream(File.OpenRead(FileName), CompressionMode.Decompress)
                    Using oOut As FileStream = File.Create(Path.Combine(ExtractFolder, Path.GetFileNameWithoutExtension(FileName)))
                        oIn.CopyTo(oOut)
                    End Using
                End Using
        End Select
        For Each strFile As String In Directory.GetFiles(ExtractFolder, "*", SearchOption.AllDirectories).OrderBy(Function(s) s.Length)
            If mDataTypes.Contains(Path.GetExtension(strFile).ToLower) Then Return strFile
        Next
        Throw New FileNotFoundException(CurrentDB.GetString("The archive holds no data file."), FileName)
    End Function

    Friend Shared Function GetImportFile(ByVal FileName As String) As String
        Dim strFolder As String = ""
        Return GetImportFile(FileName, strFolder)
    End Function

    ''' <summary>
    ''' Where an export writes its data: FileName itself, or for an archive a file named like it
    ''' (extension DataExtension) in a new temp folder; WriteExportFile then packs it.
    ''' </summary>
    Friend Shared Function GetExportDataFile(ByVal FileName As String, Optional ByVal DataExtension As String = ".xml") As String
        If Not IsArchive(FileName) Then Return FileName
        Return Path.Combine(CreateTempFolder(), Path.GetFileNameWithoutExtension(FileName) & DataExtension)
    End Function

    ''' <summary>
    ''' Packs DataFile (and the extra files, stored as archive name -> source path) into FileName
    ''' when FileName is an archive, then removes the temp folder. For a plain file the extra files
    ''' are copied next to it.
    ''' </summary>
    Friend Shared Sub WriteExportFile(ByVal DataFile As String, ByVal FileName As String, Optional ByVal ExtraFiles As Dictionary(Of String, String) = Nothing)
        If ExtraFiles Is Nothing Then ExtraFiles = New Dictionary(Of String, String)
        If Not IsArchive(FileName) Then
            For Each oFile As KeyValuePair(Of String, String) In ExtraFiles
                Dim strTarget As String = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(FileName)), oFile.Key)
                Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
                File.Copy(oFile.Value, strTarget, True)
            Next
            Exit Sub
        End If
        Dim strFolder As String = Path.GetDirectoryName(DataFile)
        If File.Exists(FileName) Then File.Delete(FileName)
        Select Case Path.GetExtension(FileName).ToLower
            Case ".7z"
                For Each oFile As KeyValuePair(Of String, String) In ExtraFiles
                    Dim strTarget As String = Path.Combine(strFolder, oFile.Key)
                    Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
                    File.Copy(oFile.Value, strTarget, True)
                Next
                Run7z(String.Format("a -t7z -bd ""{0}"" ""{1}{2}*""", Path.GetFullPath(FileName), strFolder, Path.DirectorySeparatorChar))
            Case ".zip"
                Using oZip As ZipArchive = ZipFile.Open(FileName, ZipArchiveMode.Create)
                    oZip.CreateEntryFromFile(DataFile, Path.GetFileName(DataFile))
                    For Each oFile As KeyValuePair(Of String, String) In ExtraFiles
                        oZip.CreateEntryFromFile(oFile.Value, oFile.Key.Replace("\", "/"))
                    Next
                End Using
            Case ".gz"
                Using oIn As FileStream = File.OpenRead(DataFile)
                    Using oOut As New GZipStream(File.Create(FileName), CompressionMode.Compress)
                        oIn.CopyTo(oOut)
                    End Using
                End Using
        End Select
        DeleteTempFolder(strFolder)
    End Sub

    ''' <summary>
    ''' Runs the 7-Zip command line; a non-zero exit code throws with what it printed.
    ''' </summary>
    Private Shared Sub Run7z(ByVal Arguments As String)
        Dim oInfo As New ProcessStartInfo("7z", Arguments)
        oInfo.UseShellExecute = False
        oInfo.CreateNoWindow = True
        oInfo.RedirectStandardOutput = True
        oInfo.RedirectStandardError = True
        Using oProcess As Process = Process.Start(oInfo)
            Dim strOutput As String = oProcess.StandardOutput.ReadToEnd() & oProcess.StandardError.ReadToEnd()
            oProcess.WaitForExit()
            If oProcess.ExitCode <> 0 Then Throw New IOException("7z " & Arguments & ": " & strOutput)
        End Using
    End Sub

    ''' <summary>
    ''' Image files of an extracted archive (name -> full path), for covers coming back in.
    ''' </summary>
    Friend Shared Function GetImages(ByVal Folder As String, ByVal SubFolder As String) As List(Of String)
        Dim lstFiles As New List(Of String)
        Dim strFolder As String = Path.Combine(Folder, SubFolder)
        If Folder <> "" AndAlso Directory.Exists(strFolder) Then lstFiles.AddRange(Directory.GetFiles(strFolder, "*.jpg"))
        Return lstFiles
    End Function

#Region "Values"

    ''' <summary>
    ''' The text of a value in the export files: dates ISO, numbers invariant, NULL empty.
    ''' </summary>
    Friend Shared Function ToXmlValue(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
        If TypeOf Value Is Date Then Return CDate(Value).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
        If TypeOf Value Is Boolean Then Return If(CBool(Value), "True", "False")
        If TypeOf Value Is Double OrElse TypeOf Value Is Single OrElse TypeOf Value Is Decimal Then Return CDbl(Value).ToString("R", CultureInfo.InvariantCulture)
        Return Convert.ToString(Value, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The value of an export text for a column of type ValueType; "" gives NULL.
    ''' </summary>
    Friend Shared Function FromXmlValue(ByVal Text As String, ByVal ValueType As Type) As Object
        If Text Is Nothing Then Return DBNull.Value
        If ValueType Is GetType(String) Then Return Text
        If Text = "" Then Return DBNull.Value
        If ValueType Is GetType(Date) Then Return ParseDate(Text)
        If ValueType Is GetType(Boolean) Then Return ParseBool(Text)
        If ValueType Is GetType(Double) OrElse ValueType Is GetType(Single) OrElse ValueType Is GetType(Decimal) Then Return ParseDouble(Text)
        If ValueType Is GetType(Integer) OrElse ValueType Is GetType(Long) OrElse ValueType Is GetType(Short) Then Return CInt(ParseDouble(Text))
        Return Text
    End Function

    Friend Shared Function ParseDate(ByVal Text As String) As Date
        Dim dt As Date
        If Date.TryParse(Text, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
        Return ModelNoDate
    End Function

    Friend Shared Function ParseBool(ByVal Text As String) As Boolean
        Select Case LCase(Trim(Text))
            Case "true", "1", "yes", "-1"
                Return True
        End Select
        Return False
    End Function

    Friend Shared Function ParseDouble(ByVal Text As String) As Double
        Dim dbl As Double
        If Double.TryParse(Text, NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then Return dbl
        Return 0
    End Function

    Friend Shared Function ParseInt(ByVal Text As String) As Integer
        Return CInt(Math.Round(ParseDouble(Text)))
    End Function

    ''' <summary>
    ''' Inner text of the child at XPath, or "" when there is none.
    ''' </summary>
    Friend Shared Function NodeText(ByVal Node As XmlNode, ByVal XPath As String) As String
        If Node Is Nothing Then Return ""
        Dim oChild As XmlNode = Node.SelectSingleNode(XPath)
        If oChild Is Nothing Then Return ""
        Return oChild.InnerText
    End Function

    Friend Shared Function AttrText(ByVal Node As XmlNode, ByVal Name As String) As String
        If Node Is Nothing OrElse Node.Attributes Is Nothing OrElse Node.Attributes(Name) Is Nothing Then Return ""
        Return Node.Attributes(Name).Value
    End Function

    ''' <summary>
    ''' Null-safe text of a column.
    ''' </summary>
    Friend Shared Function RowText(ByVal Row As DataRow, ByVal Column As String) As String
        If IsDBNull(Row(Column)) Then Return ""
        Return ToXmlValue(Row(Column))
    End Function

#End Region

End Class
