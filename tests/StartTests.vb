<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub BuiltProgramStartsAndKeepsRunning()
        ' CodeBase is a URI, so it is turned into a local file path first.
        Dim exe As String = New Uri(GetType(FormMain).Assembly.CodeBase).LocalPath
        Dim info As New ProcessStartInfo("mono", """" & exe & """") With {.UseShellExecute = False}
        Using p As Process = Process.Start(info)
            Try
                ' WaitForExit returns False if the process is still running after four seconds,
                ' and that is the passing case.
                Assert.False(p.WaitForExit(4000), "the calculator exited at start")
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub
End Class
