' Samples per-process CPU use through WMI performance counters, shows processes with nonzero CPU
' in ListView1, and logs each sample to an OLE DB database. The form's Load event opens the
' connection held in db and fills the list; after that, TimerRefresh counts miSeconds down and
' reloads the list at zero, and a button reloads it on demand. LoadTheList builds rows with
' columns in a fixed order: 0 PID, 1 name, 2 start time, 3 CPU, 4 command line. FillInTheBlanks,
' RecalculateTheList and AddProcessToDatabase all read those columns by index. Each load ends by
' writing one tblDateAndTime row and one tblLog row per process, and errors are logged through
' WriteToErrorLog rather than raised.
#Region "Imports"
Imports System.Runtime.CompilerServices
Imports System.Management
#End Region


Public Class frmMain
    ''' <summary>
    ''' Passed as the first argument of every WriteToErrorLog call so that log entries name this
    ''' form.
    ''' </summary>
    Private msModuleName As String = "frmMain"
    ''' <summary>
    ''' Countdown shown in lblSeconds. TimerRefresh_Tick takes one off per tick and resets it to 60
    ''' when it reaches zero.
    ''' </summary>
    Private miSeconds As Integer = 60
    ''' <summary>
    ''' Destination for the installer that cmdUpdate_Click downloads, placed beside the running
    ''' executable.
    ''' </summary>
    Private msTargetForDownloadUpdateFile As String = My.Application.Info.DirectoryPath & "\ProcessLogger_Install.exe"

    Private Sub TimerTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerTime.Tick
        Try
            lblTime.Text = Format(Now(), "yyyy-MM-dd HH:mm:ss")
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "TimerTime_Tick", ex.Message, Erl())
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The title is the assembly name plus its full version, for example "ProcessLogger,
            ' v.1.0.0.0".
            Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString

            db = New OleDb.OleDbConnection

            ' The result does not gate anything: the list loads either way. If no connection
            ' exists, the database inserts fail and are logged per call.
            If ConnectToDatabase(db, "") Then

            End If

            ' The form is shown before the WMI query runs, because LoadTheList blocks the UI
            ' thread until every row is built and saved.
            Me.Show()

            'Load the list
            LoadTheList()
            
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "frmMain_Load", ex.Message, Erl())
        End Try
    End Sub


    ''' <summary>
    ''' Builds rows from Process.GetProcesses and skips PID 0. The CPU column is left-padded to 20
    ''' digits so that text sorting matches numeric order.
    ''' </summary>
    Private Sub LoadTheList_old()
        Dim Counter As Integer = 0

        Try
            If ListView1.Items.Count > 0 Then ListView1.Items.Clear()

            For Each oProcess As Process In Process.GetProcesses

                Counter += 1

                If Counter = 156 Then

                End If


                If oProcess.Id = 0 Then

                Else
                    Dim Lvi As New ListViewItem
                    Dim sPaddedTime As String

                    Lvi.Text = oProcess.Id
                    Lvi.SubItems.Add(oProcess.ProcessName)
                    Lvi.SubItems.Add(oProcess.StartTime)
                    ' Milliseconds is only the 0–999 millisecond part of the TimeSpan. For
                    ' example, 42 becomes seventeen zeros followed by "042" after the Substring.
                    sPaddedTime = "00000000000000000000" & oProcess.TotalProcessorTime.Milliseconds.ToString
                    Lvi.SubItems.Add(sPaddedTime.Substring(sPaddedTime.Length - 20))

                    ListView1.Items.Add(Lvi)
                End If
            Next

            lblListCount.Text = ListView1.Items.Count

            'sort:
            SortMyListViewByColumn(ListView1, 3, False, True)

        Catch ex As Exception
            ' Counter replaces Erl here, so the log records how many processes had been visited
            ' when the failure occurred.
            WriteToErrorLog(msModuleName, "LoadTheList", ex.Message, Counter)
        End Try
    End Sub

    Private Sub TimerRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        Try
            miSeconds -= 1

            lblSeconds.Text = miSeconds

            ' The timer stays off during the reload and is turned back on afterwards. The next
            ' countdown therefore starts only after the list and database writes have finished.
            If miSeconds <= 0 Then
                miSeconds = 60
                TimerRefresh.Enabled = False
                LoadTheList()
                TimerRefresh.Enabled = True
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "TimerRefresh_Tick", ex.Message, Erl())
        End Try
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        SortMyListViewByColumn(ListView1, e.Column, False, False)
    End Sub

    Private Sub cmdStopTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopTimer.Click
        ' Pausing keeps miSeconds, so resuming continues the countdown from where it stopped.
        TimerRefresh.Enabled = False
    End Sub

    Private Sub cmdResumeTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResumeTimer.Click
        TimerRefresh.Enabled = True
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' A manual refresh leaves miSeconds alone, so the automatic reload still happens on its
        ' own schedule.
        LoadTheList()
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 from one WMI snapshot, then adds start times, sorts, converts CPU to a
    ''' share of the total, and saves the result to the database. The return value is always an
    ''' empty string.
    ''' </summary>
    Private Function LoadTheList() As String
        Dim sRtn As String = ""

        Try

            ListView1.SuspendLayout()
            ListView1.Items.Clear()

            Dim Lvi As ListViewItem

            ' This WMI class returns one instance per process plus a "_Total" instance.
            ' ReturnTheTotal later relies on that "_Total" row being present.
            Dim searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PerfFormattedData_PerfProc_Process")
            Dim sPaddedCpu As String

            For Each queryObj As ManagementObject In searcher.Get
                Dim PercentProcessorTime = MakeZeroIfNull(queryObj("PercentProcessorTime"), "")

                ' Only instances with nonzero CPU get a row. If "_Total" itself reads zero, it is
                ' left out as well.
                If PercentProcessorTime > 0 Then
                    Lvi = New ListViewItem
                    Lvi.Text = queryObj("IDProcess")

                    Lvi.SubItems.Add(queryObj.Item("Name"))

                    ' Placeholder for column 2 so that CPU stays at index 3. FillInTheBlanks fills
                    ' in the start time.
                    Lvi.SubItems.Add("")

                    ' Eight zeros are prepended and the last six characters are kept, so text
                    ' order matches numeric order. For example, 7 becomes "00000007" and then
                    ' "000007".
                    sPaddedCpu = "00000000" & queryObj("PercentProcessorTime")
                    Lvi.SubItems.Add(sPaddedCpu.Substring(sPaddedCpu.Length - 6))

                    ' Runs a second WMI query for each row, keyed on the PID in column 0.
                    Lvi.SubItems.Add(GetCommandLineOfProcess(CLng(Lvi.Text)))

                    FillInTheBlanks(Lvi)

                    ListView1.Items.Add(Lvi)
                End If
            Next

            ListView1.ResumeLayout()

            'sort:
            SortMyListViewByColumn(ListView1, 3, False, True)

            ' Must run after the sort and before the count. It removes the "_Total" row and
            ' rewrites column 3 as a percentage of that total.
            RecalculateTheList()

            ' Counted after the "_Total" row is removed, so the count matches the rows shown.
            lblListCount.Text = ListView1.Items.Count

            searcher = Nothing

            ' Every load, automatic or manual, adds a new snapshot to the database.
            AddListToDatabase()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheList", ex.Message, Erl())
        End Try

        Return sRtn
    End Function

    ''' <summary>
    ''' Returns the CommandLine of the last matching Win32_Process instance. It returns an empty
    ''' string when nothing matches or the query fails.
    ''' </summary>
    Public Function GetCommandLineOfProcess(pID As Int64) As String
        Dim sRtn As String = ""

        Try
            Dim searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_Process WHERE ProcessId = " & pID)

            For Each queryObj As ManagementObject In searcher.Get
                sRtn = queryObj("CommandLine")
            Next queryObj

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "GetCommandLineOfProcess", ex.Message, Erl())
        End Try

        Return sRtn
    End Function

    ''' <summary>
    ''' Places a 0–100 ProgressBar over every row in ColumnIndex. Each bar's X is the sum of the
    ''' widths of all earlier columns, and its value is read from ColumnIndexWithValue. The bars are
    ''' not tracked, so each call adds another set. The method returns False regardless of outcome.
    ''' </summary>
    Public Function ListViewAddProgressBar(ByRef pListView As ListView, ColumnIndex As Integer, ColumnIndexWithValue As Integer) As Boolean
        Dim bRtn As Boolean = False

        Try
            For Each lvi As ListViewItem In pListView.Items
                Dim pbar As New ProgressBar()
                Dim rect As Rectangle

                rect = lvi.Bounds
                rect.Width = pListView.Columns(ColumnIndex).Width

                If ColumnIndex > 0 Then
                    For i As Integer = 0 To ColumnIndex - 1
                        rect.X += pListView.Columns(i).Width
                    Next
                End If

                pbar.Minimum = 0
                pbar.Maximum = 100
                pbar.Value = MakeZeroIfNull(lvi.SubItems(ColumnIndexWithValue).Text, "")
                pbar.Parent = pListView

                pbar.SetBounds(rect.X, rect.Y, rect.Width, rect.Height)
                pbar.Visible = True
            Next


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ListViewAddProgressBar", ex.Message, Erl())
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Builds a row keyed by the key argument and names its ProgressBar after that key, which is
    ''' how UpdateItemValue finds it later.
    ''' </summary>
    Private Sub AddLVItem(ByVal key As String, ByVal name As String, ByVal value As Integer)
        Dim li As New ListViewItem()
        Dim pb As New ProgressBar()

        li.SubItems(0).Text = name
        li.SubItems.Add(value.ToString())
        li.SubItems.Add("")
        li.SubItems.Add(key)

        ListView1.Items.Add(li)

        Dim rect As Rectangle = li.SubItems(4).Bounds
        pb.SetBounds(rect.X, rect.Y, rect.Width, rect.Height)
        pb.Minimum = 0
        pb.Maximum = 100
        pb.Value = value
        pb.Name = key

        ListView1.Controls.Add(pb)
    End Sub

    Private Sub UpdateProgressBars()
        For Each li As ListViewItem In ListView1.Items
            UpdateItemValue(li.Text, CInt(li.SubItems(3).Text))
        Next
    End Sub

    ''' <summary>
    ''' Looks up the row whose column 3 equals key and the bar whose Name equals key, and updates
    ''' whichever of the two exists. If neither matches, nothing happens.
    ''' </summary>
    Private Sub UpdateItemValue(ByVal key As String, ByVal value As Integer)
        Dim li As ListViewItem
        Dim pb As ProgressBar

        li = (From lvItem In ListView1.Items.Cast(Of ListViewItem) Where lvItem.SubItems(3).Text = key).FirstOrDefault
        If li IsNot Nothing Then
            li.SubItems(1).Text = value.ToString
        End If

        pb = (From obj As ProgressBar In ListView1.Controls.OfType(Of ProgressBar)() Where obj.Name = key).FirstOrDefault
        If pb IsNot Nothing Then
            pb.Value = value
        End If
    End Sub


    ''' <summary>
    ''' Overlays a bar on a single cell and returns it. There is no Try here, so a bad index or a
    ''' value outside 0–100 throws to the caller.
    ''' </summary>
    Public Function ListView_AddProgressBar(ByRef pListView As ListView, ListViewItemIndex As Integer, ColumnIndex As Integer) As ProgressBar
        Dim pbar As New ProgressBar()
        Dim rect As Rectangle

        rect = pListView.Items(ListViewItemIndex).Bounds
        rect.Width = pListView.Columns(ColumnIndex).Width

        If ColumnIndex > 0 Then
            For i As Integer = 0 To ColumnIndex - 1
                rect.X += pListView.Columns(i).Width
            Next
        End If


        pbar.Minimum = 0
        pbar.Maximum = 100
        pbar.Value = MakeZeroIfNull(pListView.Items(ListViewItemIndex).SubItems(ColumnIndex).Text, "")
        pbar.Parent = pListView

        pbar.SetBounds(rect.X, rect.Y, rect.Width, rect.Height)
        pbar.Visible = True
        Return pbar
    End Function

    ''' <summary>
    ''' Writes the header row first, because every tblLog row needs its generated ID. A failed log
    ''' insert only skips that row. The method returns False regardless.
    ''' </summary>
    Private Function AddListToDatabase() As Boolean
        Dim bRtn As Boolean = False

        Try
            Dim tblDateAndTime_ID As Int64 = 0

            ' If the header insert fails, none of the process rows are written, so the database
            ' never gets log rows without a header.
            If AddDateAndTimeRow(tblDateAndTime_ID) Then
                For Each li As ListViewItem In ListView1.Items
                    If AddProcessToDatabase(tblDateAndTime_ID, li) Then

                    End If
                Next
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddListToDatabase", ex.Message, Erl())
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, not by name. The AddWithValue calls must therefore stay
    ''' in the same order as the VALUES placeholders. Every column value is passed as the row's
    ''' text.
    ''' </summary>
    Public Function AddProcessToDatabase(ByVal tblDateAndTime_ID As Int64, ByRef li As ListViewItem) As Boolean
        Dim bRtn As Boolean = False

        Dim cmd As New OleDb.OleDbCommand

        Try
            Dim sSQL As String = ""

            sSQL &= " INSERT INTO tblLog "
            sSQL &= "  ([tblDateAndTime_ID], [ProcessID], [ProcessName], [StartTime], [CPU], [CommandLine] )"
            sSQL &= " VALUES (@tblDateAndTime_ID, @ProcessID, @ProcessName, @StartTime, @CPU, @CommandLine) "

            cmd = New OleDb.OleDbCommand(sSQL, db)

            cmd.Parameters.AddWithValue("@tblDateAndTime_ID", tblDateAndTime_ID)
            cmd.Parameters.AddWithValue("@ProcessID", li.SubItems(0).Text)
            cmd.Parameters.AddWithValue("@ProcessName", li.SubItems(1).Text)
            cmd.Parameters.AddWithValue("@StartTime", li.SubItems(2).Text)
            cmd.Parameters.AddWithValue("@CPU", li.SubItems(3).Text)
            cmd.Parameters.AddWithValue("@CommandLine", li.SubItems(4).Text)

            cmd.ExecuteNonQuery()
            bRtn = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddProcessToDatabase", ex.Message, Erl())
            bRtn = False
        Finally
            ' Runs whether or not the insert succeeded, so the command is always released.
            cmd.Dispose()
            cmd = Nothing
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Inserts the sample time as formatted text along with the machine name. It sets ReturnID from
    ''' GetIdFromCommand only after the insert succeeds; otherwise the caller's value is left
    ''' unchanged.
    ''' </summary>
    Public Function AddDateAndTimeRow(ByRef ReturnID As Int64) As Boolean
        Dim bRtn As Boolean = False

        Dim cmd As New OleDb.OleDbCommand

        Try
            Dim sSQL As String = ""

            sSQL &= " INSERT INTO tblDateAndTime "
            sSQL &= "  ([DateAndTime], [PcName] )"
            sSQL &= " VALUES (@DateAndTime, @PcName) "

            cmd = New OleDb.OleDbCommand(sSQL, db)

            cmd.Parameters.AddWithValue("@DateAndTime", Format(Now(), "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@PcName", My.Computer.Name)

            cmd.ExecuteNonQuery()
            ReturnID = GetIdFromCommand(cmd)
            bRtn = True

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "AddDateAndTimeRow", ex.Message, Erl())
            bRtn = False
        Finally
            cmd.Dispose()
            cmd = Nothing
        End Try

        Return bRtn
    End Function

    ''' <summary>
    ''' Rescales column 3 to each process's share of "_Total". For example, 25 against a total of
    ''' 200 gives 12.5, and Format "00" writes "13". If either value is zero, the cell is set to
    ''' "0".
    ''' </summary>
    Private Sub RecalculateTheList()
        Try

            ' This must come before the loop. ReturnTheTotal removes the "_Total" row, which would
            ' otherwise be rescaled to 100 along with the others.
            Dim TotalPercentage As Double = ReturnTheTotal()

            For Each lvi As ListViewItem In ListView1.Items
                Dim LviPercentage As Double = MakeZeroIfNull(lvi.SubItems(3).Text, "")

                If LviPercentage = 0 Or TotalPercentage = 0 Then
                    lvi.SubItems(3).Text = 0
                Else
                    Dim Answer As Double = LviPercentage / TotalPercentage * 100
                    lvi.SubItems(3).Text = Format(Answer, "00")
                End If

            Next


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RecalculateTheList", ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>
    ''' Reads the CPU value of the first "_Total" row and deletes that row. It returns 0 if no such
    ''' row exists.
    ''' </summary>
    Private Function ReturnTheTotal() As Double
        Dim dRtn As Double = 0

        Try

            For Each lvi As ListViewItem In ListView1.Items
                If lvi.SubItems(1).Text = "_Total" Then
                    dRtn = MakeZeroIfNull(lvi.SubItems(3).Text, "")

                    ' Removing an item while enumerating is only tolerated because the Exit For
                    ' follows immediately.
                    lvi.Remove()
                    Exit For
                End If
            Next


        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ReturnTheTotal", ex.Message, Erl())
        End Try

        Return dRtn
    End Function

    ''' <summary>
    ''' Matches the row's PID against live processes to fill in the start time. The Try wraps the
    ''' whole loop, so one process whose StartTime cannot be read ends the lookup for that row.
    ''' </summary>
    Private Sub FillInTheBlanks(ByRef li As ListViewItem)
        Try
            For Each oProcess As Process In Process.GetProcesses
                ' PID 0 has no readable start time, so its column is cleared. The scan keeps
                ' going, because that branch has no Exit For.
                If oProcess.Id = 0 And CDbl(li.Text) = 0 Then
                    li.Text = 0
                    li.SubItems(2).Text = ""
                Else
                    If oProcess.Id = CDbl(li.Text) Then
                        li.SubItems(2).Text = oProcess.StartTime
                        Exit For
                    End If
                End If

            Next oProcess

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "FillInTheBlanks", ex.Message, Erl())
        End Try
    End Sub


