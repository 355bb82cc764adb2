Imports System.Globalization

''' <summary>
''' Sorts a list by the column the user clicks; a second click on the same column turns the order.
''' Cells that read as numbers sort as numbers, then dates as dates, the rest as text, the way the
''' lists show them (Danish: "12,05", "24-12-2021 13:45:00").
''' </summary>
Public Class MyListViewSorter
    Implements IComparer

    Private Shared ReadOnly mDanish As New CultureInfo("da-DK")
    Private WithEvents mListView As ListView
    Private mColumn As Integer = -1
    Private mDescending As Boolean

    Public Sub New(ByVal pListView As ListView)
        mListView = pListView
    End Sub

    ''' <summary>Forgets the sort, so a list that is filled again shows its rows as they are added.</summary>
    Public Sub ReInitSorter()
        mColumn = -1
        mDescending = False
        mListView.ListViewItemSorter = Nothing
    End Sub

    Private Sub mListView_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles mListView.ColumnClick
        mDescending = (e.Column = mColumn) AndAlso Not mDescending
        mColumn = e.Column
        mListView.ListViewItemSorter = Me
        mListView.Sort()
    End Sub

    Private Function CellText(ByVal pItem As Object) As String
        Dim lItem As ListViewItem = DirectCast(pItem, ListViewItem)
        If mColumn >= lItem.SubItems.Count Then Return ""
        Return lItem.SubItems(mColumn).Text
    End Function

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim lX As String = CellText(x), lY As String = CellText(y)
        Dim lNumX, lNumY As Decimal
        Dim lDateX, lDateY As Date
        Dim lResult As Integer
        If Decimal.TryParse(lX, NumberStyles.Number, mDanish, lNumX) AndAlso Decimal.TryParse(lY, NumberStyles.Number, mDanish, lNumY) Then
            lResult = lNumX.CompareTo(lNumY)
        ElseIf Date.TryParse(lX, mDanish, DateTimeStyles.None, lDateX) AndAlso Date.TryParse(lY, mDanish, DateTimeStyles.None, lDateY) Then
            lResult = lDateX.CompareTo(lDateY)
        Else
            lResult = String.Compare(lX, lY, True, mDanish)
        End If
        Return If(mDescending, -lResult, lResult)
    End Function
End Class
