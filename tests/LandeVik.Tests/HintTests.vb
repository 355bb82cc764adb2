Imports Xunit

''' <summary>The help text of a menu item (Hint), which copies screen corners through gdi32.</summary>
Public Class HintTests

    <Fact>
    Public Sub HjaelpenTilEtMenupunktVisesOgTegnes()
        OnUi(Sub()
                 Dim main As frmMain = Hovedvindue()
                 Using hint As New Hint(100, 100, 200, 120, "Statistik", "Dagsomsætning")
                     main.Controls.Add(hint)
                     hint.BringToFront()
                     Assert.Contains("Omsætningen dag for dag.", hint.Controls.OfType(Of TextBox).First().Text)
                     Assert.Equal(New Size(20, 20), hint.oBackground1.Size)
                     Using billede As New Bitmap(hint.Width, hint.Height), g As Graphics = Graphics.FromImage(billede)
                         hint.DrawHint(g)
                     End Using
                 End Using
                 ' The help reads the central database, then reopens the customer's.
                 Assert.Equal(6, Sydalor.Util.DataLayer.BrugerGruppe.HentAlle().Count)
             End Sub)
    End Sub

End Class
