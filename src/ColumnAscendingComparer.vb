''' <summary>
''' Orders ListView items A to Z by the text of the subitem at the column index fixed in the
''' constructor, using String.Compare's culture-sensitive result.
''' </summary>
Class ColumnAscendingComparer
    Implements IComparer

    Private column As Integer

    Public Sub New(ByVal column As Integer)
        Me.column = column
    End Sub

    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim itemX As ListViewItem
        Dim itemY As ListViewItem
        Dim textX As String
        Dim textY As String

        itemX = CType(x, ListViewItem)
        itemY = CType(y, ListViewItem)

        ' Every item must have a subitem at this index, or the indexer throws during the sort.
        textX = itemX.SubItems.Item(column).Text
        textY = itemY.SubItems.Item(column).Text

        Return (String.Compare(textX, textY))

    End Function

End Class
