' Edits two kinds of stop records: ones keyed by weekday and ones keyed by date, each shown in its
' own grid. LoadData reads every row through SolBase, keeps the active ones in an ID-ordered set,
' and splits them by type into two lists behind binding sources. Saving copies grid contents back
' into those lists and writes each record. It then takes saved records out of the set and deletes
' the IDs still left in it. Deletion therefore depends on the set holding what the last LoadData
' read, and each save ends with a fresh load.
Namespace UserControls
Public Class UserControlAutoUdchkStop
    Implements MainUserinterface

    ''' <summary>
    ''' The sort direction and column are kept between calls and reset only by Init.
    ''' </summary>
    Dim dir As SortOrder = SortOrder.None
    Dim sortCol As Integer = -1

    Dim mainInt As MainFormInterface
    Dim currentMaster As String = ""

    Dim listUge As New AutoUdStopList
    Dim listDato As New AutoUdStopList
    ''' <summary>
    ''' Ordered by the IDsort comparer, so Remove in btnGem_Click matches records by that
    ''' comparison. After the save loops, only records no longer in either grid remain.
    ''' </summary>
    Dim listAutoUdStop As New SortedSet(Of AutoUdStopData)(New AutoUdStopData.IDsort)
    ''' <summary>
    ''' This field and currentMaster remember the previous ChangeMaster arguments, to tell whether
    ''' the sort state must be reset.
    ''' </summary>
    Dim lastChange As Long = -1

    Sub New(mi As MainFormInterface)
        mainInt = mi

        ' Dette kald er påkrævet af designeren.
        InitializeComponent()

        ' Tilføj eventuel initialisering efter InitializeComponent().
        ' The binding sources hold the two lists, which the grids show unbound (VisIGitter).
        AutoUdUgeBindingSource.DataSource = listUge
        AutoUdDatoBindingSource.DataSource = listDato
        dgvAutoChkUge.DataSource = Nothing
        dgvAutoChkDato.DataSource = Nothing

    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Me.Visible Then
        End If

    End Sub

    Private Sub PictureClose_Click(sender As Object, e As EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub


    Private Sub Init()
        dir = SortOrder.None
        sortCol = -1
    End Sub

    Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' For example, ChangeMaster("A", 5) followed by ChangeMaster("A", 5) keeps the sort state.
        ' A following ChangeMaster("A", 6) or ChangeMaster("B", 5) resets it.
        If (lastChange <> changeAt) Or currentMaster <> master Then Init()

        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function

    Private Sub UserControlAutoUdchkStop_Load(sender As Object, e As EventArgs) Handles Me.Load
        autoChkSlutUge.Items.Clear()
        autoChkStartUge.Items.Clear()
        autoChkSlutDato.Items.Clear()
        autoChkStartDAto.Items.Clear()


        ' Fills all four hour lists with the 25 entries "00" to "24", zero-padded to two digits.
        For i As Integer = 0 To 24
            autoChkSlutUge.Items.Add(i.ToString.PadLeft(2, "0"c))
            autoChkStartUge.Items.Add(i.ToString.PadLeft(2, "0"c))
            autoChkSlutDato.Items.Add(i.ToString.PadLeft(2, "0"c))
            autoChkStartDAto.Items.Add(i.ToString.PadLeft(2, "0"c))
        Next

    End Sub

    Private Sub dgvAutoChkUge_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvAutoChkUge.DataError
        Console.WriteLine("dgvAutoChkUge_DataError " & e.Context.ToString & " col:" & e.ColumnIndex.ToString & " row:" & e.RowIndex.ToString)
        ' The handler logs the failure and cancels the failing operation, so the grid raises no
        ' exception of its own.
        e.Cancel = True

    End Sub

    Private Sub dgvAutoChkDato_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvAutoChkDato.DataError
        Console.WriteLine("dgvAutoChkDato_DataError " & e.Context.ToString & " col:" & e.ColumnIndex.ToString & " row:" & e.RowIndex.ToString)
        e.Cancel = True

    End Sub

    Private Sub dgvAutoChkUge_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvAutoChkUge.CellValidating
        dgvAutoChkUge.Rows(e.RowIndex).ErrorText = ""

        ' The empty new row is skipped so it cannot block leaving the grid; Mono still counts the
        ' row being typed into as new, so a new row is checked once it holds a value.
        If Not dgvAutoChkUge.Rows(e.RowIndex).IsNewRow OrElse CStr(e.FormattedValue) <> "" Then

            Dim tst As Short = -1
            ' Column 0 holds the weekday. Every later column must parse as a 16-bit integer, and
            ' tst only receives the parsed value.
            If e.ColumnIndex > 0 Then
                '    heltal
                If Not Int16.TryParse(e.FormattedValue.ToString(), tst) Then
                    dgvAutoChkUge.Rows(e.RowIndex).ErrorText = "Indtast 1 tal mellem 0 og 24"
                    e.Cancel = True
                End If
            Else
                If Not AutoUdStopTid.ValidDag(e.FormattedValue.ToString) Then
                    dgvAutoChkUge.Rows(e.RowIndex).ErrorText = "Indtast en ugedag"
                    e.Cancel = True
                End If

            End If

        End If

    End Sub

    Private Sub dgvAutoChkDato_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvAutoChkDato.CellValidating
        dgvAutoChkDato.Rows(e.RowIndex).ErrorText = ""

        ' Applies the same new-row rule as the weekday grid, but column 0 must be a valid date
        ' instead of a weekday.
        If Not dgvAutoChkDato.Rows(e.RowIndex).IsNewRow OrElse CStr(e.FormattedValue) <> "" Then

            Dim tst As Short = -1
            If e.ColumnIndex > 0 Then
                '    heltal
                If Not Int16.TryParse(e.FormattedValue.ToString(), tst) Then
                    dgvAutoChkDato.Rows(e.RowIndex).ErrorText = "Indtast 1 tal mellem 0 og 24"
                    e.Cancel = True
                End If
            Else
                If Not AutoUdStopTid.ValidDato(e.FormattedValue.ToString) Then
                    dgvAutoChkDato.Rows(e.RowIndex).ErrorText = "Indtast en dato"
                    e.Cancel = True
                End If

            End If

        End If


    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        LoadData()
    End Sub

    Protected Sub LoadData()

        Dim sBase As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance
        Dim sql As String = AutoUdStopData.sqlSel
        Dim list As ArrayList = Nothing

        Dim rs As SqlClient.SqlDataReader = sBase.OpenDataReader(sql, list)

        ' When no reader comes back, the lists keep their old contents and the grids are redrawn
        ' from them.
        If rs IsNot Nothing Then
            ' Clearing the binding sources empties listUge and listDato, which are their data
            ' sources.
            AutoUdUgeBindingSource.Clear()
            AutoUdDatoBindingSource.Clear()

            listAutoUdStop.Clear()

            ' One timestamp is taken so that every row is judged active at the same moment.
            Dim now As Date = Date.Now

            While rs.Read()
                Dim data As AutoUdStopData = AutoUdStopData.Parse(rs)
                ' Rows that fail to parse or are inactive are left out of the set, so a later save
                ' never deletes them.
                If ((data IsNot Nothing) AndAlso data.Active(now)) Then
                    listAutoUdStop.Add(data)
                    Dim type As AutoUdStopTid.AutoUdStopType = data.Type

                    Select Case type
                        Case AutoUdStopTid.AutoUdStopType.dag
                            AutoUdUgeBindingSource.Add(data)
                        Case AutoUdStopTid.AutoUdStopType.dato
                            AutoUdDatoBindingSource.Add(data)

                    End Select
                End If
            End While

            rs.Close()

        End If
        VisIGitter(dgvAutoChkUge, listUge)
        VisIGitter(dgvAutoChkDato, listDato)

    End Sub

    Private Sub btnGem_Click(sender As Object, e As EventArgs) Handles btnGem.Click
        Dim sBase As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance

        ' The lists take what the grids show, pending edits included, before saving.
        LaesFraGitter(dgvAutoChkUge, listUge, Function() New AutoUdStopData)
        LaesFraGitter(dgvAutoChkDato, listDato, Function() New AutoUdStopData)

        ' This is listUge. Each record is written with its own SaveStr, then dropped from the set
        ' so it is not deleted below.
        Dim list As IList = AutoUdUgeBindingSource.List
        For Each data As AutoUdStopData In list

            listAutoUdStop.Remove(data)
            sBase.ExecuteQuery(data.SaveStr, Nothing)

        Next

        list = AutoUdDatoBindingSource.List
        For Each data As AutoUdStopData In list

            listAutoUdStop.Remove(data)
            sBase.ExecuteQuery(data.SaveStr, Nothing)

        Next

        ' slet slettede poster
        Dim delstr As String = ""
        ' Joins the remaining IDs with commas, for example IDs 3 and 7 give "3,7".
        For Each item In listAutoUdStop
            If Not String.IsNullOrEmpty(delstr) Then delstr = delstr & ","

            delstr = delstr & item.ID
        Next

        delstr = AutoUdStopData.DelStr(delstr)
        ' DelStr may return an empty string, for example when nothing was removed, and then no
        ' delete is sent.
        If Not String.IsNullOrEmpty(delstr) Then
            sBase.ExecuteQuery(delstr, Nothing)
        End If


        ' Reloading brings the grids and the set back in line with the database before the next
        ' save.
        LoadData()

    End Sub
End Class
End Namespace
