Imports System.IO
Imports Xunit

Public Class AppStartTests

    ''' <summary>
    ''' Loads the Appstart assembly by name and calls its entry point in this process, passing args
    ''' as the one string-array argument. Anything the entry point starts runs on its own after the
    ''' call returns.
    ''' </summary>
    Private Shared Function RunAppstart(ParamArray args As String()) As Object
        Return Reflection.Assembly.Load("Appstart").EntryPoint.Invoke(Nothing, New Object() {args})
    End Function

    <Fact>
    Public Sub WithNoArgumentItExitsQuietly()
        ' With no argument, the test only requires that the entry point returns without throwing.
        RunAppstart()
    End Sub

    <Fact>
    Public Sub WithAPathItStartsThatProgram()
        Dim folder As String = NewFolder()
        Dim marker As String = Path.Combine(folder, "started.txt")

        ' The script writes the marker file, so the marker appears only if Appstart runs the path
        ' as a program.
        RunAppstart(Script(Path.Combine(folder, "write.sh"), "echo started > '" & marker & "'"))

        Assert.True(Venter(marker))
    End Sub

    <Fact>
    Public Sub ADataFileGoesToTheDesktopsOpener()
        Dim folder As String = NewFolder()
        Dim marker As String = Path.Combine(folder, "opened.txt")
        ' A fake opener placed first on PATH records its first argument, which shows the path
        ' Appstart handed on.
        Script(Path.Combine(folder, "xdg-open"), "echo ""$1"" > '" & marker & "'")
        ' A name with spaces checks that the path reaches the opener as a single argument.
        Dim data As String = Path.Combine(folder, "liste med mellemrum.csv")
        File.WriteAllText(data, "A;B;" & vbLf)
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Try
            RunAppstart(data)
        Finally
            ' PATH is restored in Finally, so later tests do not find the fake opener.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try

        Assert.True(Venter(marker))
        ' TrimEnd drops the newline that echo adds.
        Assert.Equal(data, File.ReadAllText(marker).TrimEnd())
    End Sub

    Private Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "appstart" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>An executable shell script with the one command.</summary>
    Private Shared Function Script(ByVal pPath As String, ByVal pCommand As String) As String
        File.WriteAllText(pPath, "#!/bin/sh" & vbLf & pCommand & vbLf)
        ' WaitForExit makes sure the script is executable before it is run.
        Process.Start("chmod", "+x '" & pPath & "'").WaitForExit()
        Return pPath
    End Function

    Private Shared Function Venter(ByVal pFile As String) As Boolean
        Dim waited As Integer = 0
        ' Polls every 100 ms for up to 10 s until the file exists and is non-empty. The result
        ' only reports existence, so a file still empty at timeout counts as found.
        Do While Not (File.Exists(pFile) AndAlso New FileInfo(pFile).Length > 0) AndAlso waited < 10000
            Threading.Thread.Sleep(100) : waited += 100
        Loop
        Return File.Exists(pFile)
    End Function

End Class
