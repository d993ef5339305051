' Synchronises notes between Outlook, through oNoteCtl, and a server reached through
' welneZaInfoLogCtl, using an XML sync database of welneZaBase records that pair each note's
' Outlook EntryID with its eGWID and last-change times. SyncAll drives one run: it loads the
' database, logs in, fetches both sides' note lists, handles an empty side, then walks the records
' to delete, update or ask the user, and finally copies unmatched notes across. The Add, Update
' and Del helpers each call CheckCancel first, push one change to one side and edit
' mcolSyncedItems, saving it after each step when gSettings.SaveDB is set. Events from both
' controllers feed the log, answer delete confirmations and turn critical errors into exceptions
' that end the run.
Imports welneZa.Control
Imports welneZa.Utils
Imports welneZa.Items
Imports System.Xml
Public Class clsNoteSync
    ''' <summary>
    ''' Created anew at the start of each SyncAll; its events are handled in the region below, so
    ''' the handlers only fire for the instance currently held here.
    ''' </summary>
    Private WithEvents moCtl As oNoteCtl
    ''' <summary>
    ''' Created once with the class and reused across runs; SyncAll logs it in and out each time.
    ''' </summary>
    Private WithEvents meGWCtl As New welneZaInfoLogCtl
    ''' <summary>
    ''' Set from outside through CancelSync and read only by CheckCancel, so a cancel takes effect
    ''' at the next Add, Update or Del helper call, not in the middle of one.
    ''' </summary>
    Private mbolCancel As Boolean = False
    Private xmlDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\eGWOSync\NotesSync.xml"
    ''' <summary>
    ''' The sync database loaded from xmlDataPath; the helpers edit it in place and SaveDB writes it
    ''' back.
    ''' </summary>
    Dim mcolSyncedItems As welneZaBaseCol
    ''' <summary>
    ''' The server's note list for this run. colItems in SyncAll refers to this same Collection
    ''' object, so DelFromeGW's removals show up in both.
    ''' </summary>
    Dim mcolOrgeGWItems As Collection
    Dim meGWConv As welneZaConvert
    Dim meGWUtil As New welneZaUtils

    Public Sub SyncAll()
        ' Field names passed to GetAllBase for the server's note list.
        Dim strMetaInfo(2) As String
        strMetaInfo(0) = "id"
        strMetaInfo(1) = "uid"
        strMetaInfo(2) = "modtime"
        Dim bolNew As Boolean = False
        Dim bolFound As Boolean
        Dim intCount As Integer
        Dim colItems, colSyncedItems As New Collection
        Dim colOItems As Collection
        Try
            moCtl = New oNoteCtl(goApp)
            meGWConv = New welneZaConvert(goApp)
            ' Nothing until the database is read, so the handlers below can tell a failed read.
            mcolSyncedItems = Nothing
            ' A file that cannot be parsed surfaces as the XmlException caught at the end of
            ' SyncAll.
            mcolSyncedItems = welneZaBaseCol.Deserialize(xmlDataPath)
            ' Cleared on every run so a cancel from an earlier run does not stop this one.
            mbolCancel = False
            If gbolSyncRunning Then
                MsgBox(gstrSyncAlreadyRunning, MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                gbolSyncRunning = True
            End If

            AddToLog("Starting Notes Sync Now!", LogLevel.Info)
            moCtl.ClearCache()

            Dim welneZaBase, oBase As welneZaBase
            Dim oItem As welneZaBase
            Dim item As welneZaBase

            'Get the eGBase items we alrready have in the syncdatabase:

            AddToLog(gstrGettingPreviousSyncItems, LogLevel.Info)
            ' Builds a copy keyed by the eGWID's text. Records with eGWID 0 are logged and left
            ' out, and a duplicate eGWID makes Collection.Add throw, which ends the run in the
            ' general catch.
            For Each welneZaBase In mcolSyncedItems
                If Not welneZaBase.eGWID = 0 Then
                    colSyncedItems.Add(welneZaBase, CStr(welneZaBase.eGWID))
                    AddToLog(gstrAddedSyncedItem & welneZaBase.eGWID, LogLevel.Debug)
                Else
                    AddToLog(gstrBaseErrorIDIs0, LogLevel.Warning)
                End If
            Next

            AddToLog(gstrLoginStart, LogLevel.Info)
            ' A failed login ends the run here after clearing the running flag; nothing has been
            ' changed or saved yet.
            meGWCtl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
            If meGWCtl.IsloggedIn Then
                AddToLog(gstrLoginSuccess, LogLevel.Info)
            Else
                AddToLog(gstrLoginNotSuccess, LogLevel.Warning)
                gbolSyncRunning = False
                Exit Sub
            End If

            If gSettings.CheckeGWVersion Then
                Dim strVer As String
                strVer = meGWCtl.welneZaVersion
                ' Version compares component by component as numbers, so 1.10 counts as newer than
                ' 1.9; a version string that Version cannot parse throws and ends the run in the
                ' general catch.
                If New Version(strVer) < New Version(gstrRequiredeGWVer) Then
                    AddToLog(gstrVereGW & strVer, LogLevel.Info)
                    AddToLog(gstrVereGWTooOld, LogLevel.Critical)
                    AddToLog(gstrSyncAborted, LogLevel.Critical)
                    meGWCtl.Logout()
                    gbolSyncRunning = False
                    Exit Sub
                Else
                    AddToLog(gstrVereGW & strVer, LogLevel.Info)
                End If
            End If

            If gSettings.CheckServerTime Then
                AddToLog(gstrTimeCheck, LogLevel.Info)
                geGWTime = meGWCtl.GetServerTime
                AddToLog(gstrTimeServer & geGWTime.ServerTimeGMT.ToString, LogLevel.Info)
                AddToLog(gstrTimeLocal & geGWTime.LocalTimeGMT.ToString, LogLevel.Info)
                AddToLog(gstrTimeOutOfSync & geGWTime.ServerOffset.TotalMinutes, LogLevel.Info)
                If gSettings.UseServerTimeOffset Then
                    ' CInt rounds the minute offset to the nearest whole number with ties to even,
                    ' so 90.5 becomes 90 and 91.5 becomes 92.
                    meGWCtl.ServerTimeOffset = CInt(geGWTime.ServerOffset.TotalMinutes)
                End If
            End If

            'We get all to see wich is removed, and wich is new.
            AddToLog(gstrBaseGetFromeGW, LogLevel.Info)
            mcolOrgeGWItems = meGWCtl.GetAllBase(welneZaBase.welneZaItemType.welneZaNote, strMetaInfo)
            colItems = mcolOrgeGWItems
            AddToLog(gstrBaseGetFromOutlook, LogLevel.Info)
            colOItems = moCtl.GetoBases

            'First check for no items and check for items removed
            If colItems.Count = 0 Then
                AddToLog("No eGroupware items was found, wonder if it's a empty notes folder?", LogLevel.Warning)
                For Each oItem In colOItems
                    If colSyncedItems.Count = 0 Then
                        AddNewToeGW(moCtl.GetItem(oItem.EntryID, True))
                    Else
                        bolFound = False
                        For Each welneZaBase In colSyncedItems
                            If oItem.EntryID = welneZaBase.EntryID Then
                                AddToLog(gstrDelItemOutlook & oItem.EntryID, LogLevel.Info)
                                If DelFromOutlook(oItem.EntryID) Then colOItems.Remove(oItem.EntryID)
                                bolFound = True
                                Exit For
                            End If
                        Next
                        If Not bolFound Then
                            AddNewToeGW(moCtl.GetItem(oItem.EntryID, True))
                        End If
                    End If
                Next
                'Since we might have del/add some items.. Just need to reload the database array
                colSyncedItems = New Collection
                For Each welneZaBase In mcolSyncedItems
                    If Not welneZaBase.eGWID = 0 Then colSyncedItems.Add(welneZaBase, CStr(welneZaBase.eGWID))
                Next
            End If

            If colOItems.Count = 0 Then
                AddToLog("No Outlook items was found, wonder if it's a empty notes folder?", LogLevel.Warning)
                ' Walks backwards because DelFromeGW removes entries from mcolOrgeGWItems, which
                ' is this same collection; with Count 3 the indices run 3, 2, 1, and removing item
                ' 3 leaves items 1 and 2 where they were.
                For intCount = colItems.Count To 1 Step -1
                    oBase = colItems(intCount)
                    If colSyncedItems.Count = 0 Then
                        AddNewToOutlook(meGWCtl.GetItem(oBase.eGWID, Nothing))
                    Else
                        bolFound = False
                        For Each welneZaBase In colSyncedItems
                            If welneZaBase.eGWID = oBase.eGWID Then
                                DelFromeGW(oBase.eGWID)
                                bolFound = True
                                Exit For
                            End If
                        Next
                        If Not bolFound Then
                            AddNewToOutlook(meGWCtl.GetItem(oBase.eGWID, Nothing))
                        End If
                    End If
                Next
                'Since we might have del/add some items.. Just need to reload the database array
                colSyncedItems = New Collection
                For Each welneZaBase In mcolSyncedItems
                    If Not welneZaBase.eGWID = 0 Then colSyncedItems.Add(welneZaBase, CStr(welneZaBase.eGWID))
                Next
            End If


            AddToLog(gstrCheckForUpdates, LogLevel.Info)
            'First we check for item already in there that might need updates:
            For Each welneZaBase In colSyncedItems
                'If newly copied or gone wild, whatever, dont touch
                If welneZaBase.NewItem Then
                Else
                    oItem = Nothing
                    oBase = Nothing

                    'Figuring out if the item is gone in outlook or eGroupware
                    For Each item In colOItems
                        If item.EntryID = welneZaBase.EntryID Then
                            oItem = item
                        End If
                    Next
                    For Each item In colItems
                        If item.eGWID = welneZaBase.eGWID Then
                            oBase = item
                        End If
                    Next

                    ''************************************'
                    ''**          Delete Section        **'
                    ''************************************'
                    'First we should check if the item is gone:
                    If IsNothing(oItem) And IsNothing(oBase) Then
                        AddToLog(gstrBaseDelDeadItemID & welneZaBase.eGWID, LogLevel.Info)
                        mcolSyncedItems.Remove(welneZaBase.eGWID)
                    ElseIf IsNothing(oItem) Then 'GoneWild
                        DelFromeGW(welneZaBase.eGWID)
                    ElseIf IsNothing(oBase) Then 'GoneWild
                        AddToLog(gstrDelItemOutlook & welneZaBase.EntryID, LogLevel.Info)
                        DelFromOutlook(welneZaBase.EntryID)
                    Else
                        ''************************************'
                        ''**          Update Section        **'
                        ''************************************'
                        Dim wItem As welneZaUtils.welneZaNewestItem
                        ' WhichIsNewest weighs the two sides against the record's LastSync; each
                        ' branch fetches the full item from the side that won and writes it to the
                        ' other side.
                        wItem = meGWUtil.WhichIsNewest(oItem, oBase, welneZaBase.LastSync)
                        Select Case wItem
                            Case welneZaUtils.welneZaNewestItem.OutlookNewest
                                UpdateeGW(moCtl.GetItem(oItem.EntryID, True))
                            Case welneZaUtils.welneZaNewestItem.eGroupwareNewest
                                UpdateOutlook(meGWCtl.GetItem(oBase.eGWID, Nothing))
                            Case welneZaUtils.welneZaNewestItem.BothNewest
                                AddToLog(gstrUpdateBoth & oBase.eGWID, LogLevel.Info)
                                Dim frmDial As New frmOverwriteDialog
                                Dim welneZaItem As welneZaInfoLog
                                Dim outItem As Outlook.NoteItem
                                welneZaItem = meGWCtl.GetItem(oBase.eGWID, Nothing)
                                outItem = moCtl.GetItem(oItem.EntryID, True)
                                ' When both sides changed, the dialog picks the side to overwrite;
                                ' OverwriteNothing leaves both notes and the record untouched.
                                Select Case frmDial.SetForNotesOverwrite(welneZaItem, outItem)
                                    Case clsUtils.genuOverwrite.OverwriteeGroupware
                                        UpdateeGW(outItem)
                                    Case clsUtils.genuOverwrite.OverwriteOutlook
                                        UpdateOutlook(welneZaItem)
                                    Case clsUtils.genuOverwrite.OverwriteNothing
                                        AddToLog(gstrUpdateNone, LogLevel.Info)
                                End Select
                            Case welneZaUtils.welneZaNewestItem.NoNewest
                                AddToLog(gstrNoUpdate & oBase.eGWID, LogLevel.Info)
                        End Select
                    End If
                End If
            Next

            'Now we (ever so hopefully) only have items changed outside
            'eGWOSync left in the two collections. So first we look for items that
            'are present in eGroupware, but not in our collection of already synced items:
            AddToLog(gstrCheckNewItemeGW, LogLevel.Info)
            ' Reloads from mcolOrgeGWItems so notes removed by DelFromeGW during this run are not
            ' treated as new and copied back to Outlook.
            colItems = mcolOrgeGWItems
            For Each oBase In colItems
                bolNew = True
                ' A server note whose eGWID is not in the keyed copy of the database has never
                ' been paired, so it is copied to Outlook as new.
                For Each welneZaBase In colSyncedItems
                    If oBase.eGWID = welneZaBase.eGWID Then
                        bolNew = False
                        Exit For
                    End If
                Next
                If bolNew Then
                    AddNewToOutlook(meGWCtl.GetItem(oBase.eGWID, Nothing))
                End If
            Next


            AddToLog(gstrCheckNewItemOutlook, LogLevel.Info)
            For Each oItem In colOItems
                bolNew = True
                ' An Outlook note is new when its EntryID matches no record in the keyed copy; it
                ' is sent to the server as new.
                For Each welneZaBase In colSyncedItems
                    If oItem.EntryID = welneZaBase.EntryID Then
                        bolNew = False
                        Exit For
                    End If
                Next
                If bolNew Then
                    AddNewToeGW(moCtl.GetItem(oItem.EntryID, True))
                End If
            Next

            AddToLog(gstrLogOutStart, LogLevel.Info)
            meGWCtl.Logout()
            If meGWCtl.IsloggedIn Then
                AddToLog(gstrLogOutFailed, LogLevel.Warning)
            Else
                AddToLog(gstrLogOutSuccess, LogLevel.Info)
            End If

            ' Passes True, where the per-step saves in the helpers pass False.
            SaveDB(True)
            AddToLog(gstrSyncSuccess, LogLevel.Info)
            gbolSyncRunning = False
        Catch exXML As XmlException
            AddToLog(gstrCriticalErr, LogLevel.Critical)
            AddToLog(gstrCriticalErrDebug & exXML.Message, LogLevel.Debug)
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                gbolSyncRunning = False
                SaveDB(True)
            End If
        Catch exNotCh As Exception
            ' A cancel is recognised only by this exact text, gstrUserCanceled, which
            ' CheckCancel throws.
            If exNotCh.Message = gstrUserCanceled Then
                AddToLog(gstrUserCanceled, LogLevel.Warning)
            Else
                AddToLog(gstrCriticalErr, LogLevel.Critical)
                AddToLog(gstrCriticalErrDebug & exNotCh.Message, LogLevel.Debug)
            End If
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                gbolSyncRunning = False
                SaveDB(True)
            End If
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns whether the server delete succeeded. meGWCtl.DelItem can raise CancelDelete, whose
    ''' handler below decides from the settings or the user whether the delete goes ahead.
    ''' </summary>
    Private Function DelFromeGW(ByVal pintID As Integer) As Boolean
        Dim welneZaBase As welneZaBase
        Dim intID As Integer
        CheckCancel()
        AddToLog(gstrDelItemeGW & pintID, LogLevel.Info)
        DelFromeGW = meGWCtl.DelItem(pintID)
        If DelFromeGW Then
            AddToLog(gstrBaseDelDeadItem, LogLevel.Info)
            ' On success the record and the server-list entry are both dropped; the list entry is
            ' removed by the ID's text as key.
            mcolSyncedItems.Remove(pintID)
            mcolOrgeGWItems.Remove(pintID.ToString)
        Else
            AddToLog(gstrDeleteError, LogLevel.Warning)
        End If
        ' Runs whether or not the delete succeeded.
        If gSettings.SaveDB Then SaveDB(False)
    End Function

    ''' <summary>
    ''' Same pattern as DelFromeGW for the Outlook side; moCtl_CancelDelete answers the
    ''' confirmation, and on success the record is removed with the EntryID as key.
    ''' </summary>
    Private Function DelFromOutlook(ByVal pstrEntryID As String) As Boolean
        CheckCancel()
        DelFromOutlook = moCtl.DelItem(pstrEntryID)
        If DelFromOutlook Then
            AddToLog(gstrBaseDelDeadItem, LogLevel.Info)
            mcolSyncedItems.Remove(pstrEntryID)
        Else
            AddToLog(gstrDeleteError, LogLevel.Warning)
        End If
        If gSettings.SaveDB Then SaveDB(False)
    End Function

    ''' <summary>
    ''' Pushes an Outlook note over its paired server note and refreshes the record's IDs and
    ''' modification times, returning False when no record has the note's EntryID.
    ''' </summary>
    Private Function UpdateeGW(ByVal poItem As Outlook.NoteItem) As Boolean
        CheckCancel()
        Dim welneZaInfo As welneZaInfoLog
        Dim bintID As Integer
        Dim welneZaBase As welneZaBase
        ' When nothing matches, the For loop runs to the end and leaves bintID at Count (Count 4
        ' gives 4), which is the not-found test below.
        For bintID = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems.Item(bintID).EntryID = poItem.EntryID Then
                Exit For
            End If
        Next
        If bintID >= mcolSyncedItems.Count Then
            AddToLog(gstrBaseItemNotFound, LogLevel.Critical)
            Return False
        End If

        AddToLog(gstrUpdateeGW & mcolSyncedItems.Item(bintID).eGWID, LogLevel.Info)
        welneZaInfo = meGWConv.ConvertToeGW(poItem)
        ' Copying the record's eGWID onto the converted item makes SubmitItem update the paired
        ' server note instead of creating another.
        welneZaInfo.eGWID = mcolSyncedItems.Item(bintID).eGWID
        welneZaInfo = meGWCtl.SubmitItem(welneZaInfo)
        'The syncdatabase is updated:
        welneZaBase = mcolSyncedItems.Item(bintID)
        ' The record fetched from mcolSyncedItems is edited through this variable; LastSync is
        ' stamped with the local time, which WhichIsNewest later compares against.
        welneZaBase.eGWID = welneZaInfo.eGWID
        welneZaBase.EntryID = poItem.EntryID
        welneZaBase.LastModeGW = welneZaInfo.LastModeGW
        welneZaBase.LastModOutlook = poItem.LastModificationTime
        welneZaBase.LastSync = Now()
        welneZaBase = Nothing
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function

    ''' <summary>
    ''' Mirror of UpdateeGW: finds the record by eGWID, writes the server note into Outlook and
    ''' refreshes the record.
    ''' </summary>
    Private Function UpdateOutlook(ByVal peGWItem As welneZaInfoLog) As Boolean
        CheckCancel()
        Dim bintID As Integer
        Dim poItem As Outlook.NoteItem
        Dim welneZaBase As welneZaBase
        ' When nothing matches, the loop leaves bintID at Count, which is the not-found test
        ' below.
        For bintID = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems.Item(bintID).eGWID = peGWItem.eGWID Then
                Exit For
            End If
        Next
        If bintID >= mcolSyncedItems.Count Then
            AddToLog(gstrBaseItemNotFound, LogLevel.Critical)
            Return False
        End If
        AddToLog(gstrUpdateOutlook & mcolSyncedItems.Item(bintID).eGWID, LogLevel.Info)
        welneZaBase = mcolSyncedItems.Item(bintID)
        ' Passes the record's EntryID so the existing Outlook note is the target; AddNewToOutlook
        ' passes an empty EntryID for a new note.
        poItem = moCtl.SubmitItem(peGWItem, mcolSyncedItems.Item(bintID).EntryID)
        welneZaBase.EntryID = poItem.EntryID
        welneZaBase.eGWID = peGWItem.eGWID
        welneZaBase.LastModOutlook = poItem.LastModificationTime
        welneZaBase.LastModeGW = peGWItem.LastModeGW
        welneZaBase.LastSync = Now()
        welneZaBase = Nothing
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function

    ''' <summary>
    ''' Sends an Outlook note to the server as new and appends a record for the pair. A missing
    ''' reply or an eGWID of 0 throws a plain Exception, which ends the run in SyncAll's general
    ''' catch before any record is added.
    ''' </summary>
    Private Function AddNewToeGW(ByVal poItem As Outlook.NoteItem) As Boolean
        CheckCancel()
        AddToLog(gstrAddItemToeGW & poItem.EntryID, LogLevel.Info)
        Dim welneZaInfo As welneZaInfoLog
        Dim welneZaBase As New welneZaBase
        welneZaInfo = meGWCtl.SubmitItem(meGWConv.ConvertToeGW(poItem))
        If Not IsNothing(welneZaInfo) Then
            If welneZaInfo.eGWID = 0 Then
                AddToLog(gstrItemFromeGWHasID0, LogLevel.Critical)
                Throw New Exception
            End If
        Else
            AddToLog(gstrNothingReturned, LogLevel.Critical)
            Throw New Exception
        End If
        'Item updated... So we add the stuff to the Syncdatabase:
        welneZaBase = meGWUtil.GetBase(welneZaInfo)
        welneZaBase.EntryID = poItem.EntryID
        welneZaBase.StoreID = moCtl.GetStoreID
        welneZaBase.LastModOutlook = poItem.LastModificationTime
        welneZaBase.LastSync = Now()
        ' Marks the record so the update loop in SyncAll skips it during this run.
        welneZaBase.NewItem = True
        ' Added without a key, unlike the keyed copy SyncAll builds.
        mcolSyncedItems.Add(welneZaBase)
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function
    ''' <summary>
    ''' Creates a new Outlook note from a server note and appends a record for the pair, marked
    ''' NewItem so this run's update loop skips it.
    ''' </summary>
    Private Function AddNewToOutlook(ByVal peGWItem As welneZaInfoLog) As Boolean
        Dim welneZaBase As New welneZaBase
        Dim oItem As Outlook.NoteItem
        CheckCancel()
        AddToLog(gstrAddItemToOutlook & peGWItem.eGWID, LogLevel.Info)
        welneZaBase = meGWUtil.GetBase(peGWItem)
        oItem = moCtl.SubmitItem(peGWItem, "")
        'Item updated... So we add the stuff to the Syncdatabase:
        welneZaBase.EntryID = oItem.EntryID
        welneZaBase.StoreID = moCtl.GetStoreID
        welneZaBase.LastModOutlook = oItem.LastModificationTime
        welneZaBase.LastSync = Now()
        welneZaBase.NewItem = True
        ' An empty EntryID leaves the pair unrecorded and returns False; no exception is thrown,
        ' so the run carries on.
        If welneZaBase.EntryID = "" Then
            AddToLog("There was no ID for the just updated item.. This is _bad_ and should not happen. If it does please try and launch Outlook, if it does not help report it to support@notesync.example", LogLevel.Warning)
            AddToLog("oItem ID was: " & oItem.EntryID, LogLevel.Warning)
            Return False
        End If
        mcolSyncedItems.Add(welneZaBase)
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function
    ''' <summary>
    ''' Replaces the first record sharing an eGWID or an EntryID with peGWBase; without a match it
    ''' simply appends peGWBase.
    ''' </summary>
    Private Sub ModeGWBase(ByVal peGWBase As welneZaBase)
        Dim welneZaBase As welneZaBase
        For Each welneZaBase In mcolSyncedItems
            ' A match on either ID is replaced by peGWBase, which is appended and saved.
            If welneZaBase.eGWID = peGWBase.eGWID Or welneZaBase.EntryID = peGWBase.EntryID Then
                mcolSyncedItems.Remove(welneZaBase.EntryID)
                Exit For
            End If
        Next
        mcolSyncedItems.Add(peGWBase)
        If gSettings.SaveDB Then SaveDB(False)
    End Sub
