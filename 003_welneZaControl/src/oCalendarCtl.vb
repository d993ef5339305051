' Maps welneZa calendar items onto Outlook appointments in the default calendar folder, and gives
' fetch, delete, cache and store lookups for that folder. Each of these methods passes
' olFolderCalendar to the matching routine inherited from oSharedCtl. SubmitItem creates or
' fetches an appointment, lets the meGWConv converter apply any recurrence, copies the other
' fields and saves. Warnings from the converter are passed on through this class's own warning
' reporting.
Option Strict On
Imports System.Runtime.InteropServices
Public Class oCalendarCtl
    Inherits oSharedCtl

    ''' <summary>
    ''' The WithEvents declaration lets its WarningErr event reach meGWConv_WarningErr. It is built
    ''' from moApp, so it must be created after the base constructor has run.
    ''' </summary>
    Private WithEvents meGWConv As Utils.welneZaConvert

    'Constructor (initializes meGWConv and moApp)
    Public Sub New(ByVal Application As Outlook.Application)
        MyBase.new(Application)
        meGWConv = New Utils.welneZaConvert(Me.moApp)
    End Sub

    ''' <summary>
    ''' With pbolFromCache the item comes through the shared cache lookup, otherwise through a
    ''' direct lookup. Either result is cast to AppointmentItem, so an EntryID that names some other
    ''' kind of item fails the cast.
    ''' </summary>
    Public Function GetItem(ByVal pstrEntryID As String, Optional ByVal pbolFromCache As Boolean = False) As Outlook.AppointmentItem

        If pbolFromCache Then
            Return CType(GetUnknownFromCache(pstrEntryID, Outlook.OlDefaultFolders.olFolderCalendar), Outlook.AppointmentItem)
        Else
            Return CType(GetUnknownItem(pstrEntryID, Outlook.OlDefaultFolders.olFolderCalendar), Outlook.AppointmentItem)
        End If
    End Function

    Public Function SubmitItem(ByVal peGWItem As welneZa.Items.welneZaCalendar, _
        Optional ByVal poEntryID As String = "") As Outlook.AppointmentItem
        'Declarations
        Dim moRet As Outlook.AppointmentItem
        Dim mItem As Outlook.AppointmentItem
        Dim mObjRecurrence As Outlook.RecurrencePattern

        Try
            'we have a EntryID, and we try to get that Item, else we create a new one
            If poEntryID = "" Then
                mItem = CType(moApp.CreateItem(Outlook.OlItemType.olAppointmentItem), Outlook.AppointmentItem)
            Else
                ' An existing item is fetched directly rather than from the cache, so the update
                ' is applied to the stored item.
                mItem = GetItem(poEntryID)
            End If


            'Convert Recurrence in outlook item, returns new item
            If peGWItem.Recurrence.IsRecurring Then
                ' The converter returns the item to continue with, and that item replaces mItem
                ' for all of the field updates below.
                mItem = meGWConv.ConvertRecurrence(peGWItem.Recurrence, mItem)
            ElseIf mItem.IsRecurring Then
                ' The server item is no longer a series, so the appointment stops being one.
                mItem.ClearRecurrencePattern()
            End If

            With mItem
                'Set dates if needed (only if not recurring)
                If (peGWItem.Recurrence.IsRecurring = False) And _
                    (.IsRecurring = False) Then
                    .Start = peGWItem.StartTime
                    .End = peGWItem.EndTime
                End If
                .Subject = peGWItem.Title
                If peGWItem.alarm Then
                    .ReminderSet = True
                    .ReminderMinutesBeforeStart = peGWItem.MinBeforeAlarm
                Else
                    .ReminderSet = False
                End If
                .Body = peGWItem.Description
                .Location = peGWItem.Location
                ' The priority value is cast by its number to OlImportance, with no lookup table.
                .Importance = CType(peGWItem.oPriority, Outlook.OlImportance)
                .Save()
            End With

            moRet = mItem

        Catch ex As System.Runtime.InteropServices.COMException
            RaiseWarning(0, gstrErrFunction & "Submit Item/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)

        Catch ex As Exception
            RaiseWarning(0, gstrErrFunction & "Submit Item/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)

        Finally

        End Try
        Return moRet
    End Function

    Public Function DelItem(ByVal pstrEntryId As String) As Boolean
        Return DelUnknownItem(pstrEntryId, Outlook.OlDefaultFolders.olFolderCalendar)
    End Function

    Public Function GetoBases() As Collection
        Return MyBase.GetUnknownoBases(Outlook.OlDefaultFolders.olFolderCalendar)
    End Function

    Public Function GetStoreID() As String
        Return GetUnknownStoreID(Outlook.OlDefaultFolders.olFolderCalendar)
    End Function
    Public Sub ClearCache()
        ClearUnknownCache(Outlook.OlDefaultFolders.olFolderCalendar)
    End Sub

    ''' <summary>
    ''' Converter warnings are passed on at level 1, while SubmitItem's own reports use level 0.
    ''' </summary>
    Private Sub meGWConv_WarningErr(ByVal strWarning As String) Handles meGWConv.WarningErr
        RaiseWarning(1, strWarning)
    End Sub
End Class
