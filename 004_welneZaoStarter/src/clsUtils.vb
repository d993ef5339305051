Imports welneZa.Items.welneZaBase

''' <summary>
''' Duplicate checks for the local sync record files and for the default Outlook calendar,
''' contacts, notes and task folders. Each check logs its findings and asks before deleting.
''' </summary>
Friend Class clsUtils

    Enum genuOverwrite
        OverwriteOutlook = 1
        OverwriteeGroupware = 2
        OverwriteNothing = 3
    End Enum

    Private moApp As Outlook.Application

    ''' <summary>
    ''' Keeps the Outlook application whose MAPI namespace supplies the default folders for the
    ''' folder checks.
    ''' </summary>
    Public Sub New(ByVal Application As Outlook.Application)
        MyBase.New()
        moApp = Application
    End Sub

    ''' <summary>
    ''' Returns 0 when the file has no records or no duplicates, -1 when the user declines
    ''' deletion, and otherwise the number of records listed as doublets.
    ''' </summary>
    Public Function dbCheck(ByVal Type As welneZaItemType) As Integer
        Dim lbInColl1, lbInColl2, lbInColl3 As Boolean
        Dim lcDoublet As Collection
        lcDoublet = New Collection

        Dim loColl1, loColl2 As welneZa.Items.welneZaBaseCol

        Dim liCounterErrors As Integer
        Dim loDoublet, loListed As welneZa.Items.welneZaBase
        Dim liCounter, liCounter1 As Integer

        Dim lcShareFilePath As String
        ' Each item type has its own sync file under the user's roaming application data
        ' folder, in the eGWOSync subfolder.
        Select Case Type
            Case welneZaItemType.welneZaCalendar
                lcShareFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\CalendarSync.xml"
            Case welneZaItemType.welneZaContact
                lcShareFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\ContactSync.xml"
            Case welneZaItemType.welneZaNote
                lcShareFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\NotesSync.xml"
            Case welneZaItemType.welneZaToDo
                lcShareFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\ToDoSync.xml"
        End Select


        loColl1 = welneZa.Items.welneZaBaseCol.Deserialize(lcShareFilePath)
        ' loColl2 is the same collection object as loColl1, so the loops compare the records
        ' with themselves, and each record always matches itself once on eGWID.
        loColl2 = loColl1

        If loColl1.Count <> 0 Then
            'Check if there are same items in database
            For liCounter = 0 To loColl1.Count - 1
                lbInColl1 = False
                lbInColl2 = False
                For liCounter1 = 0 To liCounter
                    ' Each record is compared with the records before it and itself. The first
                    ' eGWID match only sets lbInColl1, and a second one makes the current record
                    ' a doublet, listed once. For records A(eGWID 1), B(eGWID 1), C(eGWID 1) and
                    ' D(eGWID 2), B and C are listed and one record with eGWID 1 stays.
                    If loColl1(liCounter).eGWID = loColl2(liCounter1).eGWID Then
                        If lbInColl1 Then
                            lbInColl3 = False
                            For Each loListed In lcDoublet
                                If loListed Is loColl1(liCounter) Then lbInColl3 = True
                            Next
                            If Not lbInColl3 Then lcDoublet.Add(loColl1(liCounter))
                        Else
                            lbInColl1 = True
                        End If
                    ElseIf loColl1(liCounter).EntryID = loColl2(liCounter1).EntryID Then
                        lbInColl3 = False
                        For Each loListed In lcDoublet
                            If loListed Is loColl1(liCounter) Then lbInColl3 = True
                        Next
                        If Not lbInColl3 Then lcDoublet.Add(loColl1(liCounter))
                    End If
                Next
            Next


            If lcDoublet.Count <> 0 Then

                ' The user is asked only when at least one doublet was found.
                If MsgBox(gstrUtilsDBCheckFix, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, gstrUtilsDBCheckFixTitle) = MsgBoxResult.Yes Then
                    For Each loDoublet In lcDoublet
                        ' Records are removed by eGWID, not by position, so the key of each
                        ' listed record decides what goes out of loColl1.
                        loColl1.Remove(loDoublet.eGWID)
                    Next
                    ' The file is written back only after the user agrees, so declining leaves
                    ' the records on disk as they were.
                    welneZa.Items.welneZaBaseCol.Serialize(lcShareFilePath, loColl1, True)
                    liCounterErrors = lcDoublet.Count
                Else
                    liCounterErrors = -1
                End If


            Else
                'There is no errors in DB
            End If
        Else
            'There is no entries in the DB
        End If
        Return liCounterErrors

    End Function

    Public Sub oCalendarCheck()
        Dim lcCalendarCtl As New welneZa.Control.oCalendarCtl(goApp)
        Dim lbInColl1, lbInColl2 As Boolean
        Dim lcDoublet As New Collection, lcMoveCol, lcObjColItem As Collection
        Dim loFolder As Outlook.MAPIFolder
        Dim loFolderItemA, loFolderItemB, loFolderItemC As Outlook.AppointmentItem
        Dim loNameSpace As Outlook.NameSpace = moApp.GetNamespace("MAPI")
        loFolder = loNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderCalendar)

        Dim liCounter As Integer

        'Check if folders are empty
        AddToLog(gstrUtilsoCheckStartingCal, LogLevel.Info)
        ' An empty folder skips the whole check, but the finish message is still logged.
        If loFolder.Items.Count = 0 Then
            'There is no entries in the Calendar folder
        Else

            lcObjColItem = New Collection
            'Copy Items form folder in Collection with EntryID as key
            For liCounter = 1 To loFolder.Items.Count
                ' Collection.Add throws if a key is already present, so this relies on
                ' EntryIDs being unique within the folder. Outlook Items are indexed from 1,
                ' so the loop runs from 1 to Count.
                lcObjColItem.Add(loFolder.Items.Item(liCounter), loFolder.Items.Item(liCounter).EntryID)
            Next


            lcMoveCol = lcObjColItem

            ' lcMoveCol is the same Collection as lcObjColItem, so every item meets itself
            ' once in the inner loop, which ends there. The first match only sets lbInColl1,
            ' and a second match marks the item as a doublet.
            For Each loFolderItemA In lcObjColItem
                'check for dounlicates
                AddToLog(gstrUtilsoCheckCheckingItem & loFolderItemA.EntryID, LogLevel.Info)
                lbInColl1 = False
                ' Every item is compared with the items up to itself, so a folder of n items
                ' costs about n times n / 2 comparisons, each reading several COM properties.
                For Each loFolderItemB In lcMoveCol
                    'Search for dublicates
                    If loFolderItemA.Subject = loFolderItemB.Subject And loFolderItemA.Body = loFolderItemB.Body And _
                        loFolderItemA.Start = loFolderItemB.Start And loFolderItemA.End = loFolderItemB.End And _
                        loFolderItemA.Location = loFolderItemB.Location And loFolderItemA.Importance = loFolderItemB.Importance Then
                        If lbInColl1 Then
                            lbInColl2 = False
                            For Each loFolderItemC In lcDoublet
                                If loFolderItemC Is loFolderItemA Then lbInColl2 = True
                            Next
                            ' An item is queued once, so each group of equal items keeps its
                            ' first item. With three identical appointments, two are deleted.
                            If Not lbInColl2 Then
                                'Doublet found
                                AddToLog(gstrUtilsoCheckDoubletsFound & loFolderItemA.EntryID, LogLevel.Warning)
                                lcDoublet.Add(loFolderItemA)
                            End If
                        Else
                            lbInColl1 = True
                        End If
                    End If
                    If loFolderItemB Is loFolderItemA Then Exit For
                Next
            Next

            If lcDoublet.Count <> 0 Then
                'Doublet existing'
                ' Nothing in Outlook is changed unless the user answers Yes.
                If MsgBox(gstrUtilsoCheckFix, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, gstrUtilsoCheckFixTitle) = MsgBoxResult.Yes Then
                    For Each loFolderItemA In lcDoublet
                        AddToLog(gstrUtilsoCheckDeleting & loFolderItemA.EntryID, LogLevel.Info)
                        ' The queued item objects are not deleted directly. The deletion goes
                        ' through the calendar controller by EntryID.
                        lcCalendarCtl.DelItem(loFolderItemA.EntryID)
                    Next
                End If
            End If
        End If
        AddToLog(gstrUtilsoCheckDone, LogLevel.Info)
    End Sub

    Public Sub oContactsCheck()
        Dim lcContactCtl As New welneZa.Control.oContactCtl(goApp)
        Dim lbInColl1, lbInColl2 As Boolean
        Dim lcDoublet As New Collection, lcMoveCol, lcObjColItem As Collection
        Dim loFolder As Outlook.MAPIFolder
        Dim loFolderItemA, loFolderItemB, loFolderItemC As Outlook.ContactItem
        Dim loNameSpace As Outlook.NameSpace = moApp.GetNamespace("MAPI")
        loFolder = loNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)

        Dim liCounter As Integer

        'Check if folders are empty
        AddToLog(gstrUtilsoCheckStartingCon, LogLevel.Info)
        If loFolder.Items.Count = 0 Then
            'There is no entries in the Contacts folder
        Else

            lcObjColItem = New Collection
            'Copy Items form folder in Collection with EntryID as key
            For liCounter = 1 To loFolder.Items.Count
                ' The folder may also hold contact groups, which are not contacts.
                If TypeOf loFolder.Items.Item(liCounter) Is Outlook.ContactItem Then lcObjColItem.Add(loFolder.Items.Item(liCounter), loFolder.Items.Item(liCounter).EntryID)
            Next


            lcMoveCol = lcObjColItem

            For Each loFolderItemA In lcObjColItem
                'check for dounlicates
                AddToLog(gstrUtilsoCheckCheckingItem & loFolderItemA.EntryID, LogLevel.Info)
                lbInColl1 = False
                For Each loFolderItemB In lcMoveCol
                    'Search for dublicates
                    If loFolderItemA.FullName = loFolderItemB.FullName And loFolderItemA.Email1Address = loFolderItemB.Email1Address And _
                        loFolderItemA.Title = loFolderItemB.Title And loFolderItemA.CompanyName = loFolderItemB.CompanyName Then
                        If lbInColl1 Then
                            lbInColl2 = False
                            For Each loFolderItemC In lcDoublet
                                If loFolderItemC Is loFolderItemA Then lbInColl2 = True
                            Next
                            If Not lbInColl2 Then
                                'Doublet found
                                AddToLog(gstrUtilsoCheckDoubletsFound & loFolderItemA.EntryID, LogLevel.Warning)
                                lcDoublet.Add(loFolderItemA)
                            End If
                        Else
                            lbInColl1 = True
                        End If
                    End If
                    If loFolderItemB Is loFolderItemA Then Exit For
                Next
            Next

            If lcDoublet.Count <> 0 Then
                'Doublet existing'
                If MsgBox(gstrUtilsoCheckFix, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, gstrUtilsoCheckFixTitle) = MsgBoxResult.Yes Then
                    For Each loFolderItemA In lcDoublet
                        AddToLog(gstrUtilsoCheckDeleting & loFolderItemA.EntryID, LogLevel.Info)
                        ' The contact controller removes each queued duplicate by its EntryID.
                        lcContactCtl.DelItem(loFolderItemA.EntryID)
                    Next
                End If
            End If
        End If
        AddToLog(gstrUtilsoCheckDone, LogLevel.Info)
    End Sub

    Public Sub oNotesCheck()
        Dim lcNoteCtl As New welneZa.Control.oNoteCtl(goApp)
        Dim lbInColl1, lbInColl2 As Boolean
        Dim lcDoublet As New Collection, lcMoveCol, lcObjColItem As Collection
        Dim loFolder As Outlook.MAPIFolder
        Dim loFolderItemA, loFolderItemB, loFolderItemC As Outlook.NoteItem
        Dim loNameSpace As Outlook.NameSpace = moApp.GetNamespace("MAPI")
        loFolder = loNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)

        Dim liCounter As Integer

        'Check if folders are empty
        AddToLog(gstrUtilsoCheckStartingNote, LogLevel.Info)
        If loFolder.Items.Count = 0 Then
            'There is no entries in the Notes folder
        Else

            lcObjColItem = New Collection
            'Copy Items form folder in Collection with EntryID as key
            For liCounter = 1 To loFolder.Items.Count
                lcObjColItem.Add(loFolder.Items.Item(liCounter), loFolder.Items.Item(liCounter).EntryID)
            Next


            lcMoveCol = lcObjColItem

            For Each loFolderItemA In lcObjColItem
                'check for dounlicates
                AddToLog(gstrUtilsoCheckCheckingItem & loFolderItemA.EntryID, LogLevel.Info)
                lbInColl1 = False
                For Each loFolderItemB In lcMoveCol
                    'Search for dublicates
                    If loFolderItemA.Body = loFolderItemB.Body And loFolderItemA.Subject = loFolderItemB.Subject Then
                        If lbInColl1 Then
                            lbInColl2 = False
                            For Each loFolderItemC In lcDoublet
                                If loFolderItemC Is loFolderItemA Then lbInColl2 = True
                            Next
                            If Not lbInColl2 Then
                                'Doublet found
                                AddToLog(gstrUtilsoCheckDoubletsFound & loFolderItemA.EntryID, LogLevel.Warning)
                                lcDoublet.Add(loFolderItemA)
                            End If
                        Else
                            lbInColl1 = True
                        End If
                    End If
                    If loFolderItemB Is loFolderItemA Then Exit For
                Next
            Next

            If lcDoublet.Count <> 0 Then
                'Doublet existing'
                If MsgBox(gstrUtilsoCheckFix, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, gstrUtilsoCheckFixTitle) = MsgBoxResult.Yes Then
                    For Each loFolderItemA In lcDoublet
                        AddToLog(gstrUtilsoCheckDeleting & loFolderItemA.EntryID, LogLevel.Info)
                        ' The note controller removes each queued duplicate by its EntryID.
                        lcNoteCtl.DelItem(loFolderItemA.EntryID)
                    Next
                End If
            End If
        End If
        AddToLog(gstrUtilsoCheckDone, LogLevel.Info)

    End Sub

    Public Sub oTodoCheck()

        Dim lcToDoCtl As New welneZa.Control.oToDoCtl(goApp)
        Dim lbInColl1, lbInColl2 As Boolean
        Dim lcDoublet As New Collection, lcMoveCol, lcObjColItem As Collection
        Dim loFolder As Outlook.MAPIFolder
        Dim loFolderItemA, loFolderItemB, loFolderItemC As Outlook.TaskItem
        Dim loNameSpace As Outlook.NameSpace = moApp.GetNamespace("MAPI")
        loFolder = loNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderTasks)

        Dim liCounter As Integer

        'Check if folders are empty
        AddToLog(gstrUtilsoCheckStartingToDo, LogLevel.Info)
        If loFolder.Items.Count = 0 Then
            'There is no entries in the Todo's folder
        Else

            lcObjColItem = New Collection
            'Copy Items form folder in Collection with EntryID as key
            For liCounter = 1 To loFolder.Items.Count
                lcObjColItem.Add(loFolder.Items.Item(liCounter), loFolder.Items.Item(liCounter).EntryID)
            Next


            lcMoveCol = lcObjColItem

            For Each loFolderItemA In lcObjColItem
                'check for dounlicates
                AddToLog(gstrUtilsoCheckCheckingItem & loFolderItemA.EntryID, LogLevel.Info)
                lbInColl1 = False
                For Each loFolderItemB In lcMoveCol
                    'Search for dublicates
                    If loFolderItemA.Subject = loFolderItemB.Subject And loFolderItemA.Status = loFolderItemB.Status And _
                        loFolderItemA.Body = loFolderItemB.Body And loFolderItemA.PercentComplete = loFolderItemB.PercentComplete Then
                        If lbInColl1 Then
                            lbInColl2 = False
                            For Each loFolderItemC In lcDoublet
                                If loFolderItemC Is loFolderItemA Then lbInColl2 = True
                            Next
                            If Not lbInColl2 Then
                                'Doublet found
                                AddToLog(gstrUtilsoCheckDoubletsFound & loFolderItemA.EntryID, LogLevel.Warning)
                                lcDoublet.Add(loFolderItemA)
                            End If
                        Else
                            lbInColl1 = True
                        End If
                    End If
                    If loFolderItemB Is loFolderItemA Then Exit For
                Next
            Next

            If lcDoublet.Count <> 0 Then
                'Doublet existing'
                If MsgBox(gstrUtilsoCheckFix, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, gstrUtilsoCheckFixTitle) = MsgBoxResult.Yes Then
                    For Each loFolderItemA In lcDoublet
                        AddToLog(gstrUtilsoCheckDeleting & loFolderItemA.EntryID, LogLevel.Info)
                        ' The task controller removes each queued duplicate by its EntryID.
                        lcToDoCtl.DelItem(loFolderItemA.EntryID)
                    Next
                End If
            End If
        End If
        AddToLog(gstrUtilsoCheckDone, LogLevel.Info)

    End Sub

End Class
