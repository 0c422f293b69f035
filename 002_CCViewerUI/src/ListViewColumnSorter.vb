''' <summary>
''' Sorts ListView items by the text of one column (SortColumn), compared case-insensitively in
''' upper-case ordinal order, the same order the lists are filled in (numbers are pre-padded by the
''' callers). Order None keeps the items as they are; Descending reverses the result.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Private mSortColumn As Integer = 0
    Private mOrder As SortOrder = SortOrder.None

    Public Property SortColumn() As Integer
        Get
            Return mSortColumn
        End Get
        Set(ByVal value As Integer)
            mSortColumn = value
        End Set
    End Property

    Public Property Order() As SortOrder
        Get
            Return mOrder
        End Get
        Set(ByVal value As SortOrder)
            mOrder = value
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If mOrder = SortOrder.None Then Return 0
        Dim intResult As Integer = String.CompareOrdinal(ColumnText(x).ToUpper, ColumnText(y).ToUpper)
        If mOrder = SortOrder.Descending Then intResult = -intResult
        Return intResult
    End Function

    ''' <summary>Items with fewer subitems than SortColumn sort as empty text.</summary>
    Private Function ColumnText(ByVal oItem As ListViewItem) As String
        If mSortColumn >= oItem.SubItems.Count Then Return ""
        Return oItem.SubItems(mSortColumn).Text
    End Function
End Class
