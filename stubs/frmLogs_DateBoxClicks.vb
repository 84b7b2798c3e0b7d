' Off Windows only (compiled from stubs/ like the other stand-ins). Mono's ToolStripTextBox raises
' neither Click nor DoubleClick when its hosted TextBox is clicked, as Windows does, so this passes
' the hosted boxes' clicks on to frmLogs' own handlers for From and To.
Partial Class frmLogs
    Private Sub PassOnTheDateBoxClicks(sender As Object, e As System.EventArgs) Handles MyBase.Load
        AddHandler txtFrom.TextBox.Click, AddressOf txtFrom_Click
        AddHandler txtFrom.TextBox.DoubleClick, AddressOf txtFrom_DoubleClick
        AddHandler txtTo.TextBox.Click, AddressOf txtTo_Click
        AddHandler txtTo.TextBox.DoubleClick, AddressOf txtTo_DoubleClick
    End Sub
End Class
