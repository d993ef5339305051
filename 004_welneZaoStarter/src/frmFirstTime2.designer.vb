Partial Class frmFirstTime2
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFirstTime2))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.txtHostname = New System.Windows.Forms.TextBox
		Me.txtURI = New System.Windows.Forms.TextBox
		Me.cmdPrev = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.lblHost3 = New System.Windows.Forms.Label
		Me.lblHost4 = New System.Windows.Forms.Label
		Me.lblHost1 = New System.Windows.Forms.Label
		Me.fraHost = New System.Windows.Forms.GroupBox
		Me.numPort = New System.Windows.Forms.NumericUpDown
		Me.PictureBox2 = New System.Windows.Forms.PictureBox
		Me.lnlHost6 = New System.Windows.Forms.Label
		Me.lnlHost5 = New System.Windows.Forms.Label
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.errProvider = New System.Windows.Forms.ErrorProvider
		Me.chkUseSSL = New System.Windows.Forms.CheckBox
		Me.fraHost.SuspendLayout()
		CType(Me.numPort, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'txtHostname
		'
		Me.txtHostname.AcceptsReturn = True
		Me.txtHostname.AutoSize = False
		Me.txtHostname.BackColor = System.Drawing.SystemColors.Window
		Me.txtHostname.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtHostname.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtHostname.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtHostname.Location = New System.Drawing.Point(160, 80)
		Me.txtHostname.MaxLength = 0
		Me.txtHostname.Name = "txtHostname"
		Me.txtHostname.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtHostname.Size = New System.Drawing.Size(224, 19)
		Me.txtHostname.TabIndex = 0
		Me.txtHostname.Text = ""
		'
		'txtURI
		'
		Me.txtURI.AcceptsReturn = True
		Me.txtURI.AutoSize = False
		Me.txtURI.BackColor = System.Drawing.SystemColors.Window
		Me.txtURI.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtURI.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtURI.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtURI.Location = New System.Drawing.Point(160, 128)
		Me.txtURI.MaxLength = 0
		Me.txtURI.Name = "txtURI"
		Me.txtURI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtURI.Size = New System.Drawing.Size(224, 19)
		Me.txtURI.TabIndex = 2
		Me.txtURI.Text = ""
		'
		'cmdPrev
		'
		Me.cmdPrev.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPrev.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrev.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdPrev.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrev.Image = CType(resources.GetObject("cmdPrev.Image"), System.Drawing.Image)
		Me.cmdPrev.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdPrev.Location = New System.Drawing.Point(320, 344)
		Me.cmdPrev.Name = "cmdPrev"
		Me.cmdPrev.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrev.Size = New System.Drawing.Size(81, 25)
		Me.cmdPrev.TabIndex = 1
		Me.cmdPrev.Text = "Previous"
		Me.cmdPrev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdNext
		'
		Me.cmdNext.BackColor = System.Drawing.SystemColors.Control
		Me.cmdNext.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdNext.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdNext.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
		Me.cmdNext.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.cmdNext.Location = New System.Drawing.Point(408, 344)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdNext.Size = New System.Drawing.Size(81, 25)
		Me.cmdNext.TabIndex = 0
		Me.cmdNext.Text = "Next"
		'
		'lblHost3
		'
		Me.lblHost3.BackColor = System.Drawing.SystemColors.Control
		Me.lblHost3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHost3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHost3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHost3.Location = New System.Drawing.Point(120, 104)
		Me.lblHost3.Name = "lblHost3"
		Me.lblHost3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHost3.Size = New System.Drawing.Size(32, 17)
		Me.lblHost3.TabIndex = 6
		Me.lblHost3.Text = "Port:"
		Me.lblHost3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblHost4
		'
		Me.lblHost4.BackColor = System.Drawing.SystemColors.Control
		Me.lblHost4.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHost4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHost4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHost4.Location = New System.Drawing.Point(160, 152)
		Me.lblHost4.Name = "lblHost4"
		Me.lblHost4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHost4.Size = New System.Drawing.Size(296, 40)
		Me.lblHost4.TabIndex = 4
		Me.lblHost4.Text = "URI: This is the path to the xmlrpc.php page. That page is normaly located at: /e" & _
		"groupware/xmlrpc.php"
		'
		'lblHost1
		'
		Me.lblHost1.BackColor = System.Drawing.SystemColors.Control
		Me.lblHost1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblHost1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblHost1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblHost1.Location = New System.Drawing.Point(16, 24)
		Me.lblHost1.Name = "lblHost1"
		Me.lblHost1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblHost1.Size = New System.Drawing.Size(305, 17)
		Me.lblHost1.TabIndex = 0
		Me.lblHost1.Text = "Lets start with setting the host settings:"
		'
		'fraHost
		'
		Me.fraHost.Controls.Add(Me.chkUseSSL)
		Me.fraHost.Controls.Add(Me.numPort)
		Me.fraHost.Controls.Add(Me.PictureBox2)
		Me.fraHost.Controls.Add(Me.lnlHost6)
		Me.fraHost.Controls.Add(Me.lnlHost5)
		Me.fraHost.Controls.Add(Me.lblHost1)
		Me.fraHost.Controls.Add(Me.txtHostname)
		Me.fraHost.Controls.Add(Me.lblHost3)
		Me.fraHost.Controls.Add(Me.lblHost4)
		Me.fraHost.Controls.Add(Me.txtURI)
		Me.fraHost.Location = New System.Drawing.Point(8, 80)
		Me.fraHost.Name = "fraHost"
		Me.fraHost.Size = New System.Drawing.Size(480, 256)
		Me.fraHost.TabIndex = 0
		Me.fraHost.TabStop = False
		Me.fraHost.Text = "Host Settings"
		'
		'numPort
		'
		Me.numPort.Location = New System.Drawing.Point(160, 104)
		Me.numPort.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
		Me.numPort.Name = "numPort"
		Me.numPort.Size = New System.Drawing.Size(64, 20)
		Me.numPort.TabIndex = 1
		Me.numPort.Value = New Decimal(New Integer() {80, 0, 0, 0})
		'
		'PictureBox2
		'
		Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
		Me.PictureBox2.Location = New System.Drawing.Point(16, 88)
		Me.PictureBox2.Name = "PictureBox2"
		Me.PictureBox2.Size = New System.Drawing.Size(64, 64)
		Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.PictureBox2.TabIndex = 11
		Me.PictureBox2.TabStop = False
		'
		'lnlHost6
		'
		Me.lnlHost6.Location = New System.Drawing.Point(104, 128)
		Me.lnlHost6.Name = "lnlHost6"
		Me.lnlHost6.Size = New System.Drawing.Size(48, 24)
		Me.lnlHost6.TabIndex = 10
		Me.lnlHost6.Text = "URI:"
		Me.lnlHost6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lnlHost5
		'
		Me.lnlHost5.AutoSize = True
		Me.lnlHost5.Location = New System.Drawing.Point(120, 80)
		Me.lnlHost5.Name = "lnlHost5"
		Me.lnlHost5.Size = New System.Drawing.Size(33, 16)
		Me.lnlHost5.TabIndex = 9
		Me.lnlHost5.Text = "Http://"
		Me.lnlHost5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'PictureBox1
		'
		Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
		Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
		Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(494, 72)
		Me.PictureBox1.TabIndex = 11
		Me.PictureBox1.TabStop = False
		'
		'errProvider
		'
		Me.errProvider.ContainerControl = Me
		'
		'chkUseSSL
		'
		Me.chkUseSSL.Location = New System.Drawing.Point(232, 104)
		Me.chkUseSSL.Name = "chkUseSSL"
		Me.chkUseSSL.Size = New System.Drawing.Size(144, 24)
		Me.chkUseSSL.TabIndex = 12
		Me.chkUseSSL.Text = "Use SSL/Secure"
		'
		'frmFirstTime2
		'
		Me.AcceptButton = Me.cmdNext
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(494, 375)
		Me.Controls.Add(Me.PictureBox1)
		Me.Controls.Add(Me.fraHost)
		Me.Controls.Add(Me.cmdPrev)
		Me.Controls.Add(Me.cmdNext)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.Name = "frmFirstTime2"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "galvoTro - Set Hostname (2/4)"
		Me.fraHost.ResumeLayout(False)
		CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents txtHostname As System.Windows.Forms.TextBox
	Public WithEvents txtURI As System.Windows.Forms.TextBox
	Public WithEvents cmdPrev As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents lblHost3 As System.Windows.Forms.Label
	Public WithEvents lblHost4 As System.Windows.Forms.Label
	Public WithEvents lblHost1 As System.Windows.Forms.Label
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents numPort As System.Windows.Forms.NumericUpDown
	Friend WithEvents errProvider As System.Windows.Forms.ErrorProvider
	Friend WithEvents chkUseSSL As System.Windows.Forms.CheckBox
	Friend WithEvents lnlHost6 As System.Windows.Forms.Label
	Friend WithEvents lnlHost5 As System.Windows.Forms.Label
	Friend WithEvents fraHost As System.Windows.Forms.GroupBox
#End Region 
End Class