#Region "Refresh MY list"
    Private Sub cmdViewLogs_Click(sender As Object, e As EventArgs) Handles cmdViewLogs.Click
        frmLogs.LoadTheForm(0, Me)
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The download URL comes from the UpdateURL app setting. The constructor receives
            ' ProgressBar1 and lblStatus to report progress, and the form closes as soon as the
            ' constructor returns.
            Dim oD As New Downloader_class(System.Configuration.ConfigurationManager.AppSettings("UpdateURL"), msTargetForDownloadUpdateFile, Me.ProgressBar1, Me.lblStatus, True, True, False)


            oD = Nothing
            Me.Close()

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdUpdate_Click", ex.Message, Erl())
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Waits while pumping messages with DoEvents, so timer ticks and clicks can run during the
    ''' wait. Any exception is ignored.
    ''' </summary>
    Public Sub Wait(WaitInSeconds As Integer)

        Try

            Dim sw As Stopwatch = New Stopwatch()
            sw.Start()

            Do While sw.ElapsedMilliseconds < WaitInSeconds * 1000
                Application.DoEvents()
            Loop
            sw.Stop()

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The "runas" verb with UseShellExecute set to True requests elevation. When bCloseMainForm is
    ''' True, End stops the application without waiting; otherwise the UI thread blocks until the
    ''' child process exits. Errors, such as declining the prompt, are swallowed.
    ''' </summary>
    Public Sub RunThisElevated(ByVal sPath As String, ByVal sArguments As String, Optional bCloseMainForm As Boolean = False, Optional bHide As Boolean = False)
        Try
            Dim dataProc As New ProcessStartInfo

            dataProc.FileName = sPath
            dataProc.Arguments = sArguments
            dataProc.UseShellExecute = True
            dataProc.WorkingDirectory = Environment.CurrentDirectory

            If bHide Then dataProc.WindowStyle = ProcessWindowStyle.Hidden

            dataProc.Verb = "runas"
            Dim myProcess As Process = Process.Start(dataProc)

            If bCloseMainForm Then
                End
            Else
                myProcess.WaitForExit()
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    Private Sub cmdService_Click(sender As Object, e As EventArgs) Handles cmdService.Click
        ' Shell starts the helper from the application folder and returns without waiting for it
        ' to finish.
        Shell(My.Application.Info.DirectoryPath & "\InstallService.exe", AppWinStyle.NormalFocus)
    End Sub
End Class
