Partial Class frmFirstTime1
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
		Me.lblWelcome = New System.Windows.Forms.Label
		Me.cmdNext = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblWelcome
		'
		Me.lblWelcome.Location = New System.Drawing.Point(16, 16)
		Me.lblWelcome.Name = "lblWelcome"
		Me.lblWelcome.Size = New System.Drawing.Size(462, 120)
		Me.lblWelcome.TabIndex = 1
		Me.lblWelcome.Text = "Welcome to eGWOSync!" & vbCrLf & vbCrLf & "This guide sets up the connection to your eGroupware server: the host, port and URI on the next page, then your login, and a login test on the last page." & vbCrLf & vbCrLf & "Press Next to begin."
		'
		'cmdNext
		'
		Me.cmdNext.Location = New System.Drawing.Point(408, 344)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(81, 25)
		Me.cmdNext.TabIndex = 0
		Me.cmdNext.Text = "Next"
		'
		'frmFirstTime1
		'
		Me.AcceptButton = Me.cmdNext
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(494, 375)
		Me.Controls.Add(Me.lblWelcome)
		Me.Controls.Add(Me.cmdNext)
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.Name = "frmFirstTime1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "eGWOSync - Welcome (1/4)"
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents lblWelcome As System.Windows.Forms.Label
	Public WithEvents cmdNext As System.Windows.Forms.Button
#End Region
End Class
