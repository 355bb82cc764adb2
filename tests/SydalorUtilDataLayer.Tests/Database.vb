Imports Sydalor.Util.Data
Imports Xunit

' SolBase is one shared connection, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The seeded databases on the SQL Server stand-in (stubs/SqlServer).</summary>
Module Database
    Public Const KUNDE As String = "LANDEVIK_KUNDE"

    Public Sub OpenKunde()
        Assert.True(SolBase.GetInstance.Open("127.0.0.1", KUNDE, "landevik", "landevik"))
    End Sub

    Public Sub OpenCentral()
        Assert.True(SolBase.GetInstance.Open("127.0.0.1", "SBS BASE", "<DB_USER>", "<DB_PASSWORD>"))
    End Sub

    Public Sub Execute(ByVal pSql As String)
        Assert.True(SolBase.GetInstance.ExecuteQuery(pSql, Nothing) >= 0, pSql)
    End Sub
End Module
