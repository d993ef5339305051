Imports welneZa.Control
Imports welneZa.Items
Imports welneZa.Utils
Imports welneZa.oStarter
Imports Xunit

''' <summary>
''' Calendar sync between the Outlook stand-in and the eGroupware stand-in through clsCalendarSync,
''' and the recurrence conversion both ways.
''' </summary>
<Collection("egw")> Public Class CalendarSyncTests
    ''' <summary>
    ''' The fixture xUnit hands to every class in the "egw" collection; each test calls its Reset
    ''' first, so no test depends on what an earlier one left behind.
    ''' </summary>
    Private ReadOnly mEnv As TestEnv

    Public Sub New(ByVal env As TestEnv)
        mEnv = env
    End Sub

    ''' <summary>
    ''' The log box is cleared before SyncAll, so the returned text holds only this run's messages
    ''' and a Contains check can't match a line left by an earlier sync.
    ''' </summary>
    Private Shared Function RunSync() As String
        frmLog.DefInstance.txtLog.Text = ""
        goCalendarSync.SyncAll()
        Return frmLog.DefInstance.txtLog.Text
    End Function

    ''' <summary>Adds an appointment on the server on 1/10/2030 10-11.</summary>
    Private Shared Function AddServer(ByVal pstrTitle As String, Optional ByVal poRecur As welneZaRecurrence = Nothing) As welneZaCalendar
        Dim oItem As New welneZaCalendar
        oItem.Title = pstrTitle
        oItem.StartTime = #1/10/2030 10:00:00 AM#
        oItem.EndTime = #1/10/2030 11:00:00 AM#
        If poRecur IsNot Nothing Then oItem.Recurrence = poRecur
        Dim ctl As New welneZaCalendarCtl
        ' Every server call except login needs a live session, so each helper opens its own and
        ' logs out when done.
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        ' SubmitItem is given the caller's object and the method returns it, so a test can change
        ' fields and submit it again; FirstSync does this with Board, and the server still ends up
        ' with a single Board.
        ctl.SubmitItem(oItem)
        ctl.Logout()
        Return oItem
    End Function

    ''' <summary>A new, unsaved Outlook appointment on 1/11/2030 9-10.</summary>
    Private Shared Function NewOutlook(ByVal pstrSubject As String) As Outlook.AppointmentItem
        ' CreateItem gives an unsaved item; callers set more fields or a pattern and then call
        ' Save themselves.
        Dim oItem As Outlook.AppointmentItem = goApp.CreateItem(Outlook.OlItemType.olAppointmentItem)
        oItem.Subject = pstrSubject
        oItem.Start = #1/11/2030 9:00:00 AM#
        oItem.End = #1/11/2030 10:00:00 AM#
        Return oItem
    End Function

    ''' <summary>The server's appointments by title; with pbolDelete they are deleted as well.</summary>
    Private Shared Function ServerItems(Optional ByVal pbolDelete As Boolean = False) As Dictionary(Of String, welneZaCalendar)
        Dim colItems As New Dictionary(Of String, welneZaCalendar)
        Dim ctl As New welneZaCalendarCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        ' The id list is fetched once before the loop, so deleting entries inside the loop does
        ' not disturb the iteration.
        For Each oBase As welneZaBase In ctl.GetAllBase()
            Dim oItem As welneZaCalendar = ctl.GetItem(oBase.eGWID)
            ' Keyed by title, so a repeated title throws on Add; every test gives its appointments
            ' distinct titles.
            colItems.Add(oItem.Title, oItem)
            If pbolDelete Then ctl.DelItem(oBase.eGWID)
        Next
        ctl.Logout()
        Return colItems
    End Function

    Private Shared Function OutlookItems() As Dictionary(Of String, Outlook.AppointmentItem)
        Dim colItems As New Dictionary(Of String, Outlook.AppointmentItem)
        For Each oItem As Outlook.AppointmentItem In goApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar).Items
            ' Keyed by subject, so the untitled item in FirstSync sits under the key "" and counts
            ' toward the six.
            colItems.Add(oItem.Subject, oItem)
        Next
        Return colItems
    End Function

    <Fact> Public Sub FirstSyncJoinsBothSidesWithTheirPatterns()
        mEnv.Reset()
        Dim oBoard As welneZaCalendar = AddServer("Board")
        oBoard.Location = "Room 1" : oBoard.Description = "Agenda" : oBoard.welneZaPriority = welneZaCalendar.CalendarPriority.High
        Dim ctl As New welneZaCalendarCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        ctl.SubmitItem(oBoard)
        ctl.Logout()
        Dim oWeekly As New welneZaRecurrence
        ' DayPattern 2 + 8 uses the same bits as Outlook's day mask, Monday and Wednesday, which
        ' is why the Outlook side is expected to show a DayOfWeekMask of 10.
        oWeekly.DateType = welneZaRecurrence.RecurType.Weekly : oWeekly.Interval = 2 : oWeekly.DayPattern = 2 + 8 : oWeekly.PatEndDate = #3/1/2030#
        AddServer("Standup", oWeekly)
        Dim oLunch As Outlook.AppointmentItem = NewOutlook("Lunch")
        oLunch.Location = "Cafe" : oLunch.Body = "Soup" : oLunch.Importance = Outlook.OlImportance.olImportanceLow
        oLunch.Save()
        Dim oGym As Outlook.AppointmentItem = NewOutlook("Gym")
        oGym.GetRecurrencePattern().RecurrenceType = Outlook.OlRecurrenceType.olRecursDaily
        oGym.GetRecurrencePattern().Interval = 3
        oGym.Save()
        Dim oClub As Outlook.AppointmentItem = NewOutlook("Club")
        oClub.GetRecurrencePattern().RecurrenceType = Outlook.OlRecurrenceType.olRecursMonthNth
        oClub.Save()
        ' An item with an empty subject, used to draw the missing-title message; it stays in
        ' Outlook but never reaches the server.
        NewOutlook("").Save()

        Dim strLog As String = RunSync()

        Assert.Contains("Outlook item was not added to eGroupware, missing title, start or end date.", strLog)
        ' Club's nth-weekday pattern has no server form, so it is uploaded as a single
        ' appointment, as checked further down.
        Assert.Contains("Can't convert 'olRecursMonthNth' to eGroupware, recurrence will not be synced for this item", strLog)
        Assert.Contains("Sync completed successfull", strLog)
        Dim colOutlook = OutlookItems()
        ' Six Outlook items: the four made there, including the untitled one, plus Board and
        ' Standup brought down from the server.
        Assert.Equal(6, colOutlook.Count)
        With colOutlook("Board")
            Assert.Equal(New Object() {#1/10/2030 10:00:00 AM#, #1/10/2030 11:00:00 AM#, "Room 1", "Agenda", Outlook.OlImportance.olImportanceHigh, False}, New Object() {.Start, .End, .Location, .Body, .Importance, .IsRecurring})
        End With
        With colOutlook("Standup").GetRecurrencePattern()
            Assert.Equal(New Object() {Outlook.OlRecurrenceType.olRecursWeekly, 2, 10, #3/1/2030#}, New Object() {.RecurrenceType, .Interval, .DayOfWeekMask, .PatternEndDate})
        End With
        Dim colServer = ServerItems()
        ' Five on the server: Board, Standup, Lunch, Gym and Club; the untitled Outlook item was
        ' refused.
        Assert.Equal(5, colServer.Count)
        With colServer("Lunch")
            Assert.Equal(New Object() {#1/11/2030 9:00:00 AM#, #1/11/2030 10:00:00 AM#, "Cafe", "Soup", welneZaCalendar.CalendarPriority.Low}, New Object() {.StartTime, .EndTime, .Location, .Description, .welneZaPriority})
        End With
        With colServer("Gym").Recurrence
            Assert.Equal(New Object() {welneZaRecurrence.RecurType.Daily, 3, True}, New Object() {.DateType, .Interval, .NoEndDate})
        End With
        Assert.False(colServer("Club").Recurrence.IsRecurring)
        ' The sync's saved pairing list should hold one record per synced pair, five here, and
        ' each record must name an id present on both sides.
        Dim colDB As welneZaBaseCol = welneZaBaseCol.Deserialize(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\CalendarSync.xml")
        Assert.Equal(5, colDB.Count)
        For Each oBase As welneZaBase In colDB
            Assert.Contains(colServer.Values, Function(c) c.eGWID = oBase.eGWID)
            Assert.Contains(colOutlook.Values, Function(o) o.EntryID = oBase.EntryID)
        Next
    End Sub

    <Fact> Public Sub EditsConflictsAndDeletionsFollowTheSettings()
        mEnv.Reset()
        AddServer("Srv") : AddServer("Both") : AddServer("SrvGone")
        NewOutlook("Ol").Save() : NewOutlook("OlGone").Save()
        RunSync()
        ' XML-RPC date-times carry whole seconds, so waiting over a second keeps the edits below
        ' from sharing a timestamp with the last sync.
        Threading.Thread.Sleep(1100)
        Dim ctl As New welneZaCalendarCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        For Each oItem As welneZaCalendar In ServerItems().Values
            ' In a single-line If every statement after Then is conditional, so only Srv and Both
            ' are changed and submitted.
            If oItem.Title = "Srv" Or oItem.Title = "Both" Then oItem.Location = "server" : ctl.SubmitItem(oItem)
            If oItem.Title = "SrvGone" Then ctl.DelItem(oItem.eGWID)
        Next
        ctl.Logout()
        Dim colOutlook = OutlookItems()
        colOutlook("Ol").Location = "outlook" : colOutlook("Ol").Save()
        colOutlook("Both").Location = "outlook" : colOutlook("Both").Save()
        ' Now Srv and Ol were changed on one side, Both on both sides, and SrvGone and OlGone
        ' deleted on one side each.
        colOutlook("OlGone").Delete()

        ' DeleteAllways and OverwriteeGW: the Outlook side wins the conflict.
        RunSync()
        colOutlook = OutlookItems()
        Dim colServer = ServerItems()
        ' With deletes passed on, each side ends with the same three: SrvGone and OlGone are gone
        ' from both.
        Assert.Equal({"Both", "Ol", "Srv"}, colOutlook.Keys.OrderBy(Function(k) k))
        Assert.Equal({"Both", "Ol", "Srv"}, colServer.Keys.OrderBy(Function(k) k))
        Assert.Equal("server", colOutlook("Srv").Location)
        Assert.Equal("outlook", colServer("Ol").Location)
        ' Both was edited on both sides; with the Outlook side winning, the server takes Outlook's
        ' value.
        Assert.Equal("outlook", colServer("Both").Location)

        ' DeleteNever and OverwriteOutlook: the server side wins, nothing is deleted.
        gSettings.DeleteNever = True
        gSettings.OverwriteOutlook = True
        Threading.Thread.Sleep(1100)
        colOutlook("Both").Location = "outlook again" : colOutlook("Both").Save()
        ' Srv is deleted in Outlook only; with DeleteNever the sync must leave the server copy and
        ' log that the delete did not happen.
        colOutlook("Srv").Delete()
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        colServer("Both").Location = "server again" : ctl.SubmitItem(colServer("Both"))
        ctl.Logout()
        Assert.Contains("Item was not deleted, did you cancel it?", RunSync())
        ' The conflicting edit to Both now goes the other way: the server's value reaches Outlook.
        Assert.Equal("server again", OutlookItems()("Both").Location)
        Assert.True(ServerItems().ContainsKey("Srv"))
    End Sub

    <Fact> Public Sub EmptiedServerDeletesPairedOutlookItemsOnceAndSendsUpTheNewOne()
        mEnv.Reset()
        AddServer("Paired1") : AddServer("Paired2")
        RunSync()
        ' Deleting every server entry after a sync leaves both paired Outlook items with no
        ' partner, so the next sync should delete them in Outlook.
        ServerItems(True)
        NewOutlook("New").Save()

        Dim strLog As String = RunSync()

        ' The log must carry no CRITICAL line even though the server had nothing left; only the
        ' new Outlook item should remain, and it should now exist on both sides.
        Assert.DoesNotContain("CRITICAL", strLog)
        Assert.Equal({"New"}, OutlookItems().Keys)
        Assert.Equal({"New"}, ServerItems().Keys)
    End Sub

    <Fact> Public Sub OutlookPatternsConvertToServerRules()
        mEnv.Reset()
        Dim conv As New welneZaConvert(goApp)
        Dim oItem As Outlook.AppointmentItem = NewOutlook("Weekly")
        With oItem.GetRecurrencePattern()
            ' 2 + 32 is Monday and Friday in Outlook's mask, so the server rule is expected to
            ' keep DayPattern 34 along with the interval and end date.
            .RecurrenceType = Outlook.OlRecurrenceType.olRecursWeekly : .Interval = 2 : .DayOfWeekMask = 2 + 32 : .PatternEndDate = #4/1/2030#
        End With
        With conv.ConvertToeGW(oItem).Recurrence
            Assert.Equal(New Object() {welneZaRecurrence.RecurType.Weekly, 2, 34, False, #4/1/2030#}, New Object() {.DateType, .Interval, .DayPattern, .NoEndDate, .PatEndDate})
        End With
        oItem = NewOutlook("Monthly")
        With oItem.GetRecurrencePattern()
            .RecurrenceType = Outlook.OlRecurrenceType.olRecursMonthly : .Interval = 3 : .DayOfMonth = 11
        End With
        With conv.ConvertToeGW(oItem).Recurrence
            ' A monthly Outlook pattern with no end date becomes a by-date rule with NoEndDate set
            ' and the same day of month, 11.
            Assert.Equal(New Object() {welneZaRecurrence.RecurType.MonthlyByDate, 3, 11, True}, New Object() {.DateType, .Interval, .DayOfMonth, .NoEndDate})
        End With
    End Sub

    <Fact> Public Sub ServerRulesConvertToOutlookPatterns()
        mEnv.Reset()
        Dim conv As New welneZaConvert(goApp)
        Dim oRecur As New welneZaRecurrence
        oRecur.DateType = welneZaRecurrence.RecurType.Daily : oRecur.Interval = 4 : oRecur.PatEndDate = #2/1/2030#
        oRecur.PatStartDate = #1/15/2030# : oRecur.StartTime = #1/15/2030 8:00:00 AM# : oRecur.EndTime = #1/15/2030 9:00:00 AM#
        ' The start and end of the returned appointment come from the rule's StartTime and
        ' EndTime, here 8 to 9 on 1/15/2030.
        With conv.ConvertRecurrence(oRecur, goApp.CreateItem(Outlook.OlItemType.olAppointmentItem))
            Assert.Equal(New Object() {#1/15/2030 8:00:00 AM#, #1/15/2030 9:00:00 AM#}, New Object() {.Start, .End})
            With .GetRecurrencePattern()
                Assert.Equal(New Object() {Outlook.OlRecurrenceType.olRecursDaily, 4, False, #2/1/2030#}, New Object() {.RecurrenceType, .Interval, .NoEndDate, .PatternEndDate})
            End With
        End With
        oRecur = New welneZaRecurrence
        oRecur.DateType = welneZaRecurrence.RecurType.MonthlyByDate : oRecur.Interval = 2
        oRecur.PatStartDate = #1/15/2030# : oRecur.StartTime = #1/15/2030 8:00:00 AM# : oRecur.EndTime = #1/15/2030 9:00:00 AM#
        With conv.ConvertRecurrence(oRecur, goApp.CreateItem(Outlook.OlItemType.olAppointmentItem)).GetRecurrencePattern()
            ' No day of month is set on the rule, yet Outlook is expected to show 15, the day of
            ' PatStartDate.
            Assert.Equal(New Object() {Outlook.OlRecurrenceType.olRecursMonthly, 2, 15, True}, New Object() {.RecurrenceType, .Interval, .DayOfMonth, .NoEndDate})
        End With
    End Sub

    <Fact> Public Sub IntegerRecurrenceFromTheServerIsRead()
        mEnv.Reset()
        Dim ctl As New welneZaCalendarCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        ' The server gives the recurrence type, interval and day mask as integers.
        Dim xmlData As New CookComputing.XmlRpc.XmlRpcStruct
        ' Id 0 asks the server to create a new entry, and the call returns the id it gives.
        xmlData.Add("id", 0) : xmlData.Add("title", "Standup")
        xmlData.Add("start", #1/10/2030 10:00:00 AM#) : xmlData.Add("end", #1/10/2030 11:00:00 AM#)
        ' recur_type 2 must be read as Weekly and recur_data 10 as the day mask, even though they
        ' arrive as integers.
        xmlData.Add("recur_type", 2) : xmlData.Add("recur_interval", 2) : xmlData.Add("recur_data", 10)
        Dim intID As Integer = ctl.CalendarWrite(xmlData)
        With ctl.GetItem(intID).Recurrence
            Assert.Equal(New Object() {welneZaRecurrence.RecurType.Weekly, 2, 10}, New Object() {.DateType, .Interval, .DayPattern})
        End With
        ' After Reset only this entry exists, so the count checks that the raw write added exactly
        ' one.
        Assert.Equal(1, ctl.GetAllBase().Count)
        ctl.Logout()
    End Sub

    ''' <summary>A delete, through the control or in Outlook, and then an add keep the folder's count.</summary>
    <Fact> Public Sub CachedLookupSeesADeleteFollowedByAnAdd()
        mEnv.Reset()
        Dim ctl As New oCalendarCtl(goApp)
        Dim oOld As Outlook.AppointmentItem = NewOutlook("Old")
        oOld.Save()
        Dim oGone As Outlook.AppointmentItem = NewOutlook("Gone")
        oGone.Save()
        ' Assert.Same needs the very object that was saved, not just an item with an equal
        ' EntryID.
        Assert.Same(oOld, ctl.GetItem(oOld.EntryID, True))
        ctl.DelItem(oOld.EntryID)
        NewOutlook("New").Save()
        ' Old was deleted and New saved, so the folder holds two items as before; the lookup must
        ' still return Nothing for Old.
        Assert.Null(ctl.GetItem(oOld.EntryID, True))

        oGone.Delete()
        Dim oLast As Outlook.AppointmentItem = NewOutlook("Last")
        oLast.Save()
        ' The second round deletes in Outlook directly instead of through the control, and the
        ' lookup must still find the newly added Last.
        Assert.Same(oLast, ctl.GetItem(oLast.EntryID, True))
    End Sub

    ''' <summary>A server series made a single appointment is no longer a series in Outlook.</summary>
    <Fact> Public Sub ServerSeriesMadeSingleEndsTheOutlookSeries()
        mEnv.Reset()
        Dim oWeekly As New welneZaRecurrence
        oWeekly.DateType = welneZaRecurrence.RecurType.Weekly : oWeekly.Interval = 1 : oWeekly.DayPattern = 8
        AddServer("Standup", oWeekly)
        RunSync()
        Assert.True(OutlookItems()("Standup").IsRecurring)
        Threading.Thread.Sleep(1100)
        Dim oItem As welneZaCalendar = ServerItems()("Standup")
        ' A fresh, empty recurrence replaces the weekly rule, so the next sync should make the
        ' Outlook item single again with the new times.
        oItem.Recurrence = New welneZaRecurrence
        oItem.StartTime = #1/12/2030 2:00:00 PM# : oItem.EndTime = #1/12/2030 3:00:00 PM#
        Dim ctl As New welneZaCalendarCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        ctl.SubmitItem(oItem)
        ctl.Logout()

        RunSync()

        With OutlookItems()("Standup")
            Assert.Equal(New Object() {False, #1/12/2030 2:00:00 PM#, #1/12/2030 3:00:00 PM#}, New Object() {.IsRecurring, .Start, .End})
        End With
    End Sub

    <Fact> Public Sub YearlyServerRulesKeepTheirIntervalAndDay()
        mEnv.Reset()
        Dim conv As New welneZaConvert(goApp)
        ' Interval 0 is expected to arrive in Outlook as 1, as the Math.Max in the assertion
        ' shows; 2 must be kept as it is.
        For Each intInterval As Integer In {2, 0}
            Dim oRecur As New welneZaRecurrence
            oRecur.DateType = welneZaRecurrence.RecurType.Yearly : oRecur.Interval = intInterval
            oRecur.PatStartDate = #3/15/2030# : oRecur.StartTime = #3/15/2030 8:00:00 AM# : oRecur.EndTime = #3/15/2030 9:00:00 AM#
            With conv.ConvertRecurrence(oRecur, goApp.CreateItem(Outlook.OlItemType.olAppointmentItem)).GetRecurrencePattern()
                ' Day 15 and month 3 come from PatStartDate, since the rule sets neither.
                Assert.Equal(New Object() {Outlook.OlRecurrenceType.olRecursYearly, Math.Max(intInterval, 1), 15, 3}, New Object() {.RecurrenceType, .Interval, .DayOfMonth, .MonthOfYear})
            End With
        Next
    End Sub

    ''' <summary>
    ''' The conflict and delete prompts on one dialog, as a reused dialog meets them: a button
    ''' gives its own choice after a delete prompt, and the window's close box keeps the item and
    ''' overwrites nothing. The dialog is closed from within as soon as it shows.
    ''' </summary>
    <Fact> Public Sub OverwriteDialogButtonsAndCloseBoxGiveTheirOwnChoice()
        mEnv.Reset()
        gSettings.DeleteAskUser = True
        gSettings.OverwriteAskUser = True
        Dim oItem As Outlook.AppointmentItem = NewOutlook("Both")
        oItem.Save()
        Dim oServer As New welneZaCalendar
        oServer.Title = "Both"
        Dim dlg As New frmOverwriteDialog
        Dim act As Action = AddressOf dlg.Close
        ' The handler runs the current value of act, so changing act between prompts changes what
        ' happens the next time the dialog shows; BeginInvoke delays the action until the show has
        ' finished.
        AddHandler dlg.VisibleChanged, Sub() If dlg.Visible Then dlg.BeginInvoke(act)

        ' The delete prompt comes first on purpose, so the later conflict prompts meet a dialog
        ' already used for deleting.
        Assert.True(dlg.SetForDel("1"))
        ' A click on the eGroupware button must give OverwriteeGroupware.
        act = AddressOf dlg.cmdOverwriteeGW.PerformClick
        Assert.Equal(clsUtils.genuOverwrite.OverwriteeGroupware, dlg.SetForCalendarOverwrite(oServer, oItem))
        ' Closing through the window's close box instead must give OverwriteNothing.
        act = AddressOf dlg.Close
        Assert.Equal(clsUtils.genuOverwrite.OverwriteNothing, dlg.SetForCalendarOverwrite(oServer, oItem))
        dlg.Dispose()
    End Sub
End Class
