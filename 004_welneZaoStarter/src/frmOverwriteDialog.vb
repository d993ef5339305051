' Asks the user to settle a sync conflict between an eGroupware item and its Outlook counterpart,
' or to confirm whether an item deleted on one side should be kept. Each of the four
' SetFor...Overwrite functions fills the same labels and option buttons for its item kind. It then
' either answers at once from the stored "always" choice or shows the form modally and returns
' what a button handler stored in menuOverwrite. SetForDel reuses the same two buttons as Delete
' and Keep and answers through mbolKeepIt. The mode flags set by these entry functions steer the
' click handlers and the Closed handler, which writes the option choices back to gSettings and
' serializes them, so the form should only be shown through these functions.
Option Strict Off
Option Explicit On
Friend Class frmOverwriteDialog
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Shared default instance returned by DefInstance; m_InitializingDefInstance is True only
	''' while DefInstance is constructing it, which tells the constructor to adopt the new object.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmOverwriteDialog
	Private Shared m_InitializingDefInstance As Boolean
	
	''' <summary>
	''' Answer of an overwrite prompt, preset by the calling function and overwritten by a button
	''' click before ShowDialog returns.
	''' </summary>
	Dim menuOverwrite As clsUtils.genuOverwrite
	''' <summary>
	''' True while the form is in delete mode; the click handlers and the Closed handler test it
	''' before anything else.
	''' </summary>
	Dim mbolSetForDel As Boolean
	''' <summary>
	''' Set by every overwrite function and never cleared by SetForDel, so in the Closed handler it
	''' only matters when mbolSetForDel is False.
	''' </summary>
	Dim mbolSetForOverwrite As Boolean
	''' <summary>
	''' Delete-mode answer: True keeps the item, False deletes it.
	''' </summary>
	Dim mbolKeepIt As Boolean
	Dim mintID As Integer
	
	''' <summary>
	''' An instance becomes the default only when none exists and either DefInstance is building it
	''' or this form's type declares the assembly entry point. The Try swallows failures of that
	''' reflection check, for example when the assembly has no entry point and EntryPoint is
	''' Nothing.
	''' </summary>
	Public Sub New()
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
	
	''' <summary>
	''' Creates a fresh form when there is none or the stored one was disposed. Closing a form shown
	''' with ShowDialog hides it without disposing it, so repeated prompts reuse the same instance
	''' and its control state.
	''' </summary>
	Public Shared Property DefInstance() As frmOverwriteDialog
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmOverwriteDialog()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmOverwriteDialog)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Public Function SetForContactOverwrite(ByVal peGWItem As welneZa.Items.welneZaContact, ByVal poItem As Outlook.ContactItem) As clsUtils.genuOverwrite
		mbolSetForOverwrite = True
		mbolSetForDel = False
		
		'Label
		lblSelectLabel.Text = "Both eGroupware and Outlook has been updated since last sync. Please select witch item you want to overwrite"
		
		'Cancel button
		With cmdCancel
			.Text = "None"
			.Enabled = True
		End With
		
		'eGroupware button
		cmdOverwriteeGW.Text = "eGroupware"
		
		
		'Outlok button
		cmdOverwriteOutlook.Text = "Outlook"
		
		lblHelpButton.Visible = True
		
		'Option Buttons
		opt1.Text = "Ask user"
		opt2.Text = "Allways overwrite eGroupware"
		opt3.Text = "Allways overwrite Outlook"
		' These flags were written by the Closed handler the last time an overwrite prompt closed,
		' so an "Always" choice made in the dialog carries over to later calls and, through the
		' serialized settings, to later runs.
		opt1.Checked = gSettings.OverwriteAskUser
		opt2.Checked = gSettings.OverwriteeGW
		opt3.Checked = gSettings.OverwriteOutlook
		
		'eGroupware NAME lab
		lbleGWNameLine1.Text = "eGWID:"
		lbleGWNameLine2.Text = "Last modified:"
		lbleGWNameLine3.Text = "Full Name"
		lbleGWNameLine4.Text = "Email:"
		lbleGWNameLine5.Text = ""
		
		'eGroupware INFO lab
		With peGWItem
			lbleGWLine1.Text = .eGWID
			lbleGWLine2.Text = .LastModeGW
			lbleGWLine3.Text = .NameFull
			lbleGWLine4.Text = .OrgEmail
			lbleGWLine5.Text = ""
			
		End With
		
		'Outlook NAME lab
		lblONameLine1.Text = "EntryID:"
		lblONameLine2.Text = "Last modified:"
		lblONameLine3.Text = "Full Name:"
		lblONameLine4.Text = "Email:"
		lblONameLine5.Text = ""
		
		'Outlook INFO lab
		With poItem
			lblOLine1.Text = .EntryID
			' With Option Strict Off the Date is converted to text with the current culture's
			' format.
			lblOLine2.Text = .LastModificationTime
			lblOLine3.Text = .FullName
			lblOLine4.Text = .Email1Address
			lblOLine5.Text = ""
		End With
		
		'User select single overwrite mode...
		If opt2.Checked Then
			SetForContactOverwrite = clsUtils.genuOverwrite.OverwriteeGroupware
			
		ElseIf opt3.Checked Then 
			SetForContactOverwrite = clsUtils.genuOverwrite.OverwriteOutlook
			
		Else
			' The call blocks until the form closes, and the click handlers set menuOverwrite
			' before that. Enter and Escape both trigger cmdCancel, because it is both
			' AcceptButton and CancelButton, so they give OverwriteNothing. Closing the window any
			' other way gives OverwriteNothing as well, as set here.
			menuOverwrite = clsUtils.genuOverwrite.OverwriteNothing
			ShowDialog()
			SetForContactOverwrite = menuOverwrite
		End If
		
	End Function
	Public Function SetForCalendarOverwrite(ByVal peGWItem As welneZa.Items.welneZaCalendar, ByVal poItem As Outlook.AppointmentItem) As clsUtils.genuOverwrite
		mbolSetForOverwrite = True
		mbolSetForDel = False
		
		'Label
		lblSelectLabel.Text = "Both eGroupware and Outlook has been updated since last sync. Please select witch item you want to overwrite"
		
		'Cancel button
		With cmdCancel
			.Text = "None"
			.Enabled = True
		End With
		
		'eGroupware button
		cmdOverwriteeGW.Text = "eGroupware"
		
		'Outlok button
		cmdOverwriteOutlook.Text = "Outlook"
		
		lblHelpButton.Visible = True
		
		'Option Buttons
		opt1.Text = "Ask user"
		opt2.Text = "Allways overwrite eGroupware"
		opt3.Text = "Allways overwrite Outlook"
		opt1.Checked = gSettings.OverwriteAskUser
		opt2.Checked = gSettings.OverwriteeGW
		opt3.Checked = gSettings.OverwriteOutlook
		
		'eGroupware NAME lab
		lbleGWNameLine1.Text = "eGWID:"
		lbleGWNameLine2.Text = "Last modified:"
		lbleGWNameLine3.Text = "Subject:"
		lbleGWNameLine4.Text = "Start Time:"
		lbleGWNameLine5.Text = "End Time:"
		
		'eGroupware INFO lab
		With peGWItem
			lbleGWLine1.Text = .eGWID
			lbleGWLine2.Text = .LastModeGW
			lbleGWLine3.Text = .Title
			lbleGWLine4.Text = .StartTime
			lbleGWLine5.Text = .EndTime
			
		End With
		
		'Outlook NAME lab
		lblONameLine1.Text = "EntryID:"
		lblONameLine2.Text = "Last modified:"
		lblONameLine3.Text = "Subject:"
		lblONameLine4.Text = "Start Time:"
		lblONameLine5.Text = "End Time:"
		
		'Outlook INFO lab
		With poItem
			lblOLine1.Text = .EntryID
			lblOLine2.Text = .LastModificationTime
			lblOLine3.Text = .Subject
			lblOLine4.Text = .Start
			lblOLine5.Text = .End
			
		End With
		
		'User select single overwrite mode...
		If opt2.Checked Then
			SetForCalendarOverwrite = clsUtils.genuOverwrite.OverwriteeGroupware
			
		ElseIf opt3.Checked Then 
			SetForCalendarOverwrite = clsUtils.genuOverwrite.OverwriteOutlook
			
		Else
			' Preset so that a close without a button click yields OverwriteNothing, as in the
			' contact prompt.
			menuOverwrite = clsUtils.genuOverwrite.OverwriteNothing
			ShowDialog()
			SetForCalendarOverwrite = menuOverwrite
		End If
		
	End Function
	''' <summary>
	''' Same flow as the contact prompt for notes; the eGroupware side is an InfoLog item whose Note
	''' is shown as the body.
	''' </summary>
	Public Function SetForNotesOverwrite(ByVal peGWItem As welneZa.Items.welneZaInfoLog, ByVal poItem As Outlook.NoteItem) As clsUtils.genuOverwrite
		mbolSetForOverwrite = True
		mbolSetForDel = False
		
		'Label
		lblSelectLabel.Text = "Both eGroupware and Outlook has been updated since last sync. Please select witch item you want to overwrite"
		
		'Cancel button
		With cmdCancel
			.Text = "None"
			.Enabled = True
		End With
		
		'eGroupware button
		cmdOverwriteeGW.Text = "eGroupware"
		
		
		'Outlok button
		cmdOverwriteOutlook.Text = "Outlook"
		
		lblHelpButton.Visible = True
		
		'Option Buttons
		opt1.Text = "Ask user"
		opt2.Text = "Allways overwrite eGroupware"
		opt3.Text = "Allways overwrite Outlook"
		opt1.Checked = gSettings.OverwriteAskUser
		opt2.Checked = gSettings.OverwriteeGW
		opt3.Checked = gSettings.OverwriteOutlook
		
		'eGroupware NAME lab
		lbleGWNameLine1.Text = "eGWID:"
		lbleGWNameLine2.Text = "Last modified:"
		lbleGWNameLine3.Text = "Subject:"
		lbleGWNameLine4.Text = "Body:"
		lbleGWNameLine5.Text = ""
		
		'eGroupware INFO lab
		With peGWItem
			lbleGWLine1.Text = .eGWID
			lbleGWLine2.Text = .LastModeGW
			lbleGWLine3.Text = .Subject
			lbleGWLine4.Text = .Note
			lbleGWLine5.Text = ""
			
		End With
		
		'Outlook NAME lab
		lblONameLine1.Text = "EntryID:"
		lblONameLine2.Text = "Last modified:"
		lblONameLine3.Text = "Subject:"
		lblONameLine4.Text = "Body:"
		lblONameLine5.Text = ""
		
		'Outlook INFO lab
		With poItem
			lblOLine1.Text = .EntryID
			lblOLine2.Text = .LastModificationTime
			lblOLine3.Text = .Subject
			lblOLine4.Text = .Body
			lblOLine5.Text = ""
		End With
		
		'User select single overwrite mode...
		If opt2.Checked Then
			SetForNotesOverwrite = clsUtils.genuOverwrite.OverwriteeGroupware
			
		ElseIf opt3.Checked Then 
			SetForNotesOverwrite = clsUtils.genuOverwrite.OverwriteOutlook
			
		Else
			menuOverwrite = clsUtils.genuOverwrite.OverwriteNothing
			ShowDialog()
			SetForNotesOverwrite = menuOverwrite
		End If
		
	End Function
	''' <summary>
	''' Identical to SetForNotesOverwrite except that the Outlook side is a TaskItem; to-dos also
	''' come from InfoLog on the eGroupware side.
	''' </summary>
	Public Function SetForToDoOverwrite(ByVal peGWItem As welneZa.Items.welneZaInfoLog, ByVal poItem As Outlook.TaskItem) As clsUtils.genuOverwrite
		mbolSetForOverwrite = True
		mbolSetForDel = False
		
		'Label
		lblSelectLabel.Text = "Both eGroupware and Outlook has been updated since last sync. Please select witch item you want to overwrite"
		
		'Cancel button
		With cmdCancel
			.Text = "None"
			.Enabled = True
		End With
		
		'eGroupware button
		cmdOverwriteeGW.Text = "eGroupware"
		
		
		'Outlok button
		cmdOverwriteOutlook.Text = "Outlook"
		
		lblHelpButton.Visible = True
		
		'Option Buttons
		opt1.Text = "Ask user"
		opt2.Text = "Allways overwrite eGroupware"
		opt3.Text = "Allways overwrite Outlook"
		opt1.Checked = gSettings.OverwriteAskUser
		opt2.Checked = gSettings.OverwriteeGW
		opt3.Checked = gSettings.OverwriteOutlook
		
		'eGroupware NAME lab
		lbleGWNameLine1.Text = "eGWID:"
		lbleGWNameLine2.Text = "Last modified:"
		lbleGWNameLine3.Text = "Subject:"
		lbleGWNameLine4.Text = "Body:"
		lbleGWNameLine5.Text = ""
		
		'eGroupware INFO lab
		With peGWItem
			lbleGWLine1.Text = .eGWID
			lbleGWLine2.Text = .LastModeGW
			lbleGWLine3.Text = .Subject
			lbleGWLine4.Text = .Note
			lbleGWLine5.Text = ""
		End With
		
		'Outlook NAME lab
		lblONameLine1.Text = "EntryID:"
		lblONameLine2.Text = "Last modified:"
		lblONameLine3.Text = "Subject:"
		lblONameLine4.Text = "Body:"
		lblONameLine5.Text = ""
		
		'Outlook INFO lab
		With poItem
			lblOLine1.Text = .EntryID
			lblOLine2.Text = .LastModificationTime
			lblOLine3.Text = .Subject
			lblOLine4.Text = .Body
			lblOLine5.Text = ""
		End With
		
		'User select single overwrite mode...
		If opt2.Checked Then
			SetForToDoOverwrite = clsUtils.genuOverwrite.OverwriteeGroupware
			
		ElseIf opt3.Checked Then 
			SetForToDoOverwrite = clsUtils.genuOverwrite.OverwriteOutlook
			
		Else
			menuOverwrite = clsUtils.genuOverwrite.OverwriteNothing
			ShowDialog()
			SetForToDoOverwrite = menuOverwrite
		End If
	End Function
	
	
	''' <summary>
	''' In overwrite mode this is the None choice. In delete mode SetForDel disables the button; if
	''' it fires anyway it calls SetMoreDetailsForContactDel and leaves the form open.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		If mbolSetForDel Then
			SetMoreDetailsForContactDel()
		Else
			menuOverwrite = clsUtils.genuOverwrite.OverwriteNothing
			
			Me.Close()
		End If
		
	End Sub
	
	''' <summary>
	''' Labelled Delete in delete mode, so it clears mbolKeepIt there; otherwise it chooses to
	''' overwrite eGroupware. Close raises the Closed handler, which saves settings before
	''' ShowDialog returns to the caller.
	''' </summary>
	Private Sub cmdOverwriteeGW_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOverwriteeGW.Click
		
		If mbolSetForDel Then
			mbolKeepIt = False
		Else
			menuOverwrite = clsUtils.genuOverwrite.OverwriteeGroupware
		End If
		Me.Close()
	End Sub
	
	''' <summary>
	''' Labelled Keep in delete mode, so it sets mbolKeepIt; otherwise it chooses to overwrite
	''' Outlook.
	''' </summary>
	Private Sub cmdOverwriteOutlook_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOverwriteOutlook.Click
		If mbolSetForDel Then
			mbolKeepIt = True
		Else
			menuOverwrite = clsUtils.genuOverwrite.OverwriteOutlook
		End If
		Me.Close()
		
	End Sub
	
	Private Sub SetMoreDetailsForContactDel()
	End Sub
	
	''' <summary>
	''' Returns True to keep the item and False to delete it. The same pstrID is shown on both
	''' sides, and only row 1 of each side is filled.
	''' </summary>
	Public Function SetForDel(ByVal pstrID As String) As Boolean
		mbolSetForDel = True
		
		'Label
		lblSelectLabel.Text = "A Item has been deleted in either Outlook or eGroupware. This is the last security defence, to ensure that eGWOSync dont delete it. Please select Keep to keep the item or delete to delete it"
		lblSelectLabel.TextAlign = System.Drawing.ContentAlignment.TopLeft
		
		lblHelpButton.Visible = False
		
		' The overwrite functions re-enable this button and reset its text to None when they run
		' on the same instance.
		cmdCancel.Enabled = False
		cmdCancel.Text = "More details"
		ToolTip1.SetToolTip(cmdCancel, "Get more details from eGroupware and Outlook (not implemented yet, sorry...)")
		
		cmdOverwriteeGW.Text = "Delete"
		ToolTip1.SetToolTip(cmdOverwriteeGW, "Delete the item")
		cmdOverwriteOutlook.Text = "Keep"
		ToolTip1.SetToolTip(cmdOverwriteOutlook, "Keep the item")
		
		opt1.Text = "Ask User"
		opt2.Text = "Allways delete"
		opt3.Text = "Never delete"
		
		' Filled from the delete settings, which are kept separate from the overwrite settings and
		' saved only when a delete prompt closes.
		opt1.Checked = gSettings.DeleteAskUser
		opt2.Checked = gSettings.DeleteAllways
		opt3.Checked = gSettings.DeleteNever
		
		'Name labels
		lbleGWNameLine1.Text = "ID:"
		lbleGWNameLine2.Text = ""
		lbleGWNameLine3.Text = ""
		lbleGWNameLine4.Text = ""
		
		
		lbleGWNameLine5.Text = ""
		
		lbleGWLine1.Text = pstrID
		lbleGWLine2.Text = ""
		lbleGWLine3.Text = ""
		lbleGWLine4.Text = ""
		lbleGWLine5.Text = ""
		
		lblONameLine1.Text = "ID:"
		lblONameLine2.Text = ""
		lblONameLine3.Text = ""
		lblONameLine4.Text = ""
		lblONameLine5.Text = ""
		
		lblOLine1.Text = pstrID
		lblOLine2.Text = ""
		lblOLine3.Text = ""
		lblOLine4.Text = ""
		lblOLine5.Text = ""
		
		mbolSetForDel = True
		
		' "Always delete" returns False and "Never delete" returns True without showing the form;
		' only Ask User opens the dialog.
		If opt2.Checked Then
			mbolKeepIt = False
		ElseIf opt3.Checked Then 
			mbolKeepIt = True
		Else
			' Closing the window without pressing Delete or Keep keeps the item.
			mbolKeepIt = True
			ShowDialog()
		End If
		
		SetForDel = mbolKeepIt
		
	End Function
	
	''' <summary>
	''' Runs on every close, whichever button was pressed, so any option button the user checked
	''' takes effect for later prompts of the same mode.
	''' </summary>
	Private Sub frmOverwriteDialog_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		With gSettings
			
			' mbolSetForDel is tested first. The overwrite functions set it back to False, so a
			' close writes the settings of the prompt that was shown last.
			If mbolSetForDel Then
				.DeleteAskUser = opt1.Checked
				.DeleteAllways = opt2.Checked
				.DeleteNever = opt3.Checked
				
			ElseIf mbolSetForOverwrite Then 
				.OverwriteAskUser = opt1.Checked
				.OverwriteeGW = opt2.Checked
				.OverwriteOutlook = opt3.Checked
			End If
		End With
		
		' Stores the form's position and size, which the Load handler restores through GetPlace.
		gSettings.SetPlaceAndSize(Me)
		
		' The settings file is rewritten on each close, including the window geometry, even when
		' no option changed.
		clsSettings.Serialize(gstrSettingsPath, gSettings)
	End Sub
	
	''' <summary>
	''' Restores the stored position before the form is first shown.
	''' </summary>
	Private Sub frmOverwriteDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		With gSettings
			.GetPlace(Me)
		End With
	End Sub
End Class
