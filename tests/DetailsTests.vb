Imports System.Windows.Forms
Imports Xunit

Public Class DetailsTests
    <Fact>
    Public Sub ADoubleClickedLogsRowOpensItsSnapshotByCpuAndAClickShowsARow()
        Dim sCpus As String() = Nothing
        Dim sDetails As String = ""
        Dim iRefreshed As Integer = 0

        OnUi(Sub()
                 ' The returned ID is the snapshot's time row, which is reused below to add a late
                 ' row to the same snapshot.
                 Dim lID As Long = LogsTests.SaveASnapshot()
                 Dim oLogs As Global.ProcessLogger.frmLogs = Forms.frmLogs
                 oLogs.LoadTheForm(0, Forms.frmMain)
                 oLogs.ListView1.Items(0).Selected = True

                 ' The dialog is modal: it is read and closed from inside its own message loop.
                 Dim oTimer As New Timer With {.Interval = 300}
                 ' Stop comes first, so the handler runs once and a slow handler is not re-entered
                 ' by a later tick.
                 AddHandler oTimer.Tick, Sub()
                                             oTimer.Stop()
                                             Dim oDetails As Global.ProcessLogger.frmDetails = Forms.frmDetails
                                             ' Column 6 holds the CPU. The expected order, 90
                                             ' first and 3 last, is numeric and descending, and
                                             ' quiet's saved "03" comes back as "3".
                                             sCpus = (From oRow As ListViewItem In oDetails.ListView1.Items Select oRow.SubItems(6).Text).ToArray()
                                             ' The first row is Idle at 90, so the click shows
                                             ' Idle's process name and command line.
                                             oDetails.ListView1.Items(0).Selected = True
                                             Raise(oDetails.ListView1, "OnClick", EventArgs.Empty)
                                             sDetails = oDetails.txtDetails.Text
                                             ' A fourteenth row is added to the snapshot after the
                                             ' dialog opened, so only the refresh can show it.
                                             Forms.frmMain.AddProcessToDatabase(lID, New ListViewItem(New String() {"13", "late", "", "01", "late"}))
                                             oDetails.cmdRefresh.PerformClick()
                                             iRefreshed = oDetails.ListView1.Items.Count
                                             ' Closing ends the modal loop, so the double-click
                                             ' below returns and the step finishes.
                                             oDetails.Close()
                                         End Sub
                 oTimer.Start()
                 ' The double-click opens the dialog modally and returns only after the timer's
                 ' handler has closed it.
                 Raise(oLogs.ListView1, "OnDoubleClick", EventArgs.Empty)
             End Sub)

        Assert.Equal(New String() {"90", "70", "70", "70", "70", "70", "70", "70", "70", "70", "70", "60", "3"}, sCpus)
        Assert.Contains("Process Name:" & vbTab & "Idle", sDetails)
        Assert.Contains("Command Line:" & vbTab & "Idle --run", sDetails)
        ' 14 = the thirteen saved rows plus the late one.
        Assert.Equal(14, iRefreshed)
    End Sub
End Class
