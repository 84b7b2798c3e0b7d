Imports System.Windows.Forms
Imports Xunit

Public Class ProcessListTests
    Private Shared Function Shares(ByVal oList As ListView) As Integer()
        ' Column 3 holds the CPU share as a whole number.
        Return (From oRow As ListViewItem In oList.Items Select CInt(oRow.SubItems(3).Text)).ToArray()
    End Function

    <Fact>
    Public Sub ALoadListsTheBusyProcessesByTheirShareOfTheCpuWithoutTheTotal()
        ' A shell loop keeps one processor fully busy, so its row should show a large share.
        Using oBusy As Process = Process.Start("sh", "-c ""while :; do :; done""")
            Try
                OnUi(Sub()
                         Dim oList As ListView = ShowNewMainWindow().ListView1
                         ' Single fails if the process is missing or listed twice.
                         Dim oRow As ListViewItem = (From oItem As ListViewItem In oList.Items Where oItem.Text = oBusy.Id.ToString).Single()

                         Assert.Equal("sh", oRow.SubItems(1).Text)
                         Assert.True(IsDate(oRow.SubItems(2).Text), "start time: " & oRow.SubItems(2).Text)
                         ' With 4 processors the bound is 100 \ 4 \ 2 = 12, half of the 25 that
                         ' one fully busy processor makes of four, so a share counted against all
                         ' processors still passes.
                         Assert.InRange(CInt(oRow.SubItems(3).Text), 100 \ Environment.ProcessorCount \ 2, 100)
                         ' The arguments arrive joined by spaces with the quotes gone, because
                         ' /proc separates them with NUL bytes.
                         Assert.EndsWith("sh -c while :; do :; done", oRow.SubItems(4).Text)
                         Assert.DoesNotContain(oList.Items.Cast(Of ListViewItem), Function(oItem) oItem.SubItems(1).Text = "_Total")
                         ' The shares must already be in descending order.
                         Assert.Equal(Shares(oList).OrderByDescending(Function(i) i), Shares(oList))
                         Assert.Equal(oList.Items.Count.ToString, Forms.frmMain.lblListCount.Text)
                         ' Text that is not a number gives the caller's numeric fallback.
                         Assert.Equal(5.0, MakeZeroIfNull("n/a", 5))
                     End Sub)
            Finally
                ' The kill sits in Finally, so a failed assertion does not leave the shell
                ' spinning.
                oBusy.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub EachLoadAndRefreshNowSavesTheListAsASnapshot()
        OnUi(Sub()
                 EmptyTheDatabase()
                 Dim oMain As Global.ProcessLogger.frmMain = ShowNewMainWindow()
                 ' The Load saved one snapshot and this refresh saves a second, hence the two time
                 ' rows.
                 oMain.cmdRefresh.PerformClick()

                 Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblDateAndTime"))
                 ' The highest ID belongs to the refresh's snapshot, which should match the list
                 ' now shown.
                 Dim lID As Long = Scalar("SELECT MAX(ID) FROM tblDateAndTime")
                 Assert.Equal(CLng(oMain.ListView1.Items.Count), Scalar("SELECT COUNT(*) FROM tblLog WHERE tblDateAndTime_ID = " & lID))
                 Assert.Equal(Shares(oMain.ListView1).Sum(), CInt(Scalar("SELECT SUM(CPU) FROM tblLog WHERE tblDateAndTime_ID = " & lID)))
             End Sub)
    End Sub

    <Fact>
    Public Sub AHeaderClickSortsByItsColumnAndASecondClickReverses()
        OnUi(Sub()
                 Dim oList As ListView = ShowNewMainWindow().ListView1
                 Dim sNames As Func(Of String()) = Function() (From oRow As ListViewItem In oList.Items Select oRow.SubItems(1).Text).ToArray()

                 ' A click on column 1, the name, sorts by the current culture; a second click on
                 ' the same column reverses the order.
                 Raise(oList, "OnColumnClick", New ColumnClickEventArgs(1))
                 Assert.Equal(sNames().OrderBy(Function(s) s, StringComparer.CurrentCulture), sNames())
                 Raise(oList, "OnColumnClick", New ColumnClickEventArgs(1))
                 Assert.Equal(sNames().OrderByDescending(Function(s) s, StringComparer.CurrentCulture), sNames())
             End Sub)
    End Sub

    <Fact>
    Public Sub TheCountdownReloadsAtZeroAndStopAndResumePauseIt()
        OnUi(Sub()
                 Dim oMain As Global.ProcessLogger.frmMain = ShowNewMainWindow()
                 ' The database is emptied after the window's Load, so only rows saved by the
                 ' countdown's reload are counted.
                 EmptyTheDatabase()
                 ' The private countdown is set to 2 seconds; one saved time row after 4 seconds
                 ' of pumping means it reloaded once.
                 GetType(Global.ProcessLogger.frmMain).GetField("miSeconds", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(oMain, 2)
                 Pump(4000)

                 Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblDateAndTime"))
                 ' lblTime shows the reload's time, which falls within the last 3 seconds.
                 Assert.InRange(CDate(oMain.lblTime.Text), Now.AddSeconds(-3), Now)

                 oMain.cmdStopTimer.PerformClick()
                 Dim sStopped As String = oMain.lblSeconds.Text
                 ' While the timer is stopped, the seconds label must not change.
                 Pump(1500)
                 Assert.Equal(sStopped, oMain.lblSeconds.Text)

                 oMain.cmdResumeTimer.PerformClick()
                 Pump(1500)
                 Assert.True(CInt(oMain.lblSeconds.Text) < CInt(sStopped))
             End Sub)
    End Sub
End Class
