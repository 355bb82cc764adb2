''' <summary>
''' Lets the user choose the hour boundaries (0–24) that split a day into time ranges, and previews
''' the ranges as the boxes are checked. The checkArr flags are shared state: the constructor fills
''' them from the caller's list, the Load handler copies them into the checklist, ItemCheck writes
''' changes back, and SetData rebuilds the preview from them. Hours 0 and 24 stay checked
''' throughout. isLoaded holds back SetData while the checklist is filled in bulk.
''' </summary>
Public Class FormIndstillingerVisning

    Public ReadOnly Property Interval() As List(Of Short)
        Get
            Dim myList As New List(Of Short)

            ' Hour 0 is left out, but 24 is always checked and so always returned.
            For n As Short = 1 To 24
                If checkArr(n) Then
                    myList.Add(n)
                End If
            Next

            Return myList
        End Get
    End Property

    Public Sub New(ByVal interval As List(Of Short))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        checkArr(0) = True
        checkArr(24) = True
        For n As Short = 1 To 23
            checkArr(n) = False
        Next
        For Each n As Short In interval
            ' Every value must lie within 0 to 24, or the array index throws.
            checkArr(n) = True
        Next
    End Sub
    Private checkArr(24) As Boolean
    Private checkStr(24) As String
    Private isLoaded As Boolean = False

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub FormIndstillingerPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For n As Integer = 0 To 24
            If checkArr(n) Then
                CheckedListBoxTid.Items.Add(n.ToString("0#"), True)
            Else
                CheckedListBoxTid.Items.Add(n.ToString("0#"), False)
            End If
        Next
        ' isLoaded is set only after every item is added, so the preview is built once, from
        ' complete flags.
        isLoaded = True
        SetData()
    End Sub

    Private Sub SetData()
        Dim f As Integer = 0
        Dim t As Integer = 1
        Dim cnt As Integer = 0

        ' Each checked hour t closes the range that began at the last boundary f. For example,
        ' checks at 9, 18 and 24 give "00:00 - 08:59", "09:00 - 17:59" and "18:00 - 23:59".
        For t = 1 To 24
            If checkArr(t) Then
                checkStr(cnt) = f.ToString("0#") & ":00 - " & (t - 1).ToString("0#") & ":59"
                cnt += 1
                f = t
            End If
        Next
        If cnt = 0 Then
            ListViewData.Items.Clear()
            Return
        End If

        ListViewData.BeginUpdate()
        ' If there are more items in the ListView than elements in the list,
        '   remove the last item in the ListView
        Do While ListViewData.Items.Count > cnt
            ListViewData.Items.RemoveAt(ListViewData.Items.Count - 1)
        Loop

        Dim c As Integer = ListViewData.Items.Count
        cnt -= 1
        For n As Integer = 0 To cnt
            If n < c Then    ' Update the existing item instead of constructing a new one
                If ListViewData.Items(n).Text <> checkStr(n) Then ListViewData.Items(n).Text = checkStr(n)
            Else
                ListViewData.Items.Add(checkStr(n))
            End If
        Next
        ' A width of -1 sizes the column to its longest entry.
        ColumnHeaderOut.Width = -1
        ListViewData.EndUpdate()
    End Sub

    Private Sub CheckedListBoxTid_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CheckedListBoxTid.ItemCheck
        ' ItemCheck fires before the box changes, so forcing NewValue keeps 0 and 24 from being
        ' unchecked.
        Select Case e.Index
            Case 0
                e.NewValue = CheckState.Checked
            Case 24
                e.NewValue = CheckState.Checked
            Case Else
                checkArr(e.Index) = (e.NewValue = CheckState.Checked)
        End Select

        If isLoaded Then SetData()
    End Sub

    Private Sub ButtonStd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStd.Click
        isLoaded = False
        checkArr(0) = True
        checkArr(24) = True
        For n As Integer = 1 To 23
            checkArr(n) = False
        Next

        ' The preset boundaries at 9 through 18 give one range before 09:00, one for each hour up
        ' to 18:00, and one from 18:00 to 23:59.
        checkArr(9) = True
        checkArr(10) = True
        checkArr(11) = True
        checkArr(12) = True
        checkArr(13) = True
        checkArr(14) = True
        checkArr(15) = True
        checkArr(16) = True
        checkArr(17) = True
        checkArr(18) = True
        checkArr(24) = True


        ' Each SetItemChecked raises ItemCheck. With isLoaded false, that handler only rewrites
        ' the same flag and skips the preview, so SetData runs once afterwards.
        For i As Integer = 0 To 24
            CheckedListBoxTid.SetItemChecked(i, checkArr(i))
        Next
        isLoaded = True
        SetData()
    End Sub
End Class
