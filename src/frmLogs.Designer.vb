<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogs))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cboIdle = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.cboCpu = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.txtFrom = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.txtTo = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripLabel()
        Me.cboTop = New System.Windows.Forms.ToolStripComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblListCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.tblDateAndTime_ID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.RowID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ProcessID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateAndTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.StartTime_col = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ProcessName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CpuUsage = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBoxDateTime = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdDateTimeOK = New System.Windows.Forms.Button()
        Me.dtTime = New System.Windows.Forms.DateTimePicker()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBoxDateTime.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdRefresh, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.cboIdle, Me.ToolStripSeparator2, Me.ToolStripLabel2, Me.cboCpu, Me.ToolStripSeparator3, Me.ToolStripLabel3, Me.txtFrom, Me.ToolStripLabel4, Me.txtTo, Me.ToolStripSeparator4, Me.ToolStripLabel5, Me.cboTop})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(874, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Image = CType(resources.GetObject("cmdRefresh.Image"), System.Drawing.Image)
        Me.cmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(107, 22)
        Me.cmdRefresh.Text = "&Refresh the List"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(36, 22)
        Me.ToolStripLabel1.Text = "Filter:"
        '
        'cboIdle
        '
        Me.cboIdle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIdle.Items.AddRange(New Object() {"Show Idle", "Not Idle"})
        Me.cboIdle.Name = "cboIdle"
        Me.cboIdle.Size = New System.Drawing.Size(100, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(41, 22)
        Me.ToolStripLabel2.Text = "CPU >"
        '
        'cboCpu
        '
        Me.cboCpu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCpu.Items.AddRange(New Object() {"1", "5", "10", "25", "50", "75"})
        Me.cboCpu.Name = "cboCpu"
        Me.cboCpu.Size = New System.Drawing.Size(75, 25)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(62, 22)
        Me.ToolStripLabel3.Text = "Date From"
        '
        'txtFrom
        '
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(125, 25)
        Me.txtFrom.Text = "2022-01-01 00:00:00"
        Me.txtFrom.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(19, 22)
        Me.ToolStripLabel4.Text = "To"
        '
        'txtTo
        '
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(125, 25)
        Me.txtTo.Text = "2022-01-01 23:59:59"
        Me.txtTo.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(30, 22)
        Me.ToolStripLabel5.Text = "Max"
        '
        'cboTop
        '
        Me.cboTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTop.Items.AddRange(New Object() {"ALL", "10", "50", "100"})
        Me.cboTop.Name = "cboTop"
        Me.cboTop.Size = New System.Drawing.Size(75, 25)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblListCount})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 472)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(874, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(64, 17)
        Me.ToolStripStatusLabel1.Text = "List Count:"
        '
        'lblListCount
        '
        Me.lblListCount.Name = "lblListCount"
        Me.lblListCount.Size = New System.Drawing.Size(13, 17)
        Me.lblListCount.Text = "0"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.tblDateAndTime_ID, Me.RowID, Me.ProcessID, Me.DateAndTime, Me.StartTime_col, Me.ProcessName, Me.CpuUsage})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 25)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(874, 447)
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'tblDateAndTime_ID
        '
        Me.tblDateAndTime_ID.Text = "tblDateAndTime_ID"
        Me.tblDateAndTime_ID.Width = 0
        '
        'RowID
        '
        Me.RowID.Text = "ID"
        Me.RowID.Width = 0
        '
        'ProcessID
        '
        Me.ProcessID.Text = "ProcessID"
        Me.ProcessID.Width = 76
        '
        'DateAndTime
        '
        Me.DateAndTime.Text = "Date And Time"
        Me.DateAndTime.Width = 134
        '
        'StartTime_col
        '
        Me.StartTime_col.Text = "Start Time"
        Me.StartTime_col.Width = 134
        '
        'ProcessName
        '
        Me.ProcessName.Text = "Process Name"
        Me.ProcessName.Width = 188
        '
        'CpuUsage
        '
        Me.CpuUsage.Text = "Cpu Usage"
        Me.CpuUsage.Width = 85
        '
        'GroupBoxDateTime
        '
        Me.GroupBoxDateTime.Controls.Add(Me.Label1)
        Me.GroupBoxDateTime.Controls.Add(Me.cmdDateTimeOK)
        Me.GroupBoxDateTime.Controls.Add(Me.dtTime)
        Me.GroupBoxDateTime.Controls.Add(Me.MonthCalendar1)
        Me.GroupBoxDateTime.Location = New System.Drawing.Point(479, 28)
        Me.GroupBoxDateTime.Name = "GroupBoxDateTime"
        Me.GroupBoxDateTime.Size = New System.Drawing.Size(253, 282)
        Me.GroupBoxDateTime.TabIndex = 3
        Me.GroupBoxDateTime.TabStop = False
        Me.GroupBoxDateTime.Text = "Pick Date"
        Me.GroupBoxDateTime.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 199)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Time"
        '
        'cmdDateTimeOK
        '
        Me.cmdDateTimeOK.Location = New System.Drawing.Point(66, 238)
        Me.cmdDateTimeOK.Name = "cmdDateTimeOK"
        Me.cmdDateTimeOK.Size = New System.Drawing.Size(120, 23)
        Me.cmdDateTimeOK.TabIndex = 2
        Me.cmdDateTimeOK.Text = "OK"
        Me.cmdDateTimeOK.UseVisualStyleBackColor = True
        '
        'dtTime
        '
        Me.dtTime.CustomFormat = "   HH  :  mm  :  ss"
        Me.dtTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtTime.Location = New System.Drawing.Point(66, 199)
        Me.dtTime.Name = "dtTime"
        Me.dtTime.Size = New System.Drawing.Size(120, 20)
        Me.dtTime.TabIndex = 1
        Me.dtTime.Value = New Date(2022, 1, 9, 0, 0, 0, 0)
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(12, 25)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 0
        '
        'frmLogs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(874, 494)
        Me.Controls.Add(Me.GroupBoxDateTime)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLogs"
        Me.Text = "Logs"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBoxDateTime.ResumeLayout(False)
        Me.GroupBoxDateTime.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblListCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents tblDateAndTime_ID As System.Windows.Forms.ColumnHeader
    Friend WithEvents RowID As System.Windows.Forms.ColumnHeader
    Friend WithEvents ProcessID As System.Windows.Forms.ColumnHeader
    Friend WithEvents DateAndTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents ProcessName As System.Windows.Forms.ColumnHeader
    Friend WithEvents CpuUsage As System.Windows.Forms.ColumnHeader
    Friend WithEvents StartTime_col As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboIdle As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboCpu As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtFrom As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtTo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents GroupBoxDateTime As System.Windows.Forms.GroupBox
    Friend WithEvents cmdDateTimeOK As System.Windows.Forms.Button
    Friend WithEvents dtTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cboTop As System.Windows.Forms.ToolStripComboBox
End Class
