Imports System.Windows.Forms
Imports Xunit

Public Class LogsTests
    ''' <summary>
    ''' Saves one snapshot through the main window's own code: Idle at 90, busy at 60, quiet at 3
    ''' and ten workers at 70.
    ''' </summary>
    Friend Shared Function SaveASnapshot() As Long
        ' Emptying first makes this snapshot the only one, so the list counts below depend on this
        ' test alone.
        EmptyTheDatabase()
        ConnectToDatabase(db)
        Dim lID As Long = 0
        Forms.frmMain.AddDateAndTimeRow(lID)
        ' Each row holds the process ID, the name and the CPU; quiet's "03" keeps a leading zero.
        Dim oRows As New List(Of String()) From {New String() {"0", "Idle", "90"}, New String() {"11", "busy", "60"}, New String() {"12", "quiet", "03"}}
        For i As Integer = 1 To 10
            ' Ten workers with IDs 101 to 110 share a name and a CPU value, which gives thirteen
            ' rows in all.
            oRows.Add(New String() {CStr(100 + i), "worker", "70"})
        Next
        For Each sRow As String() In oRows
            ' The item's five columns follow the main list's layout: ID, name, an empty start
            ' time, CPU, and a command line made of the name plus " --run".
            Forms.frmMain.AddProcessToDatabase(lID, New ListViewItem(New String() {sRow(0), sRow(1), "", sRow(2), sRow(1) & " --run"}))
        Next
        Return lID
    End Function

    <Fact>
    Public Sub ViewLogsListsTodaysRowsAndEachFilterNarrowsThem()
        OnUi(Sub()
                 SaveASnapshot()
                 Dim oLogs As Global.ProcessLogger.frmLogs = Forms.frmLogs
                 Forms.frmMain.cmdViewLogs.PerformClick()
                 ' Not Idle, CPU above 50, today, all.
                 Assert.Equal(11, oLogs.ListView1.Items.Count)

                 ' Index 0 of cboIdle lets Idle in, so 11 + Idle = 12.
                 oLogs.cboIdle.SelectedIndex = 0
                 oLogs.cmdRefresh.PerformClick()
                 Assert.Equal(12, oLogs.ListView1.Items.Count)

                 ' Index 0 of cboCpu drops the CPU floor and adds quiet at 3, which gives 13.
                 oLogs.cboCpu.SelectedIndex = 0
                 oLogs.cmdRefresh.PerformClick()
                 Assert.Equal(13, oLogs.ListView1.Items.Count)

                 ' Index 1 of cboTop caps the list at ten of the thirteen rows.
                 oLogs.cboTop.SelectedIndex = 1
                 oLogs.cmdRefresh.PerformClick()
                 Assert.Equal(10, oLogs.ListView1.Items.Count)

                 ' A From of tomorrow at midnight leaves the snapshot outside the range, so both
                 ' the list and its count are empty.
                 oLogs.txtFrom.Text = Format(Today.AddDays(1), "yyyy-MM-dd HH:mm:ss")
                 oLogs.cmdRefresh.PerformClick()
                 Assert.Equal(0, oLogs.ListView1.Items.Count)
                 Assert.Equal("0", oLogs.lblListCount.Text)
             End Sub)
    End Sub

    <Fact>
    Public Sub TheDatePickerWritesIntoTheBoxDoubleClickedAndOkReloads()
        OnUi(Sub()
                 SaveASnapshot()
                 Dim oLogs As Global.ProcessLogger.frmLogs = Forms.frmLogs
                 oLogs.LoadTheForm(0, Forms.frmMain)
                 Assert.Equal(11, oLogs.ListView1.Items.Count)

                 ' A day and a time that the calendar and the time picker do not hold yet.
                 Dim sTo As String = Format(Today.AddDays(-2), "yyyy-MM-dd") & " 12:34:56"
                 oLogs.txtTo.Text = sTo
                 ' The click comes first and then the double-click, as a user's double-click
                 ' raises them; the double-click opens the picker, and opening it must leave the
                 ' box's text unchanged.
                 Raise(oLogs.txtTo.TextBox, "OnClick", EventArgs.Empty)
                 Raise(oLogs.txtTo.TextBox, "OnDoubleClick", EventArgs.Empty)
                 Assert.True(oLogs.GroupBoxDateTime.Visible)
                 Assert.Equal(sTo, oLogs.txtTo.Text)
                 ' The new calendar date replaces only the date part of the box and keeps
                 ' 12:34:56.
                 oLogs.MonthCalendar1.SetDate(Today.AddDays(-1))
                 Assert.Equal(Format(Today.AddDays(-1), "yyyy-MM-dd") & " 12:34:56", oLogs.txtTo.Text)

                 ' OK hides the picker and reloads; a To of yesterday ends before today's
                 ' snapshot, so no row is listed.
                 oLogs.cmdDateTimeOK.PerformClick()
                 Assert.False(oLogs.GroupBoxDateTime.Visible)
                 Assert.Equal(0, oLogs.ListView1.Items.Count)
             End Sub)
    End Sub

    <Fact>
    Public Sub ADateBoxThatCannotBeReadIsWrittenToTheErrorLogBesideTheProgramAndListsNothing()
        Dim iLogLength As Integer = ErrorLogText().Length
        OnUi(Sub()
                 SaveASnapshot()
                 Dim oLogs As Global.ProcessLogger.frmLogs = Forms.frmLogs
                 oLogs.LoadTheForm(0, Forms.frmMain)
                 ' Text that cannot be read as a date makes the load fail. The failure goes to the
                 ' error log, the list stays empty and the click raises nothing.
                 oLogs.txtFrom.Text = "not a date"
                 oLogs.cmdRefresh.PerformClick()
                 Assert.Equal(0, oLogs.ListView1.Items.Count)
             End Sub)
        Dim sEntry As String = ErrorLogText().Substring(iLogLength)
        ' The entry names the form and the routine on separate lines.
        Assert.Contains("Module Name: frmLogs" & vbNewLine & "Routine: LoadTheList", sEntry)
    End Sub
End Class
