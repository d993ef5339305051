Partial Friend Class frmMain

#Region "Windows Form Designer generated code "
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdNotesSyncAll As System.Windows.Forms.Button
	Public WithEvents cmdToDoSyncAll As System.Windows.Forms.Button
	Public WithEvents cmdUtils As System.Windows.Forms.Button
	Public WithEvents cmdCalendarSyncAll As System.Windows.Forms.Button
	Public WithEvents cmdShowLog As System.Windows.Forms.Button
	Public WithEvents cmdContactSyncAll As System.Windows.Forms.Button
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lblMainHelp As System.Windows.Forms.Label
    Public WithEvents mExit As System.Windows.Forms.MenuItem
    Public WithEvents mSettings As System.Windows.Forms.MenuItem
    Public WithEvents mFile As System.Windows.Forms.MenuItem
    Public WithEvents mOnlineManual As System.Windows.Forms.MenuItem
    Public WithEvents mOnlineFAQ As System.Windows.Forms.MenuItem
    Public WithEvents mAbout As System.Windows.Forms.MenuItem
    Public WithEvents mHelp As System.Windows.Forms.MenuItem
    Public MainMenu1 As System.Windows.Forms.MainMenu

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdNotesSyncAll = New System.Windows.Forms.Button
        Me.cmdToDoSyncAll = New System.Windows.Forms.Button
        Me.cmdUtils = New System.Windows.Forms.Button
        Me.cmdCalendarSyncAll = New System.Windows.Forms.Button
        Me.cmdShowLog = New System.Windows.Forms.Button
        Me.cmdContactSyncAll = New System.Windows.Forms.Button
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.lblMainHelp = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mFile = New System.Windows.Forms.MenuItem
        Me.mExit = New System.Windows.Forms.MenuItem
        Me.mSettings = New System.Windows.Forms.MenuItem
        Me.mHelp = New System.Windows.Forms.MenuItem
        Me.mOnlineManual = New System.Windows.Forms.MenuItem
        Me.mOnlineFAQ = New System.Windows.Forms.MenuItem
        Me.mAbout = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'cmdNotesSyncAll
        '
        Me.cmdNotesSyncAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNotesSyncAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNotesSyncAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNotesSyncAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNotesSyncAll.Location = New System.Drawing.Point(112, 168)
        Me.cmdNotesSyncAll.Name = "cmdNotesSyncAll"
        Me.cmdNotesSyncAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNotesSyncAll.Size = New System.Drawing.Size(97, 25)
        Me.cmdNotesSyncAll.TabIndex = 9
        Me.cmdNotesSyncAll.Text = "Sync Notes"
        '
        'cmdToDoSyncAll
        '
        Me.cmdToDoSyncAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdToDoSyncAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdToDoSyncAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdToDoSyncAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdToDoSyncAll.Location = New System.Drawing.Point(8, 168)
        Me.cmdToDoSyncAll.Name = "cmdToDoSyncAll"
        Me.cmdToDoSyncAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdToDoSyncAll.Size = New System.Drawing.Size(97, 25)
        Me.cmdToDoSyncAll.TabIndex = 11
        Me.cmdToDoSyncAll.Text = "Sync ToDo's"
        '
        'cmdUtils
        '
        Me.cmdUtils.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUtils.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUtils.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUtils.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUtils.Location = New System.Drawing.Point(8, 200)
        Me.cmdUtils.Name = "cmdUtils"
        Me.cmdUtils.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUtils.Size = New System.Drawing.Size(97, 25)
        Me.cmdUtils.TabIndex = 5
        Me.cmdUtils.Text = "Utils"
        '
        'cmdCalendarSyncAll
        '
        Me.cmdCalendarSyncAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCalendarSyncAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalendarSyncAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCalendarSyncAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCalendarSyncAll.Location = New System.Drawing.Point(112, 104)
        Me.cmdCalendarSyncAll.Name = "cmdCalendarSyncAll"
        Me.cmdCalendarSyncAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalendarSyncAll.Size = New System.Drawing.Size(97, 25)
        Me.cmdCalendarSyncAll.TabIndex = 4
        Me.cmdCalendarSyncAll.Text = "Sync Calendar"
        '
        'cmdShowLog
        '
        Me.cmdShowLog.BackColor = System.Drawing.SystemColors.Control
        Me.cmdShowLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdShowLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowLog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdShowLog.Location = New System.Drawing.Point(112, 200)
        Me.cmdShowLog.Name = "cmdShowLog"
        Me.cmdShowLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdShowLog.Size = New System.Drawing.Size(97, 25)
        Me.cmdShowLog.TabIndex = 1
        Me.cmdShowLog.Text = "Show Log"
        '
        'cmdContactSyncAll
        '
        Me.cmdContactSyncAll.BackColor = System.Drawing.SystemColors.Control
        Me.cmdContactSyncAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdContactSyncAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdContactSyncAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdContactSyncAll.Location = New System.Drawing.Point(112, 136)
        Me.cmdContactSyncAll.Name = "cmdContactSyncAll"
        Me.cmdContactSyncAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdContactSyncAll.Size = New System.Drawing.Size(97, 25)
        Me.cmdContactSyncAll.TabIndex = 0
        Me.cmdContactSyncAll.Text = "Sync Contacts"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(152, 0)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(60, 60)
        Me.Image1.TabIndex = 10
        Me.Image1.TabStop = False
        '
        'lblMainHelp
        '
        Me.lblMainHelp.BackColor = System.Drawing.SystemColors.Control
        Me.lblMainHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMainHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMainHelp.Location = New System.Drawing.Point(8, 4)
        Me.lblMainHelp.Name = "lblMainHelp"
        Me.lblMainHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMainHelp.Size = New System.Drawing.Size(145, 57)
        Me.lblMainHelp.TabIndex = 6
        Me.lblMainHelp.Text = "This is the main syncronization window. Please select your option below."
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mFile, Me.mHelp})
        '
        'mFile
        '
        Me.mFile.Index = 0
        Me.mFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mExit, Me.mSettings})
        Me.mFile.Text = "&File"
        '
        'mExit
        '
        Me.mExit.Index = 0
        Me.mExit.Text = "&Exit"
        '
        'mSettings
        '
        Me.mSettings.Index = 1
        Me.mSettings.Text = "&Settings"
        '
        'mHelp
        '
        Me.mHelp.Index = 1
        Me.mHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mOnlineManual, Me.mOnlineFAQ, Me.mAbout})
        Me.mHelp.Text = "&Help"
        '
        'mOnlineManual
        '
        Me.mOnlineManual.Index = 0
        Me.mOnlineManual.Text = "Online Manual"
        '
        'mOnlineFAQ
        '
        Me.mOnlineFAQ.Index = 1
        Me.mOnlineFAQ.Text = "Online FAQ"
        '
        'mAbout
        '
        Me.mAbout.Index = 2
        Me.mAbout.Text = "&About"
        '
        'frmMain
        '
        Me.AcceptButton = Me.cmdCalendarSyncAll
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(217, 230)
        Me.Controls.Add(Me.cmdNotesSyncAll)
        Me.Controls.Add(Me.cmdToDoSyncAll)
        Me.Controls.Add(Me.cmdUtils)
        Me.Controls.Add(Me.cmdCalendarSyncAll)
        Me.Controls.Add(Me.cmdShowLog)
        Me.Controls.Add(Me.cmdContactSyncAll)
        Me.Controls.Add(Me.Image1)
        Me.Controls.Add(Me.lblMainHelp)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 48)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "eGWOSync - Main"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
