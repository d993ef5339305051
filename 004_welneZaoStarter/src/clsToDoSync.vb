' Two-way synchronisation of to-do items between the Outlook task list and an eGroupware server,
' driven by the public SyncAll. SyncAll loads a local XML database of previously paired items,
' logs in, fetches both sides' item lists, and then decides for each item whether to delete,
' update or create it on the other side by comparing against that database. The private Add,
' Update and Del helpers do the single-item work. Each helper first honours the cancel flag set
' through CancelSync, then changes one side, then edits mcolSyncedItems and saves it if the SaveDB
' setting is on. Event handlers pass on the two controls' logs, warnings and delete confirmations,
' and turn critical errors into exceptions that end the run.
Imports System.IO
Imports welneZa.Control
Imports welneZa.Items
Imports welneZa.Utils
Public Class clsToDoSync

    ''' <summary>
    ''' Set from outside through CancelSync and checked by CheckCancel at the start of each item
    ''' operation; SyncAll resets it to False at the start, so a cancel set before a run begins is
    ''' discarded.
    ''' </summary>
    Dim mbolCancel As Boolean = False
    ''' <summary>
    ''' Location of the sync database, under the user's roaming application data folder; it is read
    ''' at the start of SyncAll and written by SaveDB.
    ''' </summary>
    Private xmlDataPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\ToDoSync.xml"
    Private WithEvents moCtl As welneZa.Control.oToDoCtl
    ''' <summary>
    ''' The pairing database: one welneZaBase per synced item, holding both the server eGWID and the
    ''' Outlook EntryID plus the modification and LastSync times. The helpers edit it as they work.
    ''' </summary>
    Private mcolSyncedItems As welneZaBaseCol
    ''' <summary>
    ''' Server item list fetched in SyncAll; DelFromeGW removes deleted entries from it so that
    ''' later passes no longer see them.
    ''' </summary>
    Private mcolOrgeGWItems As Microsoft.VisualBasic.Collection
    Private WithEvents meGWCtl As New welneZaInfoLogCtl
    Private meGWConv As welneZa.Utils.welneZaConvert
    Private meGWUtil As New welneZa.Utils.welneZaUtils

    Public Sub SyncAll()
        Dim colSyncedItemsEG As New Microsoft.VisualBasic.Collection
        Dim colOrgeGWItems As New Microsoft.VisualBasic.Collection
        Dim blnNewItem As Boolean = False
        Dim objeGWToDoOverwriteCtl As frmOverwriteDialog
        Dim colOrgOutlookItems As Microsoft.VisualBasic.Collection 'A collection of welneZaBase
        Dim oeGWItem As welneZaBase 'An welneZaBase Item
        Dim oeGWInfoLog As welneZaInfoLog 'An welneZaInfoLog Item
        Dim oOutlookItem As Outlook.TaskItem
        ' Only these attributes are asked for in the bulk list; a full item is fetched with
        ' meGWCtl.GetItem only when it is actually copied.
        Dim strAttrList() As String = {"id", "uid", "modtime"}
        Dim msNow As Date
        Dim struct As welneZaUtils.welneZaNewestItem
        Dim i As Integer
        Dim strVersion As String
        Dim blnFound As Boolean
        Try

            moCtl = New welneZa.Control.oToDoCtl(basPublic.goApp)

            ' Make an welneZaConvert object with reference to ourlook.
            meGWConv = New welneZa.Utils.welneZaConvert(basPublic.goApp)

            ' Nothing until the database is read, so the handlers below can tell a failed read.
            mcolSyncedItems = Nothing
            ' If the file cannot be parsed, the XmlException reaches the first Catch while
            ' mcolSyncedItems is still Nothing.
            mcolSyncedItems = welneZaBaseCol.Deserialize(xmlDataPath)
            mbolCancel = False

            ' This check runs after the database load, so an instance that finds a sync already
            ' running has still replaced its own mcolSyncedItems.
            If basPublic.gbolSyncRunning = True Then
                MsgBox(gstrSyncAlreadyRunning, MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                'We need to set the Running flag first. If this is done later
                'in sub, it may be too late, because user can start another
                'sync.
                basPublic.gbolSyncRunning = True
            End If

            basPublic.AddToLog("Starting ToDo Sync Now!", basPublic.LogLevel.Info)

            moCtl.ClearCache()

            'load the .xml file
            basPublic.AddToLog(gstrGettingPreviousSyncItems, basPublic.LogLevel.Info)

            ' Saved items with eGWID 0 are left out of the comparison set but stay in
            ' mcolSyncedItems. A second item with the same eGWID makes Collection.Add throw, and
            ' the general Catch logs that as a critical error.
            For Each oSyncedItem As welneZaBase In mcolSyncedItems
                If oSyncedItem.eGWID = 0 Then
                    basPublic.AddToLog(gstrBaseErrorIDIs0, basPublic.LogLevel.Warning)
                Else
                    'Add all the original items to a collection used to compare with, add the eGWID as the collections index
                    colSyncedItemsEG.Add(oSyncedItem, oSyncedItem.eGWID)
                    basPublic.AddToLog(gstrAddedSyncedItem & oSyncedItem.eGWID, basPublic.LogLevel.Debug)
                End If
            Next

            basPublic.AddToLog(gstrLoginStart, basPublic.LogLevel.Info)

            ' Login
            meGWCtl.Login(basPublic.gSettings.welneZaLoginInfo, basPublic.gSettings.URL)

            If meGWCtl.IsloggedIn Then
                basPublic.AddToLog(gstrLoginSuccess, basPublic.LogLevel.Info)
            Else
                basPublic.AddToLog(gstrLoginNotSuccess, basPublic.LogLevel.Warning)
                basPublic.gbolSyncRunning = False
                Exit Sub
            End If

            If basPublic.gSettings.CheckeGWVersion = True Then
                strVersion = meGWCtl.welneZaVersion
                ' System.Version compares component by component as numbers, so "1.10" counts as
                ' newer than "1.9". A version string it cannot parse throws, and the general Catch
                ' ends the run.
                If New Version(strVersion) < New Version(basPublic.gstrRequiredeGWVer) Then
                    basPublic.AddToLog(gstrVereGW & strVersion, basPublic.LogLevel.Info)
                    basPublic.AddToLog(gstrVereGWTooOld, basPublic.LogLevel.Critical)
                    basPublic.AddToLog(gstrSyncAborted, basPublic.LogLevel.Critical)
                    meGWCtl.Logout()
                    basPublic.gbolSyncRunning = False
                    Exit Sub
                Else
                    basPublic.AddToLog(gstrVereGW & strVersion, basPublic.LogLevel.Info)
                End If
            End If

            If basPublic.gSettings.CheckServerTime = True Then
                'Get the server time and check if the difference between local and server time.
                basPublic.AddToLog(gstrTimeCheck, basPublic.LogLevel.Info)
                basPublic.geGWTime = meGWCtl.GetServerTime()
                basPublic.AddToLog(gstrTimeServer & _
                    basPublic.geGWTime.ServerTimeGMT.ToString, basPublic.LogLevel.Info)
                basPublic.AddToLog(gstrTimeLocal & _
                   basPublic.geGWTime.LocalTimeGMT.ToString, basPublic.LogLevel.Info)
                basPublic.AddToLog(gstrTimeOutOfSync & basPublic.geGWTime.ServerOffset.TotalMinutes, basPublic.LogLevel.Info)

                If basPublic.gSettings.UseServerTimeOffset = True Then
                    ' CInt rounds the offset to whole minutes; for example 2.6 becomes 3, and 2.5
                    ' becomes 2 because of banker's rounding.
                    meGWCtl.ServerTimeOffset = CInt(basPublic.geGWTime.ServerOffset.TotalMinutes)
                End If
            End If


            basPublic.AddToLog(gstrBaseGetFromeGW, basPublic.LogLevel.Info)
            mcolOrgeGWItems = meGWCtl.GetAllBase(welneZa.Items.welneZaBase.welneZaItemType.welneZaToDo, strAttrList)
            ' Both variables point to the same collection object, so removals made by DelFromeGW
            ' show through colOrgeGWItems.
            colOrgeGWItems = mcolOrgeGWItems

            basPublic.AddToLog(gstrBaseGetFromOutlook, basPublic.LogLevel.Info)
            colOrgOutlookItems = moCtl.GetoBases()

            ' Empty server list: an Outlook task that was paired before is deleted from Outlook,
            ' and an unpaired one is uploaded as new.
            If colOrgeGWItems.Count = 0 Then
                basPublic.AddToLog("No eGroupware items was found, wonder if it's a empty ToDo list?", basPublic.LogLevel.Warning)
                For Each oBase As welneZaBase In colOrgOutlookItems
                    If colSyncedItemsEG.Count Then
                        blnFound = False
                        For Each oeGWSyncedItem As welneZaBase In colSyncedItemsEG
                            If oBase.EntryID = oeGWSyncedItem.EntryID Then
                                basPublic.AddToLog(gstrDelItemOutlook & oBase.EntryID, basPublic.LogLevel.Info)
                                ' The task is taken out of colOrgOutlookItems only when the delete
                                ' succeeds, so the new-Outlook-item pass below cannot upload it
                                ' again.
                                If DelFromOutlook(oBase.EntryID) Then colOrgOutlookItems.Remove(oBase.EntryID)
                                blnFound = True
                                Exit For
                            End If
                        Next
                        If Not blnFound Then
                            AddNewToeGW(moCtl.GetItem(oBase.EntryID, True))
                        End If
                    Else
                        AddNewToeGW(moCtl.GetItem(oBase.EntryID, True))
                    End If

                Next

                ' Rebuilt from mcolSyncedItems so the set reflects the loop's deletions and
                ' additions. Added pairs carry NewItem = True and are skipped by the update loop.
                colSyncedItemsEG = New Microsoft.VisualBasic.Collection
                For Each oSyncedItem As welneZaBase In mcolSyncedItems
                    If oSyncedItem.eGWID <> 0 Then colSyncedItemsEG.Add(oSyncedItem, oSyncedItem.eGWID)
                Next

            End If

            If colOrgOutlookItems.Count = 0 Then
                basPublic.AddToLog("No Outlook items was found, wonder if it's a empty ToDo list?", basPublic.LogLevel.Warning)
                ' Runs from the end because DelFromeGW removes entries from this same collection.
                ' Counting down keeps the lower indices that are still to be visited in place.
                For i = colOrgeGWItems.Count To 1 Step -1
                    'Check if the oBase is in the old collection.
                    oeGWItem = colOrgeGWItems.Item(i)
                    If colSyncedItemsEG.Count Then
                        blnFound = False
                        For Each oBase As welneZaBase In colSyncedItemsEG
                            If oBase.eGWID = oeGWItem.eGWID Then
                                DelFromeGW(oeGWItem.eGWID)
                                blnFound = True
                                Exit For
                            End If
                        Next
                        If Not blnFound Then
                            AddNewToOutlook(meGWCtl.GetItem(oeGWItem.eGWID))
                        End If

                    Else
                        ' With no saved pairs at all, every server item is copied to Outlook.
                        AddNewToOutlook(meGWCtl.GetItem(oeGWItem.eGWID))
                    End If

                Next


                ' Rebuilt for the same reason as after the empty-server branch.
                colSyncedItemsEG = New Microsoft.VisualBasic.Collection
                For Each oSyncedItem As welneZaBase In mcolSyncedItems
                    If oSyncedItem.eGWID <> 0 Then colSyncedItemsEG.Add(oSyncedItem, oSyncedItem.eGWID)
                Next
            End If

            basPublic.AddToLog(gstrCheckForUpdates, basPublic.LogLevel.Info)
            'Do this until all current welneZa events are done with.
            For Each oBase As welneZaBase In colSyncedItemsEG
                'update calendar items that were already syncd
                If oBase.NewItem Then
                    'Do Nothing to the items that we have added in this cycle of the sync. 
                Else
                    'Put the base pair together
                    Dim oOutlookItem0 As welneZaBase = Nothing
                    Dim oeGWItem0 As welneZaBase = Nothing
                    ' Neither scan stops at a match, so if two list entries share an EntryID (or
                    ' an eGWID in the second scan), the last one becomes the half of the pair.
                    For Each oOrgBase As welneZaBase In colOrgOutlookItems
                        If oOrgBase.EntryID = oBase.EntryID Then
                            oOutlookItem0 = oOrgBase
                        End If
                    Next

                    For Each oOrgBase As welneZaBase In colOrgeGWItems
                        If oOrgBase.eGWID = oBase.eGWID Then
                            oeGWItem0 = oOrgBase
                        End If
                    Next

                    'Remove old (empty) dead items from the collection of synced items
                    If IsNothing(oOutlookItem0) And IsNothing(oeGWItem0) Then

                        ' Neither side still has the item, so only its record is dropped from the
                        ' database.
                        basPublic.AddToLog(gstrBaseDelDeadItemID & _
                        oBase.eGWID, basPublic.LogLevel.Info)
                        mcolSyncedItems.Remove(oBase.eGWID)

                        'If the Outlook item is missing delete the eGroupware item
                    ElseIf IsNothing(oOutlookItem0) Then
                        ' The paired Outlook task is no longer listed, so the server copy is
                        ' deleted as well.
                        DelFromeGW(oBase.eGWID)

                        'If the eGroupware item is missing delete the Outlook item
                    ElseIf IsNothing(oeGWItem0) Then
                        basPublic.AddToLog(gstrDelItemOutlook & oBase.EntryID, basPublic.LogLevel.Info)

                        ' The server item is no longer listed, so the Outlook task is deleted as
                        ' well.
                        DelFromOutlook(oBase.EntryID)

                    Else
                        'Get the most current part, Outlook or eGroupware
                        struct = meGWUtil.WhichIsNewest(oOutlookItem0, oeGWItem0, oBase.LastSync)
                        ' WhichIsNewest decides from the two list entries and the pair's LastSync.
                        ' The chosen side is then fetched in full and written over the other side.
                        Select Case struct
                            Case welneZaUtils.welneZaNewestItem.OutlookNewest
                                UpdateeGW(moCtl.GetItem(oOutlookItem0.EntryID, True))
                            Case welneZaUtils.welneZaNewestItem.eGroupwareNewest
                                UpdateOutlook(meGWCtl.GetItem(oeGWItem0.eGWID))
                            Case welneZaUtils.welneZaNewestItem.BothNewest
                                basPublic.AddToLog(gstrUpdateBoth & _
                                oeGWItem0.eGWID, basPublic.LogLevel.Info)
                                ' Both sides changed: the dialog shows both versions and its
                                ' answer chooses the direction. OverwriteNothing leaves both items
                                ' and the pair record untouched.
                                objeGWToDoOverwriteCtl = New frmOverwriteDialog()
                                oeGWInfoLog = meGWCtl.GetItem(oeGWItem0.eGWID)
                                oOutlookItem = moCtl.GetItem(oOutlookItem0.EntryID, True)
                                Select Case objeGWToDoOverwriteCtl.SetForToDoOverwrite(oeGWInfoLog, oOutlookItem)
                                    Case clsUtils.genuOverwrite.OverwriteeGroupware
                                        UpdateeGW(oOutlookItem)
                                    Case clsUtils.genuOverwrite.OverwriteOutlook
                                        UpdateOutlook(oeGWInfoLog)
                                    Case clsUtils.genuOverwrite.OverwriteNothing
                                        basPublic.AddToLog(gstrUpdateNone, basPublic.LogLevel.Info)
                                End Select
                            Case welneZaUtils.welneZaNewestItem.NoNewest
                                basPublic.AddToLog(gstrNoUpdate & oeGWItem0.eGWID, basPublic.LogLevel.Info)
                        End Select
                    End If

                End If
            Next
            'Check for new welneZa items
            basPublic.AddToLog(gstrCheckNewItemeGW, basPublic.LogLevel.Info)
            ' Same object as before, now without the items that DelFromeGW removed, so deleted
            ' server items are not copied back to Outlook.
            colOrgeGWItems = mcolOrgeGWItems
            ' Any server item whose eGWID has no pair is new and is created in Outlook. Items
            ' uploaded earlier in this run are not in this list, which was fetched before they
            ' existed.
            For Each obaseeG As welneZaBase In colOrgeGWItems
                blnNewItem = True
                For Each obaseeG0 As welneZaBase In colSyncedItemsEG
                    If obaseeG.eGWID = obaseeG0.eGWID Then
                        blnNewItem = False
                        Exit For
                    End If
                Next

                If blnNewItem = True Then
                    AddNewToOutlook(meGWCtl.GetItem(obaseeG.eGWID))
                End If
            Next
            'Check for new Outlook events
            basPublic.AddToLog(gstrCheckNewItemOutlook, basPublic.LogLevel.Info)
            ' colOrgOutlookItems was read before AddNewToOutlook ran, so tasks just created from
            ' server items are not uploaded back.
            For Each obaseO As welneZaBase In colOrgOutlookItems
                blnNewItem = True
                For Each obaseeG0 As welneZaBase In colSyncedItemsEG
                    If obaseO.EntryID = obaseeG0.EntryID Then
                        blnNewItem = False
                        Exit For
                    End If
                Next

                If blnNewItem = True Then
                    AddNewToeGW(moCtl.GetItem(obaseO.EntryID, True))
                End If
            Next

            basPublic.AddToLog(gstrLogOutStart, basPublic.LogLevel.Info)

            ' Logout
            meGWCtl.Logout()

            If meGWCtl.IsloggedIn Then
                basPublic.AddToLog(gstrLogOutFailed, basPublic.LogLevel.Warning)
            Else
                basPublic.AddToLog(gstrLogOutSuccess, basPublic.LogLevel.Info)
            End If

            ' Only the final save and the saves in the error handlers pass True; the per-item
            ' saves keep the NewItem marks set during the run.
            SaveDB(True)

            basPublic.AddToLog(gstrSyncSuccess, basPublic.LogLevel.Info)
            ' The flag is cleared only after the final save, so another sync cannot start while
            ' the database is still being written.
            basPublic.gbolSyncRunning = False

        Catch oExceptionXml As System.Xml.XmlException

            ' A XML error has occured.

            basPublic.AddToLog(gstrCriticalErr, basPublic.LogLevel.Critical)

            basPublic.AddToLog(gstrCriticalErrDebug & oExceptionXml.Message, basPublic.LogLevel.Debug)
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                basPublic.gbolSyncRunning = False
                SaveDB(True)
            End If

        Catch ex As System.Exception

            ' A general error has occured.
            ' Cancel is recognised only by this exact text, gstrUserCanceled, which CheckCancel
            ' throws. Any other text is logged as a critical error.
            If ex.Message = gstrUserCanceled Then
                basPublic.AddToLog(gstrUserCanceled, basPublic.LogLevel.Warning)
            Else
                basPublic.AddToLog(gstrCriticalErr, basPublic.LogLevel.Critical)

                basPublic.AddToLog(gstrCriticalErrDebug & ex.Message, basPublic.LogLevel.Debug)
            End If
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                basPublic.gbolSyncRunning = False
                SaveDB(True)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the server item and, on success, forgets it in both the pairing database and the
    ''' server list. Returns whether the server delete succeeded.
    ''' </summary>
    Private Function DelFromeGW(ByVal pintID As Integer) As Boolean

        'Deletes item from eGroupware
        'Also removes the item from the sync database

        'Check if the deletion is to be canceled....
        CheckCancel()
        basPublic.AddToLog(gstrDelItemeGW & pintID, basPublic.LogLevel.Info)
        Dim blnRes As Boolean = meGWCtl.DelItem(pintID)

        If blnRes = True Then
            basPublic.AddToLog(gstrBaseDelDeadItem, basPublic.LogLevel.Info)
            ' mcolSyncedItems is keyed by the number and mcolOrgeGWItems by its string form;
            ' removing it from the server list stops the new-server-item pass from recreating it
            ' in Outlook.
            mcolSyncedItems.Remove(pintID)
            mcolOrgeGWItems.Remove(pintID.ToString)
        Else
            basPublic.AddToLog(gstrDeleteError, basPublic.LogLevel.Warning)
        End If

        ' Saving after each change keeps the completed work in the file if a later item ends the
        ' run with an exception.
        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If
        Return blnRes

    End Function
    ''' <summary>
    ''' Deletes the Outlook task and, on success, drops its pair from the database. Taking it out of
    ''' colOrgOutlookItems is left to the caller.
    ''' </summary>
    Private Function DelFromOutlook(ByVal pstrEntryID As String) As Boolean
        'Check if the deletion is to be canceled....
        CheckCancel()
        Dim blnRes As Boolean = moCtl.DelItem(pstrEntryID)

        If blnRes = True Then
            basPublic.AddToLog(gstrBaseDelDeadItem, basPublic.LogLevel.Info)
            mcolSyncedItems.Remove(pstrEntryID)

        Else
            basPublic.AddToLog(gstrDeleteError, basPublic.LogLevel.Warning)
        End If

        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If
        Return blnRes

    End Function

    Private Function UpdateeGW(ByVal poItem As Outlook.TaskItem) As Boolean

        'Check if the update is to be canceled....
        CheckCancel()
        Dim oeGWInfoLog As welneZaInfoLog
        Dim i As Integer
        ' Linear search by EntryID. When nothing matches, the For loop leaves i equal to Count;
        ' for example, with 3 records and no match, i ends at 3 and the check below returns False.
        For i = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems.Item(i).EntryID = poItem.EntryID Then
                Exit For
            End If
        Next

        If i >= mcolSyncedItems.Count Then
            basPublic.AddToLog(gstrBaseItemNotFound, basPublic.LogLevel.Critical)
            Return False
        End If

        basPublic.AddToLog(gstrUpdateeGW & mcolSyncedItems.Item(i).eGWID, basPublic.LogLevel.Info)
        ' The converted item gets the stored eGWID before submission, so the server item of this
        ' pair is the one addressed.
        oeGWInfoLog = meGWConv.ConvertToeGW(poItem)

        'Add the private information to oItem before submit
        oeGWInfoLog.eGWID = mcolSyncedItems.Item(i).eGWID

        oeGWInfoLog = meGWCtl.SubmitItem(oeGWInfoLog)

        ' The server reply's ID and modification time, the task's modification time and the
        ' current time are stored, so WhichIsNewest has fresh reference points next run.
        With mcolSyncedItems.Item(i)
            .eGWID = oeGWInfoLog.eGWID
            .EntryID = poItem.EntryID
            .LastModeGW = oeGWInfoLog.LastModeGW
            .LastModOutlook = poItem.LastModificationTime
            .LastSync = Now
        End With

        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If

        Return True

    End Function

    ''' <summary>
    ''' Mirror of UpdateeGW: finds the record by eGWID, writes the server item over the paired
    ''' Outlook task and refreshes the stored times.
    ''' </summary>
    Private Function UpdateOutlook(ByVal peGWItem As welneZaInfoLog) As Boolean

        'Check if the update is to be canceled....
        CheckCancel()
        Dim i As Integer
        For i = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems.Item(i).eGWID = peGWItem.eGWID Then
                Exit For
            End If
        Next

        If i >= mcolSyncedItems.Count Then
            basPublic.AddToLog(gstrBaseItemNotFound, basPublic.LogLevel.Critical)
            Return False
        End If

        basPublic.AddToLog(gstrUpdateOutlook & mcolSyncedItems.Item(i).eGWID, basPublic.LogLevel.Info)
        Dim oItem As Outlook.TaskItem
        With mcolSyncedItems.Item(i)

            ' The stored EntryID tells moCtl which task to overwrite; the returned task's EntryID
            ' is stored in case it differs.
            oItem = moCtl.SubmitItem(peGWItem, mcolSyncedItems.Item(i).EntryID)

            .EntryID = oItem.EntryID
            .eGWID = peGWItem.eGWID
            .LastModOutlook = oItem.LastModificationTime
            .LastModeGW = peGWItem.LastModeGW
            .LastSync = Now

        End With
        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If
        Return True
    End Function

    Private Function AddNewToeGW(ByVal poItem As Outlook.TaskItem) As Boolean

        'Check if the update is to be canceled....
        CheckCancel()
        basPublic.AddToLog(gstrAddItemToeGW & poItem.EntryID, basPublic.LogLevel.Info)
        Dim oeGWInfoLog As welneZaInfoLog
        ' A missing reply or an ID of 0 throws a message-less Exception, which the general Catch
        ' in SyncAll logs as critical, ending the whole run.
        oeGWInfoLog = meGWCtl.SubmitItem(meGWConv.ConvertToeGW(poItem))
        If oeGWInfoLog IsNot Nothing Then
            If oeGWInfoLog.eGWID = 0 Then
                basPublic.AddToLog(gstrItemFromeGWHasID0, basPublic.LogLevel.Critical)
                Throw New Exception()
            End If
        Else
            basPublic.AddToLog(gstrNothingReturned, basPublic.LogLevel.Critical)
            Throw New Exception()
        End If
        Dim oBase As New welneZaBase()

        ' The new welneZaBase is replaced by the one built from the server reply.
        oBase = meGWUtil.GetBase(oeGWInfoLog)

        With oBase
            .EntryID = poItem.EntryID
            .StoreID = moCtl.GetStoreID
            .LastModOutlook = poItem.LastModificationTime
            .LastSync = Now
            ' NewItem = True keeps the pair out of this run's update loop until SaveDB(True) is
            ' called.
            .NewItem = True
        End With

        'If it was added succesfully, add it to the sync collection
        mcolSyncedItems.Add(oBase)

        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If

        Return True
    End Function
    Private Function AddNewToOutlook(ByVal peGWItem As welneZaInfoLog) As Boolean

        Dim obSync As New welneZaBase
        'Check if the update is to be canceled....
        CheckCancel()
        basPublic.AddToLog(gstrAddItemToOutlook & peGWItem.eGWID, basPublic.LogLevel.Info)
        obSync = meGWUtil.GetBase(peGWItem)

        Dim oOutlookItem As Outlook.TaskItem

        ' Unlike UpdateOutlook, no stored EntryID is given, so a new task is requested.
        oOutlookItem = moCtl.SubmitItem(peGWItem, "")

        With obSync

            .EntryID = oOutlookItem.EntryID
            .StoreID = moCtl.GetStoreID()
            .LastModOutlook = oOutlookItem.LastModificationTime
            .LastSync = Now
            .NewItem = True 'We need to do this in case it has been a long time since eGroupware
            'was first synced with this computer. 
        End With
        ' An empty EntryID means no Outlook task can be paired, so no record is added and False is
        ' returned.
        If obSync.EntryID = "" Then 'Something is wrong, the item has not been created in outlook.
            basPublic.AddToLog("There was no ID for the just updated item.. This is _bad_ and should not happen. If it does please try and launch Outlook, if it does not help report it to maintainer@mail.example", basPublic.LogLevel.Warning)
            basPublic.AddToLog("oItem ID was: " & oOutlookItem.EntryID, basPublic.LogLevel.Warning)
            Return False
        End If
        'If it was added succesfully, add it to the sync collection
        mcolSyncedItems.Add(obSync)

        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If

        Return True
    End Function

    Private Sub ModeGWBase(ByVal peGWBase As welneZaBase)
        For Each oBase As welneZaBase In mcolSyncedItems

            If oBase.eGWID = peGWBase.eGWID Or oBase.EntryID = peGWBase.EntryID Then
                mcolSyncedItems.Remove(oBase.EntryID)
                Exit For
            End If
        Next
        'Add the Base, in place of the one found if any
        mcolSyncedItems.Add(peGWBase)
        If basPublic.gSettings.SaveDB Then
            SaveDB()
        End If
    End Sub

    ''' <summary>
    ''' Raw request XML, and in the next handler the response XML, is written to the XML log only
    ''' when SaveXMLLog is on.
    ''' </summary>
    Private Sub welneZaCtl_RequestedXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.RequestedXML
        If basPublic.gSettings.SaveXMLLog Then
            basPublic.WriteXMLLog(pstrXML)
        End If
    End Sub

    Private Sub welneZaCtl_ResponseXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.ResponseXML

        If basPublic.gSettings.SaveXMLLog Then
            basPublic.WriteXMLLog(pstrXML)
        End If
    End Sub

    ''' <summary>
    ''' Decides a server-side delete from settings checked in order: DeleteAllways, then
    ''' DeleteNever, then DeleteAskUser. If none is set, bolCancel keeps the value it was given.
    ''' </summary>
    Private Sub meGWCtl_CancelDelete(ByRef pintID As Integer, ByRef bolCancel As Boolean) Handles meGWCtl.CancelDelete

        'if no cancel is set we ask the user
        Dim objeGWToDoOverwriteCtl As frmOverwriteDialog

        'Check the delete option in the settings
        If basPublic.gSettings.DeleteAllways Then
            'If delete allways
            bolCancel = False
        ElseIf basPublic.gSettings.DeleteNever Then
            'If delete never 
            bolCancel = True
        ElseIf basPublic.gSettings.DeleteAskUser Then
            'If delete ask user
            objeGWToDoOverwriteCtl = New frmOverwriteDialog
            ' The dialog's return value becomes the cancel answer; the form is disposed right
            ' after.
            bolCancel = objeGWToDoOverwriteCtl.SetForDel(pintID)
            objeGWToDoOverwriteCtl.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Same rules as the server-side handler, for deletes of Outlook tasks.
    ''' </summary>
    Private Sub moCtl_CancelDelete(ByVal pstrEntryID As String, ByRef pbolCancel As Boolean) Handles moCtl.CancelDelete
        'if no cancel is set we ask the user
        Dim objeGWToDoOverwriteCtl As frmOverwriteDialog

        'Check the delete option in the settings
        If basPublic.gSettings.DeleteAllways Then
            'If delete allways
            pbolCancel = False
        ElseIf basPublic.gSettings.DeleteNever Then
            'If delete never 
            pbolCancel = True
        ElseIf basPublic.gSettings.DeleteAskUser Then
            'If delete ask user
            objeGWToDoOverwriteCtl = New frmOverwriteDialog
            pbolCancel = objeGWToDoOverwriteCtl.SetForDel(pstrEntryID)
            objeGWToDoOverwriteCtl.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Status messages from both controls go to the log at Debug level only.
    ''' </summary>
    Private Sub meGWCtl_StatusLog(ByRef strLog As String) Handles meGWCtl.StatusLog
        basPublic.AddToLog(strLog, basPublic.LogLevel.Debug)

    End Sub

    Private Sub moCtl_StatusLog(ByVal pstrLog As String) Handles moCtl.StatusLog
        basPublic.AddToLog(pstrLog, basPublic.LogLevel.Debug)

    End Sub

    ''' <summary>
    ''' Writes mcolSyncedItems to xmlDataPath; pbolClearNewFlag is passed on to Serialize and is
    ''' True only for the end-of-run saves.
    ''' </summary>
    Private Sub SaveDB(Optional ByVal pbolClearNewFlag As Boolean = False)

        basPublic.AddToLog(gstrBaseSaveCollection, basPublic.LogLevel.Info)
        'Save the db
        welneZaBaseCol.Serialize(xmlDataPath, mcolSyncedItems, pbolClearNewFlag)

    End Sub

    Private Sub meGWCtl_CriticalErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.CriticalErr

        basPublic.AddToLog(gstrCriticalErrFromeGW & pintErrorCode & " - " & pstrErrorString, basPublic.LogLevel.Critical)
        ' Throwing inside the handler interrupts the control call that raised the event. If it
        ' reaches SyncAll, its message is not gstrUserCanceled, so it is logged as critical.
        Throw New System.Exception()

    End Sub
    ''' <summary>
    ''' The exception text must be exactly gstrUserCanceled, because SyncAll's general Catch tells a
    ''' cancel apart by comparing the message.
    ''' </summary>
    Private Sub CheckCancel()

        If mbolCancel Then
            Throw New System.Exception(gstrUserCanceled)
        End If

    End Sub

    ''' <summary>
    ''' Write-only switch for stopping a running sync; it takes effect at the next add, update or
    ''' delete, never in the middle of one.
    ''' </summary>
    Public WriteOnly Property CancelSync() As Boolean

        Set(ByVal value As Boolean)
            mbolCancel = value
        End Set

    End Property

    Private Sub moCtl_CriticalErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.CriticalErr

        basPublic.AddToLog(gstrCriticalErrFromOutlook & pintErrCode & " - " & pstrErrString, basPublic.LogLevel.Critical)
        ' This fixed message differs from gstrUserCanceled, so SyncAll logs it as a critical
        ' error.
        Throw New System.Exception("Outlook died!")

    End Sub

    ''' <summary>
    ''' Warnings from either control are only logged and do not interrupt the sync.
    ''' </summary>
    Private Sub moCtl_WarningErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.WarningErr
        basPublic.AddToLog(gstrWarningFromOutlook & pintErrCode & " - " & pstrErrString, basPublic.LogLevel.Warning)

    End Sub

    Private Sub meGWCtl_WarningErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.WarningErr
        basPublic.AddToLog(gstrWarningFromeGW & pintErrorCode & " - " & pstrErrorString, basPublic.LogLevel.Warning)

    End Sub

End Class
