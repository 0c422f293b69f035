''' <summary>Video format of a profile or episode (table VideoFormat; Widescreen = LetterBox, Anamorphic = F16X9).</summary>
Public Class clsCCVVideoFormat
    ''' <summary>
    ''' These defaults (empty strings, all flags False) are also what Load returns when the ID has
    ''' no row.
    ''' </summary>
    Public Property VideoStandard As String = ""
    Public Property AspectRatio As String = ""
    Public Property Color As String = ""
    Public Property PanAndScan As Boolean = False
    Public Property FullFrame As Boolean = False
    Public Property Widescreen As Boolean = False
    Public Property Anamorphic As Boolean = False
    Public Property Is2D As Boolean = False
    Public Property Is3DAnaglyph As Boolean = False
    Public Property Is3DBluRay As Boolean = False

    Friend Shared Function Load(ByVal ID As String) As clsCCVVideoFormat
        Dim oFormat As New clsCCVVideoFormat
        Dim dt As DataTable = ModelQuery("SELECT * FROM VideoFormat WHERE ProfileID = ?", ID)
        ' Only the first row is read, so extra rows for the same ID are ignored; the columns
        ' Dim2D, Dim3DAnaglyph and Dim3DBluRay feed Is2D, Is3DAnaglyph and Is3DBluRay.
        If dt.Rows.Count > 0 Then
            Dim row As DataRow = dt.Rows(0)
            oFormat.AspectRatio = ModelStr(row, "AspectRatio")
            oFormat.Widescreen = ModelBool(row, "LetterBox")
            oFormat.PanAndScan = ModelBool(row, "PanAndScan")
            oFormat.FullFrame = ModelBool(row, "FullFrame")
            oFormat.Anamorphic = ModelBool(row, "F16X9")
            oFormat.VideoStandard = ModelStr(row, "VideoStandard")
            oFormat.Color = ModelStr(row, "Color")
            oFormat.Is2D = ModelBool(row, "Dim2D")
            oFormat.Is3DAnaglyph = ModelBool(row, "Dim3DAnaglyph")
            oFormat.Is3DBluRay = ModelBool(row, "Dim3DBluRay")
        End If
        Return oFormat
    End Function

    Friend Sub Save(ByVal DB As clsCCVDB, ByVal ID As String)
        ' Replaces the ID's row; the values must follow the column list, so Widescreen goes in the
        ' LetterBox slot and Anamorphic in F16X9, the same mapping Load reads back, or a save and
        ' reload would swap those flags.
        DB.ExecuteSQL("DELETE FROM VideoFormat WHERE ProfileID = ?", ID)
        DB.ExecuteSQL("INSERT INTO VideoFormat (ProfileID, AspectRatio, LetterBox, PanAndScan, FullFrame, F16X9, VideoStandard, Color, Dim2D, Dim3DAnaglyph, Dim3DBluRay) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)",
                      ID, AspectRatio, Widescreen, PanAndScan, FullFrame, Anamorphic, VideoStandard, Color, Is2D, Is3DAnaglyph, Is3DBluRay)
    End Sub
End Class
