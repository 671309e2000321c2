Public Class StartTests

    <Fact>
    Public Sub ProgramKeepsRunningWithItsMainWindow()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ADUserListMaker.exe")
        Using program As Process = Process.Start("mono", """" & exe & """")
            Try
                ' A missing main form or resource ends the program at once.
                Assert.False(program.WaitForExit(5000))
            Finally
                If Not program.HasExited Then program.Kill()
            End Try
        End Using
    End Sub
End Class
