' Lists, in a modal dialog, the log rows recorded for one reading, sorted by CPU from highest to
' lowest, and shows the fields of a clicked row in a text box. LoadTheForm keeps the reading's ID
' and display timestamp in module fields, fills the list through LoadTheList, then blocks in
' ShowDialog. Refresh reloads with the same stored ID. SetDetails reads subitems by the fixed
' positions that LoadTheList adds them in.
Imports System.Data.OleDb
Public Class frmDetails

    Private msModuleName As String = "frmDetails"
    Private miID As Long = 0
    Private msDateAndTime As String = ""

    Private Sub frmDetails_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Public Function LoadTheForm(ByRef ID As String, sDateAndTime As String, ByRef CallingForm As Form) As Boolean
        Try
            ' The String ID is converted to Long here. A non-numeric value throws, is logged, and
            ' the dialog is never shown.
            miID = ID
            msDateAndTime = sDateAndTime
            LoadTheList()
            Me.ShowDialog(CallingForm)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheForm", ex.Message, Erl)
        End Try
    End Function
    Private Function LoadTheList() As Boolean

        Dim RsCmd As New OleDbCommand
        Me.Cursor = Cursors.WaitCursor
        Dim RS As OleDbDataReader
        Dim SQL As String
        Dim itmX As ListViewItem
        Dim iLine As Integer
        Try
            ListView1.Items.Clear()
            SQL = ""
            SQL = SQL & " SELECT *  "
            SQL = SQL & " FROM tblLog  "
            ' OleDb binds "?" placeholders by position, so the parameter name given below does not
            ' affect matching.
            SQL = SQL & " WHERE tblDateAndTime_ID = ? "
            SQL = SQL & " ORDER BY CPU DESC "


            RsCmd = New OleDbCommand(SQL, db)
            RsCmd.Parameters.AddWithValue("@tblDateAndTime_ID", miID)
            RS = RsCmd.ExecuteReader
            With RS
                If .HasRows Then
                    While .Read()
                        itmX = New ListViewItem
                        ' Subitem order sets the indexes SetDetails reads: 0 ID, 1 reading ID, 2
                        ' ProcessID, 3 timestamp, 4 StartTime, 5 ProcessName, 6 CPU, 7
                        ' CommandLine.
                        itmX.Text = .Item("ID").ToString
                        itmX.SubItems.Add(.Item("tblDateAndTime_ID").ToString)
                        itmX.SubItems.Add(.Item("ProcessID").ToString)
                        ' The timestamp comes from the caller, not from the row, so every row
                        ' shows the same value.
                        itmX.SubItems.Add(msDateAndTime)
                        itmX.SubItems.Add(.Item("StartTime").ToString)
                        itmX.SubItems.Add(.Item("ProcessName").ToString)
                        itmX.SubItems.Add(.Item("CPU").ToString)
                        itmX.SubItems.Add(.Item("CommandLine").ToString)
                        ListView1.Items.Add(itmX)
                    End While
                End If
            End With

            lblListCount.Text = ListView1.Items.Count
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadTheList", ex.Message, iLine)
        Finally
            Me.Cursor = Cursors.Default
            If RS IsNot Nothing Then RS.Close()
            RS = Nothing
            RsCmd.Dispose()
            RsCmd = Nothing
        End Try
    End Function

    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
    Private Sub SetDetails()
        Try
            Dim sDetails As String = ""

            ' Only the first selected item is shown. With no selection, the previous text is left
            ' in place.
            If ListView1.SelectedItems.Count > 0 Then
                sDetails = sDetails & ("Process ID:  " & vbTab & ListView1.SelectedItems(0).SubItems(2).Text) + vbCrLf
                sDetails = sDetails & ("Reading Date:" & vbTab & ListView1.SelectedItems(0).SubItems(3).Text) + vbCrLf
                sDetails = sDetails & ("Process Name:" & vbTab & ListView1.SelectedItems(0).SubItems(5).Text) + vbCrLf
                sDetails = sDetails & ("CPU Usage:   " & vbTab & ListView1.SelectedItems(0).SubItems(6).Text) + vbCrLf
                sDetails = sDetails & ("Command Line:" & vbTab & ListView1.SelectedItems(0).SubItems(7).Text) + vbCrLf
                txtDetails.Text = sDetails
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SetDetails", ex.Message, Erl)
        End Try
    End Sub

    Private Sub cmdRefresh_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefresh.Click
        LoadTheList()
    End Sub

    ''' <summary>
    ''' Details refresh on a mouse click, not when the selection changes.
    ''' </summary>
    Private Sub ListView1_Click(sender As Object, e As EventArgs) Handles ListView1.Click
        SetDetails()
    End Sub
End Class
