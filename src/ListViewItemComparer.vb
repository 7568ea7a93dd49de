''' <summary>
''' Orders ListView rows by the text of one sub-item: column 3 puts the search's "Match" rows
''' before the others ("zzz"), column 0 orders by file name.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Private col As Integer = 0

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
    End Function
End Class
