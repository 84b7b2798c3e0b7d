''' <summary>
''' Contains code used to help with form controls.
''' </summary>
''' <remarks></remarks>
Module modControls
    Private msModuleName As String = "modControls"

    ''' <summary>
    ''' Chooses the order first: ForceAscending wins over ForceDescending, and with neither set the
    ''' current order flips, so None or Descending becomes Ascending and Ascending becomes
    ''' Descending. It then installs a comparer for SortColumn and sorts. Any exception, such as a
    ''' column index past an item's subitems, is only printed to debug output.
    ''' </summary>
    Public Sub SortMyListViewByColumn(MyListView As System.Windows.Forms.ListView, ByVal SortColumn As Integer, Optional ByVal ForceAscending As Boolean = False, Optional ByVal ForceDescending As Boolean = False)
        Try
            '------------------------------------------------
            ' Determine the new sort order.
            '------------------------------------------------
            If ForceAscending Then
                MyListView.Sorting = System.Windows.Forms.SortOrder.Ascending
            Else
                If ForceDescending Then
                    MyListView.Sorting = System.Windows.Forms.SortOrder.Descending
                Else
                    If MyListView.Sorting = System.Windows.Forms.SortOrder.Ascending Then
                        MyListView.Sorting = System.Windows.Forms.SortOrder.Descending
                    Else
                        MyListView.Sorting = System.Windows.Forms.SortOrder.Ascending
                    End If
                End If
            End If

            '------------------------------------------------
            ' Sort the list view.
            '------------------------------------------------
            MyListView.ListViewItemSorter = New ListViewItemComparer(SortColumn, MyListView.Sorting)

            '------------------------------------------------
            ' Sort the list.
            '------------------------------------------------
            MyListView.Sort()
        Catch ex As Exception
            Debug.Print(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 for Nothing. Otherwise the text is stripped of commas and spaces, so "1, 234"
    ''' gives 1234. Non-numeric text, including the empty text of DBNull, gives ValueIfNull
    ''' converted to Double when it is non-empty, else 0. A ValueIfNull that cannot convert is
    ''' logged and 0 is returned.
    ''' </summary>
    Public Function MakeZeroIfNull(ByVal oValue As Object, Optional ByVal ValueIfNull As Object = "") As Double
        Dim dReturnValue As Double = 0

        Try
            If oValue Is Nothing Then
                Exit Function
            End If

            ' Reassigns oValue as the stripped string, so IsNumeric and CDbl below see only that
            ' text.
            oValue = oValue.ToString.Replace(",", "").Replace(" ", "")

            If IsNumeric(oValue) Then
                dReturnValue = CDbl(oValue)
            Else
                ' With the default empty ValueIfNull, non-numeric input falls through and keeps
                ' the initial 0.
                If CStr(ValueIfNull) <> "" Then
                    dReturnValue = ValueIfNull
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl)
        End Try

        Return dReturnValue
    End Function

    ''' <summary>
    ''' Orders ListViewItems by the text of one subitem using String.Compare. Numbers therefore sort
    ''' as text: "10" comes before "9".
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Zero-based index into each item's SubItems; index 0 is the item's own text.
        ''' </summary>
        Private col As Integer
        ''' <summary>
        ''' Only Descending reverses the result; Ascending and None both sort ascending.
        ''' </summary>
        Private order As SortOrder

        Public Sub New()
            col = 0
            order = Windows.Forms.SortOrder.Ascending
        End Sub

        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            col = column
            Me.order = order
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim Result As Integer = -1

            ' Both arguments must be ListViewItems with at least col + 1 subitems; otherwise the
            ' cast or the index throws out of Compare.
            Result = String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text())

            If order = Windows.Forms.SortOrder.Descending Then
                ' Negating the comparison reverses the order without a second comparer.
                Result = Result * -1
            End If
            Return Result
        End Function
    End Class
End Module
