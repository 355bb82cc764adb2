Imports System.Data.SqlClient
Imports Sydalor.Util.Data
Imports Xunit

Public Class DataLayerTests

    <Fact>
    Public Sub EnBrugerGemmesFindesVedLoginOgErVaekEfterSlet()
        OpenKunde()
        ' A fresh user with login testbruger and password Hemmelig1 is stored with Gem.
        Dim bruger As New Bruger(2, "Test Bruger", "Drift", "12345678", "testbruger", "Hemmelig1", Now, Now)

        Assert.True(bruger.Gem())
        ' Lookup needs both login and password: the right pair returns the user with its name, a
        ' wrong password returns Nothing.
        Dim fundet As Bruger = Bruger.HentFraBrugerNavnAdgangskode("testbruger", "Hemmelig1")
        Assert.NotNull(fundet)
        Assert.Equal("Test Bruger", fundet.Navn)
        Assert.Null(Bruger.HentFraBrugerNavnAdgangskode("testbruger", "forkert"))

        ' After Slet the same correct pair finds nothing, so the row is gone.
        Assert.True(fundet.Slet())
        Assert.Null(Bruger.HentFraBrugerNavnAdgangskode("testbruger", "Hemmelig1"))
    End Sub

    <Fact>
    Public Sub InstallationenFindesKunMedRigtigNoegle()
        OpenCentral()
        ' The installation is looked up in the central catalog by client name and key; the right
        ' key yields the customer catalog name and master type PSAM, a wrong key Nothing.
        Dim adgang As VIEWDataBaseAdgangNy = VIEWDataBaseAdgangNy.HentFraKlientHashANDInitialKey("LANDEVIK-DEMO", "1234")

        Assert.NotNull(adgang)
        Assert.Equal(KUNDE, adgang.DB_INITIALCATALOG)
        Assert.Equal("PSAM", adgang.MasterType)
        Assert.Null(VIEWDataBaseAdgangNy.HentFraKlientHashANDInitialKey("LANDEVIK-DEMO", "9999"))
    End Sub

    <Fact>
    Public Sub MoentOgKortSummeresPrAutomat()
        OpenKunde()
        Global_function.MasterType("PSAM")
        ' Device 901 gets coins of 10, 5 and 1 on 2 January 2020, the last at 23:59:30, plus one
        ' VISA payment of 1250 hundredths with a fee of 100.
        Execute("INSERT INTO CoinEvents (Device_ID, ClientTime, Amount, gebyr100) VALUES (901, CONVERT(DATETIME, '02-01-2020 10:00:00', 105), 10, 0), (901, CONVERT(DATETIME, '02-01-2020 11:00:00', 105), 5, 0), " &
                "(901, CONVERT(DATETIME, '02-01-2020 23:59:30', 105), 1, 0)")
        Execute("INSERT INTO TransActionTable (CardFirm, DeviceID, CardNbr, TransactionTimeStamp, TransactionTimeStampDT, Amount, Amount100, Gebyr100, ReturnCode) " &
                "VALUES (N'VISA', 901, N'4571000000001234', N'02-01-2020 10:30:00', CONVERT(DATETIME, '02-01-2020 10:30:00', 105), N'12', 1250, 100, N'0')")
        Try
            ' The literal #1/2/2020# is month first, 2 January, matching the rows' 02-01-2020 in
            ' style 105; the Finally removes the rows whether or not the checks pass.
            Dim moent As SortedList(Of Long, DeviceIDAndAmount) = Sydalor.Util.DataLayer.CoinEvents.HentCoinStatusByDate(#1/2/2020#, #1/2/2020#)
            ' The default end 23:59 takes in the whole last minute of the day.
            Assert.Equal(1600, moent(901).Amount)
            ' All three coins count, and their sum 10 + 5 + 1 = 16 comes back in hundredths as
            ' 1600.
            Assert.Equal(3, moent(901).Count)

            Dim kort As SortedList(Of Long, DeviceIDAndAmount) = Sydalor.Util.DataLayer.TransActionTable.HentTransActionStatusByDate(#1/2/2020#, #1/2/2020#)
            ' Card sums come back per device with amount, fee and the withPart flag set, and per
            ' card firm under the key VISA.
            Assert.Equal(1250, kort(901).Amount)
            Assert.Equal(100, kort(901).gebyr)
            Assert.True(kort(901).withPart)
            Assert.Equal(1250, Sydalor.Util.DataLayer.TransActionTable.HentTransActionCardFirmSum(#1/2/2020#, #1/2/2020#)("VISA").Amount)
        Finally
            Execute("DELETE FROM CoinEvents WHERE Device_ID = 901")
            Execute("DELETE FROM TransActionTable WHERE DeviceID = 901")
        End Try
    End Sub

    <Fact>
    Public Sub EnBagudbetalingGemmesOgLaesesIgen()
        OpenKunde()
        Execute("INSERT INTO Incheck (DeviceID, CardNbr, TransactionTimeStampDT, TransactionTimeStamp, RunningNbr, regnumber) " &
                "VALUES (902, N'4571000000005678', CONVERT(DATETIME, '03-01-2020 08:00:00', 105), N'03-01-2020 08:00:00', N'77', N'AB12345')")
        Try
            ' The PostPayment is built from the stored check-in, so registration and check-in time
            ' come from that row, not from values set here.
            Dim inchk As Sydalor.Util.DataLayer.Incheck = Sydalor.Util.DataLayer.Incheck.HentAlle("DeviceID = 902")(0)
            Dim post As New Sydalor.Util.DataLayer.PostPayment(inchk)
            post.Amount100 = 2500
            post.Status = "KUNDE"
            post.TransactionTimeStampOutcheckDT = #1/3/2020 10:15:00 AM#
            Assert.True(post.Gem())

            Dim laest As Sydalor.Util.DataLayer.PostPayment = Sydalor.Util.DataLayer.PostPayment.HentAlle("Incheck_ID = " & inchk.ID)(0)
            Assert.Equal(2500, laest.Amount100)
            ' Amount is derived from Amount100, so 2500 hundredths reads back as 25, and the
            ' checkout time text uses dd-MM-yyyy HH:mm:ss.
            Assert.Equal("25", laest.Amount)
            Assert.Equal("KUNDE", laest.Status)
            Assert.Equal("AB12345", laest.regNumber)
            Assert.Equal(#1/3/2020 8:00:00 AM#, laest.TransactionTimeStampIncheckDT)
            Assert.Equal("03-01-2020 10:15:00", laest.TransactionTimeStampOutcheckStr)
            ' The highest check-in ID among postpayments is the one just stored.
            Assert.Equal(inchk.ID, Sydalor.Util.DataLayer.PostPayment.HentMaxIncheck_ID())
        Finally
            Execute("DELETE FROM PostPayment WHERE DeviceID = 902")
            Execute("DELETE FROM Incheck WHERE DeviceID = 902")
        End Try
    End Sub

    <Fact>
    Public Sub FrieDageGemmesMedDatoOgSlettes()
        OpenKunde()
        ' The free day is stored and then read back both by its ID and by a date filter in style
        ' 105.
        Dim dag As New Sydalor.Util.DataLayer.FreeDays(#12/24/2020#, "Juleaften", 1)
        Assert.True(dag.Gem())
        Try
            Dim laest As Sydalor.Util.DataLayer.FreeDays = Sydalor.Util.DataLayer.FreeDays.HentFraId(dag.ID)
            Assert.Equal(#12/24/2020#, laest.DateOfFreeDay)
            ' Exactly one free day exists on that date, the one stored here.
            Assert.Single(Sydalor.Util.DataLayer.FreeDays.HentAlle("DateOfFreeDay = CONVERT(datetime, '24-12-2020', 105)"))
        Finally
            Assert.True(dag.Slet())
        End Try
    End Sub

    <Fact>
    Public Sub FejlISqlNaarKodenSomSqlException()
        OpenKunde()
        ' The SolBase helpers report SQL errors by value: ExecuteQuery on a missing table returns
        ' -1 and OpenDataReader on a missing column returns Nothing.
        Assert.Equal(-1, SolBase.GetInstance.ExecuteQuery("UPDATE FindesIkke SET x = 1", Nothing))
        Assert.Null(SolBase.GetInstance.OpenDataReader("SELECT nej FROM Bruger", Nothing))
        Dim cmd As New SqlCommand("SELECT nej FROM Bruger", SolBase.GetInstance.DBConnection)
        ' A plain SqlCommand on the same connection throws instead, and 207 is SQL Server's error
        ' number for an invalid column name.
        Assert.Equal(207, Assert.Throws(Of SqlException)(Function() cmd.ExecuteScalar()).Number)
    End Sub

    <Fact>
    Public Sub EtLukketKatalogAabnesIgenVedNaesteKald()
        OpenKunde()
        ' After Close the instance reports not open, yet the next data call works and reads six
        ' user groups.
        SolBase.GetInstance.Close()
        Assert.False(SolBase.GetInstance.IsOpen())
        Assert.Equal(6, Sydalor.Util.DataLayer.BrugerGruppe.HentAlle().Count)
    End Sub

    <Fact>
    Public Sub EnManuelUdcheckningLukkerIndcheckningenOgLogger()
        OpenKunde()
        ' Two devices are made in group 77, and a check-in with running number 5150 is stored both
        ' in Incheck and in InCheckData.
        Execute("INSERT INTO Devices (Group_ID, Type, Name, EB) VALUES (77, N'MP104', N'Udkoersel A', 0), (77, N'MP104', N'Udkoersel B', 0)")
        Execute("INSERT INTO Incheck (DeviceID, CardNbr, TransactionTimeStampDT, TransactionTimeStamp, RunningNbr) " &
                "VALUES (77, N'4571000000009999', CONVERT(DATETIME, '04-01-2020 09:00:00', 105), N'04-01-2020 09:00:00', N'5150')")
        Execute("INSERT INTO InCheckData (GroupID, cardNr, runningNbr, InCheckTime) VALUES (77, N'4571000000009999', 5150, CONVERT(DATETIME, '04-01-2020 09:00:00', 105))")
        Try
            Dim inchk As Sydalor.Util.DataLayer.Incheck = Sydalor.Util.DataLayer.Incheck.HentAlle("DeviceID = 77")(0)
            ' CheckOut is called with 77, 11:30 on 4 January 2020, the amount 2000 and the names
            ' admin and LANDEVIK-DEMO.
            inchk.CheckOut(77, #1/4/2020 11:30:00 AM#, 2000, "admin", "LANDEVIK-DEMO")

            Dim lukket As Sydalor.Util.DataLayer.Incheck = Sydalor.Util.DataLayer.Incheck.HentFraId(inchk.ID)
            ' The check-in becomes processed with transaction ID BASE, InCheckData gets the out
            ' time and amount, EBOUT gets two rows for running number 5150, matching the two
            ' devices of group 77, and the newest base_udtjeklog row for the check-in is marked
            ' updatedOk.
            Assert.True(lukket.Processed)
            Assert.Equal("BASE", lukket.TransactionID)
            Assert.Equal(2000L, SolBase.GetInstance.ExecuteScalar("SELECT Amount100 FROM InCheckData WHERE GroupID = 77 AND OutTime = CONVERT(DATETIME, '04-01-2020 11:30:00', 105)", Nothing))
            Assert.Equal(2, SolBase.GetInstance.ExecuteScalar("SELECT COUNT(*) FROM EBOUT WHERE RunningNbr = '5150'", Nothing))
            Assert.Equal(True, SolBase.GetInstance.ExecuteScalar("SELECT TOP 1 updatedOk FROM base_udtjeklog WHERE incheckId = " & inchk.ID & " ORDER BY id DESC", Nothing))
        Finally
            ' Cleanup goes by running number, group and device, so it also removes the rows that
            ' CheckOut wrote.
            Execute("DELETE FROM EBOUT WHERE RunningNbr = '5150'")
            Execute("DELETE FROM InCheckData WHERE GroupID = 77")
            Execute("DELETE FROM Incheck WHERE DeviceID = 77")
            Execute("DELETE FROM Devices WHERE Group_ID = 77")
        End Try
    End Sub

    <Fact>
    Public Sub EnBrugerFaarEnAlarmtypeSomSms()
        OpenKunde()
        Dim type As New Sydalor.Util.DataLayer.AlarmType("Døren står åben", "Test", Now, Now)
        Assert.True(type.Gem())
        ' The mobile link holds type.ID, so it is made only after the type has been stored with
        ' Gem.
        Dim mobil As New Sydalor.Util.DataLayer.AlarmMobil(type.ID, 1, Now, Now)
        Try
            Assert.True(mobil.Gem())
            ' The view joins alarm type and mobile link; filtered on the new type it must give one
            ' row with the alarm text.
            Dim alarmer As ArrayList = Sydalor.Util.DataLayer.VIEWAlarmTypeMobil.HentAlle("AlarmType_ID = " & type.ID, 1)
            Assert.Single(alarmer)
            Assert.Equal("Døren står åben", DirectCast(alarmer(0), Sydalor.Util.DataLayer.VIEWAlarmTypeMobil).Alarm)
        Finally
            ' The link, which refers to the type, is deleted before the type itself.
            mobil.Slet()
            type.Slet()
        End Try
    End Sub

End Class
