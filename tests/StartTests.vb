Imports System.IO
Imports Xunit

Public Class StartTests
    <Fact>
    Public Sub TheProgramsStartOpensTheMainWindowTitledWithItsVersion()
        Dim sProgram As String = Path.Combine(ProgramFolder, "ProcessLogger.exe")
        ' The title is matched together with its quotes, as xwininfo prints window names, and
        ' carries the version read from the program file.
        Dim sTitle As String = """ProcessLogger, v." & Reflection.AssemblyName.GetAssemblyName(sProgram).Version.ToString & """"
        Dim bShown As Boolean = False

        Using oProgram As Process = Process.Start(New ProcessStartInfo("mono", """" & sProgram & """") With {.UseShellExecute = False})
            Dim oWatch As Stopwatch = Stopwatch.StartNew()
            ' The X window tree is polled every 250 ms for up to a minute.
            Do Until bShown OrElse oWatch.ElapsedMilliseconds > 60000
                Threading.Thread.Sleep(250)
                Using oWindows As Process = Process.Start(New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    bShown = oWindows.StandardOutput.ReadToEnd().Contains(sTitle)
                End Using
            Loop
            ' The program is killed whether or not the window appeared, and the test waits until
            ' it has exited.
            oProgram.Kill()
            oProgram.WaitForExit()
        End Using

        Assert.True(bShown, sTitle & " was not shown")
    End Sub
End Class
