' Shows process log rows by joining tblDateAndTime snapshots with their tblLog entries, filtered
' by a date range, an Idle option, a CPU threshold and an optional TOP limit. LoadTheForm sets
' default filters, shows the form, then fills ListView1 through LoadTheList, which Refresh and the
' date panel's OK button also call. The date boxes are edited through a shared calendar and time
' picker. Both write into whichever box bSetFrom points at, and that flag is set by
' single-clicking a box. Double-clicking a row opens frmDetails for that snapshot.
Imports System.Data.OleDb
Public Class frmLogs
    Private msModuleName As String = "frmLogs"

    Private Sub frmLogs_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load


    End Sub
    ''' <summary>
    ''' Picks which box SetTheDateBox writes: True targets txtFrom, False targets txtTo. It starts
    ''' True, so picker changes go to txtFrom until txtTo is clicked.
    ''' </summary>
    Dim bSetFrom As Boolean = True
    ''' <summary>
    ''' Defaults the range to all of today, from 00:00:00 to 23:59:59. The form is shown before the
    ''' list loads, and the result is True only when no exception was caught.
    ''' </summary>
    Public Function LoadTheForm(ByRef ID As String, ByRef CallingForm As Windows.Forms.Form) As Boolean
        LoadTheForm = False
        Try
            cboIdle.SelectedIndex = 1
            cboCpu.SelectedIndex = 4
            cboTop.SelectedIndex = 0
            txtFrom.Text = Format(Now, "yyyy-MM-dd 00:00:00")
            txtTo.Text = Format(Now, "yyyy-MM-dd 23:59:59")

            Me.Show()

            LoadTheList()
            LoadTheForm = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl)
        End Try
    End Function

    Private Sub cmdRefresh_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefresh.Click
        LoadTheList()
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 from scratch on each call. Column order is MainID, SubID, ProcessID,
    ''' CreationTime, StartTime, ProcessName, CPU, which the double-click handler relies on.
    ''' </summary>
    Private Function LoadTheList() As Boolean
        Cursor = Cursors.WaitCursor
        LoadTheList = False
        Dim cmd As New OleDbCommand
        Dim rs As OleDbDataReader
        Dim lCount As Integer
        Try

            ListView1.Items.Clear()
            Dim SQL As String = ""

            '===================================================================


            SQL = SQL & " SELECT " & IIf(cboTop.SelectedIndex = 0, "", "TOP " & cboTop.Text) & " tblLog.tblDateAndTime_ID as MainID, "
            SQL = SQL & " tblLog.ID as SubID, "
            SQL = SQL & " tblDateAndTime.PCName as PCName, "
            SQL = SQL & " tblDateAndTime.DateAndTime as CreationTime, "
            SQL = SQL & " tblLog.StartTime, tblLog.ProcessID, tblLog.ProcessName, tblLog.CPU  "
            SQL = SQL & " FROM tblDateAndTime INNER JOIN tblLog ON tblDateAndTime.ID = tblLog.tblDateAndTime_ID "
            SQL = SQL & " WHERE (1=1)  "

            ' OleDb binds ? placeholders by position, not by name, so the From and To parameters
            ' below must be added in this order.
            SQL = SQL & " And   ((tblDateAndTime.DateAndTime)>=?) "
            SQL = SQL & " And   ((tblDateAndTime.DateAndTime)<=?) "
            ' Index 0 keeps Idle rows; any other index excludes them.
            If cboIdle.SelectedIndex = 0 Then

            Else
                SQL = SQL & " And   ((tblLog.ProcessName) <> 'Idle') "
            End If
            ' The comparison is strict, so a row whose CPU equals the combo value is left out.
            SQL = SQL & " AND   ((tblLog.CPU) > " & cboCpu.Text & ") "
            ' Newest snapshots come first, so a TOP limit keeps the most recent rows.
            SQL = SQL & " ORDER BY tblDateAndTime.DateAndTime DESC "
            '==================================================================
            cmd = New OleDbCommand(SQL, db)
            ' If a box's text is not a valid date, CDate throws. The error is logged and the list
            ' stays cleared.
            cmd.Parameters.Add("@DateFrom", OleDbType.Date).Value = CDate(txtFrom.Text)
            cmd.Parameters.Add("@DateTo", OleDbType.Date).Value = CDate(txtTo.Text)
            rs = cmd.ExecuteReader
            If rs.HasRows = True Then
                While rs.Read
                    Dim LvItem As New ListViewItem

                    Dim dt As DateTime
                    LvItem.Text = rs.Item("MainID").ToString
                    LvItem.SubItems.Add(rs.Item("SubID").ToString)
                    LvItem.SubItems.Add(rs.Item("ProcessID").ToString)

                    ' The round trip through dt shows the creation time with dashes, whatever form
                    ' the reader's value had.
                    dt = Format(rs.Item("CreationTime"), "yyyy/MM/dd HH:mm:ss")
                    LvItem.SubItems.Add(Format(dt, "yyyy-MM-dd HH:mm:ss"))


                    LvItem.SubItems.Add(rs.Item("StartTime").ToString)
                    LvItem.SubItems.Add(rs.Item("ProcessName").ToString)
                    LvItem.SubItems.Add(rs.Item("CPU").ToString)
                    ListView1.Items.Add(LvItem)

                End While
            End If
            ' Set only after all rows are read, so it shows 0 when nothing matched.
            lblListCount.Text = ListView1.Items.Count
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheList", ex.Message, lCount)

        Finally
            Me.Cursor = Cursors.Default
            ' rs is still Nothing if the failure happened before ExecuteReader returned.
            If rs IsNot Nothing Then rs.Close()
            rs = Nothing
            cmd.Dispose()
            cmd = Nothing
        End Try
    End Function

    Private Sub StatusStrip1_ItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' The single click that comes before a double-click is what points the picker at this box.
    ''' </summary>
    Private Sub txtFrom_Click(sender As Object, e As System.EventArgs) Handles txtFrom.Click
        bSetFrom = True
    End Sub

    Private Sub txtFrom_DoubleClick(sender As Object, e As System.EventArgs) Handles txtFrom.DoubleClick
        ' Setting the calendar and the time picker raises DateChanged and ValueChanged, which
        ' rewrite the box chosen by bSetFrom. The box is read before either is set, and the time is
        ' set last, so the final text holds both the chosen date and time.
        Dim dFrom As Date = CDate(txtFrom.Text)
        MonthCalendar1.SelectionStart = Format(dFrom, "yyyy-MM-dd")
        ' The fixed date only carries the time, because SetTheDateBox reads just HH:mm:ss from the
        ' picker.
        dtTime.Value = CDate("2000-01-01 " & Format(dFrom, "HH:mm:ss"))
        GroupBoxDateTime.Visible = True

    End Sub

    Private Sub txtTo_Click(sender As Object, e As System.EventArgs) Handles txtTo.Click
        bSetFrom = False
    End Sub

    Private Sub txtTo_DoubleClick(sender As Object, e As System.EventArgs) Handles txtTo.DoubleClick
        Dim dTo As Date = CDate(txtTo.Text)
        MonthCalendar1.SelectionStart = Format(dTo, "yyyy-MM-dd")
        dtTime.Value = CDate("2000-01-01 " & Format(dTo, "HH:mm:ss"))
        GroupBoxDateTime.Visible = True
    End Sub

    Private Sub MonthCalendar1_DateChanged(sender As System.Object, e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged
        SetTheDateBox()
    End Sub
    ''' <summary>
    ''' Joins the calendar's date with the picker's time. A calendar day of D and a picker time of T
    ''' give "D T" in yyyy-MM-dd HH:mm:ss form.
    ''' </summary>
    Private Sub SetTheDateBox()
        Try
            If bSetFrom = True Then
                txtFrom.Text = Format(MonthCalendar1.SelectionStart, "yyyy-MM-dd") & " " & Format(dtTime.Value, "HH:mm:ss")
            Else
                txtTo.Text = Format(MonthCalendar1.SelectionStart, "yyyy-MM-dd") & " " & Format(dtTime.Value, "HH:mm:ss")
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetTheDateBox", ex.Message, Erl)
        End Try
    End Sub

    Private Sub dtTime_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtTime.ValueChanged
        SetTheDateBox()
    End Sub

    ''' <summary>
    ''' Hides the panel and reloads so the edited range takes effect.
    ''' </summary>
    Private Sub cmdDateTimeOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdDateTimeOK.Click
        GroupBoxDateTime.Visible = False
        LoadTheList()
    End Sub

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As System.EventArgs) Handles ListView1.DoubleClick
        ' Passes the MainID (column 0) and the formatted creation time (column 3) of the first
        ' selected row.
        frmDetails.LoadTheForm(ListView1.SelectedItems(0).SubItems(0).Text, ListView1.SelectedItems(0).SubItems(3).Text, Me)


    End Sub
End Class
