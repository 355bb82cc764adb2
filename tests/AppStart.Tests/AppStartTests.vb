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

        Dim waited As Integer = 0
        Do While Not File.Exists(marker) AndAlso waited < 10000
            Threading.Thread.Sleep(100) : waited += 100
        Loop
        Assert.True(File.Exists(marker))
    End Sub

End Class
