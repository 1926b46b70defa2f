Class ColumnDescendingComparer
    Implements IComparer

    Private column As Integer


    'Constructor
    Public Sub New()
        Me.column = 0
    End Sub

    'Constructor
    Public Sub New(ByVal column As Integer)
        Me.column = column
    End Sub

    Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare

        Dim textX As String
        Dim textY As String

        ' Operands are swapped, so x goes into textY and the same comparison yields Z to A order.
        textY = CType(x, ListViewItem).SubItems.Item(column).Text
        textX = CType(y, ListViewItem).SubItems.Item(column).Text

        Return (String.Compare(textX, textY))

    End Function

End Class
