Imports Xunit

' Each program started as its users start it: mono NNNNNN.exe in the folder that holds all the built
' programs. After its frames it must start the next one by file name and end with code 0.
Public Class HandOnTests
    Private Shared Function RunProgram(name As String) As String
        Dim start As New ProcessStartInfo("mono", name) With {
            .WorkingDirectory = IO.Path.GetDirectoryName(GetType(HandOnTests).Assembly.Location),
            .UseShellExecute = False,
            .RedirectStandardOutput = True}
        ' With this, a break with no debugger attached stops the program with a trap, as on Windows,
        ' where Mono would otherwise go on past it.
        start.EnvironmentVariables("MONO_DEBUG") = "native-debugger-break"
        Using program = Process.Start(start)
            ' The programs it starts write to the same pipe, so its end is read only when they end too.
            Dim output = program.StandardOutput.ReadToEndAsync()
            If Not output.Wait(120000) Then
                program.Kill()
                Assert.Fail(name & " did not end")
            End If
            program.WaitForExit()
            Assert.Equal(0, program.ExitCode)
            Return output.Result
        End Using
    End Function

    ' 061143 is the real program of folder 001: it runs its own frames, then starts its stand-in.
    <Fact>
    Public Sub Program060142StartsProgram061143WhichHandsOnInTurn()
        Assert.Contains("stand-in started as 062144.exe", RunProgram("060142.exe"))
    End Sub

    <Theory>
    <InlineData("061143.exe", "062144.exe")>
    <InlineData("065147.exe", "066148.exe")>
    <InlineData("043120.exe", "044123.exe")>
    <InlineData("067149.exe", "068150.exe")>
    <InlineData("039106.exe", "040107.exe")>
    Public Sub ProgramStartsTheNextOfTheSeries(name As String, nextName As String)
        Assert.Equal("stand-in started as " & nextName, RunProgram(name).Trim())
    End Sub
End Class
