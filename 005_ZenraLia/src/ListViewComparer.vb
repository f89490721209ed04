' Orders ListView rows by the text of one column, with the column index and direction fixed when
' the comparer is built. Compare reads each row's sub-item at that index, treating a missing
' column as an empty string. Both values are then compared as decimals if both are numeric,
' otherwise as dates if both are dates, otherwise as plain strings.
Imports System.Collections
Imports System.Windows.Forms
Public Class ListViewComparer
    Implements IComparer

    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number

        m_SortOrder = sort_order
    End Sub

    ' Compare the items in the appropriate column
    ' for objects x and y.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim item_x As ListViewItem = CType(x, ListViewItem)
        Dim item_y As ListViewItem = CType(y, ListViewItem)
        ' Get the sub-item values.
        Dim string_x As String
        ' Sub-item 0 is the item's own Text, so column 0 compares the main text. A row with fewer
        ' sub-items than the index counts as "".
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If
        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        ' Compare them.
        If IsNumeric(string_x) And IsNumeric(string_y) Then
            ' Descending order swaps the operands instead of negating the result.
            If m_SortOrder = SortOrder.Ascending Then
                Return Decimal.Compare(CDec(string_x), CDec(string_y))
            Else
                Return Decimal.Compare(CDec(string_y), CDec(string_x))
            End If
        ElseIf IsDate(string_x) And IsDate(string_y) Then
            If m_SortOrder = SortOrder.Ascending Then
                Return DateTime.Compare(CDate(string_x), CDate(string_y))
            Else
                Return DateTime.Compare(CDate(string_y), CDate(string_x))
            End If
        Else
            If m_SortOrder = SortOrder.Ascending Then
                Return String.Compare(string_x, string_y)
            Else
                Return String.Compare(string_y, string_x)
            End If
        End If
    End Function
End Class
