''' <summary>
''' Orders ListView rows by the text of the sub-item at SortColumn, using String.Compare. It negates
''' the result when SortDirection is Descending. OnColumnClick sets the column and direction, then
''' sorts.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Public SortColumn As Integer
    Public SortDirection As SortOrder

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Picking a column resets the direction to None, which Compare treats as ascending.
    ''' OnColumnClick sets the real direction right after calling this.
    ''' </summary>
    Public Sub SetSortColumn(column As Integer)
        SortColumn = column
        SortDirection = SortOrder.None
    End Sub

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim returnVal As Integer

        Dim listviewX As ListViewItem = CType(x, ListViewItem)
        Dim listviewY As ListViewItem = CType(y, ListViewItem)

        If listviewX Is Nothing And listviewY Is Nothing Then
            returnVal = 0
        ElseIf listviewX Is Nothing Then
            returnVal = -1
        ElseIf listviewY Is Nothing Then
            returnVal = 1
        End If

        returnVal = String.Compare(listviewX.SubItems(SortColumn).Text, listviewY.SubItems(SortColumn).Text)

        If SortDirection = SortOrder.Descending Then
            returnVal *= -1
        End If

        Return returnVal

    End Function

End Class
