' RENDERER STAND-IN for System.Windows.Forms.DataVisualization.Charting (same namespace).
' Mono's copy of that assembly throws NotImplementedException in the chart calls the program makes,
' so this stand-in holds the members frmStatistics uses: chart areas, legends, titles and series bound
' to a DataTable through XValueMember/YValueMembers. It draws them plainly (columns, lines, points or a
' pie, with axis labels, value labels, title and legend) on screen and in SaveImage. 3D is not drawn.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>The chart types, with the values of the real library (charts are saved by number).</summary>
    Public Enum SeriesChartType
        Point = 0
        FastPoint = 1
        Bubble = 2
        Line = 3
        Spline = 4
        StepLine = 5
        FastLine = 6
        Bar = 7
        StackedBar = 8
        StackedBar100 = 9
        Column = 10
        StackedColumn = 11
        StackedColumn100 = 12
        Area = 13
        SplineArea = 14
        StackedArea = 15
        StackedArea100 = 16
        Pie = 17
        Doughnut = 18
        Stock = 19
        Candlestick = 20
        Range = 21
        SplineRange = 22
        RangeBar = 23
        RangeColumn = 24
        Radar = 25
        Polar = 26
        ErrorBar = 27
        BoxPlot = 28
        Renko = 29
        ThreeLineBreak = 30
        Kagi = 31
        PointAndFigure = 32
        Funnel = 33
        Pyramid = 34
    End Enum

    <Flags>
    Public Enum LabelAutoFitStyles
        None = 0
        IncreaseFont = 1
        DecreaseFont = 2
        StaggeredLabels = 4
        LabelsAngleStep30 = 8
        LabelsAngleStep45 = 16
        LabelsAngleStep90 = 32
        WordWrap = 64
    End Enum

    Public Class Axis
        ''' <summary>
        ''' Kept but never read when drawing; where the real chart rotates, staggers or resizes axis
        ''' labels by these styles, this stub only skips labels that would overlap.
        ''' </summary>
        Public Property LabelAutoFitStyle As LabelAutoFitStyles
        ''' <summary>1 labels every X value; 0 lets the chart space the labels.</summary>
        Public Property Interval As Double
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public Property AxisX As New Axis
        Public Property Area3DStyle As New ChartArea3DStyle

        Public Sub New()
        End Sub

        Public Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub
    End Class

    Public Class Legend
        Public Property Name As String = ""
    End Class

    Public Class Title
        Public Property Text As String = ""
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property IsValueShownAsLabel As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub

        ''' <summary>The (X label, Y value) points bound from the data source; empty without both members.</summary>
        Friend Function GetPoints(ByVal oSource As Object) As List(Of KeyValuePair(Of String, Double))
            Dim lstPoints As New List(Of KeyValuePair(Of String, Double))
            Dim oTable As DataTable = TryCast(oSource, DataTable)
            If oTable Is Nothing OrElse XValueMember = "" OrElse YValueMembers = "" Then Return lstPoints
            ' Only the first comma-separated Y member is read, while the real library binds each
            ' listed member to the point's Y values, which multi-value types such as Stock use.
            Dim strY As String = YValueMembers.Split(","c)(0).Trim()
            For Each oRow As DataRow In oTable.Rows
                Dim dblY As Double = 0
                If Not IsDBNull(oRow(strY)) Then Double.TryParse(oRow(strY).ToString, dblY)
                lstPoints.Add(New KeyValuePair(Of String, Double)(oRow(XValueMember).ToString, dblY))
            Next
            Return lstPoints
        End Function
    End Class

    ''' <summary>A collection that redraws its chart when it changes.</summary>
    Public Class ChartElementCollection(Of T)
        Inherits Collection(Of T)
        Protected mChart As Chart

        Friend Sub New(ByVal oChart As Chart)
            mChart = oChart
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            mChart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mChart.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartElementCollection(Of ChartArea)

        Friend Sub New(ByVal oChart As Chart)
            MyBase.New(oChart)
        End Sub

        Public Overloads Function Add(ByVal Name As String) As ChartArea
            Dim oArea As New ChartArea(Name)
            Add(oArea)
            Return oArea
        End Function
    End Class

    Public Class LegendCollection
        Inherits ChartElementCollection(Of Legend)

        Friend Sub New(ByVal oChart As Chart)
            MyBase.New(oChart)
        End Sub
    End Class

    Public Class TitleCollection
        Inherits ChartElementCollection(Of Title)

        Friend Sub New(ByVal oChart As Chart)
            MyBase.New(oChart)
        End Sub

        Public Overloads Function Add(ByVal Text As String) As Title
            Dim oTitle As New Title With {.Text = Text}
            Add(oTitle)
            Return oTitle
        End Function
    End Class

    Public Class SeriesCollection
        Inherits ChartElementCollection(Of Series)

        Friend Sub New(ByVal oChart As Chart)
            MyBase.New(oChart)
        End Sub

        Public Overloads Function Add(ByVal Name As String) As Series
            Dim oSeries As New Series(Name)
            If mChart.ChartAreas.Count > 0 Then oSeries.ChartArea = mChart.ChartAreas(0).Name
            Add(oSeries)
            Return oSeries
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private mDataSource As Object
        Private Shared mPalette() As Color = {Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick, _
                                              Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.HotPink}

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Legends As LegendCollection
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Titles As TitleCollection
        Public Property SuppressExceptions As Boolean

        Public Sub New()
            ChartAreas = New ChartAreaCollection(Me)
            Legends = New LegendCollection(Me)
            Series = New SeriesCollection(Me)
            Titles = New TitleCollection(Me)
            BackColor = Color.White
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(ByVal value As Object)
                mDataSource = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>Writes the chart as drawn on screen, in this control's size.</summary>
        Public Sub SaveImage(ByVal imageFileName As String, ByVal format As ImageFormat)
            Using bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g As Graphics = Graphics.FromImage(bmp)
                    DrawChart(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
                End Using
                bmp.Save(imageFileName, format)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Try
                DrawChart(e.Graphics, ClientRectangle)
            Catch ex As Exception When SuppressExceptions
                e.Graphics.DrawString(ex.Message, Font, Brushes.Red, 4, 4)
            End Try
        End Sub

        Private Sub DrawChart(ByVal g As Graphics, ByVal rect As Rectangle)
            g.Clear(BackColor)
            Dim intTop As Integer = rect.Top + 4

            'Titles
            For Each oTitle As Title In Titles
                Using fntTitle As New Font(Font.FontFamily, Font.Size + 2, FontStyle.Bold)
                    Dim szTitle As SizeF = g.MeasureString(oTitle.Text, fntTitle)
                    g.DrawString(oTitle.Text, fntTitle, Brushes.Black, rect.Left + (rect.Width - szTitle.Width) / 2, intTop)
                    intTop += CInt(szTitle.Height) + 2
                End Using
            Next

            'Points of every series
            Dim lstSeries As New List(Of Series)(Series)
            Dim lstPoints As New List(Of List(Of KeyValuePair(Of String, Double)))
            For Each oSeries As Series In lstSeries
                lstPoints.Add(oSeries.GetPoints(mDataSource))
            Next

            'Legend on the right
            Dim intLegendWidth As Integer = 0
            ' A legend is drawn whenever there are series, even with an empty Legends collection
            ' and whatever each series' Legend names; the real chart shows a legend only for a
            ' Legend object in Legends.
            If lstSeries.Count > 0 Then
                For Each oSeries As Series In lstSeries
                    intLegendWidth = Math.Max(intLegendWidth, CInt(g.MeasureString(oSeries.Name, Font).Width) + 24)
                Next
                intLegendWidth = Math.Min(intLegendWidth, rect.Width \ 3)
                Dim intY As Integer = intTop + 4
                For i As Integer = 0 To lstSeries.Count - 1
                    Using oBrush As New SolidBrush(mPalette(i Mod mPalette.Length))
                        g.FillRectangle(oBrush, rect.Right - intLegendWidth, intY + 2, 10, 10)
                    End Using
                    g.DrawString(lstSeries(i).Name, Font, Brushes.Black, _
                                 New RectangleF(rect.Right - intLegendWidth + 14, intY, intLegendWidth - 14, Font.Height))
                    intY += Font.Height + 4
                Next
            End If

            Dim rectPlot As New Rectangle(rect.Left + 8, intTop + 4, rect.Width - intLegendWidth - 20, rect.Bottom - intTop - 12)
            ' All series share one plot and Series.ChartArea is not read, so extra chart areas
            ' draw nothing of their own, unlike the real chart, which lays out each area and puts
            ' each series in the area it names.
            If ChartAreas.Count = 0 OrElse rectPlot.Width < 20 OrElse rectPlot.Height < 20 Then Exit Sub

            'A pie shows the first series that has points
            For i As Integer = 0 To lstSeries.Count - 1
                ' Only the first pie or doughnut series with points is drawn, as a full pie (a
                ' doughnut gets no hole), and every other series is then left out.
                If (lstSeries(i).ChartType = SeriesChartType.Pie Or lstSeries(i).ChartType = SeriesChartType.Doughnut) _
                   AndAlso lstPoints(i).Count > 0 Then
                    DrawPie(g, rectPlot, lstSeries(i), lstPoints(i))
                    Exit Sub
                End If
            Next

            DrawAxesAndSeries(g, rectPlot, lstSeries, lstPoints)
        End Sub

        Private Sub DrawPie(ByVal g As Graphics, ByVal rectPlot As Rectangle, ByVal oSeries As Series, _
                            ByVal lstPoints As List(Of KeyValuePair(Of String, Double)))
            Dim dblSum As Double = 0
            For Each kvp In lstPoints
                dblSum += Math.Abs(kvp.Value)
            Next
            If dblSum = 0 Then Exit Sub
            Dim intSize As Integer = Math.Min(rectPlot.Width, rectPlot.Height) - 20
            Dim rectPie As New Rectangle(rectPlot.Left + (rectPlot.Width - intSize) \ 2, rectPlot.Top + (rectPlot.Height - intSize) \ 2, intSize, intSize)
            Dim sngAngle As Single = -90
            For i As Integer = 0 To lstPoints.Count - 1
                Dim sngSweep As Single = CSng(360 * Math.Abs(lstPoints(i).Value) / dblSum)
                Using oBrush As New SolidBrush(mPalette(i Mod mPalette.Length))
                    g.FillPie(oBrush, rectPie, sngAngle, sngSweep)
                End Using
                g.DrawPie(Pens.White, rectPie, sngAngle, sngSweep)
                Dim dblMid As Double = (sngAngle + sngSweep / 2) * Math.PI / 180
                Dim strLabel As String = lstPoints(i).Key
                If oSeries.IsValueShownAsLabel Then strLabel &= " (" & lstPoints(i).Value & ")"
                Dim sz As SizeF = g.MeasureString(strLabel, Font)
                g.DrawString(strLabel, Font, Brushes.Black, _
                             CSng(rectPie.Left + rectPie.Width / 2 + Math.Cos(dblMid) * intSize / 3 - sz.Width / 2), _
                             CSng(rectPie.Top + rectPie.Height / 2 + Math.Sin(dblMid) * intSize / 3 - sz.Height / 2))
                sngAngle += sngSweep
            Next
        End Sub

        Private Sub DrawAxesAndSeries(ByVal g As Graphics, ByVal rectPlot As Rectangle, ByVal lstSeries As List(Of Series), _
                                      ByVal lstPoints As List(Of List(Of KeyValuePair(Of String, Double))))
            'X labels come from the longest series; Y runs from min(0, lowest) to the highest value
            Dim lstLabels As New List(Of String)
            Dim dblMax As Double = 0
            Dim dblMin As Double = 0
            For Each lst In lstPoints
                If lst.Count > lstLabels.Count Then lstLabels = lst.ConvertAll(Function(kvp) kvp.Key)
                For Each kvp In lst
                    dblMax = Math.Max(dblMax, kvp.Value)
                    dblMin = Math.Min(dblMin, kvp.Value)
                Next
            Next
            If dblMax = dblMin Then dblMax = dblMin + 1

            Dim intLabelHeight As Integer = Font.Height + 4
            Dim intAxisLeft As Integer = rectPlot.Left + CInt(g.MeasureString(dblMax.ToString("0.##"), Font).Width) + 6
            Dim intAxisBottom As Integer = rectPlot.Bottom - intLabelHeight
            Dim intPlotWidth As Integer = rectPlot.Right - intAxisLeft
            Dim intPlotHeight As Integer = intAxisBottom - rectPlot.Top
            If intPlotWidth < 10 OrElse intPlotHeight < 10 Then Exit Sub

            g.DrawLine(Pens.Black, intAxisLeft, rectPlot.Top, intAxisLeft, intAxisBottom)
            g.DrawLine(Pens.Black, intAxisLeft, intAxisBottom, rectPlot.Right, intAxisBottom)
            For i As Integer = 0 To 4
                ' Ticks fall at exact quarters of the range (values from 0 to 7 give 0, 1.75, 3.5,
                ' 5.25 and 7), while the real axis picks rounded intervals.
                Dim dblTick As Double = dblMin + (dblMax - dblMin) * i / 4
                Dim intY As Integer = intAxisBottom - CInt(intPlotHeight * i / 4)
                g.DrawLine(Pens.LightGray, intAxisLeft + 1, intY, rectPlot.Right, intY)
                Dim strTick As String = dblTick.ToString("0.##")
                g.DrawString(strTick, Font, Brushes.Black, intAxisLeft - g.MeasureString(strTick, Font).Width - 2, intY - Font.Height \ 2)
            Next
            If lstLabels.Count = 0 Then Exit Sub

            Dim sngSlot As Single = CSng(intPlotWidth / lstLabels.Count)
            'Interval 1 labels every value, otherwise labels are skipped so that they do not overlap
            Dim intStep As Integer = 1
            ' Only an Interval of exactly 1 is honoured; any other value, 2 included, falls back
            ' to skipping labels by width, whereas the real axis spaces its labels Interval apart.
            If ChartAreas(0).AxisX.Interval <> 1 Then
                Dim sngWidest As Single = 1
                For Each strLabel As String In lstLabels
                    sngWidest = Math.Max(sngWidest, g.MeasureString(strLabel, Font).Width)
                Next
                intStep = Math.Max(1, CInt(Math.Ceiling(sngWidest / sngSlot)))
            End If
            For i As Integer = 0 To lstLabels.Count - 1 Step intStep
                g.DrawString(lstLabels(i), Font, Brushes.Black, _
                             New RectangleF(intAxisLeft + i * sngSlot, intAxisBottom + 2, sngSlot * intStep, intLabelHeight), _
                             New StringFormat With {.Alignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter})
            Next

            Dim intColumnSeries As Integer = 0
            For Each oSeries As Series In lstSeries
                If IsColumnType(oSeries.ChartType) Then intColumnSeries += 1
            Next
            Dim intColumnIndex As Integer = 0
            Dim intZeroY As Integer = intAxisBottom - CInt(intPlotHeight * (0 - dblMin) / (dblMax - dblMin))

            For s As Integer = 0 To lstSeries.Count - 1
                Dim oSeries As Series = lstSeries(s)
                Dim lst = lstPoints(s)
                Dim oColor As Color = mPalette(s Mod mPalette.Length)
                Dim arrPoints(lst.Count - 1) As PointF
                For i As Integer = 0 To lst.Count - 1
                    arrPoints(i) = New PointF(intAxisLeft + (i + 0.5F) * sngSlot, _
                                              CSng(intAxisBottom - intPlotHeight * (lst(i).Value - dblMin) / (dblMax - dblMin)))
                Next
                Using oBrush As New SolidBrush(oColor), oPen As New Pen(oColor, 2)
                    If IsColumnType(oSeries.ChartType) Then
                        Dim sngBar As Single = sngSlot * 0.8F / intColumnSeries
                        For i As Integer = 0 To lst.Count - 1
                            Dim sngX As Single = intAxisLeft + i * sngSlot + sngSlot * 0.1F + intColumnIndex * sngBar
                            g.FillRectangle(oBrush, sngX, Math.Min(arrPoints(i).Y, intZeroY), Math.Max(sngBar - 1, 1), Math.Abs(intZeroY - arrPoints(i).Y))
                            arrPoints(i).X = sngX + sngBar / 2
                        Next
                        intColumnIndex += 1
                    ElseIf IsPointType(oSeries.ChartType) Then
                        For Each pt As PointF In arrPoints
                            g.FillEllipse(oBrush, pt.X - 4, pt.Y - 4, 8, 8)
                        Next
                    ElseIf arrPoints.Length > 1 Then
                        g.DrawLines(oPen, arrPoints)
                    ElseIf arrPoints.Length = 1 Then
                        g.FillEllipse(oBrush, arrPoints(0).X - 3, arrPoints(0).Y - 3, 6, 6)
                    End If
                End Using
                If oSeries.IsValueShownAsLabel Then
                    For i As Integer = 0 To lst.Count - 1
                        Dim strValue As String = lst(i).Value.ToString("0.##")
                        g.DrawString(strValue, Font, Brushes.Black, arrPoints(i).X - g.MeasureString(strValue, Font).Width / 2, arrPoints(i).Y - Font.Height - 2)
                    Next
                End If
            Next
        End Sub

        Private Shared Function IsPointType(ByVal eType As SeriesChartType) As Boolean
            Return eType = SeriesChartType.Point Or eType = SeriesChartType.FastPoint Or eType = SeriesChartType.Bubble
        End Function

        ''' <summary>
        ''' Bar and the stacked, range and stock types all come out as vertical columns side by
        ''' side, and the area types as plain lines, where the real chart draws bars horizontally,
        ''' stacks the stacked types and fills areas.
        ''' </summary>
        Private Shared Function IsColumnType(ByVal eType As SeriesChartType) As Boolean
            Select Case eType
                Case SeriesChartType.Line, SeriesChartType.Spline, SeriesChartType.StepLine, SeriesChartType.FastLine, _
                     SeriesChartType.Area, SeriesChartType.SplineArea, SeriesChartType.StackedArea, SeriesChartType.StackedArea100, _
                     SeriesChartType.Radar, SeriesChartType.Polar, SeriesChartType.Kagi, SeriesChartType.ThreeLineBreak
                    Return False
                Case Else
                    Return Not IsPointType(eType)
            End Select
        End Function
    End Class

End Namespace
