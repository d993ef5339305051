''' <summary>
''' Second page of a first-run wizard for the connection settings. On load it copies the URI,
''' hostname, SSL flag and port from the shared basPublic.gSettings object into its controls.
''' Whenever the form closes, it writes them back and serializes the object to
''' basPublic.gstrSettingsPath. Lost-focus handlers flag empty or out-of-range entries through
''' errProvider without blocking input. The Next and Previous buttons show a neighbouring wizard
''' page at this form's position, then close this form, which triggers the save, and close the
''' settings form.
''' </summary>
Friend Class frmFirstTime2
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		' A form built by the DefInstance getter becomes the default instance; otherwise only the
		' first instance of the start-up form does, and reflection failures are ignored.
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

    Private Shared m_vb6FormDefInstance As frmFirstTime2
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmFirstTime2
        Get
            ' A closed modeless form is disposed, so after Close the next read builds a fresh
            ' instance whose Load copies the values from gSettings again.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmFirstTime2()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmFirstTime2)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region 


Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
	With frmFirstTime3.DefInstance
		.Top = Me.Top
		.Left = Me.Left
		.Show()
	End With
	' Closing raises Closed, which stores this page's values in gSettings and serializes them.
	Me.Close()
	frmSettings.DefInstance.Close()
End Sub

Private Sub cmdPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrev.Click
	With frmFirstTime1.DefInstance
		.Top = Me.Top
		.Left = Me.Left
		.Show()
	End With
	Me.Close()
	frmSettings.DefInstance.Close()
End Sub

Private Sub frmFirstTime2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    With basPublic.gSettings
		txtURI.Text = .URI
		txtHostname.Text = .Hostname
		' Setting Checked raises CheckedChanged when the state changes, which puts 443 or 80 in
		' the port box, so the saved port is loaded after it.
		chkUseSSL.Checked = .UseSSL
		numPort.Value = .Port
	End With
End Sub

Private Sub frmFirstTime2_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
	With basPublic.gSettings
		.URI = txtURI.Text
		.Hostname = txtHostname.Text
		.Port = CInt(numPort.Value)
		.UseSSL = chkUseSSL.Checked
		clsSettings.Serialize(CStr(basPublic.gstrSettingsPath), basPublic.gSettings)
	End With
End Sub

Private Sub txtPort_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
	' Backspace (code 8) and characters that IsNumeric accepts pass through; any other key is
	' marked handled so the box never receives it.
	Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
	If KeyAscii = 8 Then
	ElseIf Not IsNumeric(Chr(KeyAscii)) Then 
		KeyAscii = 0
	End If
	If KeyAscii = 0 Then
		eventArgs.Handled = True
	End If
End Sub
	
	Private Sub txtHostname_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHostname.LostFocus
		If Me.txtHostname.Text = "" Then
			Me.errProvider.SetError(txtHostname, "You need to supply a hostname!")
        ElseIf LCase(Microsoft.VisualBasic.Left(txtHostname.Text, 5)) = "https" Then
            Me.errProvider.SetError(txtHostname, "SSL do not work yet.. Sorry :-)")
		Else
			Me.errProvider.SetError(txtHostname, "")
		End If
	End Sub
	
	Private Sub txtURI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURI.LostFocus
		If Me.txtURI.Text = "" Then
			Me.errProvider.SetError(txtURI, "You must supply a URI!")
		Else
			Me.errProvider.SetError(txtURI, "")
		End If
	End Sub
	
	Private Sub numPort_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numPort.LostFocus
		If Me.numPort.Text = "" Then
			Me.errProvider.SetError(numPort, "You need to supply a port!")
		ElseIf CDbl(numPort.Text) > 65535 Or CDbl(numPort.Text) = 0 Then
			Me.errProvider.SetError(numPort, "You must supply a valid port!")
		Else
			Me.errProvider.SetError(numPort, "")
		End If
	End Sub
	
	Private Sub chkUseSSL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseSSL.CheckedChanged
		If Me.chkUseSSL.Checked Then
			Me.numPort.Text = CStr(443)
		Else
			Me.numPort.Text = CStr(80)
		End If
	End Sub
End Class
