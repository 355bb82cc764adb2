Imports Xunit

''' <summary>List layouts kept in listview.ini per catalog, user and screen.</summary>
Public Class SettingsTests

    <Fact>
    Public Sub KolonnebredderGemmesOgLaesesAfEnNyIniFil()
        ' The widths go to listview.ini under a section built from catalog, user and screen, here
        ' LANDEVIK_KUNDE_admin_UCTEST, and are read back through a fresh IniFile instance as well
        ' as through GetColumnWidth.
        OnUi(Sub()
             LogIn()
             Dim lv As New ListView
             lv.Columns.Add("Automat", 120)
             lv.Columns.Add("ID", 80)
             SaveColumnWidth("UCTEST", lv)

             Assert.Equal(120, GetColumnWidth("UCTEST", "Automat"))
             ' Only the Automat width comes back as saved: ID, added at 80, reads 0, and a column
             ' never saved reads -1, while the file itself gives an empty string for that missing
             ' key.
             Assert.Equal(0, GetColumnWidth("UCTEST", "ID"))
             Assert.Equal(-1, GetColumnWidth("UCTEST", "Findes ikke"))
             Dim gemt As New IniFile.IniFile("listview.ini", False, True)
             Assert.Equal("120", gemt.GetValueBySectionAndKey("LANDEVIK_KUNDE_admin_UCTEST", "Automat"))
             Assert.Equal("", gemt.GetValueBySectionAndKey("LANDEVIK_KUNDE_admin_UCTEST", "Findes ikke"))
             End Sub)
    End Sub

    <Fact>
    Public Sub RaekkehoejdenErFjortenTilDenGemmes()
        LogIn()
        ' A screen name made from a new GUID has no saved entry, so the first read shows the
        ' default height of 14.
        Dim skaerm As String = "UC" & Guid.NewGuid().ToString("N")
        Assert.Equal(14, GetRowHeight(skaerm))
        SaveRowHeight(skaerm, 22)
        Assert.Equal(22, GetRowHeight(skaerm))
    End Sub

    <Fact>
    Public Sub KrypteredeVaerdierLaesesTilbage()
        Dim fil As New IniFile.IniFile("krypteret.ini", True, True)
        fil.AddKey("ADGANGSKODE", "Hemmelig=1", "SYDALOR", True, "gemt krypteret")
        Dim laest As New IniFile.IniFile("krypteret.ini", True, True)
        ' Section and key are written in upper case and read in lower case, so lookups ignore
        ' case, and a value holding an equals sign comes back whole.
        Assert.Equal("Hemmelig=1", laest.GetValueBySectionAndKey("sydalor", "adgangskode"))
        ' The raw file text must not contain the plain value, which shows the key was stored
        ' encrypted.
        Assert.DoesNotContain("Hemmelig", IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "krypteret.ini")))
    End Sub

End Class
