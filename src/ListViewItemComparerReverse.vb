' Same comparison as ListViewItemComparer but with the arguments swapped, giving descending order
' by the chosen column.
Imports System
Imports System.Collections
Imports System.Windows.Forms
Class ListViewItemComparerReverse
    Implements IComparer
    Private col As Integer
    Public Sub New()
        col = 0
    End Sub
    Public Sub New(column As Integer)
        col = column
    End Sub
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        ' Passing y before x reverses the sign of every result.
        Return [String].Compare(DirectCast(y, ListViewItem).SubItems(col).Text, DirectCast(x, ListViewItem).SubItems(col).Text)
    End Function
End Class
