Imports Xunit

' The program keeps one database connection and its settings in globals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The program's globals as the start sets them for the seeded installation.</summary>
Module Program
    Public Sub LogIn()
        LANDEVIK_DATASOURCE = "127.0.0.1"
        CUSTOMER_DATASOURCE = "127.0.0.1"
        CUSTOMER_INITIALCATALOG = "LANDEVIK_KUNDE"
        CUSTOMER_USERID = "landevik"
        CUSTOMER_PASSWORD = "landevik"
        Assert.True(OpenDBCustomer())
        glbUserLogedOn = Sydalor.Util.DataLayer.Bruger.HentFraBrugerNavnAdgangskode("admin", "admin")
    End Sub
End Module
