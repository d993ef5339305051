Option Strict Off
Option Explicit On
Partial Class frmAbout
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

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.Line1 = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblAbout3 = New System.Windows.Forms.Label
        Me.lblAbout2 = New System.Windows.Forms.Label
        Me.lblAbout1 = New System.Windows.Forms.Label
        Me.imgLogo = New System.Windows.Forms.PictureBox
        Me.llblwww = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(216, 264)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(81, 25)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "Close"
        '
        'txtInfo
        '
        Me.txtInfo.AcceptsReturn = True
        Me.txtInfo.AutoSize = False
        Me.txtInfo.BackColor = System.Drawing.SystemColors.Menu
        Me.txtInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInfo.Location = New System.Drawing.Point(8, 267)
        Me.txtInfo.MaxLength = 0
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInfo.Size = New System.Drawing.Size(201, 19)
        Me.txtInfo.TabIndex = 4
        Me.txtInfo.Text = ""
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(8, 256)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(288, 1)
        Me.Line1.TabIndex = 6
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.SystemColors.Control
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(112, 3)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(185, 17)
        Me.lblVersion.TabIndex = 3
        Me.lblVersion.Text = "Version: "
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAbout3
        '
        Me.lblAbout3.BackColor = System.Drawing.SystemColors.Control
        Me.lblAbout3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAbout3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbout3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAbout3.Location = New System.Drawing.Point(8, 184)
        Me.lblAbout3.Name = "lblAbout3"
        Me.lblAbout3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAbout3.Size = New System.Drawing.Size(281, 64)
        Me.lblAbout3.TabIndex = 2
        Me.lblAbout3.Text = "I would like to thank the following people for the help with this tool. Without t" & _
            "heir help it would not have been possible. Anna Berg, Tom Fisk, Lars Wendt, Karl" & _
            " Ross and the rest of the eGroupware developer team."
        '
        'lblAbout2
        '
        Me.lblAbout2.BackColor = System.Drawing.SystemColors.Control
        Me.lblAbout2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAbout2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbout2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAbout2.Location = New System.Drawing.Point(8, 104)
        Me.lblAbout2.Name = "lblAbout2"
        Me.lblAbout2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAbout2.Size = New System.Drawing.Size(289, 48)
        Me.lblAbout2.TabIndex = 1
        Me.lblAbout2.Text = "If you are looking for help please email me at author@synctool.example or try the eGroupwa" & _
            "re developers mailinglist egroupware-developers@lists.sourceforge.net. You can a" & _
            "lso find help and download new versions on:"
        '
        'lblAbout1
        '
        Me.lblAbout1.BackColor = System.Drawing.SystemColors.Control
        Me.lblAbout1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAbout1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbout1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAbout1.Location = New System.Drawing.Point(80, 24)
        Me.lblAbout1.Name = "lblAbout1"
        Me.lblAbout1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAbout1.Size = New System.Drawing.Size(217, 48)
        Me.lblAbout1.TabIndex = 0
        Me.lblAbout1.Text = "This i a synchronization tool between Outlook and eGroupware. Is has been program" & _
            "med in Visual Basic by me, Peter Holm."
        '
        'imgLogo
        '
        Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(8, 8)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(60, 60)
        Me.imgLogo.TabIndex = 7
        Me.imgLogo.TabStop = False
        '
        'llblwww
        '
        Me.llblwww.Location = New System.Drawing.Point(8, 160)
        Me.llblwww.Name = "llblwww"
        Me.llblwww.Size = New System.Drawing.Size(280, 16)
        Me.llblwww.TabIndex = 8
        Me.llblwww.TabStop = True
        Me.llblwww.Text = "http://www.synctool.example"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "License: GNU GPL version 2 or later"
        '
        'frmAbout
        '
        Me.AcceptButton = Me.cmdClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(306, 295)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.llblwww)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblAbout3)
        Me.Controls.Add(Me.lblAbout2)
        Me.Controls.Add(Me.lblAbout1)
        Me.Controls.Add(Me.imgLogo)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmAbout"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "eGWOSync - About"
        Me.ResumeLayout(False)

    End Sub
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdClose As System.Windows.Forms.Button
	Public WithEvents txtInfo As System.Windows.Forms.TextBox
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents lblVersion As System.Windows.Forms.Label
    Public WithEvents lblAbout3 As System.Windows.Forms.Label
    Public WithEvents lblAbout2 As System.Windows.Forms.Label
    Public WithEvents lblAbout1 As System.Windows.Forms.Label
    Public WithEvents imgLogo As System.Windows.Forms.PictureBox
    Friend WithEvents llblwww As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
