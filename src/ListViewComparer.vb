''' <summary>
''' Orders ListViewItems by the text of one sub-item column, as an IComparer. The column and
''' direction are fixed when it is constructed. Compare reads each item's cell and treats a missing
''' cell as empty text. It then compares the two values as numbers if both parse, else as dates if
''' both parse, else as strings.
''' </summary>
Public Class ListViewComparer
    Implements IComparer

    ' Store the column number and 
    ' sort order.
    Private m_ColumnNumber As Integer
    Private m_SortOrder As SortOrder

    ' Initialize.
    Public Sub New(column_number As Integer,
        sort_order As SortOrder)

        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' Compare the items.
    Public Function Compare(x As Object, y As Object) _
        As Integer Implements System.Collections.IComparer.Compare

        Dim item_x As ListViewItem = DirectCast(x, _
            ListViewItem)
        Dim item_y As ListViewItem = DirectCast(y, _
            ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        ' A column past the item's sub-items gives empty text, which is neither numeric nor a
        ' date, so that pair is compared as strings.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber). _
                Text
        End If

        ' Compare them.
        If m_SortOrder = SortOrder.Ascending Then
            ' Both values must be numeric; "10" against "9" compares 10 to 9 and returns positive,
            ' whereas as text "10" would sort first.
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                Return CDbl(string_x).CompareTo( _
                    CDbl(string_y))
            ElseIf IsDate(string_x) And IsDate(string_y) Then
                Return DateTime.Parse(string_x).CompareTo( _
                    DateTime.Parse(string_y))
            Else
                Return String.Compare(string_x, string_y)
            End If
        Else
            ' Descending swaps the operands in each branch rather than negating the ascending
            ' result.
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                Return CDbl(string_y).CompareTo( _
                    CDbl(string_x))
            ElseIf IsDate(string_x) And IsDate(string_y) Then
                Return DateTime.Parse(string_y).CompareTo( _
                    DateTime.Parse(string_x))
            Else
                Return String.Compare(string_y, string_x)
            End If
        End If
    End Function
End Class
