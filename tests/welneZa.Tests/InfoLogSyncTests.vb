Imports System.IO
Imports System.Threading
Imports welneZa.Control
Imports welneZa.Items
Imports welneZa.oStarter
Imports welneZa.Utils
Imports Xunit

''' <summary>
''' The notes sync and the to-do sync (infolog notes and tasks) against the two stand-ins.
''' </summary>
<Collection("egw")> Public Class InfoLogSyncTests
    ''' <summary>
    ''' Kept for the tests, each of which calls Reset itself, one of them with an argument.
    ''' </summary>
    Private ReadOnly mEnv As TestEnv

    Public Sub New(ByVal env As TestEnv)
        mEnv = env
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' Builds an unsubmitted note or to-do whose Note is the subject plus " text", so "Server note"
    ''' gives the Outlook body "Server note text" that the notes test looks for.
    ''' </summary>
    Private Shared Function NewInfo(ByVal pbolNote As Boolean, ByVal pstrSubject As String) As welneZaInfoLog
        Dim item As New welneZaInfoLog
        If pbolNote Then item.SetAsNote() Else item.SetAsToDo()
        item.Subject = pstrSubject
        item.Note = pstrSubject & " text"
        Return item
    End Function

    ''' <summary>Logs in, runs the action on the infolog control, logs out.</summary>
    Private Shared Sub OnServer(ByVal pAction As Action(Of welneZaInfoLogCtl))
        ' Each call logs in a fresh control, runs the action and then logs out, so no control
        ' lives beyond one helper call.
        Dim ctl As New welneZaInfoLogCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        pAction(ctl)
        ctl.Logout()
    End Sub

    ''' <summary>Deletes every infolog entry on the server.</summary>
    Private Shared Sub ClearServer()
        ' Notes and to-dos are listed by type, so both lists are walked to empty the server.
        OnServer(Sub(ctl)
                     For Each b As welneZaBase In ctl.GetAllBase(welneZaBase.welneZaItemType.welneZaNote)
                         ctl.DelItem(b.eGWID)
                     Next
                     For Each b As welneZaBase In ctl.GetAllBase(welneZaBase.welneZaItemType.welneZaToDo)
                         ctl.DelItem(b.eGWID)
                     Next
                 End Sub)
    End Sub

    ''' <summary>
    ''' The list is filled inside the lambda, in the order GetAllBase gives, and returned after
    ''' logout; the conflict test indexes it by that order.
    ''' </summary>
    Private Shared Function ServerItems(ByVal penuType As welneZaBase.welneZaItemType) As List(Of welneZaInfoLog)
        Dim items As New List(Of welneZaInfoLog)
        OnServer(Sub(ctl)
                     For Each b As welneZaBase In ctl.GetAllBase(penuType)
                         items.Add(ctl.GetItem(b.eGWID))
                     Next
                 End Sub)
        Return items
    End Function

    ''' <summary>
    ''' Copies the folder's items into a list of Object so tests can use Count, Find and late-bound
    ''' members such as Body or Subject on notes and tasks alike.
    ''' </summary>
    Private Shared Function OutlookItems(ByVal penuFolder As Outlook.OlDefaultFolders) As List(Of Object)
        Dim items As New List(Of Object)
        For Each o As Object In goApp.GetNamespace("MAPI").GetDefaultFolder(penuFolder).Items
            items.Add(o)
        Next
        Return items
    End Function

    ''' <summary>
    ''' The name "NotesSync" gives NotesSync.xml in the eGWOSync folder under roaming application
    ''' data.
    ''' </summary>
    Private Shared Function SyncDB(ByVal pstrName As String) As welneZaBaseCol
        Return welneZaBaseCol.Deserialize(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\" & pstrName & ".xml")
    End Function

    ''' <summary>
    ''' A note has only a body; the notes test expects its first line to become the server Subject
    ''' while Note keeps both lines.
    ''' </summary>
    Private Shared Function NewOutlookNote(ByVal pstrBody As String) As Outlook.NoteItem
        Dim note As Outlook.NoteItem = goApp.CreateItem(Outlook.OlItemType.olNoteItem)
        note.Body = pstrBody
        note.Save()
        Return note
    End Function

    ''' <summary>
    ''' Saved at once so the task has an EntryID, which the ID 0 test writes into a hand-made
    ''' database.
    ''' </summary>
    Private Shared Function NewOutlookTask(ByVal pstrSubject As String) As Outlook.TaskItem
        Dim task As Outlook.TaskItem = goApp.CreateItem(Outlook.OlItemType.olTaskItem)
        task.Subject = pstrSubject
        task.Save()
        Return task
    End Function
#End Region

    <Fact> Public Sub NotesSyncCopiesNotesBothWaysAndLeavesToDosAlone()
        mEnv.Reset()
        ' One note and one to-do go to the server so the note run can be seen to copy only the
        ' note.
        OnServer(Sub(ctl)
                     ctl.SubmitItem(NewInfo(True, "Server note"))
                     ctl.SubmitItem(NewInfo(False, "Server task"))
                 End Sub)
        NewOutlookNote("Outlook note" & vbCrLf & "second line")

        goNoteSync.SyncAll()

        Dim notes = ServerItems(welneZaBase.welneZaItemType.welneZaNote)
        ' Two notes on each side and two records: the server note came down and the Outlook note
        ' went up. The task folder stays empty and the server keeps its one to-do.
        Assert.Equal(2, notes.Count)
        Dim upNote = notes.Find(Function(n) n.Subject = "Outlook note")
        Assert.Equal("Outlook note" & vbCrLf & "second line", upNote.Note)
        Dim oNotes = OutlookItems(Outlook.OlDefaultFolders.olFolderNotes)
        Assert.Equal(2, oNotes.Count)
        Assert.Contains(oNotes, Function(n) n.Body = "Server note text")
        Assert.Equal(2, SyncDB("NotesSync").Count)
        Assert.Empty(OutlookItems(Outlook.OlDefaultFolders.olFolderTasks))
        Assert.Single(ServerItems(welneZaBase.welneZaItemType.welneZaToDo))
        Assert.False(gbolSyncRunning)
    End Sub

    <Fact> Public Sub ToDoSyncCopiesTasksBothWaysAndLeavesNotesAlone()
        mEnv.Reset()
        ' Urgent has no Outlook importance, so this task should arrive with high importance and a
        ' logged warning; the private flag and both dates must carry over too.
        Dim urgent = NewInfo(False, "Server task")
        urgent.Priority = welneZaInfoLog.InfoLogPriority.Urgent
        urgent.IsPrivate = True
        urgent.StartDate = #3/1/2024#
        urgent.EndDate = #3/9/2024#
        OnServer(Sub(ctl)
                     ctl.SubmitItem(urgent)
                     ctl.SubmitItem(NewInfo(True, "Server note"))
                 End Sub)
        Dim task = NewOutlookTask("Outlook task")
        ' Each task field has a server counterpart checked below: in progress at 40 percent gives
        ' "40%", and low importance gives Low. Private gives IsPrivate, and TotalWork and
        ' ActualWork give PlannedWork and ActualWork.
        With task
            .Body = "Outlook task text"
            .StartDate = #4/1/2024#
            .DueDate = #4/5/2024#
            .Status = Outlook.OlTaskStatus.olTaskInProgress
            .PercentComplete = 40
            .Importance = Outlook.OlImportance.olImportanceLow
            .Sensitivity = Outlook.OlSensitivity.olPrivate
            .TotalWork = 120
            .ActualWork = 30
            .Save()
        End With
        ' Cleared so the urgent-priority warning can only come from this run.
        frmLog.DefInstance.txtLog.Text = ""

        goToDoSync.SyncAll()

        Dim up = ServerItems(welneZaBase.welneZaItemType.welneZaToDo).Find(Function(t) t.Subject = "Outlook task")
        Assert.Equal("Outlook task text", up.Note)
        Assert.Equal(#4/1/2024#, up.StartDate)
        Assert.Equal(#4/5/2024#, up.EndDate)
        Assert.Equal("40%", up.Status)
        Assert.Equal(welneZaInfoLog.InfoLogPriority.Low, up.Priority)
        Assert.True(up.IsPrivate)
        Assert.Equal(120, up.PlannedWork)
        Assert.Equal(30, up.ActualWork)
        ' The lambda reads Subject late bound, since the list holds Object.
        Dim down As Outlook.TaskItem = OutlookItems(Outlook.OlDefaultFolders.olFolderTasks).Find(Function(t) t.Subject = "Server task")
        Assert.Equal("Server task text", down.Body)
        Assert.Equal(Outlook.OlImportance.olImportanceHigh, down.Importance)
        Assert.Equal(Outlook.OlSensitivity.olPrivate, down.Sensitivity)
        Assert.Equal(#3/1/2024#, down.StartDate)
        Assert.Equal(#3/9/2024#, down.DueDate)
        Assert.Contains("Can't convert priority 'urgent'", frmLog.DefInstance.txtLog.Text)
        ' Two records, one per task; the note folder stays empty and the server note is left
        ' alone.
        Assert.Equal(2, SyncDB("ToDoSync").Count)
        Assert.Empty(OutlookItems(Outlook.OlDefaultFolders.olFolderNotes))
        Assert.Single(ServerItems(welneZaBase.welneZaItemType.welneZaNote))
    End Sub

    ''' <summary>
    ''' Outlook to eGroupware through welneZaConvert, eGroupware to Outlook through oToDoCtl.
    ''' </summary>
    <Fact> Public Sub TaskStatusAndPriorityConvertBothWays()
        mEnv.Reset()
        ' One task object is reused, each case setting Status and PercentComplete and converting
        ' again. In progress at 64 percent is expected as "60%", complete as "done" and deferred
        ' as "offer".
        Dim conv As New welneZaConvert(goApp)
        Dim task = NewOutlookTask("t")
        For Each c In {Tuple.Create(Outlook.OlTaskStatus.olTaskNotStarted, 0, "0%"),
                       Tuple.Create(Outlook.OlTaskStatus.olTaskInProgress, 64, "60%"),
                       Tuple.Create(Outlook.OlTaskStatus.olTaskComplete, 100, "done"),
                       Tuple.Create(Outlook.OlTaskStatus.olTaskDeferred, 0, "offer")}
            task.Status = c.Item1
            task.PercentComplete = c.Item2
            Assert.Equal(c.Item3, conv.ConvertToeGW(task).Status)
        Next
        For Each c In {Tuple.Create(Outlook.OlImportance.olImportanceLow, welneZaInfoLog.InfoLogPriority.Low),
                       Tuple.Create(Outlook.OlImportance.olImportanceNormal, welneZaInfoLog.InfoLogPriority.Normal),
                       Tuple.Create(Outlook.OlImportance.olImportanceHigh, welneZaInfoLog.InfoLogPriority.High)}
            task.Importance = c.Item1
            Assert.Equal(c.Item2, conv.ConvertToeGW(task).Priority)
        Next

        Dim ctl As New oToDoCtl(goApp)
        Dim warnings As New List(Of String)
        ' Collects the control's warnings; of all cases below only Urgent may raise one, as the
        ' final check shows.
        AddHandler ctl.WarningErr, Sub(code, text) warnings.Add(text)
        ' From server status to Outlook: "ongoing" gives in progress at 0 percent, "70%" in
        ' progress at 70, "100%" complete at 100, and "0%" not started. "done" gives complete with
        ' PercentComplete left at 0.
        For Each c In {Tuple.Create("ongoing", Outlook.OlTaskStatus.olTaskInProgress, 0),
                       Tuple.Create("70%", Outlook.OlTaskStatus.olTaskInProgress, 70),
                       Tuple.Create("100%", Outlook.OlTaskStatus.olTaskComplete, 100),
                       Tuple.Create("0%", Outlook.OlTaskStatus.olTaskNotStarted, 0),
                       Tuple.Create("done", Outlook.OlTaskStatus.olTaskComplete, 0)}
            Dim info = NewInfo(False, "s")
            info.Status = c.Item1
            Dim made = ctl.SubmitItem(info, "")
            Assert.Equal(c.Item2, made.Status)
            Assert.Equal(c.Item3, made.PercentComplete)
        Next
        ' Low, Normal and High map one to one; Urgent falls back to high importance.
        For Each c In {Tuple.Create(welneZaInfoLog.InfoLogPriority.Low, Outlook.OlImportance.olImportanceLow),
                       Tuple.Create(welneZaInfoLog.InfoLogPriority.Normal, Outlook.OlImportance.olImportanceNormal),
                       Tuple.Create(welneZaInfoLog.InfoLogPriority.High, Outlook.OlImportance.olImportanceHigh),
                       Tuple.Create(welneZaInfoLog.InfoLogPriority.Urgent, Outlook.OlImportance.olImportanceHigh)}
            Dim info = NewInfo(False, "p")
            info.Priority = c.Item1
            Assert.Equal(c.Item2, ctl.SubmitItem(info, "").Importance)
        Next
        Assert.Equal({"Can't convert priority 'urgent' to Outlook setting it to high"}, warnings.ToArray())
    End Sub

    ''' <summary>
    ''' With every server entry gone, paired Outlook items are deleted once and only unpaired ones
    ''' are sent up; the run ends without an error.
    ''' </summary>
    <Fact> Public Sub EmptiedServerDeletesPairedItemsInOutlookAndSendsNewOnes()
        ' The first runs pair two notes and two tasks with server entries. Clearing the server
        ' then leaves those pairs only in the databases, and the third item of each kind has no
        ' pair.
        mEnv.Reset()
        NewOutlookNote("Note 1") : NewOutlookNote("Note 2")
        NewOutlookTask("Task 1") : NewOutlookTask("Task 2")
        goNoteSync.SyncAll()
        goToDoSync.SyncAll()
        ClearServer()
        NewOutlookNote("Note 3")
        NewOutlookTask("Task 3")
        frmLog.DefInstance.txtLog.Text = ""

        goNoteSync.SyncAll()
        goToDoSync.SyncAll()

        ' Only the unpaired third items may reach the server, the paired ones must be gone from
        ' Outlook, and each database keeps one record.
        Assert.DoesNotContain("CRITICAL", frmLog.DefInstance.txtLog.Text)
        Assert.Equal({"Note 3"}, ServerItems(welneZaBase.welneZaItemType.welneZaNote).ConvertAll(Function(n) n.Subject).ToArray())
        Assert.Equal({"Task 3"}, ServerItems(welneZaBase.welneZaItemType.welneZaToDo).ConvertAll(Function(n) n.Subject).ToArray())
        Assert.Single(OutlookItems(Outlook.OlDefaultFolders.olFolderNotes))
        Assert.Single(OutlookItems(Outlook.OlDefaultFolders.olFolderTasks))
        Assert.Equal(1, SyncDB("NotesSync").Count)
        Assert.Equal(1, SyncDB("ToDoSync").Count)
    End Sub

    ''' <summary>
    ''' Changes made on both sides go the way Before Overwrite says, a deletion is refused when
    ''' Before Deletion says never, and a one-sided edit is copied over.
    ''' </summary>
    <Fact> Public Sub EditsConflictsAndDeletionsFollowTheSettings()
        mEnv.Reset()
        Dim conflict = NewOutlookNote("Conflict")
        Dim edited = NewOutlookNote("Edited")
        Dim kept = NewOutlookNote("Kept")
        goNoteSync.SyncAll()
        ' Waits just over a second so the edits below carry a modification time at least a full
        ' second later than the first run.
        Thread.Sleep(1100)
        ' With these flags the conflict must end with the server text on both sides, and the
        ' server-side deletion must not be carried into Outlook.
        gSettings.OverwriteeGW = False : gSettings.OverwriteOutlook = True
        gSettings.DeleteAllways = False : gSettings.DeleteNever = True
        conflict.Body = "Conflict in Outlook" : conflict.Save()
        edited.Body = "Edited in Outlook" : edited.Save()
        ' Indexes 0 and 2 are taken as Conflict and Kept, so the test relies on the server listing
        ' notes in the order they were made.
        Dim serverNotes = ServerItems(welneZaBase.welneZaItemType.welneZaNote)
        serverNotes(0).Note = "Conflict on server"
        OnServer(Sub(ctl)
                     ctl.SubmitItem(serverNotes(0))
                     ctl.DelItem(serverNotes(2).eGWID)
                 End Sub)

        goNoteSync.SyncAll()

        ' The conflict went the server's way and the one-sided Outlook edit went up. Kept stays in
        ' Outlook and in the database although its server entry is gone.
        Assert.Equal("Conflict on server", conflict.Body)
        Dim notes = ServerItems(welneZaBase.welneZaItemType.welneZaNote)
        Assert.Equal({"Conflict on server", "Edited in Outlook"}, notes.ConvertAll(Function(n) n.Note).ToArray())
        Assert.Equal(3, OutlookItems(Outlook.OlDefaultFolders.olFolderNotes).Count)
        Assert.Equal(3, SyncDB("NotesSync").Count)
    End Sub

    ''' <summary>
    ''' The server version is compared part by part: 1.10 is newer than the required 1.2.
    ''' </summary>
    <Fact> Public Sub ServerVersionWithATwoDigitPartIsNotTooOld()
        ' Compared as plain text, "1.10" would sort before "1.2"; this run turns the version check
        ' on against that server version.
        mEnv.Reset("--version 1.10.001")
        gSettings.CheckeGWVersion = True
        NewOutlookNote("Note") : NewOutlookTask("Task")
        frmLog.DefInstance.txtLog.Text = ""

        goNoteSync.SyncAll()
        goToDoSync.SyncAll()

        Assert.DoesNotContain("too old", frmLog.DefInstance.txtLog.Text)
        ' One item of each kind reaching the server shows both runs went on past the version
        ' check.
        Assert.Single(ServerItems(welneZaBase.welneZaItemType.welneZaNote))
        Assert.Single(ServerItems(welneZaBase.welneZaItemType.welneZaToDo))
    End Sub

    ''' <summary>
    ''' A database entry with ID 0 is ignored, also after the lists are rebuilt when the server is
    ''' empty: the Outlook item it names is sent up and not deleted.
    ''' </summary>
    <Fact> Public Sub EntryWithID0TakesNoPartWhenTheServerIsEmpty()
        mEnv.Reset()
        Dim path = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\"
        For Each name In New String() {"NotesSync", "ToDoSync"}
            ' Each database gets one record naming a freshly saved Outlook item, with LastSync set
            ' and no server ID, written where the runs read it.
            Dim entryID = If(name = "NotesSync", NewOutlookNote("Note").EntryID, NewOutlookTask("Task").EntryID)
            Dim col As New welneZaBaseCol
            col.Add(New welneZaBase With {.EntryID = entryID, .LastSync = Now})
            welneZaBaseCol.Serialize(path & name & ".xml", col)
        Next

        goNoteSync.SyncAll()
        goToDoSync.SyncAll()

        ' The named items must stay in Outlook, and the task goes up to the server once.
        Assert.Single(OutlookItems(Outlook.OlDefaultFolders.olFolderNotes))
        Assert.Single(OutlookItems(Outlook.OlDefaultFolders.olFolderTasks))
        Assert.Single(ServerItems(welneZaBase.welneZaItemType.welneZaToDo))
    End Sub

    ''' <summary>A server task with only an end or only a start date brings just that date to Outlook.</summary>
    <Fact> Public Sub ToDoSyncCopiesAOneSidedDate()
        mEnv.Reset()
        Dim dueOnly = NewInfo(False, "Due only")
        dueOnly.EndDate = #3/9/2024#
        Dim startOnly = NewInfo(False, "Start only")
        startOnly.StartDate = #3/1/2024#
        OnServer(Sub(ctl)
                     ctl.SubmitItem(dueOnly)
                     ctl.SubmitItem(startOnly)
                 End Sub)

        goToDoSync.SyncAll()

        Dim tasks = OutlookItems(Outlook.OlDefaultFolders.olFolderTasks)
        Dim due As Outlook.TaskItem = tasks.Find(Function(t) t.Subject = "Due only")
        Dim start As Outlook.TaskItem = tasks.Find(Function(t) t.Subject = "Start only")
        ' Each date set on the server must arrive on its own side, and the unset side must hold
        ' the same value in both tasks rather than a copy of the other date.
        Assert.Equal({#3/9/2024#, #1/1/4501#}, {due.DueDate, due.StartDate})
        Assert.Equal({#1/1/4501#, #3/1/2024#}, {start.DueDate, start.StartDate})
    End Sub
End Class
