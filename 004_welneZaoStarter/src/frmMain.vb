' The main window starts each sync kind (contacts, notes, to-dos, calendar) by calling a matching
' routine in basPublic, and opens the log, settings and about windows. A shared default instance
' lets other code reach one form through DefInstance, which builds a new one when none exists or
' the old one is disposed. On load the window restores its placement from gSettings, and on close
' it stores placement back and serializes the whole settings object to gstrSettingsPath. gSettings
' must therefore exist before the form loads. Each menu Popup handler forwards to its Click
' handler.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
    Dim welneZaCtl As New welneZa.Control.welneZaSystemCtl

	''' <summary>
	''' The new form makes itself the default instance only if none exists yet. That happens either
	''' when DefInstance is building it (flag set) or when this form's type declares the program's
	''' entry point. Any other instance is left unregistered.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' If the reflection lookup fails, for example when EntryPoint is Nothing, the
				' error is swallowed and the form is not registered.
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub

	Private Shared m_vb6FormDefInstance As frmMain
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmMain
		Get
			' A disposed form cannot be shown again, so a closed default instance is replaced
			' rather than returned.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag tells the constructor to register itself. It is cleared right after, so
				' later plain New calls are not affected.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub cmdContactSyncAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContactSyncAll.Click
		Call basPublic.SyncContact()
	End Sub

	Private Sub cmdNotesSyncAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNotesSyncAll.Click
		Call basPublic.SyncNotes()
	End Sub

	Private Sub cmdToDoSyncAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdToDoSyncAll.Click
		Call basPublic.SyncToDo()
	End Sub

	Private Sub cmdShowLog_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdShowLog.Click
		Call frmLog.DefInstance.Show()
		Call frmLog.DefInstance.Activate()
	End Sub

	Private Sub cmdCalendarSyncAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCalendarSyncAll.Click
        Call basPublic.SyncCalendar()
	End Sub

	Private Sub cmdUtils_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUtils.Click
		' The fourth tab is selected before Show, so the settings window opens on it.
		frmSettings.DefInstance.SSTab1.SelectedTab = frmSettings.DefInstance._SSTab1_TabPage4
		Call frmSettings.DefInstance.Show()
	End Sub

	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call basPublic.gSettings.GetPlace(Me)

	End Sub

	Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

		' Placement is written into gSettings before serializing, so the saved file includes this
		' window's last position and size.
		Call basPublic.gSettings.SetPlaceAndSize(Me)
		Call clsSettings.Serialize(gstrSettingsPath, gSettings)

	End Sub
	''' <summary>
	''' Opening the menu item runs the same action as clicking it.
	''' </summary>
	Public Sub mAbout_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mAbout.Popup
		Call mAbout_Click(eventSender, eventArgs)
	End Sub
	Public Sub mAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mAbout.Click
		Call VB6.ShowForm(frmAbout.DefInstance, VB6.FormShowConstants.Modal, Me)
	End Sub
	Public Sub mExit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mExit.Popup
		Call mExit_Click(eventSender, eventArgs)
	End Sub
	Public Sub mExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mExit.Click
		Me.Close()
	End Sub
	Public Sub mOnlineFAQ_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mOnlineFAQ.Popup
		Call mOnlineFAQ_Click(eventSender, eventArgs)
	End Sub
	Public Sub mOnlineFAQ_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mOnlineFAQ.Click
		' The help page opens through ShellExecute in a normal window.
		Call basPublic.ShellExecute("http://www.groupsync.example/index.php?option=com_content&task=category&sectionid=3&id=24&Itemid=57", WIN_NORMAL)
	End Sub
	Public Sub mOnlineManual_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mOnlineManual.Popup
		Call mOnlineManual_Click(eventSender, eventArgs)
	End Sub
	Public Sub mOnlineManual_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mOnlineManual.Click
        Call basPublic.ShellExecute("http://www.groupsync.example/index.php?option=com_content&task=view&id=29&Itemid=41", WIN_NORMAL)
	End Sub
	Public Sub mSettings_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mSettings.Popup
		Call mSettings_Click(eventSender, eventArgs)
	End Sub
	Public Sub mSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mSettings.Click
		Call frmSettings.DefInstance.Show()
	End Sub
End Class
