Option Strict Off
Option Explicit On
Imports System
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports welneZa.Control
Imports welneZa.Utils
Imports welneZa.Items
''' <summary>
''' Runs one two-way calendar sync between Outlook and eGroupware. The local sync database tells it
''' which items are new, changed or deleted on each side. gbolSyncRunning keeps a second sync from
''' starting while one runs.
''' </summary>
Public Class clsCalendarSync
    'Our local control to talk to eGroupware
    Private WithEvents meGWCtl As New welneZaCalendarCtl
    'Out local control to talk to Outlook
    Private WithEvents moCtl As oCalendarCtl
    'Cancel variable to check if we should stop the sync
    Private mbolCancel As Boolean = False
    'The filepath to the databasefile
    Private xmlDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\CalendarSync.xml"
    'The Collection of Base items used in the sync
    Private mcolSyncedItems As welneZaBaseCol
    'Collection of all items in eGroupware prior to running the sync
    Private mcolOrgeGWItems As Collection
    'welneZaPreferences Class for reading / Writing settings for the sync
    Private meGWPref As New welneZaPreferences
    'welneZaConvert for converting items between Outlook and eGroupware
    Private WithEvents meGWConv As welneZaConvert
    'welneZaUtils for doing basic tast on the items
    Private meGWUtil As New welneZaUtils
    ''' <summary>
    ''' Steps run in this order: load the database, log in, optionally check the version and server
    ''' time, list both sides, handle an empty side, compare the previously synced items, add new
    ''' items from each side, log out and save. Every path after the flag is set resets
    ''' gbolSyncRunning.
    ''' </summary>
    Public Sub SyncAll()
        'The collection needed whe doing the syncing
        Dim colCurrentPrevItems As New Collection
        Dim colCurrenteGWItems As New Collection
        Dim colCurrentOullookItems As Collection
        Dim datLastSync As DateTime
        Dim oBase As welneZaBase
        Dim oGWCalander As welneZaCalendar
        Dim oOverwrite As frmOverwriteDialog
        Dim intRemoveCount As Integer
        Dim oTmpBase As welneZaBase
        Dim oTmpBase2 As welneZaBase
        Dim oItem As Outlook.AppointmentItem
        Dim strGWVersion As String
        Dim strMetaInfo(2) As String
        Dim oPrevItem As welneZaBase
        Dim bolSave As Boolean
        Dim exXml As Xml.XmlException
        Dim ex As Exception
        Dim enuOverwrite As welneZaUtils.welneZaNewestItem

        ' Only these three fields are listed for every server item. Full items are fetched one at
        ' a time with GetItem, and only when something has to be written.
        strMetaInfo(0) = "id"
        strMetaInfo(1) = "uid"
        strMetaInfo(2) = "modtime"
        bolSave = False
        Try
            'Initiate the Control
            moCtl = New oCalendarCtl(goApp)
            'welneZaConvert for converting items between Outlook and eGroupware
            meGWConv = New welneZaConvert(goApp)
            'Open the database file and read it into a collection
            ' Nothing until the database is read, so the handlers below can tell a failed read.
            mcolSyncedItems = Nothing
            mcolSyncedItems = welneZaBaseCol.Deserialize(xmlDataPath)
            'reset the cancel flag to false
            mbolCancel = False
            If gbolSyncRunning Then
                MsgBox(gstrSyncAlreadyRunning, MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                'Sync den is not running already, we set the flag at start so noone can run a seccond at the same time
                gbolSyncRunning = True
            End If
            'And start logging
            AddToLog(gstrCalStartSync, LogLevel.Info)
            'And we then clear the cache in the ctl
            moCtl.ClearCache()

            'Reading in the eGroupware items from the database
            AddToLog(gstrGettingPreviousSyncItems, LogLevel.Info)
            For Each oBase In mcolSyncedItems
                ' Records with ID 0 are skipped because the ID is the key used to match server
                ' items.
                If oBase.eGWID <> 0 Then
                    ' Collection keys are strings, so eGWID is converted to text. A duplicate
                    ' eGWID in the database raises an error, and that ends the sync through the
                    ' general handler.
                    colCurrentPrevItems.Add(oBase, oBase.eGWID)
                    AddToLog(gstrAddedSyncedItem & oBase.eGWID, LogLevel.Debug)
                Else
                    AddToLog(gstrBaseErrorIDIs0, LogLevel.Warning)
                End If
            Next

            'Login to eGroupware.
            AddToLog(gstrLoginStart, LogLevel.Info)
            meGWCtl.Login(gSettings.welneZaLoginInfo, gSettings.URL)

            'Return if the login failed
            If Not meGWCtl.IsloggedIn Then
                AddToLog(gstrLoginNotSuccess, LogLevel.Warning)
                ' Exit Sub skips the end of the Try block, so the running flag has to be cleared
                ' here.
                gbolSyncRunning = False
                Exit Sub
            Else
                AddToLog(gstrLoginSuccess, LogLevel.Info)
            End If

            'Check the version, if it is older than the required version then we should not work
            If gSettings.CheckeGWVersion Then
                strGWVersion = meGWCtl.welneZaVersion
                ' The versions are compared part by part as numbers, so "1.10" comes after "1.2".
                If New Version(strGWVersion) < New Version(gstrRequiredeGWVer) Then
                    AddToLog(gstrVereGW & strGWVersion, LogLevel.Info)
                    AddToLog(gstrVereGWTooOld, LogLevel.Critical)
                    AddToLog(gstrSyncAborted, LogLevel.Critical)
                    meGWCtl.Logout()
                    gbolSyncRunning = False
                    Exit Sub
                Else
                    AddToLog(gstrVereGW & strGWVersion, LogLevel.Info)
                End If
            End If

            If gSettings.CheckServerTime Then
                'Check time on the server and see if its in sync with the local time
                AddToLog(gstrTimeCheck, LogLevel.Info)
                geGWTime = meGWCtl.GetServerTime()
                AddToLog(gstrTimeServer & geGWTime.ServerTimeGMT.ToString, LogLevel.Info)
                AddToLog(gstrTimeLocal & geGWTime.LocalTimeGMT.ToString, LogLevel.Info)
                AddToLog(gstrTimeOutOfSync & geGWTime.ServerOffset.TotalMinutes, LogLevel.Info)
                ' The offset is stored in whole minutes. CInt rounds half to even, so 2.5 minutes
                ' becomes 2.
                If gSettings.UseServerTimeOffset Then meGWCtl.ServerTimeOffset = CInt(geGWTime.ServerOffset.TotalMinutes)
            End If

            'We only need the ID for deleting items from the DB if they are not in outlook
            'and the modification date on items in both places so we can sort out if we need to update

            AddToLog(gstrBaseGetFromeGW, LogLevel.Info)
            mcolOrgeGWItems = meGWCtl.GetAllBase(strMetaInfo)
            'Assing to new collection vailable for sync
            colCurrenteGWItems = mcolOrgeGWItems

            'And we find out what's in Outlook
            AddToLog(gstrBaseGetFromOutlook, LogLevel.Info)
            colCurrentOullookItems = moCtl.GetoBases()

            'I use the If..End If routine to determine if any of the collections are empty
            'first the one from eGWroupw, it means the user has delete everything, and therefore
            'we should delete everything in Outlook
            If colCurrenteGWItems.Count = 0 Then
                AddToLog(gstrCalNoeGWItemsFound, LogLevel.Warning)
                For Each oTmpBase In colCurrentOullookItems
                    'We really only need to check the previous items to see if we need to delete
                    'the Outlook item, or add it.
                    If colCurrentPrevItems.Count Then
                        For Each oBase In colCurrentPrevItems
                            'We already have the item so it's been syncd
                            If oTmpBase.EntryID = oBase.EntryID Then
                                AddToLog(gstrDelItemOutlook & oTmpBase.EntryID, LogLevel.Info)
                                If DelFromOutlook(oTmpBase.EntryID) Then colCurrentOullookItems.Remove(oTmpBase.EntryID)
                                'We have found the item in the list and therefore  we can go on
                                GoTo nextoTmpBase
                            End If
                        Next
                        'Missing Item add it to eGroupware
                        AddNewToeGW(moCtl.GetItem(oTmpBase.EntryID, True))
                    Else
                        ' With no sync history at all, every Outlook item counts as new.
                        AddNewToeGW(moCtl.GetItem(oTmpBase.EntryID, True))
                    End If
nextoTmpBase:
                Next
                'And the previous collection now need to add all to the serialized collection
                colCurrentPrevItems = New Collection
                For Each oBase In mcolSyncedItems
                    If oBase.eGWID <> 0 Then colCurrentPrevItems.Add(oBase, oBase.eGWID)
                Next
            End If

            'Then the Outlook one, the user has delete everything and we should
            'therefore delete everything from eGroupware
            If colCurrentOullookItems.Count = 0 Then
                AddToLog(gstrCalNoOutlookItemsFound, LogLevel.Warning)
                'We actually know the index in this so we just go the easy way..
                For intRemoveCount = colCurrenteGWItems.Count To 1 Step -1
                    'Ofcourse we need to check if we actually has some items, if not
                    'we should just add them to Outlook..
                    oTmpBase = colCurrenteGWItems(intRemoveCount)
                    If colCurrentPrevItems.Count Then
                        For Each oBase In colCurrentPrevItems
                            'We already have the item so it's been syncd
                            If oBase.eGWID = oTmpBase.eGWID Then
                                DelFromeGW(oTmpBase.eGWID)
                                ' The item was synced before and is now deleted, so skip adding it
                                ' to Outlook.
                                GoTo nextintCount
                            End If
                        Next
                        AddNewToOutlook(meGWCtl.GetItem(oTmpBase.eGWID))
                    Else
                        'Ok, so we have no items to check against we just add the items to Outlook
                        AddNewToOutlook(meGWCtl.GetItem(oTmpBase.eGWID))
                    End If
nextintCount:
                Next
                'And the previous collection now need to add all to the serialized collection
                colCurrentPrevItems = New Collection
                For Each oBase In mcolSyncedItems
                    If oBase.eGWID <> 0 Then colCurrentPrevItems.Add(oBase, oBase.eGWID)
                Next
            End If
            'OK we have everything we need so now we can check if the items either has gotten deleted
            'or needs updating.

            'We start from the point of, if we have synced it before we go on
            'if not we wait and get it on the add new item event
            AddToLog(gstrCheckForUpdates, LogLevel.Info)

            ' For each earlier synced item there are four cases. If it is gone from both sides,
            ' drop the record. If it is gone from Outlook only, delete it on the server. If it is
            ' gone from the server only, delete it in Outlook. If both sides still have it,
            ' compare the change times.
            For Each oBase In colCurrentPrevItems
                'On new items we don't worry
                If oBase.NewItem Then GoTo nextBase
                'We start of by setting the finding item to nothing as it should not be
                'in eGroupware or Outlook yet
                oTmpBase = Nothing
                oTmpBase2 = Nothing
                'Get the items Outlook
                For Each oPrevItem In colCurrentOullookItems
                    If oPrevItem.EntryID = oBase.EntryID Then
                        oTmpBase = oPrevItem
                    End If
                Next
                For Each oPrevItem In colCurrenteGWItems
                    If oPrevItem.eGWID = oBase.eGWID Then
                        oTmpBase2 = oPrevItem
                    End If
                Next
                'If it's not found in both lists then remove it from the sync database
                If IsNothing(oTmpBase) And IsNothing(oTmpBase2) Then
                    AddToLog(gstrBaseDelDeadItemID & oBase.eGWID, LogLevel.Info)
                    mcolSyncedItems.Remove(oBase.eGWID)
                ElseIf IsNothing(oTmpBase) Then
                    'Both not there, ignore it.. then If only item from Outlook is missing
                    'just than we delete it from eGroupware
                    DelFromeGW(oBase.eGWID)
                ElseIf IsNothing(oTmpBase2) Then
                    'And only item from eGroupware is missing? just than we delete it from Outlook
                    AddToLog(gstrDelItemOutlook & oBase.EntryID, LogLevel.Info)
                    DelFromOutlook(oBase.EntryID)
                Else
                    'If both items are there we should test if some update has happend
                    'we use the function below to find the newest item
                    enuOverwrite = meGWUtil.WhichIsNewest(oTmpBase, oTmpBase2, oBase.LastSync)

                    Select Case enuOverwrite
                        Case welneZaUtils.welneZaNewestItem.OutlookNewest
                            UpdateeGW(moCtl.GetItem(oTmpBase.EntryID, True))
                        Case welneZaUtils.welneZaNewestItem.eGroupwareNewest
                            UpdateOutlook(meGWCtl.GetItem(oTmpBase2.eGWID))
                        Case welneZaUtils.welneZaNewestItem.BothNewest
                            'Both has been modetified
                            AddToLog(gstrUpdateBoth & oTmpBase2.eGWID, LogLevel.Info)
                            oOverwrite = New frmOverwriteDialog
                            oGWCalander = meGWCtl.GetItem(oTmpBase2.eGWID)
                            oItem = moCtl.GetItem(oTmpBase.EntryID, True)

                            Select Case oOverwrite.SetForCalendarOverwrite(oGWCalander, oItem)
                                Case clsUtils.genuOverwrite.OverwriteeGroupware
                                    UpdateeGW(oItem)
                                Case clsUtils.genuOverwrite.OverwriteOutlook
                                    UpdateOutlook(oGWCalander)
                                ' No change is made, and the record keeps its old times.
                                Case clsUtils.genuOverwrite.OverwriteNothing
                                    AddToLog(gstrUpdateNone, LogLevel.Info)
                            End Select
                        Case welneZaUtils.welneZaNewestItem.NoNewest
                            AddToLog(gstrNoUpdate & oTmpBase2.eGWID, LogLevel.Info)
                    End Select
                End If
nextBase:
            Next

            'Now we go over to see if there is any new items in eGroupware
            AddToLog(gstrCheckNewItemeGW, LogLevel.Info)
            ' Same reference as before, so any item deleted from eGroupware earlier in this run is
            ' already gone and is not recreated in Outlook.
            colCurrenteGWItems = mcolOrgeGWItems
            For Each oPrevItem In colCurrenteGWItems
                'We start of asumming the item is new, 
                bolSave = True
                For Each oBase In colCurrentPrevItems
                    'And if we find it in the previous items it's not new
                    If oPrevItem.eGWID = oBase.eGWID Then
                        bolSave = False
                        Exit For
                    End If
                Next
                'When it's new we add it to Outlook and therefore the syncing DB as well
                If bolSave Then
                    AddNewToOutlook(meGWCtl.GetItem(oPrevItem.eGWID))
                End If
            Next
            'Same but to check if there is any new items in Outlook
            AddToLog(gstrCheckNewItemOutlook, LogLevel.Info)
            ' colCurrentOullookItems was read before any adds. Items just created in Outlook by
            ' the loop above are therefore not in it and are not pushed back to eGroupware.
            For Each oPrevItem In colCurrentOullookItems
                bolSave = True
                For Each oBase In colCurrentPrevItems
                    If oPrevItem.EntryID = oBase.EntryID Then
                        bolSave = False
                        Exit For
                    End If
                Next
                If bolSave Then
                    AddNewToeGW(moCtl.GetItem(oPrevItem.EntryID, True))
                End If
            Next
            'So we are done pr time to log out
            AddToLog(gstrLogOutStart, LogLevel.Info)
            ' Logging out happens before the save, so a logout failure is only logged and does not
            ' stop the database from being written.
            meGWCtl.Logout()
            If meGWCtl.IsloggedIn Then
                AddToLog(gstrLogOutFailed, LogLevel.Warning)
            Else
                AddToLog(gstrLogOutSuccess, LogLevel.Info)
            End If
            'Lets save the database
            SaveDB(True)
            'At last we inform the user that the sync was completed without any errors
            AddToLog(gstrSyncSuccess, LogLevel.Info)
            gbolSyncRunning = False
        Catch exXml
            AddToLog(gstrCriticalErr, LogLevel.Critical)
            AddToLog(gstrCriticalErrDebug & exXml.Message, LogLevel.Debug)
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                gbolSyncRunning = False
                SaveDB(True)
            End If
        Catch ex
            ' Cancellation is recognised only by this exact text, gstrUserCanceled, which CheckCancel
            ' throws. Any other text is logged as a critical error.
            If ex.Message = gstrUserCanceled Then
                'This was just the user canceling the sync, we handle that one differently
                AddToLog(gstrUserCanceled, LogLevel.Warning)
            Else
                AddToLog(gstrCriticalErr, LogLevel.Critical)
                AddToLog(gstrCriticalErrDebug & ex.Message, LogLevel.Debug)
            End If
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                gbolSyncRunning = False
                SaveDB(True)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns False when the delete was declined through CancelDelete. In that case the record and
    ''' the server list are left as they were.
    ''' </summary>
    Private Function DelFromeGW(ByVal pintID As Integer) As Boolean
        CheckCancel()
        'The Delete from eGroupware routine
        Dim bolDeleted As Boolean
        AddToLog(gstrDelItemeGW & pintID, LogLevel.Info)
        bolDeleted = meGWCtl.DelItem(pintID)
        If bolDeleted Then
            AddToLog(gstrBaseDelDeadItem, LogLevel.Info)
            mcolSyncedItems.Remove(pintID)
            ' ToString matters here. A Collection given an Integer removes by position, while a
            ' String removes by key, and the server items are keyed by their ID.
            mcolOrgeGWItems.Remove(pintID.ToString)
        Else
            AddToLog(gstrDeleteError, LogLevel.Warning)
        End If
        If gSettings.SaveDB Then SaveDB(False)
        Return bolDeleted
    End Function
    Private Function DelFromOutlook(ByVal pstrEntryID As String) As Boolean
        CheckCancel()
        'Delete from Outlook
        Dim bolOutlook As Boolean
        bolOutlook = moCtl.DelItem(pstrEntryID)
        If bolOutlook Then
            AddToLog(gstrBaseDelDeadItem, LogLevel.Info)
            mcolSyncedItems.Remove(pstrEntryID)
        Else
            AddToLog(gstrDeleteError, LogLevel.Warning)
        End If
        If gSettings.SaveDB Then SaveDB(False)
        Return bolOutlook
    End Function
    Private Function UpdateeGW(ByVal poItem As Outlook.AppointmentItem) As Boolean
        CheckCancel()
        'We lost the ability to do this due to the magic unmatching tag id to TagID in PHP
        'Which by the way should be used by welneZa parties, so now welneZa updates everthing even if the item are deleted
        'Guess we just have to take the loss...
        'And next we need to update eGroupware
        Dim tmpeGW As welneZaCalendar
        Dim intID As Integer
        Dim oBase As welneZaBase
        For intID = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems(intID).EntryID = poItem.EntryID Then Exit For
        Next
        ' A For loop that runs to the end leaves its counter at Count, so this means no record
        ' matched.
        If intID >= mcolSyncedItems.Count Then
            AddToLog(gstrBaseItemNotFound, LogLevel.Critical)
            Return False
        End If
        AddToLog(gstrUpdateeGW & mcolSyncedItems(intID).eGWID, LogLevel.Info)
        tmpeGW = meGWConv.ConvertToeGW(poItem)
        tmpeGW.eGWID = mcolSyncedItems(intID).eGWID
        ' The item returned by the server supplies the ID and modification time stored in the
        ' record, so the next comparison uses the server's own time.
        tmpeGW = meGWCtl.SubmitItem(tmpeGW)
        oBase = mcolSyncedItems(intID)
        oBase.eGWID = tmpeGW.eGWID
        oBase.EntryID = poItem.EntryID
        oBase.LastModeGW = tmpeGW.LastModeGW
        oBase.LastModOutlook = poItem.LastModificationTime
        ' LastSync is local time, taken after both sides have been written.
        oBase.LastSync = Now
        oBase = Nothing
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function
    Private Function UpdateOutlook(ByVal peGWItem As welneZaCalendar) As Boolean
        CheckCancel()
        'Now we have to find out if the item has been deleted from
        'Outlook, if it is, it won't be updated
        Dim tmpOutlook As Outlook.AppointmentItem
        Dim intID As Integer
        Dim oBase As welneZaBase
        For intID = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems(intID).eGWID = peGWItem.eGWID Then Exit For
        Next
        'Something went wrong, means that it was not found
        If intID >= mcolSyncedItems.Count Then
            AddToLog(gstrBaseItemNotFound, LogLevel.Critical)
            Return False
        End If
        AddToLog(gstrUpdateOutlook & mcolSyncedItems(intID).eGWID, LogLevel.Info)
        oBase = mcolSyncedItems(intID)
        ' The stored EntryID tells SubmitItem which Outlook item to write. AddNewToOutlook passes
        ' "" here instead.
        tmpOutlook = moCtl.SubmitItem(peGWItem, mcolSyncedItems(intID).EntryID)
        ' The EntryID is taken back from the written item because the record must match what
        ' Outlook now holds.
        oBase.EntryID = tmpOutlook.EntryID
        oBase.eGWID = peGWItem.eGWID
        oBase.LastModOutlook = tmpOutlook.LastModificationTime
        oBase.LastModeGW = peGWItem.LastModeGW
        oBase.LastSync = Now
        oBase = Nothing
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function
    Private Function AddNewToeGW(ByVal poItem As Outlook.AppointmentItem) As Boolean

        CheckCancel()
        'Adding a new item to eGroupware, we take it from Outlook
        'And we need to add it to the Synced collection as well
        Dim tmpItem As welneZaCalendar
        Dim tmpReturnItem As welneZaCalendar
        Dim oBase As welneZaBase
        AddToLog(gstrAddItemToeGW & poItem.EntryID, LogLevel.Info)

        tmpReturnItem = meGWCtl.SubmitItem(meGWConv.ConvertToeGW(poItem))
        If tmpReturnItem.eGWID = -1 Then
            'When we get -1 then that denotes that no Title, start or end date was found in Outlook
            AddToLog(gstrCaloItemNotAdded, LogLevel.Warning)
            Return False
        End If
        If tmpReturnItem.eGWID = 0 Then
            'That should not be possible, but just to be sure we check..
            AddToLog(gstrItemFromeGWHasID0, LogLevel.Critical)
            ' Aborting here keeps a record with ID 0 out of the database, where the loader would
            ' ignore it and the item would be pushed again next run.
            Throw New Exception
        End If
        'Lets put it into a welneZaBase so we can save it together with the Ids for our syncing
        oBase = New welneZaBase
        oBase = meGWUtil.GetBase(tmpReturnItem)
        oBase.EntryID = poItem.EntryID
        oBase.StoreID = moCtl.GetStoreID
        oBase.LastModOutlook = poItem.LastModificationTime
        oBase.LastSync = Now
        oBase.NewItem = True
        mcolSyncedItems.Add(oBase)
        If gSettings.SaveDB Then SaveDB(False)
        Return True

    End Function
    Private Function AddNewToOutlook(ByVal peGWItem As welneZaCalendar) As Boolean
        Dim oBase As New welneZaBase
        Dim oatmp As Outlook.AppointmentItem
        CheckCancel()
        AddToLog(gstrAddItemToOutlook & peGWItem.eGWID, LogLevel.Info)
        oBase = meGWUtil.GetBase(peGWItem)
        oatmp = moCtl.SubmitItem(peGWItem, "")
        oBase.EntryID = oatmp.EntryID
        oBase.StoreID = moCtl.GetStoreID
        oBase.LastModOutlook = oatmp.LastModificationTime
        oBase.LastSync = Now
        oBase.NewItem = True
        If oBase.EntryID = "" Then
            AddToLog("There was no ID for the just updated item.. This is _bad_ and should not happen. If it does please try and launch Outlook, if it does not help report it to support@calsync.example", LogLevel.Warning)
            AddToLog("oItem ID was: " & oatmp.EntryID, LogLevel.Warning)
            Return False
        End If
        mcolSyncedItems.Add(oBase)
        If gSettings.SaveDB Then SaveDB(False)
        Return True
    End Function
    Private Sub ModeGWBase(ByVal peGWBase As welneZaBase)
        Dim oBase As welneZaBase
        For Each oBase In mcolSyncedItems
            If oBase.eGWID = peGWBase.eGWID Or oBase.EntryID = peGWBase.EntryID Then
                mcolSyncedItems.Remove(oBase.EntryID)
                Exit For
            End If
        Next
        mcolSyncedItems.Add(peGWBase)
        If gSettings.SaveDB Then SaveDB(False)
    End Sub

    ''' <summary>
    ''' The raw request and response XML is written only when SaveXMLLog is on.
    ''' </summary>
    Private Sub welneZaCtl_RequestedXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.RequestedXML
        If gSettings.SaveXMLLog Then WriteXMLLog(pstrXML)
    End Sub

    Private Sub welneZaCtl_ResponseXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.ResponseXML
        If gSettings.SaveXMLLog Then WriteXMLLog(pstrXML)
    End Sub

    ''' <summary>
    ''' Setting bolCancel to True keeps the item. If none of the three delete settings is on, the
    ''' flag is left as the control passed it.
    ''' </summary>
    Private Sub meGWCtl_CancelDelete(ByRef pintID As Integer, ByRef bolCancel As Boolean) Handles meGWCtl.CancelDelete
        Dim oOverwrite As frmOverwriteDialog
        If gSettings.DeleteAllways Then
            'If we are allways then we cancel the cancel flag..
            bolCancel = False
        ElseIf gSettings.DeleteNever Then
            bolCancel = True
        ElseIf gSettings.DeleteAskUser Then
            oOverwrite = New frmOverwriteDialog
            bolCancel = oOverwrite.SetForDel(pintID)
            oOverwrite.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Same rule as the eGroupware handler, for Outlook deletes.
    ''' </summary>
    Private Sub moCtl_CancelDelete(ByVal pstrEntryID As String, ByRef pbolCancel As Boolean) Handles moCtl.CancelDelete
        Dim oOverwrite As frmOverwriteDialog
        If gSettings.DeleteAllways Then
            'If we are allways then we cancel the cancel flag..
            pbolCancel = False
        ElseIf gSettings.DeleteNever Then
            pbolCancel = True
        ElseIf gSettings.DeleteAskUser Then
            oOverwrite = New frmOverwriteDialog
            pbolCancel = oOverwrite.SetForDel(pstrEntryID)
            oOverwrite.Dispose()
        End If
    End Sub
    Private Sub meGWCtl_StatusLog(ByRef strLog As String) Handles meGWCtl.StatusLog
        AddToLog(strLog, LogLevel.Debug)
    End Sub

    Private Sub moCtl_StatusLog(ByVal pstrLog As String) Handles moCtl.StatusLog
        AddToLog(pstrLog, LogLevel.Debug)
    End Sub
    ''' <summary>
    ''' pbolClearNewFlag is True only for the end-of-run and error saves. Intermediate saves pass
    ''' False so NewItem stays set while the run is still going.
    ''' </summary>
    Private Sub SaveDB(ByVal pbolClearNewFlag As Boolean)
        'We want to save the XML each time we delete a item to make sure that if we crash we have up to date db
        AddToLog(gstrBaseSaveCollection, LogLevel.Info)
        welneZaBaseCol.Serialize(xmlDataPath, mcolSyncedItems, pbolClearNewFlag)
    End Sub

    ''' <summary>
    ''' The exception propagates out of the control call that raised this event and ends the whole
    ''' sync through the handlers in SyncAll.
    ''' </summary>
    Private Sub meGWCtl_CriticalErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.CriticalErr
        'On critical error we just stop, to avoid duplicates and such
        AddToLog(gstrCriticalErrFromeGW & pintErrorCode & " - " & pstrErrorString, LogLevel.Critical)
        Throw New Exception
    End Sub
    ''' <summary>
    ''' Every add, update and delete calls this first, so a cancel takes effect between items and
    ''' not in the middle of a request.
    ''' </summary>
    Private Sub CheckCancel()
        'Check if the cancel flag is set
        If mbolCancel Then Throw New Exception(gstrUserCanceled)
    End Sub
    ''' <summary>
    ''' Set from outside while a sync runs. SyncAll resets the flag to False at the start of each
    ''' run.
    ''' </summary>
    Public WriteOnly Property CancelSync() As Boolean
        Set(ByVal Value As Boolean)
            mbolCancel = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the eGroupware handler, this ends the whole sync through the handlers in SyncAll, with
    ''' the message "Outlook died!".
    ''' </summary>
    Private Sub moCtl_CriticalErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.CriticalErr
        'Gahh did Outlook die
        AddToLog(gstrCriticalErrFromOutlook & pintErrCode & " - " & pstrErrString, LogLevel.Critical)
        Throw New Exception("Outlook died!")
    End Sub

    Private Sub moCtl_WarningErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.WarningErr
        AddToLog(gstrWarningFromOutlook & pintErrCode & " - " & pstrErrString, LogLevel.Warning)
    End Sub

    Private Sub meGWCtl_WarningErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.WarningErr
        AddToLog(gstrWarningFromeGW & pintErrorCode & " - " & pstrErrorString, LogLevel.Warning)
    End Sub

    Private Sub meGWConv_WarningErr(ByVal pstrWarning As String) Handles meGWConv.WarningErr
        AddToLog(pstrWarning, LogLevel.Warning)
    End Sub
End Class
