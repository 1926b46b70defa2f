' Orders ListView items by the text of one subitem column, for use as a ListView's
' ListViewItemSorter; the parameterless constructor uses column 0.
Imports System
Imports System.Collections
Imports System.Windows.Forms

''' <summary>
''' This class is an implementation of the 'IComparer' interface.
''' </summary>
Class ListViewItemComparer
    Implements IComparer
    Private col As Integer
    Public Sub New()
        col = 0
    End Sub
    Public Sub New(column As Integer)
        col = column
    End Sub
    ''' <summary>
    ''' Text comparison only, so "10" sorts before "9".
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
    End Function

End Class
