Option Strict Off
Option Explicit On
Partial Friend Class frmFirstTime3
	Public Sub New()
		MyBase.New()
		' The first form built becomes the default instance; later constructions leave the shared
		' field alone.
		If m_vb6FormDefInstance Is Nothing Then
			' This is true only while the DefInstance getter is constructing, so the new form
			' stores itself as the default instance.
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
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmFirstTime3
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmFirstTime3
		Get
			' A disposed form cannot be shown again, so a closed default instance is replaced by a
			' fresh one on the next access.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmFirstTime3
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmFirstTime3)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 
	
	Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click
		Dim f As frmFirstTime4
		' Reuses the next page's shared default instance and places it at this form's position.
		f = frmFirstTime4.DefInstance
		f.Top = Me.Top
		f.Left = Me.Left
		f.Show()
		f = Nothing
		' Closing this form raises its Closed handler, which saves the entered values to the
		' settings file.
		Me.Close()
        frmSettings.DefInstance.Close() 'fuer den Fall, dass Settings bereits geöffnet
	End Sub
	
	Private Sub cmdPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrev.Click
		Dim f As frmFirstTime2
		f = frmFirstTime2.DefInstance
		f.Top = Me.Top
		f.Left = Me.Left
		f.Show()
		f = Nothing
		Me.Close()
		frmSettings.DefInstance.Close() 'fuer den Fall, dass Settings bereits geöffnet
	End Sub
	
	Private Sub frmFirstTime3_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim s As clsSettings
		s = gSettings
		txtUsername.Text = s.Username
		chkSavePassword.Checked = s.SavePassword
		' The stored password is filled in only when saving it was chosen.
		If chkSavePassword.Checked Then txtPassword.Text = s.Password
		txtDomain.Text = s.Domain
		s = Nothing
    End Sub

    ''' <summary>
    ''' Copies the fields back into gSettings and writes them to disk, so both Next and Back keep
    ''' what was entered.
    ''' </summary>
    Private Sub frmFirstTime3_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Dim s As clsSettings
        s = gSettings
        s.Username = txtUsername.Text
        If chkSavePassword.Checked Then
            s.Password = txtPassword.Text
        Else
            ' Unchecking the box wipes any previously stored password.
            s.Password = ""
        End If
        s.SavePassword = chkSavePassword.Checked
        s.Domain = txtDomain.Text
        clsSettings.Serialize(gstrSettingsPath, gSettings)   ' write changes
        s = Nothing
    End Sub

    Private Sub txtUsername_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUsername.LostFocus
        If txtUsername.Text = "" Then
            errProvider.SetError(txtUsername, "You need to supply a username!")
        Else
            ' Passing an empty message to SetError removes the error marker shown for an empty
            ' username.
            errProvider.SetError(txtUsername, "")
        End If
    End Sub

End Class
