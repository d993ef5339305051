Partial Class frmFirstTime4
    Inherits System.Windows.Forms.Form
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFirstTime4))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.fraTestLogin = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.cmdTestLogin = New System.Windows.Forms.Button
        Me.lblTestLogin = New System.Windows.Forms.Label
        Me.lblTestLogout = New System.Windows.Forms.Label
        Me.cmdPrev = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.lblFinal3 = New System.Windows.Forms.Label
        Me.lblFinal2 = New System.Windows.Forms.Label
        Me.lblFinal1 = New System.Windows.Forms.Label
        Me.fraWelcome = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.fraTestLogin.SuspendLayout()
        Me.fraWelcome.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraTestLogin
        '
        Me.fraTestLogin.BackColor = System.Drawing.SystemColors.Control
        Me.fraTestLogin.Controls.Add(Me.PictureBox2)
        Me.fraTestLogin.Controls.Add(Me.cmdTestLogin)
        Me.fraTestLogin.Controls.Add(Me.lblTestLogin)
        Me.fraTestLogin.Controls.Add(Me.lblTestLogout)
        Me.fraTestLogin.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTestLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTestLogin.Location = New System.Drawing.Point(224, 72)
        Me.fraTestLogin.Name = "fraTestLogin"
        Me.fraTestLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTestLogin.Size = New System.Drawing.Size(240, 104)
        Me.fraTestLogin.TabIndex = 5
        Me.fraTestLogin.TabStop = False
        Me.fraTestLogin.Text = "Test Login"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 24)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(80, 72)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'cmdTestLogin
        '
        Me.cmdTestLogin.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTestLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdTestLogin.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTestLogin.Location = New System.Drawing.Point(120, 64)
        Me.cmdTestLogin.Name = "cmdTestLogin"
        Me.cmdTestLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdTestLogin.Size = New System.Drawing.Size(81, 25)
        Me.cmdTestLogin.TabIndex = 0
        Me.cmdTestLogin.Text = "Test Login"
        '
        'lblTestLogin
        '
        Me.lblTestLogin.BackColor = System.Drawing.SystemColors.Control
        Me.lblTestLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTestLogin.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTestLogin.Location = New System.Drawing.Point(88, 24)
        Me.lblTestLogin.Name = "lblTestLogin"
        Me.lblTestLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTestLogin.Size = New System.Drawing.Size(145, 17)
        Me.lblTestLogin.TabIndex = 8
        Me.lblTestLogin.Text = "No login test done yet"
        Me.lblTestLogin.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTestLogout
        '
        Me.lblTestLogout.BackColor = System.Drawing.SystemColors.Control
        Me.lblTestLogout.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTestLogout.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTestLogout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTestLogout.Location = New System.Drawing.Point(88, 40)
        Me.lblTestLogout.Name = "lblTestLogout"
        Me.lblTestLogout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTestLogout.Size = New System.Drawing.Size(145, 17)
        Me.lblTestLogout.TabIndex = 7
        Me.lblTestLogout.Text = "No logout test done yet"
        Me.lblTestLogout.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        Me.cmdNext.Text = "Finish"
        '
        'lblFinal3
        '
        Me.lblFinal3.BackColor = System.Drawing.SystemColors.Control
        Me.lblFinal3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinal3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinal3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinal3.Location = New System.Drawing.Point(16, 192)
        Me.lblFinal3.Name = "lblFinal3"
        Me.lblFinal3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinal3.Size = New System.Drawing.Size(448, 17)
        Me.lblFinal3.TabIndex = 4
        Me.lblFinal3.Text = "You can always run this guide again, from the General tab in Settings"
        '
        'lblFinal2
        '
        Me.lblFinal2.BackColor = System.Drawing.SystemColors.Control
        Me.lblFinal2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinal2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinal2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinal2.Location = New System.Drawing.Point(16, 88)
        Me.lblFinal2.Name = "lblFinal2"
        Me.lblFinal2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinal2.Size = New System.Drawing.Size(208, 88)
        Me.lblFinal2.TabIndex = 3
        Me.lblFinal2.Text = "All you have to do is, make sure that you and the eGroupware server is online and the" & _
            "n press the ""Test Login"" button."
        '
        'lblFinal1
        '
        Me.lblFinal1.BackColor = System.Drawing.SystemColors.Control
        Me.lblFinal1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFinal1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFinal1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinal1.Location = New System.Drawing.Point(16, 24)
        Me.lblFinal1.Name = "lblFinal1"
        Me.lblFinal1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFinal1.Size = New System.Drawing.Size(456, 33)
        Me.lblFinal1.TabIndex = 2
        Me.lblFinal1.Text = "Now that you have entered all the needed information all we need to do is test if i" & _
            "t works."
        '
        'fraWelcome
        '
        Me.fraWelcome.Controls.Add(Me.lblFinal3)
        Me.fraWelcome.Controls.Add(Me.fraTestLogin)
        Me.fraWelcome.Controls.Add(Me.lblFinal2)
        Me.fraWelcome.Controls.Add(Me.lblFinal1)
        Me.fraWelcome.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraWelcome.Location = New System.Drawing.Point(8, 80)
        Me.fraWelcome.Name = "fraWelcome"
        Me.fraWelcome.Size = New System.Drawing.Size(480, 256)
        Me.fraWelcome.TabIndex = 8
        Me.fraWelcome.TabStop = False
        Me.fraWelcome.Text = "Final"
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
        'frmFirstTime4
        '
        Me.AcceptButton = Me.cmdNext
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(494, 375)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdPrev)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.fraWelcome)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmFirstTime4"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "galvoTro - Final (4/4)"
        Me.fraTestLogin.ResumeLayout(False)
        Me.fraWelcome.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Public WithEvents cmdTestLogin As System.Windows.Forms.Button
    Public WithEvents lblTestLogin As System.Windows.Forms.Label
    Public WithEvents lblTestLogout As System.Windows.Forms.Label
    Public WithEvents fraTestLogin As System.Windows.Forms.GroupBox
    Public WithEvents cmdPrev As System.Windows.Forms.Button
    Public WithEvents cmdNext As System.Windows.Forms.Button
    Public WithEvents lblFinal3 As System.Windows.Forms.Label
    Public WithEvents lblFinal2 As System.Windows.Forms.Label
    Public WithEvents lblFinal1 As System.Windows.Forms.Label
    Friend WithEvents fraWelcome As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
End Class
