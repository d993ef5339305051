Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmFirstTime3
	Inherits System.Windows.Forms.Form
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
	Public WithEvents chkSavePassword As System.Windows.Forms.CheckBox
	Public WithEvents txtPassword As System.Windows.Forms.TextBox
	Public WithEvents txtUsername As System.Windows.Forms.TextBox
	Public WithEvents cmdPrev As System.Windows.Forms.Button
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents lblLogin3 As System.Windows.Forms.Label
	Public WithEvents lblLogin2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lblLogin1 As System.Windows.Forms.Label
	Friend WithEvents fraUser As System.Windows.Forms.GroupBox
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents errProvider As System.Windows.Forms.ErrorProvider
	Friend WithEvents txtDomain As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFirstTime3))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkSavePassword = New System.Windows.Forms.CheckBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.cmdPrev = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.lblLogin3 = New System.Windows.Forms.Label
        Me.lblLogin2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLogin1 = New System.Windows.Forms.Label
        Me.fraUser = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDomain = New System.Windows.Forms.TextBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.errProvider = New System.Windows.Forms.ErrorProvider
        Me.fraUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSavePassword
        '
        Me.chkSavePassword.BackColor = System.Drawing.SystemColors.Control
        Me.chkSavePassword.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSavePassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSavePassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSavePassword.Location = New System.Drawing.Point(152, 168)
        Me.chkSavePassword.Name = "chkSavePassword"
        Me.chkSavePassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSavePassword.Size = New System.Drawing.Size(136, 17)
        Me.chkSavePassword.TabIndex = 2
        Me.chkSavePassword.Text = "Save Password"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.AutoSize = False
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(152, 144)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(136, 19)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Text = ""
        '
        'txtUsername
        '
        Me.txtUsername.AcceptsReturn = True
        Me.txtUsername.AutoSize = False
        Me.txtUsername.BackColor = System.Drawing.SystemColors.Window
        Me.txtUsername.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUsername.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsername.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUsername.Location = New System.Drawing.Point(152, 120)
        Me.txtUsername.MaxLength = 0
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUsername.Size = New System.Drawing.Size(136, 19)
        Me.txtUsername.TabIndex = 0
        Me.txtUsername.Text = ""
        '
        'cmdPrev
        '
        Me.cmdPrev.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrev.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrev.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        Me.cmdNext.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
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
        'lblLogin3
        '
        Me.lblLogin3.BackColor = System.Drawing.SystemColors.Control
        Me.lblLogin3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLogin3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogin3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLogin3.Location = New System.Drawing.Point(320, 112)
        Me.lblLogin3.Name = "lblLogin3"
        Me.lblLogin3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLogin3.Size = New System.Drawing.Size(144, 65)
        Me.lblLogin3.TabIndex = 9
        Me.lblLogin3.Text = "Warning: If you choose to save your password, it WILL be saved in the xml settin" & _
            "g file  as clear text"
        '
        'lblLogin2
        '
        Me.lblLogin2.BackColor = System.Drawing.SystemColors.Control
        Me.lblLogin2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLogin2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogin2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLogin2.Location = New System.Drawing.Point(16, 48)
        Me.lblLogin2.Name = "lblLogin2"
        Me.lblLogin2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLogin2.Size = New System.Drawing.Size(448, 33)
        Me.lblLogin2.TabIndex = 8
        Me.lblLogin2.Text = "This pretty much gives it self. All you have to do is enter you eGroupWare userna" & _
            "me,  password and perhaps domain name. Nothing" & _
            " to it :-)"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(80, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Username:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLogin1
        '
        Me.lblLogin1.BackColor = System.Drawing.SystemColors.Control
        Me.lblLogin1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLogin1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogin1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLogin1.Location = New System.Drawing.Point(16, 24)
        Me.lblLogin1.Name = "lblLogin1"
        Me.lblLogin1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLogin1.Size = New System.Drawing.Size(448, 17)
        Me.lblLogin1.TabIndex = 2
        Me.lblLogin1.Text = "Okay, now we have to setup you login credentials."
        '
        'fraUser
        '
        Me.fraUser.Controls.Add(Me.Label2)
        Me.fraUser.Controls.Add(Me.Label3)
        Me.fraUser.Controls.Add(Me.txtDomain)
        Me.fraUser.Controls.Add(Me.PictureBox2)
        Me.fraUser.Controls.Add(Me.chkSavePassword)
        Me.fraUser.Controls.Add(Me.txtPassword)
        Me.fraUser.Controls.Add(Me.lblLogin3)
        Me.fraUser.Controls.Add(Me.lblLogin2)
        Me.fraUser.Controls.Add(Me.Label1)
        Me.fraUser.Controls.Add(Me.lblLogin1)
        Me.fraUser.Controls.Add(Me.txtUsername)
        Me.fraUser.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraUser.Location = New System.Drawing.Point(8, 80)
        Me.fraUser.Name = "fraUser"
        Me.fraUser.Size = New System.Drawing.Size(480, 256)
        Me.fraUser.TabIndex = 0
        Me.fraUser.TabStop = False
        Me.fraUser.Text = "Login Credentials && Time Zone"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(80, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Password:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(52, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Domain:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDomain
        '
        Me.txtDomain.Location = New System.Drawing.Point(152, 192)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Size = New System.Drawing.Size(136, 20)
        Me.txtDomain.TabIndex = 15
        Me.txtDomain.Text = ""
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 112)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(494, 72)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'errProvider
        '
        Me.errProvider.ContainerControl = Me
        '
        'frmFirstTime3
        '
        Me.AcceptButton = Me.cmdNext
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(494, 375)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.fraUser)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmFirstTime3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "galvoTro - Set Login Credentials (3/4)"
        Me.fraUser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
