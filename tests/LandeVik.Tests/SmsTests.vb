Imports LandeVik.UserControls
Imports Sydalor.Util.Data
Imports Xunit

''' <summary>A door code made and sent by SMS through the SMS_GateWay database.</summary>
Public Class SmsTests

    <Fact>
    Public Sub EnDoerkodeOprettesOgSendesSomSms()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Dim skaerm As New UserControlAnprDoor(main)
                 main.ShowInRightPanel(skaerm)
                 ' The phone number typed here is the recipient the message row must show in
                 ' SentTo.
                 skaerm.tbTlf.Text = "12345678"
                 skaerm.ButtonSmsKode.PerformClick()

                 Assert.StartsWith("Kode ", skaerm.lblResul.Text)
                 Assert.EndsWith(" sendt til 12345678", skaerm.lblResul.Text)
                 ' The label reads Kode, the code, then sendt til and the number, so item 1 of a
                 ' split on spaces is the code.
                 Dim kode As String = skaerm.lblResul.Text.Split(" "c)(1)
                 ' The message is looked up directly in the gateway's Messages table with the
                 ' expected text passed as a parameter; exactly one row for account 1 must hold
                 ' this code.
                 Using cn As New SqlClient.SqlConnection("data source=127.0.0.1;initial catalog=SMS_GateWay;user id=YOUR_USER_ID;password=YOUR_PASSWORD"),
                       cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM Messages WHERE SentTo = '12345678' AND Acount_ID = 1 AND Message = @m", cn)
                     cmd.Parameters.AddWithValue("@m", "LANDEVIK DEMO port kode: " & kode)
                     cn.Open()
                     Assert.Equal(1, cmd.ExecuteScalar())
                 End Using
             End Sub)
    End Sub

End Class
