Imports System.Runtime.InteropServices

''' <summary>
''' Data a chart script hands to the statistics window: a table with the column "Label" (the X
''' values) and one number column per variable, plus the texts for %1, %2 ... in titles.
''' A script writes CCVDB.ChartTable.AddValue "Count", "DVD", 1 and CCVDB.ChartTable.AddVariable "2024".
''' </summary>
<ComVisible(True)>
Public Class clsCCVChartTable
    Public Const LabelColumn As String = "Label"

    Private mTable As DataTable
    Private mVariables As New List(Of String)

    Public Sub New()
        Clear()
    End Sub

    ''' <summary>Removes all rows, value columns and variables.</summary>
    Public Sub Clear()
        mTable = New DataTable("ChartTable")
        mTable.Columns.Add(LabelColumn, GetType(String))
        mTable.PrimaryKey = New DataColumn() {mTable.Columns(LabelColumn)}
        mVariables = New List(Of String)
    End Sub

    ''' <summary>
    ''' Adds Value to the cell of column Variable in the row Label; new rows and columns start at 0.
    ''' Rows keep the order in which their labels first appear.
    ''' </summary>
    Public Sub AddValue(ByVal Variable As String, ByVal Label As Object, ByVal Value As Object)
        If Not mTable.Columns.Contains(Variable) Then
            Dim oColumn As DataColumn = mTable.Columns.Add(Variable, GetType(Double))
            oColumn.DefaultValue = 0.0
            For Each oExisting As DataRow In mTable.Rows
                oExisting(Variable) = 0.0
            Next
        End If
        Dim strLabel As String = If(Label Is Nothing OrElse IsDBNull(Label), "", CStr(Label))
        Dim oRow As DataRow = mTable.Rows.Find(strLabel)
        If oRow Is Nothing Then
            oRow = mTable.NewRow
            oRow(LabelColumn) = strLabel
            mTable.Rows.Add(oRow)
        End If
        oRow(Variable) = CDbl(oRow(Variable)) + CDbl(Value)
    End Sub

    ''' <summary>Adds the text that replaces the next %n in the chart title and series names.</summary>
    Public Sub AddVariable(ByVal Value As Object)
        mVariables.Add(CStr(Value))
    End Sub

    Public Function GetDataTable() As DataTable
        Return mTable
    End Function

    Public Function GetVariables() As List(Of String)
        Return mVariables
    End Function
End Class
