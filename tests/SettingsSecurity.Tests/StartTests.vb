Imports SettingsSecurity

''' <summary>The start, which ends at the checks, and the close, which ends the process: each in a child process.</summary>
Public Class StartTests
    Private Shared Function Run(exe As String, args As String, ByRef output As String) As Integer
        Dim info As New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using child As Process = Process.Start(info)
            output = child.StandardOutput.ReadToEnd()
            Assert.True(child.WaitForExit(60000))
            Return child.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub TheProgramEndsCleanlyAtTheChecks()
        Assert.Equal(0, Run(GetType(frmMain).Assembly.Location, "", ""))
    End Sub

    <Fact>
    Public Sub ClosingDeletesTheExtractedFilesAndEnds()
        Dim output As String = ""
        Assert.Equal(0, Run(GetType(StartTests).Assembly.Location, "close", output))
        Assert.Contains("loaded True", output)
        Dim folder As String = IO.Path.GetDirectoryName(GetType(StartTests).Assembly.Location)
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "makepri.exe")) OrElse IO.File.Exists(IO.Path.Combine(folder, "Settings.xml")))
    End Sub
End Class

''' <summary>The child process of the close test: frmMain_FormClosed ends the process it runs in.</summary>
Public Module Program
    Public Function Main(args As String()) As Integer
        Dim form As frmMain = StartForm(endsOnClose:=True)
        Console.WriteLine("loaded " & IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Settings.xml")))
        form.Close()
        Return 3
    End Function
End Module
