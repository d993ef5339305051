Option Strict Off
Option Explicit On
Partial Class frmOverwriteDialog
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

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOverwriteDialog))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOverwriteOutlook = New System.Windows.Forms.Button()
        Me.cmdOverwriteeGW = New System.Windows.Forms.Button()
        Me.opt3 = New System.Windows.Forms.RadioButton()
        Me.opt2 = New System.Windows.Forms.RadioButton()
        Me.opt1 = New System.Windows.Forms.RadioButton()
        Me.fraeGW = New System.Windows.Forms.GroupBox()
        Me.lbleGWLine5 = New System.Windows.Forms.Label()
        Me.lbleGWLine4 = New System.Windows.Forms.Label()
        Me.lbleGWLine3 = New System.Windows.Forms.Label()
        Me.lbleGWLine2 = New System.Windows.Forms.Label()
        Me.lbleGWLine1 = New System.Windows.Forms.Label()
        Me.lbleGWNameLine5 = New System.Windows.Forms.Label()
        Me.lbleGWNameLine4 = New System.Windows.Forms.Label()
        Me.lbleGWNameLine3 = New System.Windows.Forms.Label()
        Me.lbleGWNameLine2 = New System.Windows.Forms.Label()
        Me.lbleGWNameLine1 = New System.Windows.Forms.Label()
        Me.fraOutlook = New System.Windows.Forms.GroupBox()
        Me.lblOLine5 = New System.Windows.Forms.Label()
        Me.lblONameLine5 = New System.Windows.Forms.Label()
        Me.lblOLine4 = New System.Windows.Forms.Label()
        Me.lblOLine3 = New System.Windows.Forms.Label()
        Me.lblOLine2 = New System.Windows.Forms.Label()
        Me.lblOLine1 = New System.Windows.Forms.Label()
        Me.lblONameLine4 = New System.Windows.Forms.Label()
        Me.lblONameLine3 = New System.Windows.Forms.Label()
        Me.lblONameLine2 = New System.Windows.Forms.Label()
        Me.lblONameLine1 = New System.Windows.Forms.Label()
        Me.lblHelpButton = New System.Windows.Forms.Label()
        Me.imgLogo = New System.Windows.Forms.PictureBox()
        Me.lblSelectLabel = New System.Windows.Forms.Label()
        Me.fraeGW.SuspendLayout()
        Me.fraOutlook.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(192, 312)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 24
        Me.cmdCancel.Text = "Both"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Keep both Items")
        '
        'cmdOverwriteOutlook
        '
        Me.cmdOverwriteOutlook.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOverwriteOutlook.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOverwriteOutlook.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOverwriteOutlook.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOverwriteOutlook.Location = New System.Drawing.Point(280, 312)
        Me.cmdOverwriteOutlook.Name = "cmdOverwriteOutlook"
        Me.cmdOverwriteOutlook.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOverwriteOutlook.Size = New System.Drawing.Size(81, 25)
        Me.cmdOverwriteOutlook.TabIndex = 23
        Me.cmdOverwriteOutlook.Text = "Outlook"
        Me.ToolTip1.SetToolTip(Me.cmdOverwriteOutlook, "Overwrite Outlook Item")
        '
        'cmdOverwriteeGW
        '
        Me.cmdOverwriteeGW.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOverwriteeGW.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOverwriteeGW.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOverwriteeGW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOverwriteeGW.Location = New System.Drawing.Point(368, 312)
        Me.cmdOverwriteeGW.Name = "cmdOverwriteeGW"
        Me.cmdOverwriteeGW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOverwriteeGW.Size = New System.Drawing.Size(81, 25)
        Me.cmdOverwriteeGW.TabIndex = 22
        Me.cmdOverwriteeGW.Text = "eGroupware"
        Me.ToolTip1.SetToolTip(Me.cmdOverwriteeGW, "Overwrite eGroupware Item")
        '
        'opt3
        '
        Me.opt3.BackColor = System.Drawing.SystemColors.Control
        Me.opt3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt3.Location = New System.Drawing.Point(8, 320)
        Me.opt3.Name = "opt3"
        Me.opt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt3.Size = New System.Drawing.Size(176, 17)
        Me.opt3.TabIndex = 28
        Me.opt3.TabStop = True
        Me.opt3.Text = "opt3"
        '
        'opt2
        '
        Me.opt2.BackColor = System.Drawing.SystemColors.Control
        Me.opt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2.Location = New System.Drawing.Point(8, 304)
        Me.opt2.Name = "opt2"
        Me.opt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2.Size = New System.Drawing.Size(176, 17)
        Me.opt2.TabIndex = 27
        Me.opt2.TabStop = True
        Me.opt2.Text = "opt2"
        '
        'opt1
        '
        Me.opt1.BackColor = System.Drawing.SystemColors.Control
        Me.opt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt1.Location = New System.Drawing.Point(8, 288)
        Me.opt1.Name = "opt1"
        Me.opt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt1.Size = New System.Drawing.Size(176, 17)
        Me.opt1.TabIndex = 26
        Me.opt1.TabStop = True
        Me.opt1.Text = "opt1"
        '
        'fraeGW
        '
        Me.fraeGW.BackColor = System.Drawing.SystemColors.Control
        Me.fraeGW.Controls.Add(Me.lbleGWLine5)
        Me.fraeGW.Controls.Add(Me.lbleGWLine4)
        Me.fraeGW.Controls.Add(Me.lbleGWLine3)
        Me.fraeGW.Controls.Add(Me.lbleGWLine2)
        Me.fraeGW.Controls.Add(Me.lbleGWLine1)
        Me.fraeGW.Controls.Add(Me.lbleGWNameLine5)
        Me.fraeGW.Controls.Add(Me.lbleGWNameLine4)
        Me.fraeGW.Controls.Add(Me.lbleGWNameLine3)
        Me.fraeGW.Controls.Add(Me.lbleGWNameLine2)
        Me.fraeGW.Controls.Add(Me.lbleGWNameLine1)
        Me.fraeGW.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraeGW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraeGW.Location = New System.Drawing.Point(8, 176)
        Me.fraeGW.Name = "fraeGW"
        Me.fraeGW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraeGW.Size = New System.Drawing.Size(448, 105)
        Me.fraeGW.TabIndex = 1
        Me.fraeGW.TabStop = False
        Me.fraeGW.Text = "eGroupware Item"
        '
        'lbleGWLine5
        '
        Me.lbleGWLine5.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWLine5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWLine5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWLine5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWLine5.Location = New System.Drawing.Point(112, 80)
        Me.lbleGWLine5.Name = "lbleGWLine5"
        Me.lbleGWLine5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWLine5.Size = New System.Drawing.Size(328, 17)
        Me.lbleGWLine5.TabIndex = 21
        Me.lbleGWLine5.Text = "welneZaLine5"
        '
        'lbleGWLine4
        '
        Me.lbleGWLine4.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWLine4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWLine4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWLine4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWLine4.Location = New System.Drawing.Point(112, 64)
        Me.lbleGWLine4.Name = "lbleGWLine4"
        Me.lbleGWLine4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWLine4.Size = New System.Drawing.Size(328, 17)
        Me.lbleGWLine4.TabIndex = 20
        Me.lbleGWLine4.Text = "welneZaLine4"
        '
        'lbleGWLine3
        '
        Me.lbleGWLine3.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWLine3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWLine3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWLine3.Location = New System.Drawing.Point(112, 48)
        Me.lbleGWLine3.Name = "lbleGWLine3"
        Me.lbleGWLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWLine3.Size = New System.Drawing.Size(328, 17)
        Me.lbleGWLine3.TabIndex = 19
        Me.lbleGWLine3.Text = "welneZaLine4"
        '
        'lbleGWLine2
        '
        Me.lbleGWLine2.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWLine2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWLine2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWLine2.Location = New System.Drawing.Point(112, 32)
        Me.lbleGWLine2.Name = "lbleGWLine2"
        Me.lbleGWLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWLine2.Size = New System.Drawing.Size(328, 17)
        Me.lbleGWLine2.TabIndex = 18
        Me.lbleGWLine2.Text = "welneZaLine2"
        '
        'lbleGWLine1
        '
        Me.lbleGWLine1.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWLine1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWLine1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWLine1.Location = New System.Drawing.Point(112, 16)
        Me.lbleGWLine1.Name = "lbleGWLine1"
        Me.lbleGWLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWLine1.Size = New System.Drawing.Size(328, 17)
        Me.lbleGWLine1.TabIndex = 17
        Me.lbleGWLine1.Text = "welneZaLine1"
        '
        'lbleGWNameLine5
        '
        Me.lbleGWNameLine5.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWNameLine5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWNameLine5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWNameLine5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWNameLine5.Location = New System.Drawing.Point(8, 80)
        Me.lbleGWNameLine5.Name = "lbleGWNameLine5"
        Me.lbleGWNameLine5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWNameLine5.Size = New System.Drawing.Size(97, 17)
        Me.lbleGWNameLine5.TabIndex = 16
        Me.lbleGWNameLine5.Text = "welneZaNameLine5"
        Me.lbleGWNameLine5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbleGWNameLine4
        '
        Me.lbleGWNameLine4.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWNameLine4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWNameLine4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWNameLine4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWNameLine4.Location = New System.Drawing.Point(8, 64)
        Me.lbleGWNameLine4.Name = "lbleGWNameLine4"
        Me.lbleGWNameLine4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWNameLine4.Size = New System.Drawing.Size(97, 17)
        Me.lbleGWNameLine4.TabIndex = 15
        Me.lbleGWNameLine4.Text = "welneZaNameLine4"
        Me.lbleGWNameLine4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbleGWNameLine3
        '
        Me.lbleGWNameLine3.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWNameLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWNameLine3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWNameLine3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWNameLine3.Location = New System.Drawing.Point(8, 48)
        Me.lbleGWNameLine3.Name = "lbleGWNameLine3"
        Me.lbleGWNameLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWNameLine3.Size = New System.Drawing.Size(97, 17)
        Me.lbleGWNameLine3.TabIndex = 14
        Me.lbleGWNameLine3.Text = "welneZaNameLine3"
        Me.lbleGWNameLine3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbleGWNameLine2
        '
        Me.lbleGWNameLine2.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWNameLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWNameLine2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWNameLine2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWNameLine2.Location = New System.Drawing.Point(8, 32)
        Me.lbleGWNameLine2.Name = "lbleGWNameLine2"
        Me.lbleGWNameLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWNameLine2.Size = New System.Drawing.Size(97, 17)
        Me.lbleGWNameLine2.TabIndex = 13
        Me.lbleGWNameLine2.Text = "welneZaNameLine2"
        Me.lbleGWNameLine2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbleGWNameLine1
        '
        Me.lbleGWNameLine1.BackColor = System.Drawing.SystemColors.Control
        Me.lbleGWNameLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbleGWNameLine1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbleGWNameLine1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbleGWNameLine1.Location = New System.Drawing.Point(8, 16)
        Me.lbleGWNameLine1.Name = "lbleGWNameLine1"
        Me.lbleGWNameLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbleGWNameLine1.Size = New System.Drawing.Size(97, 17)
        Me.lbleGWNameLine1.TabIndex = 12
        Me.lbleGWNameLine1.Text = "welneZaNameLine1"
        Me.lbleGWNameLine1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraOutlook
        '
        Me.fraOutlook.BackColor = System.Drawing.SystemColors.Control
        Me.fraOutlook.Controls.Add(Me.lblOLine5)
        Me.fraOutlook.Controls.Add(Me.lblONameLine5)
        Me.fraOutlook.Controls.Add(Me.lblOLine4)
        Me.fraOutlook.Controls.Add(Me.lblOLine3)
        Me.fraOutlook.Controls.Add(Me.lblOLine2)
        Me.fraOutlook.Controls.Add(Me.lblOLine1)
        Me.fraOutlook.Controls.Add(Me.lblONameLine4)
        Me.fraOutlook.Controls.Add(Me.lblONameLine3)
        Me.fraOutlook.Controls.Add(Me.lblONameLine2)
        Me.fraOutlook.Controls.Add(Me.lblONameLine1)
        Me.fraOutlook.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraOutlook.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraOutlook.Location = New System.Drawing.Point(8, 64)
        Me.fraOutlook.Name = "fraOutlook"
        Me.fraOutlook.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraOutlook.Size = New System.Drawing.Size(448, 105)
        Me.fraOutlook.TabIndex = 0
        Me.fraOutlook.TabStop = False
        Me.fraOutlook.Text = "Outlook Item"
        '
        'lblOLine5
        '
        Me.lblOLine5.BackColor = System.Drawing.SystemColors.Control
        Me.lblOLine5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOLine5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOLine5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOLine5.Location = New System.Drawing.Point(112, 80)
        Me.lblOLine5.Name = "lblOLine5"
        Me.lblOLine5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOLine5.Size = New System.Drawing.Size(328, 17)
        Me.lblOLine5.TabIndex = 11
        Me.lblOLine5.Text = "OLine5"
        '
        'lblONameLine5
        '
        Me.lblONameLine5.BackColor = System.Drawing.SystemColors.Control
        Me.lblONameLine5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblONameLine5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONameLine5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblONameLine5.Location = New System.Drawing.Point(8, 80)
        Me.lblONameLine5.Name = "lblONameLine5"
        Me.lblONameLine5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblONameLine5.Size = New System.Drawing.Size(97, 17)
        Me.lblONameLine5.TabIndex = 10
        Me.lblONameLine5.Text = "ONameLine5"
        Me.lblONameLine5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblOLine4
        '
        Me.lblOLine4.BackColor = System.Drawing.SystemColors.Control
        Me.lblOLine4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOLine4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOLine4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOLine4.Location = New System.Drawing.Point(112, 64)
        Me.lblOLine4.Name = "lblOLine4"
        Me.lblOLine4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOLine4.Size = New System.Drawing.Size(328, 17)
        Me.lblOLine4.TabIndex = 9
        Me.lblOLine4.Text = "OLine4"
        '
        'lblOLine3
        '
        Me.lblOLine3.BackColor = System.Drawing.SystemColors.Control
        Me.lblOLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOLine3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOLine3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOLine3.Location = New System.Drawing.Point(112, 48)
        Me.lblOLine3.Name = "lblOLine3"
        Me.lblOLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOLine3.Size = New System.Drawing.Size(328, 17)
        Me.lblOLine3.TabIndex = 8
        Me.lblOLine3.Text = "OLine3"
        '
        'lblOLine2
        '
        Me.lblOLine2.BackColor = System.Drawing.SystemColors.Control
        Me.lblOLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOLine2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOLine2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOLine2.Location = New System.Drawing.Point(112, 32)
        Me.lblOLine2.Name = "lblOLine2"
        Me.lblOLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOLine2.Size = New System.Drawing.Size(328, 17)
        Me.lblOLine2.TabIndex = 7
        Me.lblOLine2.Text = "OLine2"
        '
        'lblOLine1
        '
        Me.lblOLine1.BackColor = System.Drawing.SystemColors.Control
        Me.lblOLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOLine1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOLine1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOLine1.Location = New System.Drawing.Point(112, 16)
        Me.lblOLine1.Name = "lblOLine1"
        Me.lblOLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOLine1.Size = New System.Drawing.Size(328, 17)
        Me.lblOLine1.TabIndex = 6
        Me.lblOLine1.Text = "OLine1"
        '
        'lblONameLine4
        '
        Me.lblONameLine4.BackColor = System.Drawing.SystemColors.Control
        Me.lblONameLine4.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblONameLine4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONameLine4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblONameLine4.Location = New System.Drawing.Point(8, 64)
        Me.lblONameLine4.Name = "lblONameLine4"
        Me.lblONameLine4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblONameLine4.Size = New System.Drawing.Size(97, 17)
        Me.lblONameLine4.TabIndex = 5
        Me.lblONameLine4.Text = "ONameLine4"
        Me.lblONameLine4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblONameLine3
        '
        Me.lblONameLine3.BackColor = System.Drawing.SystemColors.Control
        Me.lblONameLine3.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblONameLine3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONameLine3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblONameLine3.Location = New System.Drawing.Point(8, 48)
        Me.lblONameLine3.Name = "lblONameLine3"
        Me.lblONameLine3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblONameLine3.Size = New System.Drawing.Size(97, 17)
        Me.lblONameLine3.TabIndex = 4
        Me.lblONameLine3.Text = "ONameLine3"
        Me.lblONameLine3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblONameLine2
        '
        Me.lblONameLine2.BackColor = System.Drawing.SystemColors.Control
        Me.lblONameLine2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblONameLine2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONameLine2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblONameLine2.Location = New System.Drawing.Point(8, 32)
        Me.lblONameLine2.Name = "lblONameLine2"
        Me.lblONameLine2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblONameLine2.Size = New System.Drawing.Size(97, 17)
        Me.lblONameLine2.TabIndex = 3
        Me.lblONameLine2.Text = "ONameLine2"
        Me.lblONameLine2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblONameLine1
        '
        Me.lblONameLine1.BackColor = System.Drawing.SystemColors.Control
        Me.lblONameLine1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblONameLine1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblONameLine1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblONameLine1.Location = New System.Drawing.Point(8, 16)
        Me.lblONameLine1.Name = "lblONameLine1"
        Me.lblONameLine1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblONameLine1.Size = New System.Drawing.Size(97, 17)
        Me.lblONameLine1.TabIndex = 2
        Me.lblONameLine1.Text = "ONameLine1"
        Me.lblONameLine1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblHelpButton
        '
        Me.lblHelpButton.BackColor = System.Drawing.SystemColors.Control
        Me.lblHelpButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHelpButton.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHelpButton.Location = New System.Drawing.Point(192, 288)
        Me.lblHelpButton.Name = "lblHelpButton"
        Me.lblHelpButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHelpButton.Size = New System.Drawing.Size(121, 17)
        Me.lblHelpButton.TabIndex = 29
        Me.lblHelpButton.Text = "Select item to overwrite:"
        '
        'imgLogo
        '
        Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(392, 0)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(60, 60)
        Me.imgLogo.TabIndex = 30
        Me.imgLogo.TabStop = False
        '
        'lblSelectLabel
        '
        Me.lblSelectLabel.BackColor = System.Drawing.SystemColors.Control
        Me.lblSelectLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectLabel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSelectLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectLabel.Location = New System.Drawing.Point(8, 8)
        Me.lblSelectLabel.Name = "lblSelectLabel"
        Me.lblSelectLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectLabel.Size = New System.Drawing.Size(377, 57)
        Me.lblSelectLabel.TabIndex = 25
        Me.lblSelectLabel.Text = "SelectLabel"
        '
        'frmOverwriteDialog
        '
        Me.AcceptButton = Me.cmdCancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(458, 343)
        Me.Controls.Add(Me.opt3)
        Me.Controls.Add(Me.opt2)
        Me.Controls.Add(Me.opt1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOverwriteOutlook)
        Me.Controls.Add(Me.cmdOverwriteeGW)
        Me.Controls.Add(Me.fraeGW)
        Me.Controls.Add(Me.fraOutlook)
        Me.Controls.Add(Me.lblHelpButton)
        Me.Controls.Add(Me.imgLogo)
        Me.Controls.Add(Me.lblSelectLabel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.Name = "frmOverwriteDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "eGWOSync - Item Details"
        Me.fraeGW.ResumeLayout(False)
        Me.fraOutlook.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents opt3 As System.Windows.Forms.RadioButton
    Public WithEvents lblSelectLabel As System.Windows.Forms.Label
    Public WithEvents lblHelpButton As System.Windows.Forms.Label
    Public WithEvents fraOutlook As System.Windows.Forms.GroupBox
    Public WithEvents lblONameLine1 As System.Windows.Forms.Label
    Public WithEvents lblONameLine2 As System.Windows.Forms.Label
    Public WithEvents lblONameLine3 As System.Windows.Forms.Label
    Public WithEvents lblONameLine4 As System.Windows.Forms.Label
    Public WithEvents lblOLine1 As System.Windows.Forms.Label
    Public WithEvents lblOLine2 As System.Windows.Forms.Label
    Public WithEvents lblOLine3 As System.Windows.Forms.Label
    Public WithEvents cmdOverwriteOutlook As System.Windows.Forms.Button
    Public WithEvents lblOLine4 As System.Windows.Forms.Label
    Public WithEvents lblONameLine5 As System.Windows.Forms.Label
    Public WithEvents opt2 As System.Windows.Forms.RadioButton
    Public WithEvents lblOLine5 As System.Windows.Forms.Label
    Public WithEvents fraeGW As System.Windows.Forms.GroupBox
    Public WithEvents lbleGWNameLine1 As System.Windows.Forms.Label
    Public WithEvents opt1 As System.Windows.Forms.RadioButton
    Public WithEvents imgLogo As System.Windows.Forms.PictureBox
    Public WithEvents lbleGWNameLine2 As System.Windows.Forms.Label
    Public WithEvents lbleGWNameLine3 As System.Windows.Forms.Label
    Public WithEvents lbleGWNameLine4 As System.Windows.Forms.Label
    Public WithEvents lbleGWNameLine5 As System.Windows.Forms.Label
    Public WithEvents lbleGWLine5 As System.Windows.Forms.Label
    Public WithEvents lbleGWLine4 As System.Windows.Forms.Label
    Public WithEvents lbleGWLine1 As System.Windows.Forms.Label
    Public WithEvents lbleGWLine2 As System.Windows.Forms.Label
    Public WithEvents lbleGWLine3 As System.Windows.Forms.Label
    Public WithEvents cmdOverwriteeGW As System.Windows.Forms.Button
#End Region

End Class
