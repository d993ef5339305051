<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmLog
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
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
    Public WithEvents cmdHide As System.Windows.Forms.Button
    Public WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents stbLog As System.Windows.Forms.StatusBar
    Friend WithEvents cmdClear As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLog))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdHide = New System.Windows.Forms.Button
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.stbLog = New System.Windows.Forms.StatusBar
        Me.cmdClear = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdHide
        '
        Me.cmdHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHide.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHide.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHide.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHide.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHide.Location = New System.Drawing.Point(368, 312)
        Me.cmdHide.Name = "cmdHide"
        Me.cmdHide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHide.Size = New System.Drawing.Size(72, 25)
        Me.cmdHide.TabIndex = 1
        Me.cmdHide.Text = "Hide"
        '
        'txtLog
        '
        Me.txtLog.AcceptsReturn = True
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.AutoSize = False
        Me.txtLog.BackColor = System.Drawing.SystemColors.Window
        Me.txtLog.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLog.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLog.Location = New System.Drawing.Point(8, 8)
        Me.txtLog.MaxLength = 0
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(432, 296)
        Me.txtLog.TabIndex = 0
        Me.txtLog.Text = ""
        Me.txtLog.WordWrap = False
        '
        'stbLog
        '
        Me.stbLog.Location = New System.Drawing.Point(0, 333)
        Me.stbLog.Name = "stbLog"
        Me.stbLog.Size = New System.Drawing.Size(448, 16)
        Me.stbLog.TabIndex = 2
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.Location = New System.Drawing.Point(288, 312)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.TabIndex = 3
        Me.cmdClear.Text = "Clear Log"
        '
        'frmLog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(448, 349)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdHide)
        Me.Controls.Add(Me.stbLog)
        Me.Controls.Add(Me.txtLog)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmLog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "eGWOSync - Log"
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
