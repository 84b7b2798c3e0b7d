Imports System.IO
Imports System.Net
Imports Xunit

Public Class ButtonsTests
    ''' <summary>
    ''' Every update test deletes this file first, so a copy left by an earlier run can neither pass
    ''' the byte comparison nor be started.
    ''' </summary>
    Private ReadOnly msTarget As String = Path.Combine(ProgramFolder, "ProcessLogger_Install.exe")

    <Fact>
    Public Sub UpdateDownloadsTheInstallerStartsItAndClosesTheWindow()
        ' The server answers with the bytes of InstallService.exe from the program folder, a file
        ' that exists and can be run, so the copy that lands in msTarget can be compared byte for
        ' byte.
        Dim bServed As Byte() = File.ReadAllBytes(Path.Combine(ProgramFolder, "InstallService.exe"))
        Dim sAsked As String = ""
        Dim oMain As Global.ProcessLogger.frmMain = Nothing
        File.Delete(msTarget)
        ' The watch starts before the click because WatchForProcess reads only processes that were
        ' absent when it began, so the installer is caught even if it exits at once.
        Dim oStarted As Task(Of Boolean) = WatchForProcess("ProcessLogger_Install.exe")

        Using oServer As New HttpListener
            oServer.Prefixes.Add("http://127.0.0.1:18733/")
            oServer.Start()
            ' BeginGetContext is called only once, so only one request gets an answer. The handler
            ' records the path it was asked for and sends the whole file with its length set, so
            ' the download can report 100 percent.
            oServer.BeginGetContext(Sub(oResult)
                                        Dim oContext As HttpListenerContext = oServer.EndGetContext(oResult)
                                        sAsked = oContext.Request.Url.AbsolutePath
                                        oContext.Response.ContentLength64 = bServed.Length
                                        oContext.Response.OutputStream.Write(bServed, 0, bServed.Length)
                                        oContext.Response.Close()
                                    End Sub, Nothing)
            ' The listener is disposed when the Using block ends, so this step must return only
            ' after the download has finished.
            OnUi(Sub()
                     oMain = ShowNewMainWindow()
                     oMain.cmdUpdate.PerformClick()
                 End Sub)
        End Using

        ' Result waits up to the watcher's 20 seconds; True means a process naming the downloaded
        ' file appeared.
        Assert.True(oStarted.Result)
        Assert.Equal("/ProcessLogger_Update.exe", sAsked)
        Assert.Equal(bServed, File.ReadAllBytes(msTarget))
        Assert.Equal("Download done", oMain.lblStatus.Text)
        Assert.Equal(100, oMain.ProgressBar1.Value)
        ' A disposed window shows that it closed itself after starting the installer.
        Assert.True(oMain.IsDisposed)
    End Sub

    <Fact>
    Public Sub AFailedUpdateIsLoggedAndShownStartsNothingAndKeepsTheWindow()
        ' Only log text written after this length is read, so entries from earlier tests do not
        ' count.
        Dim iLogLength As Integer = ErrorLogText().Length
        Dim oMain As Global.ProcessLogger.frmMain = Nothing
        File.Delete(msTarget)

        ' No listener is running this time, so the download fails.
        OnUi(Sub()
                 oMain = ShowNewMainWindow()
                 oMain.cmdUpdate.PerformClick()
             End Sub)

        Assert.StartsWith("Error: ", oMain.lblStatus.Text)
        Assert.False(oMain.IsDisposed)
        Dim sEntries As String = ErrorLogText().Substring(iLogLength)
        Assert.Contains("Module Name: frmMain" & vbNewLine & "Routine: cmdUpdate_Click", sEntries)
        ' A try to start the missing file would have written a second entry.
        Assert.Single(Text.RegularExpressions.Regex.Matches(sEntries, "Module Name:").Cast(Of Object))
    End Sub

    <Fact>
    Public Sub ServiceStartsTheServiceInstaller()
        Dim oMain As Global.ProcessLogger.frmMain = Nothing
        OnUi(Sub() oMain = ShowNewMainWindow())
        Dim oStarted As Task(Of Boolean) = WatchForProcess("InstallService.exe")
        OnUi(Sub() oMain.cmdService.PerformClick())
        Assert.True(oStarted.Result)
    End Sub
End Class
