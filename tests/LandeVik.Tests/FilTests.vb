Imports System.IO
Imports LandeVik.UserControls
Imports Xunit

''' <summary>Files the program writes and hands on: the list export.</summary>
Public Class FilTests

    <Fact>
    Public Sub EnListeEksporteresOgAabnesGennemAppstart()
        OnUi(Sub()
                 ' This is the status screen with every machine asked; it holds three rows once
                 ' all answers are in.
                 Dim skaerm As UserControlStatusClient = MasterTests.StatusSkaerm(Hovedvindue())
                 Assert.True(Vent(Function() skaerm.ListViewStatusClient.Items.Count = 3))

                 Dim mappe As String = NyMappe()
                 Dim aabnet As String = Path.Combine(mappe, "aabnet.txt")
                 ' A fake opener ahead of PATH writes the path it receives, which shows what the
                 ' export hands on.
                 Dim opener As String = Path.Combine(mappe, "xdg-open")
                 File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & aabnet & "'" & vbLf)
                 Process.Start("chmod", "+x '" & opener & "'").WaitForExit()
                 Dim sti As String = Environment.GetEnvironmentVariable("PATH")
                 Environment.SetEnvironmentVariable("PATH", mappe & ":" & sti)
                 Try
                     ' The dialog is answered with a name without extension, and the export adds
                     ' .csv, as the check of status.csv below shows.
                     SvarFilDialog(Path.Combine(mappe, "status"))
                     Dim menu As ContextMenu = skaerm.ListViewStatusClient.ContextMenu
                     menu.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = "Eksporter alle").PerformClick()
                     ' The wait allows up to 20 s, because the opener runs only after the export
                     ' has finished.
                     Assert.True(Vent(Function() File.Exists(aabnet) AndAlso New FileInfo(aabnet).Length > 0, 20000))
                 Finally
                     Environment.SetEnvironmentVariable("PATH", sti)
                 End Try

                 Dim csv As String = Path.Combine(mappe, "status.csv")
                 ' Trim drops echo's newline.
                 Assert.Equal(csv, File.ReadAllText(aabnet).Trim())
                 Dim linjer As String() = File.ReadAllLines(csv)
                 ' Expects a header line plus one semicolon-separated line per machine, three in
                 ' all.
                 Assert.Equal(4, linjer.Length)
                 Assert.StartsWith("Automat;230V;Dør;", linjer(0))
                 Assert.StartsWith("Automat 1;OK;", linjer(1))
             End Sub)
    End Sub

End Class
