' Shows a block list of card records from the database in a list view, lets the user add cards
' through a dialog and delete selected ones, and keeps a count label in step. ButtonUpdate_Click
' reloads rows into cardList, a SortedList keyed by card number. AddCards hands that same list to
' the dialog and extends it with the cards it inserts. Removal deletes rows and then reuses the
' reload handler. Column widths are saved each time the control is hidden after having been shown.
Imports sydalor.util.common
Imports Sydalor.Util.Data.SolBase
Imports System.Data.SqlClient
Imports Sydalor.Util.configuration
Imports System.Windows.Forms.DataVisualization.Charting
Imports LandeVik.Base
Imports Sydalor.Util.log
Imports sydalor.action
Imports Sydalor.Util.Data

Namespace UserControls
Public Class UserControlSpaerreliste
    Inherits UserControl
    Implements MainUserinterface

    ''' <summary>
    ''' Key under which SaveColumnWidth stores this list view's column widths.
    ''' </summary>
    Dim mUserControlName As String = "USERCONTROLSPAERRELISTE" 'Navn på brugercontroller
    ''' <summary>
    ''' Becomes True on the first showing and is never reset, so every later hide saves the widths.
    ''' </summary>
    Dim mSaveColumnWidth As Boolean = False
    Dim mLV As MyListView
    Dim mALRowsToListView As New ArrayList
    Dim mainInt As MainFormInterface

    Public Sub New(ByVal mi As MainFormInterface)

        mainInt = mi
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Stays Nothing until the first reload or add; as a SortedList keyed by CardNr it holds one
    ''' card per number, in number order.
    ''' </summary>
    Private cardList As SortedList = Nothing


    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Me.Visible = True Then
            mSaveColumnWidth = True
        Else
            If mSaveColumnWidth Then
                SaveColumnWidth(mUserControlName, Me.ListViewSpaerreliste)

            End If
        End If

        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub PictureClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    Private Sub Init()

    End Sub

    Private Sub ButtonUpdate_Click(sender As Object, e As EventArgs) Handles ButtonUpdate.Click
        ListViewSpaerreliste.Items.Clear()

        If cardList Is Nothing Then cardList = New SortedList Else cardList.Clear()

        Try
            Dim bse As SolBase = SolBase.GetInstance
            Dim arr As ArrayList = Nothing

            Dim rdr As SqlDataReader = bse.OpenDataReader(SpaerretKort.SelectStr, arr)
            ' Returning here skips the count update, so the cleared list can sit beside an old
            ' count.
            If rdr Is Nothing Then Return

            Try
                While rdr.Read
                    Dim sKort = SpaerretKort.Parse(rdr)
                    ' When the query returns a card number more than once, only its first parsed
                    ' row is shown and kept.
                    If (Not sKort Is Nothing AndAlso cardList.IndexOfKey(sKort.CardNr) < 0) Then
                        sKort.Show(ListViewSpaerreliste)

                        cardList.Add(sKort.CardNr, sKort)
                    End If
                End While
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ' The reader is closed even when parsing fails partway; rows already added stay
                ' shown.
                rdr.Close()
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        LabelCount.Text = ListViewSpaerreliste.Items.Count.ToString

    End Sub

    Private Sub MenuItemNewCard_Click(sender As Object, e As EventArgs) Handles MenuItemNewCard.Click
        AddCards()
    End Sub

    ''' <summary>The selected cards leave the block list, which is then shown again with its count.</summary>
    Private Sub MenuItemRemoveCard_Click(sender As Object, e As EventArgs) Handles MenuItemRemoveCard.Click
        For Each lvi As ListViewItem In ListViewSpaerreliste.SelectedItems
            Using cmdDelete As New SqlCommand("DELETE FROM Spaerreliste WHERE CardNumber = @CardNumber", SolBase.GetInstance.DBConnection)
                cmdDelete.Parameters.AddWithValue("@CardNumber", DirectCast(lvi.Tag, SpaerretKort).CardNr)
                cmdDelete.ExecuteNonQuery()
            End Using
        Next
        ' Reloading from the database rebuilds both the list and the count after the deletes.
        ButtonUpdate_Click(sender, e)
    End Sub

    Private Sub ButtonAdd_Click(sender As Object, e As EventArgs) Handles ButtonAdd.Click
        AddCards()
    End Sub


    Private Sub AddCards()
        Dim frm As New forms.FormAddToSpaerreList
        ' The dialog receives the same SortedList object, so it sees the cards currently loaded.
        frm.cards = cardList

        If frm.ShowDialog = DialogResult.OK Then
            Dim sFact = SolBase.GetInstance
            Dim rdr As SqlDataReader

            Dim exist As Boolean
            Dim listLoaded As Boolean = cardList IsNot Nothing

            Dim cmdInsertIntoCard As New SqlCommand With {
                .Connection = sFact.DBConnection
            }

            For Each spk As SpaerretKort In frm.newCards.Values
                exist = False
                ' The database lookup runs only when cardList was Nothing on entry, that is before
                ' the list has been loaded.
                If (Not listLoaded) Then
                    Dim arr As ArrayList = Nothing
                    rdr = sFact.OpenDataReader(spk.SelectStr1, arr)
                    If (Not rdr Is Nothing) Then
                        If rdr.Read Then exist = True
                        rdr.Close()
                    End If
                End If

                If Not exist Then
                    cmdInsertIntoCard.CommandText = spk.GemStr
                    cmdInsertIntoCard.ExecuteNonQuery()

                    If cardList Is Nothing Then cardList = New SortedList
                    ' SortedList.Add raises an exception if this card number is already a key.
                    cardList.Add(spk.CardNr, spk)
                End If
            Next

            ' Redrawing from cardList shows all known cards in card-number order, not just the new
            ' ones.
            ListViewSpaerreliste.Items.Clear()
            If cardList IsNot Nothing Then
                For Each spk As SpaerretKort In cardList.Values
                    spk.Show(ListViewSpaerreliste)
                Next
            End If
            LabelCount.Text = ListViewSpaerreliste.Items.Count.ToString


        End If
    End Sub

#Region "Implementing MainUserinterface"

    Dim currentMaster As String = ""
    Dim lastChange As Long = -1


    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' A new change time or a different master triggers Init. Because lastChange starts at -1,
        ' the first call runs it unless changeAt is -1 and master is empty.
        If (Not lastChange = changeAt) Or (currentMaster <> master) Then
            Init()
        End If

        lastChange = changeAt
        currentMaster = master

        Return Me


    End Function


#End Region

End Class
End Namespace
