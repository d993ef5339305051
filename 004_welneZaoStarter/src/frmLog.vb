' Log window whose single shared instance is created lazily and recreated after disposal. On load
' it restores its placement and size from gSettings. On close it writes them back and serializes
' the settings to gstrSettingsPath. The hide button hides the window instead of closing it.
Option Strict Off
Option Explicit On

Partial Friend Class frmLog
	Inherits System.Windows.Forms.Form

	Private Shared m_vb6FormDefInstance As frmLog
	Private Shared m_InitializingDefInstance As Boolean

    'UPGRADE_NOTE: Wird Anwendung beendet, dürfen die MyBase.Dispose-Methode und alle Dispose-Methoden des Steuerelements die anderen Objekte nicht berühren. Klicken Sie hier für weitere Informationen: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="3E9C0EA1-85B8-4E02-803E-25F6C35C496F"'
#Disable Warning BC42105
	Public Shared Property DefInstance() As frmLog
		Get
			' A disposed form cannot be shown again, so a fresh one replaces it; the flag is true
			' only while the constructor runs.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmLog
				m_InitializingDefInstance = False
			End If
			Return m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmLog)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#Enable Warning BC42105


	Private Sub cmdHide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHide.Click
		' Hiding does not dispose the form, so DefInstance returns this same window with its log
		' text intact.
		Me.Hide()
	End Sub

	Private Sub frmLog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		gSettings.GetPlace(Me)
		gSettings.GetSize(Me)
	End Sub

    Private Sub frmLog_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        gSettings.SetPlaceAndSize(Me)
        clsSettings.Serialize(gstrSettingsPath, gSettings)
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        txtLog.Text = ""
    End Sub

    ''' <summary>
    ''' The comparison uses KeyData's string form, so only U with exactly Control and Alt matches;
    ''' adding Shift does not.
    ''' </summary>
    Private Sub txtLog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLog.KeyDown
        ' Ctrl+Alt+U solange drücken, dann die Utilities der Einstellungen anzeigen.
        If e.KeyData.ToString = "U, Control, Alt" Then
            ' Choosing the tab before Show makes the settings form open on that page.
            frmSettings.DefInstance.SSTab1.SelectedTab = frmSettings.DefInstance._SSTab1_TabPage4
            frmSettings.DefInstance.Show()
            frmSettings.DefInstance.Activate()
        End If
    End Sub

End Class
