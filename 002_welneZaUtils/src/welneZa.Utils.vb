' Turns Outlook appointments, contacts, notes and tasks into welneZa item objects, and writes a
' welneZa recurrence rule back onto an Outlook appointment. It also decides which side of a synced
' pair changed since the last sync. GetBase reduces a converted item to a welneZaBase that holds
' only ids and timestamps, so one WhichIsNewest overload can compare any item kind; the other
' overloads read the Outlook time from the live item instead. Each converter fills LastModOutlook
' from LastModificationTime, and that welneZaBase comparison depends on it. Patterns with no
' counterpart raise WarningErr rather than throwing.
Imports welneZa.Items
Imports Microsoft.VisualBasic
Imports OL = Microsoft.Office.Interop.Outlook

''' <summary>
''' Has no fields, so every member works only on its arguments and one instance can serve any number
''' of items.
''' </summary>
Public Class welneZaUtils
    ''' <summary>
    ''' Result of WhichIsNewest. BothNewest means both sides changed since the last sync, so
    ''' neither copy can simply overwrite the other.
    ''' </summary>
    Public Enum welneZaNewestItem
        eGroupwareNewest
        OutlookNewest
        BothNewest
        NoNewest
    End Enum
    ''' <summary>
    ''' Copies only the sync bookkeeping (ids, store, the three timestamps) and tags the item
    ''' type. Calendars, contacts and info logs can then be compared through one welneZaBase shape.
    ''' </summary>
    Public Function GetBase(ByVal peGWItem As welneZaCalendar) As welneZaBase
        Dim lBase As New welneZaBase
        With lBase
            .eGWID = peGWItem.eGWID
            .EntryID = peGWItem.EntryID
            .LastModeGW = peGWItem.LastModeGW
            .LastModOutlook = peGWItem.LastModOutlook
            .LastSync = peGWItem.LastSync
            .StoreID = peGWItem.StoreID
            .BaseType = welneZaBase.welneZaItemType.welneZaCalendar
        End With
        Return lBase
    End Function

    Public Function GetBase(ByVal peGWItem As welneZaContact) As welneZaBase
        Dim lBase As New welneZaBase
        With lBase
            .eGWID = peGWItem.eGWID
            .EntryID = peGWItem.EntryID
            .LastModeGW = peGWItem.LastModeGW
            .LastModOutlook = peGWItem.LastModOutlook
            .LastSync = peGWItem.LastSync
            .StoreID = peGWItem.StoreID
            .BaseType = welneZaBase.welneZaItemType.welneZaContact
        End With
        Return lBase
    End Function

    ''' <summary>
    ''' Notes and to-dos share the welneZaInfoLog type, so the tag comes from ItemType. An ItemType
    ''' other than note or to-do leaves BaseType as a new welneZaBase has it.
    ''' </summary>
    Public Function GetBase(ByVal peGWItem As welneZaInfoLog) As welneZaBase
        Dim lBase As New welneZaBase
        With lBase
            .eGWID = peGWItem.eGWID
            .EntryID = peGWItem.EntryID
            .LastModeGW = peGWItem.LastModeGW
            .LastModOutlook = peGWItem.LastModOutlook
            .LastSync = peGWItem.LastSync
            .StoreID = peGWItem.StoreID
            Select Case peGWItem.ItemType
                Case welneZaBase.welneZaItemType.welneZaNote
                    lBase.BaseType = welneZaBase.welneZaItemType.welneZaNote
                Case welneZaBase.welneZaItemType.welneZaToDo
                    lBase.BaseType = welneZaBase.welneZaItemType.welneZaToDo
            End Select
        End With
        Return lBase
    End Function

    ''' <summary>
    ''' Judges each side against pdatLastSync, not against the LastSync field copied by GetBase. The
    ''' four branches cover every ordering, and a time equal to the sync counts as unchanged.
    ''' Example with last sync 10:00: Outlook 10:30 and server 9:00 gives OutlookNewest. Outlook
    ''' 10:30 and server 10:15 gives BothNewest, even though Outlook is later.
    ''' </summary>
    Public Function WhichIsNewest(ByVal poItem As welneZaBase, ByVal peGWItem As welneZaBase, ByVal pdatLastSync As Date) As welneZaNewestItem
        With poItem
            ' Once Outlook is after the sync and the server is not, Outlook is necessarily later
            ' than the server too. The middle test therefore never changes the outcome; the same
            ' holds for the next branch.
            If .LastModOutlook > pdatLastSync And .LastModOutlook > peGWItem.LastModeGW And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.OutlookNewest
            ElseIf peGWItem.LastModeGW > .LastModOutlook And peGWItem.LastModeGW > pdatLastSync And .LastModOutlook <= pdatLastSync Then
                Return welneZaNewestItem.eGroupwareNewest
            ElseIf .LastModOutlook <= pdatLastSync And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.NoNewest
            ' Both sides were edited since the sync. Being later does not win here, so the caller
            ' must settle the conflict.
            ElseIf .LastModOutlook > pdatLastSync And peGWItem.LastModeGW > pdatLastSync Then
                Return welneZaNewestItem.BothNewest
            End If
        End With
    End Function

    ''' <summary>
    ''' Same rule as the welneZaBase overload, but the Outlook time is read from the live item. An
    ''' edit not yet copied into an welneZaBase is still seen.
    ''' </summary>
    Public Function WhichIsNewest(ByVal poItem As OL.AppointmentItem, ByVal peGWItem As welneZaCalendar, ByVal pdatLastSync As Date) As welneZaNewestItem
        With poItem
            If .LastModificationTime > pdatLastSync And .LastModificationTime > peGWItem.LastModeGW And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.OutlookNewest
            ElseIf peGWItem.LastModeGW > .LastModificationTime And peGWItem.LastModeGW > pdatLastSync And .LastModificationTime <= pdatLastSync Then
                Return welneZaNewestItem.eGroupwareNewest
            ElseIf .LastModificationTime <= pdatLastSync And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.NoNewest
            ElseIf .LastModificationTime > pdatLastSync And peGWItem.LastModeGW > pdatLastSync Then
                Return welneZaNewestItem.BothNewest
            End If
        End With
    End Function

    ''' <summary>
    ''' Contacts follow the same four-way rule, with the Outlook time taken from the live contact.
    ''' </summary>
    Public Function WhichIsNewest(ByVal poItem As OL.ContactItem, ByVal peGWItem As welneZaContact, ByVal pdatLastSync As Date) As welneZaNewestItem
        With poItem
            If .LastModificationTime > pdatLastSync And .LastModificationTime > peGWItem.LastModeGW And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.OutlookNewest
            ElseIf peGWItem.LastModeGW > .LastModificationTime And peGWItem.LastModeGW > pdatLastSync And .LastModificationTime <= pdatLastSync Then
                Return welneZaNewestItem.eGroupwareNewest
            ElseIf .LastModificationTime <= pdatLastSync And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.NoNewest
            ElseIf .LastModificationTime > pdatLastSync And peGWItem.LastModeGW > pdatLastSync Then
                Return welneZaNewestItem.BothNewest
            End If
        End With
    End Function

    ''' <summary>
    ''' Tasks and notes both pair with welneZaInfoLog, so each has its own overload with the same
    ''' rule.
    ''' </summary>
    Public Function WhichIsNewest(ByVal poItem As OL.TaskItem, ByVal peGWItem As welneZaInfoLog, ByVal pdatLastSync As Date) As welneZaNewestItem
        With poItem
            If .LastModificationTime > pdatLastSync And .LastModificationTime > peGWItem.LastModeGW And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.OutlookNewest
            ElseIf peGWItem.LastModeGW > .LastModificationTime And peGWItem.LastModeGW > pdatLastSync And .LastModificationTime <= pdatLastSync Then
                Return welneZaNewestItem.eGroupwareNewest
            ElseIf .LastModificationTime <= pdatLastSync And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.NoNewest
            ElseIf .LastModificationTime > pdatLastSync And peGWItem.LastModeGW > pdatLastSync Then
                Return welneZaNewestItem.BothNewest
            End If
        End With
    End Function

    Public Function WhichIsNewest(ByVal poItem As OL.NoteItem, ByVal peGWItem As welneZaInfoLog, ByVal pdatLastSync As Date) As welneZaNewestItem
        With poItem
            If .LastModificationTime > pdatLastSync And .LastModificationTime > peGWItem.LastModeGW And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.OutlookNewest
            ElseIf peGWItem.LastModeGW > .LastModificationTime And peGWItem.LastModeGW > pdatLastSync And .LastModificationTime <= pdatLastSync Then
                Return welneZaNewestItem.eGroupwareNewest
            ElseIf .LastModificationTime <= pdatLastSync And peGWItem.LastModeGW <= pdatLastSync Then
                Return welneZaNewestItem.NoNewest
            ElseIf .LastModificationTime > pdatLastSync And peGWItem.LastModeGW > pdatLastSync Then
                Return welneZaNewestItem.BothNewest
            End If
        End With
    End Function
End Class

''' <summary>
''' Keeps the Outlook Application given at construction. Each ConvertToeGW call only reads its
''' Outlook item and returns a new welneZa object. The appointment overload of ConvertRecurrence
''' instead edits the appointment passed in.
''' </summary>
Public Class welneZaConvert
    Friend moApp As OL.Application
    Sub New(ByVal Application As OL.Application)
        moApp = Application
    End Sub

    ''' <summary>
    ''' Raised with a text from basConstants. The conversion continues after the event, so the
    ''' caller still gets an item back.
    ''' </summary>
    Public Event WarningErr(ByVal strWarning As String)

    ''' <summary>
    ''' Copies subject, body, location, start, end and importance. GetRecurrencePattern is read only
    ''' for recurring items, for the reason given on the appointment overload of ConvertRecurrence.
    ''' </summary>
    Public Function ConvertToeGW(ByVal poCalendar As OL.AppointmentItem) As welneZaCalendar
        Dim lCalendar As New welneZaCalendar
        With lCalendar
            .Title = poCalendar.Subject
            .Description = poCalendar.Body
            .Location = poCalendar.Location
            .StartTime = poCalendar.Start
            .EndTime = poCalendar.End
            ' For a single appointment, Recurrence is left as a new welneZaCalendar has it.
            If poCalendar.IsRecurring Then
                .Recurrence = ConvertRecurrence(poCalendar.GetRecurrencePattern)
            End If
            ' Importance goes across as the Outlook value, without the mapping to an
            ' InfoLogPriority that the task converter applies.
            .oPriority = poCalendar.Importance
            .EntryID = poCalendar.EntryID
            ' Keeps the Outlook modification time so a later WhichIsNewest on the welneZaBase can
            ' compare it with the server time.
            .LastModOutlook = poCalendar.LastModificationTime
        End With
        Return lCalendar
    End Function

    ''' <summary>
    ''' The home fields come from the home address and Email1, and the org fields from the business
    ''' address and Email2. Title becomes NamePrefix and Body becomes OrgNote.
    ''' </summary>
    Public Function ConvertToeGW(ByVal poContact As OL.ContactItem) As welneZaContact
        Dim lContact As New welneZaContact
        With lContact
            .HomeAdrCity = poContact.HomeAddressCity
            .HomeAdrState = poContact.HomeAddressState
            .HomeAdrStreet = poContact.HomeAddressStreet
            .HomeAdrZip = poContact.HomeAddressPostalCode
            .HomeAdrCountry = poContact.HomeAddressCountry
            .HomeEmail = poContact.Email1Address
            .HomeEmailType = poContact.Email1AddressType
            .HomeTel = poContact.HomeTelephoneNumber
            .NameGiven = poContact.FirstName
            .NameMiddle = poContact.MiddleName
            .NamePrefix = poContact.Title
            .NameSuffix = poContact.Suffix
            .NameFamily = poContact.LastName
            .OrgAdrCity = poContact.BusinessAddressCity
            .OrgAdrCountry = poContact.BusinessAddressCountry
            .OrgAdrState = poContact.BusinessAddressState
            .OrgAdrStreetFull = poContact.BusinessAddressStreet
            .OrgAdrZip = poContact.BusinessAddressPostalCode
            .OrgEmail = poContact.Email2Address
            .OrgEmailType = poContact.Email2AddressType
            .OrgName = poContact.CompanyName
            .OrgNote = poContact.Body
            .OrgTel = poContact.BusinessTelephoneNumber
            .OrgTelCar = poContact.CarTelephoneNumber
            .OrgTelCell = poContact.MobileTelephoneNumber
            .OrgTelFax = poContact.BusinessFaxNumber
            .OrgTelISDN = poContact.ISDNNumber
            .OrgTelPager = poContact.PagerNumber
            .OrgTitle = poContact.JobTitle
            .OrgDepartment = poContact.Department
            .OrgURL = poContact.WebPage
            .HomeTelOther = poContact.OtherTelephoneNumber
            'Mapping CustomFields is a little tricky, and has to be done by the user
            .EntryID = poContact.EntryID
            .LastModOutlook = poContact.LastModificationTime
        End With
        Return lContact
    End Function
    ''' <summary>
    ''' Only EntryID, modification time, body and subject are copied; a note carries no dates,
    ''' status or priority here.
    ''' </summary>
    Public Function ConvertToeGW(ByVal poNote As OL.NoteItem) As welneZaInfoLog
        Dim lNote As New welneZaInfoLog
        With lNote
            .EntryID = poNote.EntryID
            .LastModOutlook = poNote.LastModificationTime
            .Note = poNote.Body
            .Subject = poNote.Subject
            ' Marks the ItemType so GetBase later tags this item as welneZaNote.
            .SetAsNote()
        End With
        Return lNote
    End Function

    ''' <summary>
    ''' ContactNames and Companies are passed over as the Outlook strings. TotalWork becomes
    ''' PlannedWork and ActualWork is copied as is.
    ''' </summary>
    Public Function ConvertToeGW(ByVal poTask As OL.TaskItem) As welneZaInfoLog
        Dim lTask As New welneZaInfoLog
        With lTask
            .Contact = poTask.ContactNames
            .StartDate = poTask.StartDate
            .EndDate = poTask.DueDate
            .EntryID = poTask.EntryID
            .LastModOutlook = poTask.LastModificationTime
            .InfoAdr = poTask.Companies
            .Note = poTask.Body
            .Subject = poTask.Subject
            ' Sets ItemType so that GetBase tags this result as welneZaToDo, not as a note.
            .SetAsToDo()
            .ActualWork = poTask.ActualWork
            .PlannedWork = poTask.TotalWork
            ' Only olPrivate counts as private; every other sensitivity level gives False.
            If poTask.Sensitivity = OL.OlSensitivity.olPrivate Then
                .IsPrivate = True
            Else
                .IsPrivate = False
            End If
            ' A status with no case here leaves Status as a new welneZaInfoLog has it.
            Select Case poTask.Status
                ' Deferred maps to "offer" and complete to "done"; olTaskWaiting has no case.
                Case OL.OlTaskStatus.olTaskDeferred
                    .Status = "offer"
                Case OL.OlTaskStatus.olTaskComplete
                    .Status = "done"
                Case OL.OlTaskStatus.olTaskInProgress
                    'in Outlook we have 0% and from 5-10%
                    Dim lIntStatus As Integer
                    lIntStatus = poTask.PercentComplete
                    ' PercentComplete is rounded to the nearest ten, with a value ending in 5
                    ' rounding up. For example, 4 gives "0%", 5 gives "10%", 47 gives "50%", and
                    ' 95 to 100 give "100%". A value above 100 matches no branch and leaves Status
                    ' unset.
                    If lIntStatus < 5 Then
                        .Status = "0%"
                    Else
                        If lIntStatus < 15 Then
                            .Status = "10%"
                        Else
                            If lIntStatus < 25 Then
                                .Status = "20%"
                            Else
                                If lIntStatus < 35 Then
                                    .Status = "30%"
                                Else
                                    If lIntStatus < 45 Then
                                        .Status = "40%"
                                    Else
                                        If lIntStatus < 55 Then
                                            .Status = "50%"
                                        Else
                                            If lIntStatus < 65 Then
                                                .Status = "60%"
                                            Else
                                                If lIntStatus < 75 Then
                                                    .Status = "70%"
                                                Else
                                                    If lIntStatus < 85 Then
                                                        .Status = "80%"
                                                    Else
                                                        If lIntStatus < 95 Then
                                                            .Status = "90%"
                                                        Else
                                                            If lIntStatus <= 100 Then
                                                                .Status = "100%"
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                ' Not started always gives "0%", whatever PercentComplete holds.
                Case OL.OlTaskStatus.olTaskNotStarted
                    .Status = "0%"
            End Select
            ' Each of Outlook's three importance levels has a case, so Priority is always set from
            ' the task.
            Select Case poTask.Importance
                Case OL.OlImportance.olImportanceHigh
                    .Priority = welneZaInfoLog.InfoLogPriority.High
                Case OL.OlImportance.olImportanceNormal
                    .Priority = welneZaInfoLog.InfoLogPriority.Normal
                Case OL.OlImportance.olImportanceLow
                    .Priority = welneZaInfoLog.InfoLogPriority.Low
            End Select
        End With
        Return lTask
    End Function

    ''' <summary>
    ''' Maps the Outlook pattern type to a welneZaRecurrence DateType and copies interval, weekday
    ''' mask and dates. The Nth-weekday kinds have no welneZa form, so they only raise WarningErr.
    ''' </summary>
    Public Function ConvertRecurrence(ByVal poRecurPat As OL.RecurrencePattern) As welneZaRecurrence
        Dim lRecurrence As New welneZaRecurrence
        With lRecurrence
            Select Case poRecurPat.RecurrenceType
                Case OL.OlRecurrenceType.olRecursDaily
                    .Interval = poRecurPat.Interval
                    .DateType = welneZaRecurrence.RecurType.Daily
                Case OL.OlRecurrenceType.olRecursWeekly
                    .DateType = welneZaRecurrence.RecurType.Weekly
                    .Interval = poRecurPat.Interval
                    'Outlook uses the same assignment to the same days as ws
                    .DayPattern = poRecurPat.DayOfWeekMask
                Case OL.OlRecurrenceType.olRecursMonthly
                    .DateType = welneZaRecurrence.RecurType.MonthlyByDate
                    .PatStartDate = poRecurPat.PatternStartDate
                    .Interval = poRecurPat.Interval
                ' Month-Nth raises the warning but does not return. The result keeps the DateType
                ' of a new welneZaRecurrence, yet still gets its start and end dates below.
                Case OL.OlRecurrenceType.olRecursMonthNth
                    RaiseEvent WarningErr(gstrRecurCantConvertOutlookNthMonth)
                Case OL.OlRecurrenceType.olRecursYearly
                    .DateType = welneZaRecurrence.RecurType.Yearly
                    .Interval = poRecurPat.Interval
                    .PatStartDate = poRecurPat.PatternStartDate
                ' Year-Nth returns right after the warning, so no dates are copied at all.
                Case OL.OlRecurrenceType.olRecursYearNth
                    RaiseEvent WarningErr(gstrRecurCantConvertOutlookNthYear)
                    Return lRecurrence
            End Select
            ' An end date is copied only for a bounded pattern; otherwise PatEndDate stays as a
            ' new welneZaRecurrence has it.
            If Not (poRecurPat.NoEndDate) Then
                .PatEndDate = poRecurPat.PatternEndDate
            End If

            ' Runs for every type that reaches this point, so daily and weekly rules also get
            ' their start date. Monthly and yearly rules simply have it set a second time.
            .PatStartDate = poRecurPat.PatternStartDate
        End With
        Return lRecurrence
    End Function

    ''' <summary>
    ''' Writes the server rule onto the appointment's own recurrence pattern and returns that
    ''' pattern's parent item. Getting the pattern makes the appointment recurring in Outlook,
    ''' even when the rule is None. Nothing is saved in this method.
    ''' </summary>
    Public Function ConvertRecurrence(ByVal pegwRecur As welneZaRecurrence, ByVal poItem As OL.AppointmentItem) As OL.AppointmentItem
        ' ConvRecur hands back the same pattern it was given, so Parent is the appointment that
        ' supplied it.
        Return ConvRecur(poItem.GetRecurrencePattern, pegwRecur).Parent
    End Function

    ''' <summary>
    ''' Sets the Outlook pattern type and its fields from the welneZa rule, then copies the start
    ''' and end times and, for a bounded rule, the end date. An Interval of 0 is never written in
    ''' any case, so the pattern keeps the interval Outlook already had. For example, a daily rule
    ''' with Interval 0 leaves a two-day Outlook interval at two.
    ''' </summary>
    Private Function ConvRecur(ByVal poRecur As OL.RecurrencePattern, _
                        ByVal peGWrecur As welneZaRecurrence) _
                        As OL.RecurrencePattern

        With poRecur
            Select Case peGWrecur.DateType
                Case welneZaRecurrence.RecurType.Daily
                    .RecurrenceType = OL.OlRecurrenceType.olRecursDaily
                    If peGWrecur.Interval <> 0 Then
                        .Interval = peGWrecur.Interval
                    End If
                Case welneZaRecurrence.RecurType.MonthlyByDate
                    .RecurrenceType = OL.OlRecurrenceType.olRecursMonthly
                    .DayOfMonth = peGWrecur.DayOfMonth
                    If peGWrecur.Interval <> 0 Then
                        .Interval = peGWrecur.Interval
                    End If
                ' Leaves RecurrenceType as it was, but still falls through to the time and
                ' end-date writes below.
                Case welneZaRecurrence.RecurType.MonthlyByDay
                    RaiseEvent WarningErr(gstrRecurCantConverteGWMonthlyByDay)
                    'You can not get number of week from eGroupware so 
                    'no way to convert

                Case welneZaRecurrence.RecurType.Weekly
                    .RecurrenceType = OL.OlRecurrenceType.olRecursWeekly
                    If peGWrecur.Interval <> 0 Then
                        .Interval = peGWrecur.Interval
                    End If
                    'Assing the same mask to the days
                    .DayOfWeekMask = peGWrecur.DayPattern

                Case welneZaRecurrence.RecurType.Yearly
                    .RecurrenceType = OL.OlRecurrenceType.olRecursYearly
                    If peGWrecur.Interval <> 0 Then
                        .Interval = peGWrecur.Interval
                    End If
                    ' A yearly rule needs both day and month. Both are taken straight from the
                    ' welneZa rule with no range check here.
                    .DayOfMonth = peGWrecur.DayOfMonth
                    .MonthOfYear = peGWrecur.MonthOfYear

                ' Returns before any write, so the pattern keeps its existing start time, end time
                ' and end date.
                Case welneZaRecurrence.RecurType.None
                    Return poRecur
            End Select
            ' Written after the type is chosen, so these times apply to whichever pattern kind was
            ' set above.
            .StartTime = peGWrecur.StartTime
            .EndTime = peGWrecur.EndTime
            ' For an open-ended rule, PatternEndDate is not written and the pattern keeps its
            ' current end setting.
            If Not (peGWrecur.NoEndDate) Then
                .PatternEndDate = peGWrecur.PatEndDate
            End If
        End With
        Return poRecur
    End Function
End Class
