' Holds the definition of one chart and saves it as an XML file with a ChartItem root. The
' definition covers a SQL query, a script, an X source, a title, the 3D and all-X-values flags,
' and a list of series. LoadFromFile reads that layout and replaces the series list, and
' SaveToFile writes the same layout back, so the two must change together. A new item starts with
' one default series, which any load discards.
Imports System.Xml
Imports System.Windows.Forms.DataVisualization.Charting

Public Class clsChartItem
    Private mSQLQuery As String = ""
    Private mScript As String = ""
    Private mSourceX As String = ""
    Private mSeries As New List(Of clsChartSeries)
    Private mIs3D As Boolean = False
    Private mTitle As String = ""
    Private mVariables As New List(Of String)
    Private mXAxisAllValues As Boolean = False

    Public Property Variables() As List(Of String)
        Get
            Return mVariables
        End Get
        Set(ByVal value As List(Of String))
            mVariables = value
        End Set
    End Property

    Public Property Is3D() As Boolean
        Get
            Return mIs3D
        End Get
        Set(ByVal value As Boolean)
            mIs3D = value
        End Set
    End Property

    Public Property SQLQuery() As String
        Get
            Return mSQLQuery
        End Get
        Set(ByVal value As String)
            mSQLQuery = value
        End Set
    End Property

    Public Property Script() As String
        Get
            Return mScript
        End Get
        Set(ByVal value As String)
            mScript = value
        End Set
    End Property

    Public Property SourceX() As String
        Get
            Return mSourceX
        End Get
        Set(ByVal value As String)
            mSourceX = value
        End Set
    End Property

    Public Property Series() As List(Of clsChartSeries)
        Get
            Return mSeries
        End Get
        Set(ByVal value As List(Of clsChartSeries))
            mSeries = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return mTitle
        End Get
        Set(ByVal value As String)
            mTitle = value
        End Set
    End Property

    Public Property XAxisAllValues() As Boolean
        Get
            Return mXAxisAllValues
        End Get
        Set(ByVal value As Boolean)
            mXAxisAllValues = value
        End Set
    End Property

    ''' <summary>
    ''' Seeds the list with one series so a fresh item has something to plot before any load; with
    ''' the clsChartSeries defaults this is a column series named Series 1.
    ''' </summary>
    Public Sub New()
        mSeries.Add(New clsChartSeries())
    End Sub

    Public Sub LoadFromFile(ByVal FilePath As String, ByVal Translate As Boolean)

        Dim xmlDoc As New System.Xml.XmlDocument


        xmlDoc.Load(FilePath)

        ' Only a root element named ChartItem matches; otherwise SelectSingleNode returns Nothing,
        ' and Nothing is what the helper calls below receive.
        Dim nodeChartItem As XmlNode = xmlDoc.SelectSingleNode("ChartItem")
        If Translate Then
            mTitle = GetString(GetAttributValue(nodeChartItem, "Title", ""))
        Else
            mTitle = GetAttributValue(nodeChartItem, "Title", "")
        End If
        mSQLQuery = GetNodeValue(nodeChartItem, "SQLQuery", "")
        mScript = GetNodeValue(nodeChartItem, "Script", "")
        mSourceX = GetNodeValue(nodeChartItem, "SourceX", "")
        ' Boolean.Parse accepts only True or False text, ignoring case and surrounding whitespace,
        ' and throws FormatException on anything else, so the load stops here with title and text
        ' fields already overwritten but the series untouched.
        mIs3D = Boolean.Parse(GetAttributValue(nodeChartItem, "Is3D", ""))
        mXAxisAllValues = Boolean.Parse(GetNodeValue(nodeChartItem, "ShowAllXValues", "false"))
        Dim nodeSeries As XmlNode = nodeChartItem.SelectSingleNode("Series")
        ' The list is cleared even when the Series node was not found; SelectNodes on that Nothing
        ' then throws and leaves the item with no series at all.
        mSeries.Clear()
        Dim eChartType As DataVisualization.Charting.SeriesChartType
        For Each ItemNode As XmlNode In nodeSeries.SelectNodes("Item")
            Dim oSeries As New clsChartSeries
            If Translate Then
                oSeries.Name = GetString(GetAttributValue(ItemNode, "Name", ""))
            Else
                oSeries.Name = GetAttributValue(ItemNode, "Name", "")
            End If
            ' TryParse accepts either an enum name or its number, and SaveToFile writes the
            ' number; on failure the series keeps its Column default. eChartType is shared across
            ' items but read only after a successful parse.
            If System.Enum.TryParse(GetAttributValue(ItemNode, "ChartType", ""), eChartType) = True Then
                oSeries.ChartType = eChartType
            End If
            oSeries.SourceY = GetAttributValue(ItemNode, "SourceY", "")
            oSeries.LabelValue = Boolean.Parse(GetAttributValue(ItemNode, "LabelValue", "false"))
            mSeries.Add(oSeries)
        Next
    End Sub

    Public Sub SaveToFile(ByVal FilePath As String)

        Dim xmlDoc As New System.Xml.XmlDocument
        ' Starting from a declaration makes Save emit a utf-8 XML header before the ChartItem
        ' root.
        Dim strXmlHeader As String = "<?xml version=""1.0"" encoding=""utf-8""?>"
        xmlDoc.LoadXml(strXmlHeader & "<ChartItem/>")

        Dim nodeChartItem As XmlNode = xmlDoc.SelectSingleNode("ChartItem")
        SetAttribute(xmlDoc, nodeChartItem, "Title", mTitle)
        AppendNode(xmlDoc, nodeChartItem, "SQLQuery", mSQLQuery)
        AppendNode(xmlDoc, nodeChartItem, "Script", mScript)
        AppendNode(xmlDoc, nodeChartItem, "SourceX", mSourceX)
        SetAttribute(xmlDoc, nodeChartItem, "Is3D", ConvertBooleanToString(mIs3D, True))
        ' The node is written only when the flag is true, so most files omit it; LoadFromFile
        ' passes false as the fallback for this name.
        If mXAxisAllValues = True Then
            AppendNode(xmlDoc, nodeChartItem, "ShowAllXValues", "true")
        End If
        Dim nodeSeries As XmlNode = CType(AppendNode(xmlDoc, nodeChartItem, "Series"), XmlNode)
        For Each oSeries As clsChartSeries In mSeries
            Dim ItemNode As XmlNode = CType(AppendNode(xmlDoc, nodeSeries, "Item"), XmlNode)
            SetAttribute(xmlDoc, ItemNode, "Name", oSeries.Name)
            ' The chart type is stored as its integer value rather than its name, for example a
            ' column series is written as the numeric value of SeriesChartType.Column.
            SetAttribute(xmlDoc, ItemNode, "ChartType", CStr(CInt(oSeries.ChartType)))
            SetAttribute(xmlDoc, ItemNode, "SourceY", oSeries.SourceY)
            SetAttribute(xmlDoc, ItemNode, "LabelValue", ConvertBooleanToString(oSeries.LabelValue, True))
        Next

        xmlDoc.Save(FilePath)
    End Sub

End Class

''' <summary>
''' One plotted series with its Y source, chart type, label flag and display name; defaults are
''' Column, no value labels and the name Series 1 unless the named constructor is used.
''' </summary>
Public Class clsChartSeries
    Private mName As String = "Series 1"
    Private mSourceY As String = ""
    Private mChartType As DataVisualization.Charting.SeriesChartType = DataVisualization.Charting.SeriesChartType.Column
    Private mLabelValue As Boolean = False

    Public Property ChartType() As DataVisualization.Charting.SeriesChartType
        Get
            Return mChartType
        End Get
        Set(ByVal value As DataVisualization.Charting.SeriesChartType)
            mChartType = value
        End Set
    End Property

    Public Property SourceY() As String
        Get
            Return mSourceY
        End Get
        Set(ByVal value As String)
            mSourceY = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Public Property LabelValue() As Boolean
        Get
            Return mLabelValue
        End Get
        Set(ByVal value As Boolean)
            mLabelValue = value
        End Set
    End Property

    Public Sub New()
    End Sub
    Public Sub New(ByVal SeriesName As String)
        mName = SeriesName
    End Sub
End Class
