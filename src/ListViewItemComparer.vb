''-----------------------------------------------------------
'' リストビューの並び替え（lstvColorBorder.ListViewItemSorter）
''-----------------------------------------------------------

''' <summary>
''' Sorts ListView rows on one column. A column whose mode is Double is compared by the number
''' that Val reads from its text; Descending reverses the order.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    '列の比較方法
    Public Enum ComparerMode
        [Double]
    End Enum

    Public Property Column As Integer
    Public Property Order As SortOrder
    Public Property ColumnModes As ComparerMode()

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim intResult As Integer
        Select Case ColumnModes(Column)
            Case ComparerMode.Double
                intResult = Val(CType(x, ListViewItem).SubItems(Column).Text).CompareTo(Val(CType(y, ListViewItem).SubItems(Column).Text))
        End Select
        If Order = SortOrder.Descending Then
            intResult = -intResult
        End If
        Return intResult
    End Function

End Class
