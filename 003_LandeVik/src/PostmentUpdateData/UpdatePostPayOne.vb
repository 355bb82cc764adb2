' Runs a background pass that brings post-payment records up to date from check-in records and the
' payment transaction tables, and reports progress to the UpdatePostPayInt object passed in. Start
' launches Run on its own thread, and Wait joins that thread and returns the resulting UpdateErr.
' Run guards the work with a PostPaymentUpdating marker kept in the database. UpdatePostPay then
' loads device groups, open posts and new check-ins, and hands them to UpdatePostList and
' UpdateInchkList. Both match records to transactions through GetPostPayTransaction and EqaulGrp,
' which rely on the device groups and last-transaction times loaded earlier in the same pass. The
' thInt.doStop flag is polled between almost every step, so a stop request ends the pass early.
Imports Sydalor.Util.DataLayer
Imports Sydalor.Util.DataLayer.Devices

Namespace PostmentUpdateData
Public Class UpdatePostPayOne
    Private thInt As UpdatePostPayInt = Nothing
    Private thread As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Empty_Init doubles as "no outcome yet": Run only replaces it with OK or Stopped at the end,
    ''' so NoData or DB_Err set during the pass are kept.
    ''' </summary>
    Private err As UpdateErr = UpdateErr.Empty_Init
    Private errTxt As String = ""

    Public Enum UpdateErr
        NotStarted
        Empty_Init
        Stopped
        DB_notOpen
        IsUpdatering
        OK
        NoData
        DB_Err
    End Enum

    Public Sub New(ByVal tInt As UpdatePostPayInt)
        thInt = tInt
    End Sub

    Public ReadOnly Property errText As String
        Get
            Return errTxt
        End Get
    End Property
    ''' <summary>
    ''' Tælle opdaterede poster
    ''' </summary>
    ''' <param name="dt">Den henvisende tid (Incheck.TransactionTimeStampDT)</param>
    ''' <remarks></remarks>
    Private devList As SortedList(Of Long, DeviceGrp)
    ''' <summary>
    ''' Running count of processed items, reported through StatusCount; it is the same counter sent
    ''' to StatusEnd.
    ''' </summary>
    Private cou As Long = 0
    ''' <summary>
    ''' The date argument is not used; each call just adds one to cou and pushes the new total.
    ''' </summary>
    Private Sub Count(dt As Date)
        cou += 1
        thInt.StatusCount(cou)
    End Sub

    ''' <summary>
    ''' Start tråden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Start()
        thread = New System.Threading.Thread(AddressOf Run)
        thread.Name = "Update " & thInt.place
        thread.Start()
    End Sub

    ''' <summary>
    ''' Tjek om vi har tilladelse til at snakke med databasen, og tjek om vi allerede er i gang med en opdatering
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub Run()
        Dim pUpd As PostPaymentUpdating
        If thInt Is Nothing Then
            err = UpdateErr.Empty_Init
            Exit Sub
        End If
        ' Checks run in this order: missing interface, closed database, an update already marked
        ' as running, then a stop request; the first that fails sets err and ends the thread.
        If Not DBCustomerIsOpen() Then
            err = UpdateErr.DB_notOpen
            Exit Sub
        End If
        If IsInUpdate(pUpd) Then
            err = UpdateErr.IsUpdatering
            Exit Sub
        End If
        If thInt.doStop Then
            err = UpdateErr.Stopped
            Exit Sub
        End If

        UpdatePostPay()

        ' pUpd is Nothing only when IsInUpdate returned early because of a stop request; otherwise
        ' the marker is released even if the pass ended with NoData or DB_Err.
        If pUpd Is Nothing Then 'mangler data
            If err = UpdateErr.Empty_Init Then err = If(thInt.doStop, UpdateErr.Stopped, UpdateErr.OK)
        Else
            pUpd.IsUpdating = False
            pUpd.Gem()

            thInt.StatusEnd(cou, pUpd.UpdateTimeStamp)

            If err = UpdateErr.Empty_Init Then err = If(thInt.doStop, UpdateErr.Stopped, UpdateErr.OK)
        End If
    End Sub
    ''' <summary>
    ''' Vent på tæden returnere og returnere fejlkode
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Wait() As UpdateErr
        ' Without Start there is no thread to join. Join blocks until Run exits, so err is final
        ' when it is read.
        If thread Is Nothing Then Return UpdateErr.NotStarted
        thread.Join()
        Return err
    End Function
    ''' <summary>
    ''' Tjek om vi allerede er igang med at opdatere...
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Rydder op hvor der er gået mere end 15 minutter</remarks>
    Private Function IsInUpdate(ByRef pUpd As PostPaymentUpdating) As Boolean
        pUpd = Nothing
        Dim pList As List(Of PostPaymentUpdating) = PostPaymentUpdating.HentAlleInUpdate
        Dim upd As PostPaymentUpdating = Nothing

        ' Markers older than 15 minutes are treated as abandoned and cleared; for example, one
        ' created at 10:00 is released at 10:16, since 10:15 < 10:16. Any newer marker counts as a
        ' running update.
        For Each p As PostPaymentUpdating In pList
            If p.CreateDate.AddMinutes(15) < Date.Now Then
                p.IsUpdating = False
                p.Gem()
            Else
                upd = p
            End If
        Next
        If thInt.doStop Then Return False

        If Not (upd Is Nothing) Then
            errTxt = "Der er allerede en opdatering igang." & vbCrLf & upd.KlientHash & " - " & upd.BrugerNavn & vbCrLf & "Opdatering startet " & upd.CreateDate.ToString("dd-MM-yyyy HH:mm")
            Return True
        End If
        ' Creates and stores this client's own marker. It goes back through the ByRef parameter so
        ' Run can clear it once the work is done.
        pUpd = New PostPaymentUpdating(thInt.klientHash, thInt.bruger, True)
        If thInt.doStop Then Return False
        pUpd.Gem()
        Return False
    End Function

    Private Sub UpdatePostPay()
        ' A full update deletes every existing post first, so all check-ins are rebuilt as new
        ' posts.
        If thInt.UpdateAll Then
            thInt.StatusText("Sletter gamle data.. vent")
            PostPayment.SletAlle()
        End If
        If thInt.doStop Then Exit Sub
        thInt.StatusText("Henter data.. vent")
        If thInt.doStop Then Exit Sub
        devList = HentAlleSortGrp()
        If thInt.doStop Then Exit Sub

        ' Open posts are those with neither an outcheck time nor an amount.
        Dim pList As List(Of PostPayment) = PostPayment.HentAlle("(TransactionTimeStampOutcheckDT is null) AND (Amount100 is null)")
        If thInt.doStop Then Exit Sub

        ' Only check-ins fetched from the highest check-in ID already stored in posts onward are
        ' treated as new.
        Dim cnt_ID As Long = PostPayment.HentMaxIncheck_ID
        If thInt.doStop Then Exit Sub
        Dim iList As List(Of Incheck) = Incheck.HentAlleFraId(cnt_ID)
        If thInt.doStop Then Exit Sub

        If pList.Count < 1 And (iList.Count < 1) Then
            err = UpdateErr.NoData
            Exit Sub
        End If

        ' Both cut-off times must be loaded before the list passes, because GetPostPayTransaction
        ' compares against them; while they still hold Date(0), no lookup is made.
        lastTranaction = TransActionTable.LastTransaction
        lastNoneTranaction = NoneTransActionTable.LastTransaction

        If thInt.doStop Then Exit Sub
        thInt.StatusText("Synkroniserer data")
        ' The maximum equals the combined list size, and Count runs once per item in each list, so
        ' cou reaches this value when both passes finish without stopping.
        thInt.StatusMax(pList.Count + iList.Count)

        UpdatePostList(pList)
        If thInt.doStop Then Exit Sub

        UpdateInchkList(iList)
        If thInt.doStop Then Exit Sub

    End Sub

    Private Sub UpdatePostList(ByVal pList As List(Of PostPayment))
        Dim inchk As Incheck
        Dim trans As PostPayTransaction
        Dim stat As UpdateStatus
        ' Cut-off for stale fictive check-ins. On a run on the 10th it is the 9th at 00:00, so a
        ' MaxTime of the 8th at 23:00 qualifies.
        Dim pStampDT As Date = Date.Today.AddDays(-1)
        For Each post As PostPayment In pList
            If thInt.doStop Then Exit Sub
            Count(post.TransactionTimeStampIncheckDT)
            inchk = Incheck.HentFraId(post.Incheck_ID)
            If thInt.doStop Then Exit Sub
            ' Posts whose check-in can no longer be found are left unchanged.
            If (inchk Is Nothing) Then Continue For ' ======================================== >>
            stat = SetStatus(inchk.TransactionID)
            trans = GetPostPayTransaction(inchk)
            If thInt.doStop Then Exit Sub

            If (trans Is Nothing) Then 'prøv at sætte trans til en dag gammel, hvis incheck ikke findes
                ' With no transaction, a fictive check-in whose MaxTime is set and earlier than
                ' the cut-off is closed with amount 0 and MaxTime as its outcheck time; otherwise
                ' the post stays open for a later run.
                If inchk.MaxTime.Ticks > 0 AndAlso inchk.isFictiv And inchk.MaxTime < pStampDT Then
                    If stat.status = UpdatedBy.INDE Then stat.status = UpdatedBy.KUNDE
                    post.Amount100 = 0
                    post.Status = stat.ToString
                    post.TransactionTimeStampOutcheckDT = inchk.MaxTime
                    If Not post.Gem() Then
                        err = UpdateErr.DB_Err
                        Exit Sub ' ======================================== >>
                    End If
                End If
                Continue For '======================================== >>
            End If
            ' A transaction is applied only if both devices map to the same group and its time
            ' differs from the stored outcheck time, so repeating the run does not save the post
            ' again.
            If EqaulGrp(inchk.DeviceID, trans.DeviceID) _
                            And (post.TransactionTimeStampOutcheckDT <> trans.timeSt) Then
                If stat.status = UpdatedBy.INDE Then
                    stat.status = UpdatedBy.KUNDE
                End If

                post.Amount100 = trans.Amount
                post.Status = stat.ToString
                post.TransactionTimeStampOutcheckDT = trans.timeSt
                ' A Paytime of fewer than 10 ticks is treated as unset, and it is filled from the
                ' transaction time.
                If inchk.Paytime.Ticks < 10 Then
                    inchk.UpdatePaytime(trans.timeSt)
                End If
                post.SetTakstRabat(trans)
                If Not post.Gem() Then
                    err = UpdateErr.DB_Err
                    Exit Sub ' ======================================== >>
                End If
            End If
        Next
    End Sub
    Private Sub UpdateInchkList(ByVal iList As List(Of Incheck))
        Dim tr As PostPayTransaction
        Dim stat As UpdateStatus
        Dim pStampDT As Date = Date.Today.AddDays(-1)

        For Each inchk As Incheck In iList
            If thInt.doStop Then Exit Sub
            Count(inchk.TransactionTimeStampDT)
            ' Check-ins without a transaction timestamp are counted but get no post.
            If inchk.TransactionTimeStampDT.Ticks <= 0 Then Continue For ' ======================================== >>
            stat = SetStatus(inchk.TransactionID)
            ' The post is built in memory and only reaches the database through one of the Gem
            ' calls below.
            Dim post As New PostPayment(inchk)

            tr = GetPostPayTransaction(inchk)
            If thInt.doStop Then Exit Sub

            If (tr Is Nothing) Then 'prøv at sætte trans til en dag gammel, hvis incheck ikke findes
                If inchk.MaxTime.Ticks > 0 AndAlso inchk.isFictiv And inchk.MaxTime < pStampDT Then
                    If stat.status = UpdatedBy.INDE Then stat.status = UpdatedBy.KUNDE
                    post.Amount100 = 0
                    post.Status = stat.ToString
                    post.TransactionTimeStampOutcheckDT = inchk.MaxTime
                    If Not post.Gem() Then
                        err = UpdateErr.DB_Err
                        Exit Sub ' ======================================== >>
                    End If
                    ' Clearing post marks it as already saved, so the open-post save below is
                    ' skipped.
                    post = Nothing
                End If
                If post Is Nothing Then
                    Continue For '======================================== >>
                End If
                ' Without a matching transaction, the new post is saved with Amount100 -1 and no
                ' outcheck time.
                post.Amount100 = -1
                post.Status = stat.ToString
                If Not post.Gem() Then
                    err = UpdateErr.DB_Err
                    Exit Sub ' ======================================== >>
                End If
            Else
                ' If a transaction exists but its device group differs or its time is unchanged,
                ' this new post is not saved at all.
                If EqaulGrp(inchk.DeviceID, tr.DeviceID) _
                            And (post.TransactionTimeStampOutcheckDT <> tr.timeSt) Then

                    If stat.status = UpdatedBy.INDE Then
                        stat.status = UpdatedBy.KUNDE
                    End If
                    post.Amount100 = tr.Amount
                    post.Status = stat.ToString
                    post.TransactionTimeStampOutcheckDT = tr.timeSt
                    post.SetTakstRabat(tr)
                    If Not post.Gem() Then
                        err = UpdateErr.DB_Err
                        Exit Sub ' ======================================== >>
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Reads the first space-separated word of the transaction ID, ignoring case, as the status,
    ''' and the second word as the value. For example, "kunde 42" gives KUNDE and "42"; an unknown
    ''' word or a Nothing ID gives INDE.
    ''' </summary>
    Private Function SetStatus(ByVal pTransactionID As String) As UpdateStatus
        Dim stat As UpdateStatus
        If pTransactionID Is Nothing Then
            stat.status = UpdatedBy.INDE
            stat.val = ""
            Return stat
        End If
        ' Split always yields at least one element, so parts(0) exists even for an empty ID.
        Dim parts() As String = pTransactionID.Split(" "c)
        stat.val = ""
        Select Case parts(0).ToUpper
            Case "MASTER"
                stat.status = UpdatedBy.MASTER
            Case "BASE"
                stat.status = UpdatedBy.BASE
            Case "KUNDE"
                stat.status = UpdatedBy.KUNDE
            Case "ERRORHANDLER"
                stat.status = UpdatedBy.ERRORHANDLER
            Case "INDE"
                stat.status = UpdatedBy.INDE
            Case "VAGT"
                stat.status = UpdatedBy.VAGT
            Case Else
                stat.status = UpdatedBy.INDE
        End Select
        If parts.Length > 1 Then
            stat.val = parts(1)
        Else
            stat.val = ""
        End If
        Return stat
    End Function

    Private lastTranaction As Date = New Date(0)
    Private lastNoneTranaction As Date = New Date(0)

    ''' <summary>
    ''' Hent betaling fra transaction tabel fra en incheck record
    ''' </summary>
    ''' <param name="inchk"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPostPayTransaction(inchk As Incheck) As PostPayTransaction
        Dim trans As PostPayTransaction = Nothing

        ' A table is searched only when the check-in is older than that table's latest
        ' transaction. The none-transaction table is tried only when the first lookup found
        ' nothing.
        If (inchk.TransactionTimeStampDT < lastTranaction) Then
            trans = TransActionTable.HentFraIncheck(inchk)
        End If
        If trans Is Nothing AndAlso inchk.TransactionTimeStampDT < lastNoneTranaction Then
            trans = NoneTransActionTable.HentFraIncheck(inchk)
        End If
        Return trans
    End Function

    ''' <summary>
    ''' tjek om to tidspunkter til en automat er i samme grp.
    ''' </summary>
    ''' <param name="i">incheck devicde ID</param>
    ''' <param name="t">transactin devicde ID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EqaulGrp(ByVal i As Long, ByVal t As Long) As Boolean
        ' Returns False if either device ID is missing from devList. For example, devices 5 and 7
        ' both in group 2 give True.
        Dim iGrp As DeviceGrp = Nothing
        If Not devList.TryGetValue(i, iGrp) Then
            Return False
        End If

        Dim tGrp As DeviceGrp = Nothing
        If Not devList.TryGetValue(t, tGrp) Then
            Return False
        End If
        Return iGrp.group = tGrp.group
    End Function

End Class
End Namespace
