''' <summary>
''' Runs the console program as a separate mono process and checks its exact printed text and exit
''' code, once with no card and once with card inputs supplied through an environment variable. Both
''' tests go through Run, which writes every keystroke at once and then closes input.
''' </summary>
Public Class Module1Tests

    ' Starts App.exe under mono as a user would, with the keys piped in and the card's inputs
    ' given by USB2833_DI (no card when Nothing), and returns what it printed once it has ended.
    Private Shared Function Run(keys As String, inputs As String, ByRef exitCode As Integer) As String
        Dim start As New ProcessStartInfo("mono", "App.exe")
        start.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        start.UseShellExecute = False
        start.RedirectStandardInput = True
        start.RedirectStandardOutput = True
        ' Removing the variable first keeps any value inherited from the test runner from turning
        ' the no-card case into a card case.
        start.EnvironmentVariables.Remove("USB2833_DI")
        If inputs IsNot Nothing Then start.EnvironmentVariables("USB2833_DI") = inputs
        Using program = Process.Start(start)
            ' Reading starts before the keys are written, so a full output pipe cannot stall the
            ' child while the test waits.
            Dim output = program.StandardOutput.ReadToEndAsync()
            program.StandardInput.Write(keys)
            program.StandardInput.Close()
            ' After 30 seconds the child is killed and the test fails instead of hanging.
            If Not program.WaitForExit(30000) Then
                program.Kill()
                Assert.True(False, "the program did not end")
            End If
            exitCode = program.ExitCode
            Return output.Result
        End Using
    End Function

    <Fact>
    Public Sub WithoutCardReportsCreateErrorAndEndsOnAKey()
        Dim exitCode As Integer
        Dim output = Run("x", Nothing, exitCode)

        Assert.Equal("Create Device Error" & vbLf, output)
        Assert.Equal(0, exitCode)
    End Sub

    <Fact>
    Public Sub SetsOutputsAndPrintsInputsEachPassUntilEscape()
        Dim exitCode As Integer
        ' Six keys make two passes of three prompts each: a, b and c answer the first pass, d and
        ' e the next, and ESC ends it.
        Dim output = Run("abcde" & Chr(27), "10000011", exitCode)

        ' Character i of "10000011" gives DIi, so only DI0, DI6 and DI7 read On.
        Dim pass = "Press any key to set DO" & vbLf &
            "DO0 = Off" & vbLf & "DO1 = On" & vbLf & "DO2 = Off" & vbLf & "DO3 = On" & vbLf &
            "DO4 = Off" & vbLf & "DO5 = On" & vbLf & "DO6 = Off" & vbLf & "DO7 = On" & vbLf & vbLf &
            "Press any key to get DI" & vbLf &
            "DI0 = On" & vbLf & "DI1 = Off" & vbLf & "DI2 = Off" & vbLf & "DI3 = Off" & vbLf &
            "DI4 = Off" & vbLf & "DI5 = Off" & vbLf & "DI6 = On" & vbLf & "DI7 = On" & vbLf & vbLf &
            "Press any to continue, ESC to quit" & vbLf
        Assert.Equal(pass & pass, output)
        Assert.Equal(0, exitCode)
    End Sub

End Class
