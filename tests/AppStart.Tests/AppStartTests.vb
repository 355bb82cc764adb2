Imports System.IO
Imports Xunit

Public Class AppStartTests

    Private Shared Function RunAppstart(ParamArray args As String()) As Object
        Return Reflection.Assembly.Load("Appstart").EntryPoint.Invoke(Nothing, New Object() {args})
    End Function

    <Fact>
    Public Sub WithNoArgumentItExitsQuietly()
        RunAppstart()
    End Sub

    <Fact>
    Public Sub WithAPathItStartsThatProgram()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "appstart" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim marker As String = Path.Combine(folder, "started.txt")
        Dim script As String = Path.Combine(folder, "write.sh")
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo started > '" & marker & "'" & vbLf)
        Process.Start("chmod", "+x '" & script & "'").WaitForExit()

        RunAppstart(script)

        Assert.True(Venter(marker))
    End Sub

    <Fact>
    Public Sub ADataFileGoesToTheDesktopsOpener()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "appstart" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim marker As String = Path.Combine(folder, "opened.txt")
        Dim opener As String = Path.Combine(folder, "xdg-open")
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & marker & "'" & vbLf)
        Process.Start("chmod", "+x '" & opener & "'").WaitForExit()
        Dim data As String = Path.Combine(folder, "liste med mellemrum.csv")
        File.WriteAllText(data, "A;B;" & vbLf)
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Try
            RunAppstart(data)
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try

        Assert.True(Venter(marker))
        Assert.Equal(data, File.ReadAllText(marker).TrimEnd())
    End Sub

    Private Shared Function Venter(ByVal pFile As String) As Boolean
        Dim waited As Integer = 0
        Do While Not (File.Exists(pFile) AndAlso New FileInfo(pFile).Length > 0) AndAlso waited < 10000
            Threading.Thread.Sleep(100) : waited += 100
        Loop
        Return File.Exists(pFile)
    End Function

End Class
