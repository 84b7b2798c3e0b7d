''' <summary>
''' Downloads a file while the status bar shows the progress, then starts it. The whole update
''' runs inside New, so the caller can close its window right after.
''' </summary>
Public Class Downloader_class
    Private mProgressBar As ToolStripProgressBar
    Private mbDone As Boolean = False
    Private mError As Exception = Nothing

    Public Sub New(ByVal sURL As String, ByVal sTargetFile As String, ByVal pProgressBar As ToolStripProgressBar, ByVal plblStatus As ToolStripStatusLabel, _
                   ByVal bShowProgressBar As Boolean, ByVal bRunWhenDone As Boolean, ByVal bRunHidden As Boolean)
        Try
            mProgressBar = pProgressBar
            mProgressBar.Value = 0
            mProgressBar.Visible = bShowProgressBar
            plblStatus.Text = "Downloading..."

            Using oClient As New System.Net.WebClient
                AddHandler oClient.DownloadProgressChanged, AddressOf DownloadProgressChanged
                AddHandler oClient.DownloadFileCompleted, AddressOf DownloadFileCompleted
                oClient.DownloadFileAsync(New Uri(sURL), sTargetFile)

                ' Keeps handling window messages while the download runs, as frmMain.Wait does.
                Do Until mbDone
                    Application.DoEvents()
                Loop
            End Using

            If mError IsNot Nothing Then
                Throw mError
            End If

            plblStatus.Text = "Download done"

            If bRunWhenDone Then
                Dim oStart As New ProcessStartInfo(sTargetFile)
                If bRunHidden Then oStart.WindowStyle = ProcessWindowStyle.Hidden
                Process.Start(oStart)
            End If

        Catch ex As Exception
            ' The caller's Catch writes the error to the log and keeps its window open.
            plblStatus.Text = "Error: " & ex.Message
            Throw
        End Try
    End Sub

    Private Sub DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        mProgressBar.Value = e.ProgressPercentage
    End Sub

    Private Sub DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        mError = e.Error
        mbDone = True
    End Sub
End Class