#Region "Events from Syncedge Controls"

    Private Sub welneZaCtl_RequestedXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.RequestedXML
        ' Requests and responses both go to the same XML log when gSettings.SaveXMLLog is set.
        If gSettings.SaveXMLLog Then
            WriteXMLLog(pstrXML)
        End If
    End Sub

    Private Sub welneZaCtl_ResponseXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.ResponseXML
        If gSettings.SaveXMLLog Then
            WriteXMLLog(pstrXML)
        End If
    End Sub

    ''' <summary>
    ''' Answers meGWCtl's delete confirmation through the ByRef flag, True meaning cancel. The
    ''' settings are checked in order DeleteAllways, DeleteNever, DeleteAskUser, so the first one
    ''' set decides; when none is set the flag is left as the controller passed it.
    ''' </summary>
    Private Sub meGWCtl_CancelDelete(ByRef pintID As Integer, ByRef bolCancel As Boolean) Handles meGWCtl.CancelDelete
        Dim frmDial As frmOverwriteDialog
        If gSettings.DeleteAllways Then
            bolCancel = False
        ElseIf gSettings.DeleteNever Then
            bolCancel = True
        ElseIf gSettings.DeleteAskUser Then
            frmDial = New frmOverwriteDialog
            bolCancel = frmDial.SetForDel(CStr(pintID))
            frmDial.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Same decision as meGWCtl_CancelDelete, for deletes in Outlook; the dialog is shown with the
    ''' EntryID.
    ''' </summary>
    Private Sub moCtl_CancelDelete(ByVal pstrEntryID As String, ByRef pbolCancel As Boolean) Handles moCtl.CancelDelete
        Dim frmDial As frmOverwriteDialog
        If gSettings.DeleteAllways Then
            pbolCancel = False
        ElseIf gSettings.DeleteNever Then
            pbolCancel = True
        ElseIf gSettings.DeleteAskUser Then
            frmDial = New frmOverwriteDialog
            pbolCancel = frmDial.SetForDel(pstrEntryID)
            frmDial.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Status messages from both controllers are logged at Debug level only.
    ''' </summary>
    Private Sub meGWCtl_StatusLog(ByRef strLog As String) Handles meGWCtl.StatusLog
        AddToLog(strLog, LogLevel.Debug)
    End Sub
    Private Sub moCtl_StatusLog(ByVal pstrLog As String) Handles moCtl.StatusLog
        AddToLog(pstrLog, LogLevel.Debug)
    End Sub
    ''' <summary>
    ''' Writes the whole of mcolSyncedItems to xmlDataPath. The helpers pass False after each step
    ''' and SyncAll passes True at the end of a run or after an error.
    ''' </summary>
    Private Sub SaveDB(ByVal pbolClearNewFlag As Boolean)
        AddToLog(gstrBaseSaveCollection, LogLevel.Info)
        welneZaBaseCol.Serialize(xmlDataPath, mcolSyncedItems, pbolClearNewFlag)
    End Sub
    ''' <summary>
    ''' Throwing inside the handler turns the event into an exception in the meGWCtl call that
    ''' raised it, so the run stops and the database is saved in SyncAll's catch.
    ''' </summary>
    Private Sub meGWCtl_CriticalErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.CriticalErr
        AddToLog(gstrCriticalErrFromeGW & pintErrorCode & " - " & pstrErrorString, LogLevel.Critical)
        Throw New Exception
    End Sub
    ''' <summary>
    ''' The message must be gstrUserCanceled exactly, because SyncAll's catch tells a cancel from an
    ''' error only by that text.
    ''' </summary>
    Private Sub CheckCancel()
        If mbolCancel Then Throw New Exception(gstrUserCanceled)
    End Sub
    ''' <summary>
    ''' Write-only switch to stop a running sync; SyncAll clears it again at its next start.
    ''' </summary>
    WriteOnly Property CancelSync() As Boolean
        Set(ByVal Value As Boolean)
            mbolCancel = Value
        End Set
    End Property
    ''' <summary>
    ''' Like meGWCtl_CriticalErr, but with its own message, so the general catch in SyncAll logs it
    ''' as a critical error.
    ''' </summary>
    Private Sub moCtl_CriticalErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.CriticalErr
        AddToLog(gstrCriticalErrFromOutlook & pintErrCode & " - " & pstrErrString, LogLevel.Critical)
        Throw New Exception("Outlook died!")
    End Sub

    ''' <summary>
    ''' Warnings from either controller are only logged and never stop the run.
    ''' </summary>
    Private Sub moCtl_WarningErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.WarningErr
        AddToLog(gstrWarningFromOutlook & pintErrCode & " - " & pstrErrString, LogLevel.Warning)
    End Sub

    Private Sub meGWCtl_WarningErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.WarningErr
        AddToLog(gstrWarningFromeGW & pintErrorCode & " - " & pstrErrorString, LogLevel.Warning)
    End Sub
#End Region
End Class
