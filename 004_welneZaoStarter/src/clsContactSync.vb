Imports welneZa.Control
Imports welneZa.Items
Imports welneZa.Utils
Imports System.Xml.Serialization
''' <summary>
''' The Class contains the needed methods and logic for doing a update of the Outlook Contact data
''' </summary>
''' <remarks>welneZa.oStarter, Class clsContactSync: Contains the needed methods and logic for doing a update of the Outlook Contact data</remarks>
Public Class clsContactSync

    Private WithEvents moCtl As welneZa.Control.oContactCtl
    Private WithEvents meGWCtl As welneZa.Control.welneZaContactCtl
    Private mbolCancel As Boolean = False
    ''' <summary>
    ''' The path is per user under the roaming application data folder, so each Windows user has a
    ''' separate sync database.
    ''' </summary>
    Private xmlDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\ContactSync.xml"
    Private mcolSyncedItems As welneZa.Items.welneZaBaseCol
    Private mcolOrgeGWItems As Collection
    Private meGWConv As welneZa.Utils.welneZaConvert
    Private meGWUtil As welneZa.Utils.welneZaUtils

    ''' <summary>
    ''' A New instance of the eGWOContact control is Created
    ''' </summary>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, Method New: A New instance of the eGWOContact control is Created</remarks>
    Public Sub New()

        meGWCtl = New welneZa.Control.welneZaContactCtl
        moCtl = New welneZa.Control.oContactCtl(goApp)
        meGWConv = New welneZa.Utils.welneZaConvert(goApp)
        meGWUtil = New welneZa.Utils.welneZaUtils()

    End Sub

    ''' <summary>
    ''' Sync Method, Its here that all the logic for doing the deleting, addeind and updating goes on
    ''' </summary>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, Public Method SyncAll: Sync Method, Its here that all the logic for doing the deleting, addeind and updating goes on</remarks>
    Public Sub SyncAll()

        ' ****************************************************************************************************
        ' This method is spilt into the 7 steps listed below, just notice that all steps MUST be done in the
        ' right order.
        ' Order:
        ' 1 - Start up, Load XML, get time, if versions are checked, and get items
        ' 2 - Check for missing IDs (Deleted on either side)
        ' 3 - Check for missing entrys (added on either side)
        ' 4 - Check for new updates (since last sync)
        ' 5 - Check for new items on welneZa
        ' 6 - Check for new items on Outlook
        ' 7 - Log out from welneZa and see that the new XML DB is made.
        '

        ' Define some variables
        Dim mcolTmpSyncItems As New Collection
        Dim mcolOeGWItems As Collection = New Collection
        Dim mcolOoItems As Collection
        Dim oItem As welneZaBase
        Dim oSyncedItem As welneZaBase
        Dim Dd As Date
        Dim intLoop As Integer
        Dim mbolIsNew As Boolean
        Dim mstrVersion As String

        Dim welneZaUpdateArray() As String = {"id", "uid", "modtime"}


        mbolIsNew = False

        Try
            ' We have do do a quick check to see that all is ready for the sync to begin.
            ' If we have to new objects we can start a new sync session
            moCtl = New welneZa.Control.oContactCtl(goApp)
            meGWConv = New welneZa.Utils.welneZaConvert(goApp)

            ' Nothing until the database is read, so the handlers below can tell a failed read.
            mcolSyncedItems = Nothing
            mcolSyncedItems = welneZaBaseCol.Deserialize(xmlDataPath)
            mbolCancel = False

            ' gbolSyncRunning is shared by all sync classes. Every path out of this method must
            ' set it back to False, or every later sync is refused as already running.
            If gbolSyncRunning = True Then
                MsgBox(gstrSyncAlreadyRunning, MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                gbolSyncRunning = True
            End If

            ' Next lets start the sync by login in to eGroupware and share the status in the log

            AddToLog(gstrContactStartSync, LogLevel.Info)
            moCtl.ClearCache()

            ' This is the first thing we need to do! If we load something late it might already have been updated since the sync started
            AddToLog(gstrGettingPreviousSyncItems, LogLevel.Info)

            ' This snapshot of the previous run's sync database is what steps 2 and 3 compare
            ' against. Items added to mcolSyncedItems later in this run do not appear in it unless
            ' it is rebuilt.
            For Each oSyncedItem In mcolSyncedItems
                With oSyncedItem
                    ' The key is eGWID as text. Collection.Add throws on a duplicate key, so a
                    ' repeated eGWID in the XML file ends the run through the generic Catch.
                    mcolTmpSyncItems.Add(oSyncedItem, oSyncedItem.eGWID)
                    AddToLog(gstrAddedSyncedItem & oSyncedItem.eGWID, LogLevel.Debug)
                End With
            Next

            AddToLog(gstrLoginStart, LogLevel.Info)

            meGWCtl.Login(gSettings.welneZaLoginInfo, gSettings.URL)

            If meGWCtl.IsloggedIn Then
                AddToLog(gstrLoginSuccess, LogLevel.Info)
            Else
                AddToLog(gstrLoginNotSuccess, LogLevel.Warning)
                gbolSyncRunning = False
                Exit Sub
            End If

            ' make sure to check if the running welneZa version is ok
            If gSettings.CheckeGWVersion Then

                mstrVersion = meGWCtl.welneZaVersion()

                ' The versions are compared part by part as numbers. The sync aborts only when the
                ' server version is older than the required one; an equal or later version continues.
                If New Version(mstrVersion) < New Version(gstrRequiredeGWVer) Then

                    AddToLog(gstrVereGW & mstrVersion, LogLevel.Info)
                    AddToLog(gstrVereGWTooOld, LogLevel.Critical)
                    AddToLog(gstrSyncAborted, LogLevel.Critical)

                    meGWCtl.Logout()
                    gbolSyncRunning = False
                    Exit Sub

                Else
                    AddToLog(gstrVereGW & mstrVersion, LogLevel.Info)
                End If
            End If

            ' Next check if we need to correct all actions for timeoffset
            If gSettings.CheckServerTime Then
                AddToLog(gstrTimeCheck, LogLevel.Info)

                geGWTime = meGWCtl.GetServerTime()

                AddToLog(gstrTimeServer & geGWTime.ServerTimeGMT.ToString(), LogLevel.Info)
                AddToLog(gstrTimeLocal & geGWTime.LocalTimeGMT.ToString(), LogLevel.Info)
                AddToLog(gstrTimeOutOfSync & geGWTime.ServerOffset.TotalMinutes, LogLevel.Info)

                ' Should we use the ofset times for all updating ?
                If gSettings.UseServerTimeOffset Then
                    ' Yes, set the ofset in the control to the correct time.
                    meGWCtl.ServerTimeOffset = CInt(geGWTime.ServerOffset.TotalMinutes)
                End If

            End If

            ' Next get all the objects from both sides (Outlook and eGroupware)

            AddToLog(gstrBaseGetFromeGW, LogLevel.Info)
            ' Only id, uid and modtime are fetched here. Full contacts are loaded one at a time
            ' with GetItem, and only for items that are added or updated.
            mcolOrgeGWItems = meGWCtl.GetAllBase(welneZaUpdateArray)

            ' This is a reference assignment, not a copy. mcolOeGWItems and mcolOrgeGWItems are
            ' the same Collection, so keys removed in DelFromeGW disappear from both.
            mcolOeGWItems = mcolOrgeGWItems

            AddToLog(gstrBaseGetFromOutlook, LogLevel.Info)
            mcolOoItems = moCtl.GetoBases

            'Before we start comparing anything, lets see if one of them is empty of items ...

            If mcolOeGWItems.Count = 0 Then
                AddToLog(gstrContactNoeGWItemsFound, LogLevel.Warning)

                For Each oItem In mcolOoItems

                    If mcolTmpSyncItems.Count <> 0 Then
                        For Each oSyncedItem In mcolTmpSyncItems
                            ' A matching EntryID means the contact was synced before. Its absence
                            ' on the server is then treated as a delete made on the server side.
                            If StrComp(oItem.EntryID, oSyncedItem.EntryID) = 0 Then
                                AddToLog(gstrDelItemOutlook & oItem.EntryID, LogLevel.Info)
                                If DelFromOutlook(oItem.EntryID) Then mcolOoItems.Remove(oItem.EntryID)
                                GoTo LABEL_Cont_00
                            End If
                        Next
                        AddNewToeGW(moCtl.GetItem(oItem.EntryID, True))
                    Else
                        AddNewToeGW(moCtl.GetItem(oItem.EntryID, True))
                    End If

LABEL_Cont_00:
                Next

                ' Rebuilding the snapshot from mcolSyncedItems makes items just added or removed
                ' above count as known. Without it, step 3 would add them a second time.
                mcolTmpSyncItems = New Collection

                For Each oSyncedItem In mcolSyncedItems
                    mcolTmpSyncItems.Add(oSyncedItem, oSyncedItem.eGWID)
                Next

            End If

            If mcolOoItems.Count = 0 Then
                AddToLog(gstrContactNoOutlookItemsFound, LogLevel.Warning)
                ' This counts down from Count to 1 because Collection is 1-based. DelFromeGW
                ' removes the current item from this same collection, and going backwards keeps
                ' the positions still to be visited valid.
                For intLoop = mcolOeGWItems.Count To 1 Step -1
                    oItem = mcolOeGWItems.Item(intLoop)

                    If mcolTmpSyncItems.Count <> 0 Then
                        For Each oSyncedItem In mcolTmpSyncItems
                            If oSyncedItem.eGWID = oItem.eGWID Then
                                DelFromeGW(oItem.eGWID)
                                ' A known server item with no Outlook counterpart counts as
                                ' deleted in Outlook. It is removed from the server and not
                                ' re-added.
                                GoTo LABEL_Cont_01
                            End If
                        Next
                        AddNewToOutlook(meGWCtl.GetItem(oItem.eGWID))
                    Else
                        AddNewToOutlook(meGWCtl.GetItem(oItem.eGWID))
                    End If

LABEL_Cont_01:
                Next

                mcolTmpSyncItems = New Collection

                ' This is the same rebuild as after the empty-server branch, for the same reason.
                For Each oSyncedItem In mcolSyncedItems
                    mcolTmpSyncItems.Add(oSyncedItem, oSyncedItem.eGWID)
                Next

            End If

            ' Step #2
            ' Check that both items is still there, if not, delete the object from either side.

            AddToLog(gstrCheckForUpdates, LogLevel.Info)

            For Each oSyncedItem In mcolTmpSyncItems

                ' Items added during a run are flagged NewItem. Their counterpart was not in the
                ' lists fetched at the start, so a match test would report them missing and
                ' trigger a delete.
                If oSyncedItem.NewItem = True Then
                    ' Don't do a match test on an item that is new, it will nearly always return Nothing.
                    GoTo LABEL_Cont_02

                Else

                    Dim oTmpoItem As welneZaBase = Nothing
                    Dim oTmpeGWItem As welneZaBase = Nothing

                    ' These scans have no Exit For, so if several entries match, the last one
                    ' wins. Both sides are scanned in full for every synced item.
                    For Each oTmpItem As welneZaBase In mcolOoItems
                        If StrComp(oTmpItem.EntryID, oSyncedItem.EntryID) = 0 Then
                            oTmpoItem = oTmpItem
                        End If
                    Next

                    For Each oTmpItem As welneZaBase In mcolOeGWItems
                        If oTmpItem.eGWID = oSyncedItem.eGWID Then
                            oTmpeGWItem = oTmpItem
                        End If
                    Next


                    If IsNothing(oTmpoItem) And IsNothing(oTmpeGWItem) Then
                        ' If both items were missing, do notheng but clean al trace of them from our db
                        AddToLog(gstrBaseDelDeadItemID & oSyncedItem.eGWID, LogLevel.Info)
                        mcolSyncedItems.Remove(oSyncedItem.eGWID)

                    ElseIf IsNothing(oTmpoItem) Then
                        'Do the delete
                        DelFromeGW(oSyncedItem.eGWID)

                    ElseIf IsNothing(oTmpeGWItem) Then
                        'Delete the item from Outlook
                        AddToLog(gstrDelItemOutlook & oSyncedItem.EntryID, LogLevel.Info)
                        DelFromOutlook(oSyncedItem.EntryID)
                    Else

                        ' Do update check

                        Select Case meGWUtil.WhichIsNewest(oTmpoItem, oTmpeGWItem, oSyncedItem.LastSync)
                            Case welneZaUtils.welneZaNewestItem.OutlookNewest
                                'Update welneZa
                                UpdateeGW(moCtl.GetItem(oTmpoItem.EntryID, True))

                            Case welneZaUtils.welneZaNewestItem.eGroupwareNewest
                                'Update Outlook
                                UpdateOutlook(meGWCtl.GetItem(oTmpeGWItem.eGWID))

                            Case welneZaUtils.welneZaNewestItem.BothNewest
                                'Don't update anything, just log it!
                                AddToLog(gstrUpdateBoth & oTmpeGWItem.eGWID, LogLevel.Info)

                                Dim frmOvD As New frmOverwriteDialog
                                Dim ocItem As welneZa.Items.welneZaContact = meGWCtl.GetItem(oTmpeGWItem.eGWID)
                                Dim oContactItem As Outlook.ContactItem = moCtl.GetItem(oTmpoItem.EntryID, True)

                                ' The dialog blocks, so the sync waits here until the user picks a
                                ' side.
                                Select Case (frmOvD.SetForContactOverwrite(ocItem, oContactItem))
                                    Case clsUtils.genuOverwrite.OverwriteeGroupware
                                        UpdateeGW(oContactItem)
                                        Exit Select
                                    Case clsUtils.genuOverwrite.OverwriteOutlook
                                        UpdateOutlook(ocItem)
                                        Exit Select
                                    Case clsUtils.genuOverwrite.OverwriteNothing
                                        'User as decided not to update anything this time
                                        AddToLog(gstrUpdateNone, LogLevel.Info)
                                        Exit Select
                                End Select

                            Case welneZaUtils.welneZaNewestItem.NoNewest
                                'Don't update anything, a sync is not needed either way
                                AddToLog(gstrNoUpdate & oTmpeGWItem.eGWID, LogLevel.Info)
                        End Select

                    End If

                End If

LABEL_Cont_02:

            Next

            ' *************************************************************************
            ' Step #3
            ' From here on out the sync should not do anything but add new OBJ's to the
            ' Client side, it's very important that this happends because everything
            ' else should be syncing...

            ' First do eGroupware objs into Outlook

            AddToLog(gstrCheckNewItemeGW, LogLevel.Info)

            ' This is the same collection object again, now without the server items deleted
            ' above, so step 3 does not re-add them to Outlook.
            mcolOeGWItems = mcolOrgeGWItems

            For Each oItem In mcolOeGWItems

                mbolIsNew = True

                ' Anything already in the snapshot is skipped here. This step only ever creates
                ' items and never updates or deletes them.
                For Each oSyncedItem In mcolTmpSyncItems
                    If oItem.eGWID = oSyncedItem.eGWID Then
                        ' If the item is there, skip adding it!
                        mbolIsNew = False
                        Exit For
                    End If
                Next

                If mbolIsNew Then
                    AddNewToOutlook(meGWCtl.GetItem(oItem.eGWID))
                End If

            Next

            ' Next Do Outlook Objs into eGroupware
            AddToLog(gstrCheckNewItemOutlook, LogLevel.Info)
            For Each oItem In mcolOoItems

                mbolIsNew = True

                For Each oSyncedItem In mcolTmpSyncItems
                    If StrComp(oItem.EntryID, oSyncedItem.EntryID) = 0 Then
                        'If the item is there, skip adding it!
                        mbolIsNew = False
                        Exit For
                    End If
                Next

                If mbolIsNew Then
                    AddNewToeGW(moCtl.GetItem(oItem.EntryID, True))
                End If

            Next

            ' Tell eGroupware we are done here and that it should just drop all saved sessions, we are done here
            AddToLog(gstrLogOutStart, LogLevel.Info)
            meGWCtl.Logout()

            If meGWCtl.IsloggedIn Then
                ' Log out was not completed...
                AddToLog(gstrLogOutFailed, LogLevel.Warning)
            Else
                AddToLog(gstrLogOutSuccess, LogLevel.Info)
            End If

            ' SaveDB(True) is the end-of-run save; unlike the per-change saves, it passes the flag
            ' that clears NewItem.
            SaveDB(True)

            AddToLog(gstrSyncSuccess, LogLevel.Info)
            gbolSyncRunning = False
            Exit Sub
        Catch ex As System.Xml.XmlException
            AddToLog(gstrCriticalErr, LogLevel.Critical)
            AddToLog(gstrCriticalErrDebug & ex.Message, LogLevel.Debug)
            ' A database that could not be read leaves it Nothing: this run set no flag and saves nothing.
            If Not mcolSyncedItems Is Nothing Then
                gbolSyncRunning = False
                ' The database is saved on failure too, so changes made before the error are kept for
                ' the next run.
                SaveDB(True)
            End If
            Exit Sub
        Catch ex As Exception
            ' Cancellation is recognised only by this exact text, gstrUserCanceled, which
            ' CheckCancel throws.
            If ex.Message = gstrUserCanceled Then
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
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Method for deleting objects from eGroupware 
    ''' </summary>
    ''' <param name="pintID">There are two overloaded methods available to delete eGroupware objects, one that will cancel the delete as no ID is provied and one that deletes the entry without asking as the ID is provided</param>
    ''' <returns>Returns True if the Object has been succesfully deleted and False if not</returns>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, private Method DelFromeGW: Method for deleting objects from eGroupware</remarks>
    Private Function DelFromeGW(ByVal pintID As Integer) As Boolean

        ' Every add, update and delete starts with CheckCancel. A cancel therefore takes effect
        ' before the next change, never halfway through an item.
        CheckCancel()

        Dim bolReturn As Boolean
        bolReturn = False

        AddToLog(gstrDelItemeGW & pintID, LogLevel.Info)

        bolReturn = meGWCtl.DelItem(pintID)

        If bolReturn Then
            AddToLog(gstrBaseDelDeadItem, LogLevel.Info)
            mcolSyncedItems.Remove(pintID)
            ' ToString makes Collection.Remove look up the key instead of a 1-based position. A
            ' key that is not present makes Remove throw.
            mcolOrgeGWItems.Remove(pintID.ToString)

        Else
            AddToLog(gstrDeleteError, LogLevel.Warning)
        End If

        ' Saving after each change keeps the file matching both sides if the run is aborted later.
        ' SaveDB(False) leaves the NewItem flags set for the rest of this run.
        If gSettings.SaveDB Then
            SaveDB(False)
        End If

        Return bolReturn

    End Function

    ''' <summary>
    ''' Method for deleting objects from Outlook
    ''' </summary>
    ''' <param name="pstrEntryID">There are two overloaded methods available to delete Outlook objects, one that will cancel the delete as no EntryID is provied and one that deletes the entry without asking as the EntryID is provided</param>
    ''' <returns>Returns True if the Object has been succesfully deleted and False if not</returns>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, private Method DelFromOutlook: Method for deleting Outlook objects</remarks>
    Private Function DelFromOutlook(ByVal pstrEntryID As String) As Boolean

        CheckCancel()

        Dim bolReturn As Boolean
        bolReturn = False

        bolReturn = moCtl.DelItem(pstrEntryID)

        If bolReturn Then
            AddToLog(gstrBaseDelDeadItem, LogLevel.Info)
            mcolSyncedItems.Remove(pstrEntryID)

        Else
            AddToLog(gstrDeleteError, LogLevel.Warning)
        End If

        If gSettings.SaveDB Then
            SaveDB(False)
        End If

        Return bolReturn

    End Function

    ''' <summary>
    ''' Method for updating eGroupware objects with new data
    ''' </summary>
    ''' <param name="poItem">Outlook item that has been updated and should be used for the update of the eGroupware object</param>
    ''' <returns>Returns a boolen True if the update completed successfully or False if not</returns>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, private Method UpdateeGW: Method for updating eGroupware objects with new data</remarks>
    Private Function UpdateeGW(ByVal poItem As Outlook.ContactItem) As Boolean

        CheckCancel()

        Dim penGWItem As welneZa.Items.welneZaContact
        Dim intIndexNo As Integer
        Dim oTmpBase As welneZa.Items.welneZaBase

        For intIndexNo = 0 To mcolSyncedItems.Count - 1
            If StrComp(mcolSyncedItems.Item(intIndexNo).EntryID, poItem.EntryID) = 0 Then
                ' Find the item, where the EntryID match this Outlook Item
                GoTo LABEL_ContNo_01
            End If
        Next

        ' If we get here there is a problem
        AddToLog(gstrBaseItemNotFound, LogLevel.Critical)
        Return False

LABEL_ContNo_01:
        ' Convert and update object with Outlook infos
        AddToLog(gstrUpdateeGW & mcolSyncedItems.Item(intIndexNo).eGWID, LogLevel.Info)
        penGWItem = meGWConv.ConvertToeGW(poItem)
        ' The submitted contact carries the server ID from the sync database, linking it to the
        ' existing server entry for this Outlook item.
        penGWItem.eGWID = mcolSyncedItems.Item(intIndexNo).eGWID

        penGWItem = meGWCtl.SubmitItem(penGWItem)

        oTmpBase = mcolSyncedItems.Item(intIndexNo)

        ' Update the ID's so next time throuht we wont have to change them
        oTmpBase.eGWID = penGWItem.eGWID
        oTmpBase.EntryID = poItem.EntryID
        oTmpBase.LastModeGW = penGWItem.LastModeGW
        oTmpBase.LastModOutlook = poItem.LastModificationTime
        oTmpBase.LastSync = Now()

        ' Clean up expensive object references
        oTmpBase = Nothing

        ' Save DB if user as selected with an immediate save
        If gSettings.SaveDB Then
            SaveDB(False)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Method for updating Outlook objects with new data
    ''' </summary>
    ''' <param name="peGWItem">eGroupware item that has been updated and should be used for the update of the Outlook object</param>
    ''' <returns>Returns a boolen True if the update completed successfully or False if not</returns>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, private Method UpdateOutlook: Method for updating Outlook objects with new data</remarks>
    Private Function UpdateOutlook(ByVal peGWItem As welneZa.Items.welneZaContact) As Boolean

        CheckCancel()

        Dim intIndexNo As Integer
        Dim oItem As Outlook.ContactItem
        Dim oTmpBase As welneZa.Items.welneZaBase

        For intIndexNo = 0 To mcolSyncedItems.Count - 1
            If mcolSyncedItems.Item(intIndexNo).eGWID = peGWItem.eGWID Then
                GoTo LABEL_ContNo_02
            End If
        Next

        ' If we get here there is a problem
        AddToLog(gstrBaseItemNotFound, LogLevel.Critical)
        Return False

LABEL_ContNo_02:
        ' Convert and update object with eGroupware infos
        AddToLog(gstrUpdateOutlook & mcolSyncedItems.Item(intIndexNo).eGWID, LogLevel.Info)
        oTmpBase = mcolSyncedItems.Item(intIndexNo)
        oItem = moCtl.SubmitItem(peGWItem, mcolSyncedItems.Item(intIndexNo).EntryID)

        ' Update the ID's so next time throuht we wont have to change them
        oTmpBase.EntryID = oItem.EntryID
        oTmpBase.eGWID = peGWItem.eGWID
        oTmpBase.LastModOutlook = oItem.LastModificationTime
        oTmpBase.LastModeGW = peGWItem.LastModeGW
        oTmpBase.LastSync = Now()

        ' Clean up expensive object references
        oTmpBase = Nothing

        ' Save DB if user as selected with an immediate save
        If gSettings.SaveDB Then
            SaveDB(False)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Method for adding new eGroupware objects
    ''' </summary>
    ''' <param name="poItem">Outlook item that should be added to the eGroupware database</param>
    ''' <returns>Returns a boolen True if the object is added successfully or False if not</returns>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, private Method AddNewToeGW: Method for adding new eGroupware objects</remarks>
    Private Function AddNewToeGW(ByVal poItem As Outlook.ContactItem) As Boolean

        CheckCancel()

        AddToLog(gstrAddItemToeGW & poItem.EntryID, LogLevel.Info)

        Dim oeGWItem As welneZa.Items.welneZaContact
        Dim oBase As welneZa.Items.welneZaBase

        ' Convert the Outlook item to a eGroupware one
        oeGWItem = (meGWCtl.SubmitItem(meGWConv.ConvertToeGW(poItem)))

        ' check if the returned Item is valid (Come up with a ID), if it does not, do not put it in our DB - It's BAD!
        If oeGWItem.eGWID = 0 Then
            ' If the returned item is not valid then don't bother saving it in th DB, just notice the user and continue
            AddToLog(gstrItemFromeGWHasID0, LogLevel.Warning)
            Return False
        End If

        ' Now let's make a new Base instance up and be ready to push it the DB
        oBase = New welneZa.Items.welneZaBase
        ' Create a welneZaBase instance from the returned eGroupware object
        oBase = meGWUtil.GetBase(oeGWItem)
        ' Add the Outlook Data into the Base object
        oBase.EntryID = poItem.EntryID
        oBase.StoreID = moCtl.GetStoreID
        oBase.LastModOutlook = poItem.LastModificationTime
        ' The stored server time is set 50 ms before LastSync. For example, if Now is
        ' 12:00:00.100, LastModeGW becomes 12:00:00.050 and LastSync 12:00:00.100.
        oBase.LastModeGW = Now().AddMilliseconds(-50)
        oBase.LastSync = Now()
        ' NewItem keeps step 2 from running a match test on this item during the current run.
        oBase.NewItem = True

        ' Append this Base to the Collection..
        mcolSyncedItems.Add(oBase)

        ' Save DB if user as selected with an immediate save
        If gSettings.SaveDB Then
            SaveDB(False)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Method for adding new Outlook objects 
    ''' </summary>
    ''' <param name="peGWItem">eGroupware item that should be added to oUtlook</param>
    ''' <returns>Returns a boolen True if the object is added successfully or False if not</returns>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, public Method AddNewToOutlook: Method for adding new Outlook objects </remarks>
    Private Function AddNewToOutlook(ByVal peGWItem As welneZa.Items.welneZaContact) As Boolean

        Dim oItem As Outlook.ContactItem
        Dim oBase As New welneZa.Items.welneZaBase

        ' Cancel if user has requested it
        CheckCancel()

        AddToLog(gstrAddItemToOutlook & peGWItem.eGWID, LogLevel.Info)

        ' First create the Base object for this new item
        oBase = meGWUtil.GetBase(peGWItem)

        ' Next create the Outlook item
        oItem = moCtl.SubmitItem(peGWItem, "")

        ' Add the OutlookData into the Base object
        oBase.EntryID = oItem.EntryID
        ' Items created from the server get a single space as StoreID, while items from Outlook
        ' get moCtl.GetStoreID.
        oBase.StoreID = " "
        oBase.LastModOutlook = oItem.LastModificationTime
        oBase.LastModeGW = peGWItem.LastModeGW
        oBase.LastSync = Now()
        oBase.NewItem = True

        ' This should _never_ happen if outlook is running correct
        If StrComp(oBase.EntryID, "") = 0 Then
            AddToLog("There was no ID for the just updated item.. This is _bad_ and should not happen. If it does please try and launch Outlook, if it does not help report it to sync-support@mail.example", LogLevel.Warning)
            AddToLog("oItem ID was: " & oItem.EntryID, LogLevel.Warning)
            Return False

        End If

        ' Append this Base to the Collection..
        mcolSyncedItems.Add(oBase)

        ' Save DB if user as selected with an immediate save
        If gSettings.SaveDB Then
            SaveDB(False)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Method used to modify info in the base class (Ex. Then the welneZa in the eGWOSycn bases grow)
    ''' </summary>
    ''' <param name="peGWBase">welneZaBase instance that as been updated</param>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, private Method ModeGWBase: Method used to modify info in the base class</remarks>
    Private Sub ModeGWBase(ByVal peGWBase As welneZa.Items.welneZaBase)

        Dim oItem As welneZa.Items.welneZaBase

        For Each oItem In mcolSyncedItems
            If oItem.eGWID = peGWBase.eGWID Or oItem.EntryID = peGWBase.EntryID Then
                ' If we have found a match, it is replaced by the new one
                mcolSyncedItems.Remove(oItem.EntryID)
                Exit For
            End If
        Next

        ' Add it to database..
        mcolSyncedItems.Add(peGWBase)

        ' Save DB if user as selected with an immediate save
        If gSettings.SaveDB Then
            SaveDB(False)
        End If

    End Sub

    ''' <summary>
    ''' Requests and responses both go to the same XML log, in the order the events are raised.
    ''' </summary>
    Private Sub welneZaCtl_RequestedXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.RequestedXML

        If gSettings.SaveXMLLog Then
            WriteXMLLog(pstrXML)
        End If

    End Sub

    Private Sub welneZaCtl_ResponseXML(ByVal pstrXML As String, ByVal pstrID As String) Handles meGWCtl.ResponseXML

        If gSettings.SaveXMLLog Then
            WriteXMLLog(pstrXML)
        End If

    End Sub

    Private Sub meGWCtl_CancelDelete(ByRef pintID As Integer, ByRef bolCancel As Boolean) Handles meGWCtl.CancelDelete

        Dim frmOvD As frmOverwriteDialog

        ' The options are tested in this order, so DeleteAllways wins if more than one is set. If
        ' none is set, bolCancel keeps the value the caller passed in.
        If gSettings.DeleteAllways Then
            ' If this option is selected don't cancel the delete
            bolCancel = False
        ElseIf gSettings.DeleteNever Then
            ' If this selecton is on, then Cancel!
            bolCancel = True
        ElseIf gSettings.DeleteAskUser Then
            ' SetForDel returns True when the delete should be cancelled.
            frmOvD = New frmOverwriteDialog
            bolCancel = frmOvD.SetForDel(CStr(pintID))
            frmOvD.Dispose()
        End If

    End Sub

    Private Sub moCtl_CancelDelete(ByVal pstrEntryID As String, ByRef pbolCancel As Boolean) Handles moCtl.CancelDelete

        Dim frmOvD As frmOverwriteDialog

        If gSettings.DeleteAllways Then
            ' If this option is selected don't cancel the delete
            pbolCancel = False
        ElseIf gSettings.DeleteNever Then
            ' If this selecton is on, then Cancel!
            pbolCancel = True
        ElseIf gSettings.DeleteAskUser Then
            ' This applies the same delete policy as the server-side handler, so deletes on both
            ' sides follow one setting.
            frmOvD = New frmOverwriteDialog
            pbolCancel = frmOvD.SetForDel(pstrEntryID)
            frmOvD.Dispose()
        End If

    End Sub

    Private Sub meGWCtl_StatusLog(ByRef strLog As String) Handles meGWCtl.StatusLog

        AddToLog(strLog, LogLevel.Debug)

    End Sub

    Private Sub moCtl_StatusLog(ByVal pstrLog As String) Handles moCtl.StatusLog

        AddToLog(pstrLog, LogLevel.Debug)

    End Sub

    ''' <summary>
    ''' pbolClearNewFlag is passed through to Serialize. SyncAll passes True at the end of a run or
    ''' after an error; single changes pass False.
    ''' </summary>
    Private Sub SaveDB(ByVal pbolClearNewFlag As Boolean)

        ' Save database
        AddToLog(gstrBaseSaveCollection, LogLevel.Info)

        ' Save all recent changes to DB
        welneZaBaseCol.Serialize(xmlDataPath, mcolSyncedItems, pbolClearNewFlag)

    End Sub

    Private Sub meGWCtl_CriticalErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.CriticalErr

        AddToLog(gstrCriticalErrFromeGW & pintErrorCode & " - " & pstrErrorString, LogLevel.Critical)
        ' The thrown message is not the cancel text. If this reaches SyncAll's Catch, it is logged
        ' as a critical error rather than as a cancel.
        Throw New Exception

    End Sub

    Private Sub CheckCancel()

        ' This throws rather than returning a flag, so a single check unwinds the whole run to
        ' SyncAll's Catch.
        If mbolCancel = True Then
            ' User have clicked cancel, report that to eGWOSync that the Sync should not be allowed to continue
            Throw New Exception(gstrUserCanceled)
        End If

    End Sub

    ''' <summary>
    ''' If set To True  the sync will be canceled at next possible interval
    ''' </summary>
    ''' <value></value>
    ''' <remarks>welneZa.oStarter, Class clsContactSync, Bool CancelSync:If set To True  the sync will be canceled at next possible interval</remarks>
    WriteOnly Property CancelSync() As Boolean

        Set(ByVal value As Boolean)
            ' SyncAll sets mbolCancel back to False when it starts. Setting this before a run
            ' begins has no effect on that run; during a run it stops at the next CheckCancel.
            mbolCancel = value
        End Set

    End Property

    ''' <summary>
    ''' For handling critical errors in moCtl
    ''' </summary>
    ''' <param name="pintErrCode"></param>
    ''' <param name="pstrErrString"></param>
    ''' <remarks>eGWOSync.oStarter, Class clsContactSync, method moCtl_CriticalErr: Handle moCtl Critical errors</remarks>
    Private Sub moCtl_CriticalErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.CriticalErr
        AddToLog(gstrCriticalErrFromOutlook & pintErrCode & " - " & pstrErrString, LogLevel.Critical)
        ' The message is "Outlook died!", not the cancel text. If this reaches SyncAll's Catch, it
        ' is logged as a critical error.
        Throw New Exception("Outlook died!")
    End Sub

    ''' <summary>
    ''' For handling warning errors in moCtl
    ''' </summary>
    ''' <param name="pintErrCode"></param>
    ''' <param name="pstrErrString"></param>
    ''' <remarks>eGWOSync.oStarter, Class clsContactSync, method moCtl_WarningErr: Handle moCtl warning errors</remarks>
    Private Sub moCtl_WarningErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String) Handles moCtl.WarningErr
        AddToLog(gstrWarningFromOutlook & pintErrCode & " - " & pstrErrString, LogLevel.Warning)
    End Sub

    ''' <summary>
    ''' For handling errors that happend in meGWCtl
    ''' </summary>
    ''' <param name="pintErrorCode"></param>
    ''' <param name="pstrErrorString"></param>
    ''' <remarks>eGWOSync.oStarter, Class clsContactSync, method meGWCtl_WarningErr: Handle warning errors in meGWCtl</remarks>
    Private Sub meGWCtl_WarningErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String) Handles meGWCtl.WarningErr
        AddToLog(gstrWarningFromeGW & pintErrorCode & " - " & pstrErrorString, LogLevel.Warning)
    End Sub

End Class
