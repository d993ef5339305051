Imports System.Runtime.InteropServices
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Incapsulates the welneZa.Control shared code and property's
''' </summary>
''' <remarks>Should be used as a base class</remarks>
Public Class oSharedCtl

    ''' <summary>
    ''' Raised for failures that the method could not recover from. The code and message come
    ''' straight from the caller, and the method that raised it then returns Nothing or False.
    ''' </summary>
    Event CriticalErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String)
    Event StatusLog(ByVal pstrLog As String)
    Event WarningErr(ByVal pintErrCode As Integer, ByVal pstrErrString As String)
    ''' <summary>
    ''' Raised before anything is deleted. Handlers receive pbolCancel ByRef and set it to True to
    ''' veto the delete. It starts False, so with no handler attached the delete goes ahead.
    ''' </summary>
    Event CancelDelete(ByVal pstrEntryID As String, ByRef pbolCancel As Boolean)

    'We use a cache for the default folders
    ''' <summary>
    ''' Cache for Calendar in Outlook - this is a pure performance cache so that we dont have to always rebuild the list every time
    ''' </summary>
    Private mocolCalendar As New Collection
    ''' <summary>
    ''' Cache for Contacts in Outlook - this is a pure performance cache so that we dont have to always rebuild the list every time
    ''' </summary>
    Private mocolContacts As New Collection
    ''' <summary>
    ''' Cache for Notes in Outlook - this is a pure performance cache so that we dont have to always rebuild the list every time
    ''' </summary>
    Private mocolNotes As New Collection
    ''' <summary>
    ''' Cache for Tasks in Outlook - this is a pure performance cache so that we dont have to always rebuild the list every time
    ''' </summary>
    Private mocolTasks As New Collection

    ''' <summary>
    ''' Friend so that derived controls can call CreateItem on it directly. It is never replaced
    ''' after construction.
    ''' </summary>
    Friend moApp As Outlook.Application

    Sub New(ByVal Application As Outlook.Application)
        moApp = Application
    End Sub

    ''' <summary>
    ''' Deletes a item based on its EntryID
    ''' </summary>
    Friend Function DelUnknownItem(ByVal pstrEntryID As String, ByVal poFromFolder As Outlook.OlDefaultFolders) As Boolean
        'Declare all variables
        Dim p As Integer
        ' On any error this function raises WarningErr and then CriticalErr, and returns False
        ' because it falls out of the Try.
        Dim oFolder As Outlook.MAPIFolder
        Dim oNameSpace As Outlook.NameSpace
        Dim bolCancel As Boolean

        Try
            'Get the Namespace and get the default folder
            oNameSpace = moApp.GetNamespace("MAPI")
            oFolder = oNameSpace.GetDefaultFolder(poFromFolder)
            'Deleting item
            RaiseEvent StatusLog(gstrDelItemStart & pstrEntryID)
            ' The veto is asked before the folder is searched, so a cancel is reported even when
            ' the EntryID does not exist.
            RaiseEvent CancelDelete(pstrEntryID, bolCancel)
            If bolCancel Then
                RaiseEvent StatusLog(gstrDelItemCancel)
                Return False
            End If
            'Loop all items if match then delete
            For p = 1 To oFolder.Items.Count
                'Do we have our item?
                If pstrEntryID = oFolder.Items.Item(p).EntryID Then
                    'We found it, delete it...
                    oFolder.Items.Item(p).Delete()
                    ' A cached lookup must not return the deleted item.
                    ClearUnknownCache(poFromFolder)
                    'Report
                    RaiseEvent StatusLog(gstrDelItemEnd & pstrEntryID)
                    ' Returning straight after Delete matters: continuing the 1-based loop would
                    ' run past the new, smaller Items.Count.
                    Return True
                End If
            Next
            'If not found report it
            RaiseEvent StatusLog(gstrDelItemFailed)
            Return False

        Catch ex As COMException
            RaiseWarning(0, "There was a critical error in Function/Source: DelUnknownItem/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        Catch ex As Exception
            RaiseWarning(0, "There was a critical error in Function/Source: DelUnknownItem/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Looks for a unknown item and returns the Outlook object reference
    ''' </summary>
    Friend Function GetUnknownItem(ByVal pstrEntryID As String, ByVal poFolder As Outlook.OlDefaultFolders)

        ' Untyped, so callers receive Object. It returns Nothing when no item matches or when an
        ' error was reported.
        Dim p As Integer
        Dim oFolder As Outlook.MAPIFolder
        Dim oItem As Outlook.AppointmentItem

        Dim oNameSpace As Outlook.NameSpace

        Try
            'Get the Namespace and get the default folder
            oNameSpace = moApp.GetNamespace("MAPI")
            oFolder = oNameSpace.GetDefaultFolder(poFolder)

            'Report to screen that...
            RaiseEvent StatusLog(gstrGetItemStart & pstrEntryID)
            'Found item?
            For p = 1 To oFolder.Items.Count
                ' This is a linear scan with two COM calls per item. GetUnknownFromCache is the
                ' faster path for repeated lookups.
                If oFolder.Items.Item(p).EntryID = pstrEntryID Then
                    RaiseEvent StatusLog(gstrGetItemEnd)
                    Return oFolder.Items.Item(p)
                End If
            Next
            'No, we didnt find it.
            RaiseEvent StatusLog(gstrGetItemFailed)
        Catch ex As COMException
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownItem/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        Catch ex As Exception
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownItem/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        End Try
    End Function


    ''' <summary>
    ''' Returns a collection of welneZaBase items
    ''' </summary>
    Friend Function GetUnknownoBases(ByVal poFolder As Outlook.OlDefaultFolders) As Collection
        'All variables are declared
        Dim p As Integer
        ' Keyed by EntryID. A repeated key makes Add throw, the general handler reports it, and
        ' the caller gets Nothing instead of a partial list.
        Dim ocolLocalList As New Collection
        Dim oFolder As Outlook.MAPIFolder
        Dim ouItem As Object
        Dim oNameSpace As Outlook.NameSpace
        Dim oItem As welneZa.Items.welneZaBase

        Try
            'Get the Namespace and get the default folder
            oNameSpace = moApp.GetNamespace("MAPI")
            oFolder = oNameSpace.GetDefaultFolder(poFolder)

            'Report to screen that...
            RaiseEvent StatusLog(gstrGetBasesStart)

            'Loop throu all items, retriving the EntryID
            For p = 1 To oFolder.Items.Count
                oItem = New welneZa.Items.welneZaBase
                ' Late bound through Object so that the same loop works for task, note, contact
                ' and calendar items.
                ouItem = oFolder.Items.Item(p)
                With oItem
                    .EntryID = ouItem.EntryID
                    .LastModOutlook = ouItem.LastModificationTime
                    ' Every entry gets the same StoreID, because all items come from the one
                    ' folder.
                    .StoreID = oFolder.StoreID
                End With

                'Add it to the list
                ocolLocalList.Add(oItem, oItem.EntryID)

            Next
            'Return the list as a collection of welneZaBase
            RaiseEvent StatusLog(gstrGetBasesEnd & ocolLocalList.Count)
            ' An empty folder returns an empty collection, not Nothing.
            Return ocolLocalList
        Catch ex As COMException
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownoBases/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        Catch ex As Exception
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownoBases/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Retrives the store id
    ''' </summary>
    Friend Function GetUnknownStoreID(ByVal pofolder As Outlook.OlDefaultFolders) As String
        ' Returns Nothing if the folder cannot be opened.
        Dim oNameSpace As Outlook.NameSpace
        Dim ofld As Outlook.MAPIFolder

        Try
            oNameSpace = moApp.GetNamespace("MAPI")
            ofld = oNameSpace.GetDefaultFolder(pofolder)
            'Report to screen that...
            RaiseEvent StatusLog(gstrGetStoreIDStart & pofolder.ToString)
            'Return the ID.
            Return ofld.StoreID
        Catch ex As COMException
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownStoreID/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        Catch ex As Exception
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownStoreID/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns a unknown item from cache - Vastly improves process when needed to look trhough the outlook store for ID's
    ''' </summary>
    Friend Function GetUnknownFromCache(ByVal pstrEntryID As String, ByVal poFolder As Outlook.OlDefaultFolders)
        'Declare all variables
        Dim p As Integer
        Dim oFolder As Outlook.MAPIFolder
        Dim oNameSpace As Outlook.NameSpace
        Dim Folder As Outlook.OlDefaultFolders
        ' Only the four folder types below have a cache. Any other value falls through the Select
        ' and returns Nothing.
        Try
            oNameSpace = moApp.GetNamespace("MAPI")
            oFolder = oNameSpace.GetDefaultFolder(poFolder)

            RaiseEvent StatusLog(gstrGetFromCacheStart & pstrEntryID)
            ' The cache is rebuilt when the folder's item count differs from the cached count or
            ' the EntryID is not in it, so an item added after a delete is found. An EntryID
            ' missing after the rebuild makes Collection.Item throw, which is reported and gives
            ' Nothing.
            Select Case poFolder

                Case Is = Outlook.OlDefaultFolders.olFolderCalendar

                    'Refresh The list - not very efficient, but this is the best I could come up with...
                    If oFolder.Items.Count <> mocolCalendar.Count Or Not mocolCalendar.Contains(pstrEntryID) Then
                        ' A new collection is started rather than the old one being cleared, so
                        ' callers already holding the old one are not affected.
                        mocolCalendar = New Collection
                        'Report
                        RaiseEvent StatusLog(gstrGetFromCacheOutOfDate)
                        'Not a match then refresh it
                        'Go and loop it
                        For p = 1 To oFolder.Items.Count
                            ' The cache stores live item references keyed by EntryID. Edits to an
                            ' existing item are therefore visible without a rebuild.
                            mocolCalendar.Add(oFolder.Items.Item(p), oFolder.Items.Item(p).EntryID)
                        Next
                    End If

                    'Return the passed entryID 
                    'If your looking in outlook, then this hard return should give exactly the same results as the reload

                    RaiseEvent StatusLog(gstrGetFromCacheEnd)
                    Return mocolCalendar.Item(pstrEntryID)

                Case Is = Outlook.OlDefaultFolders.olFolderContacts

                    'Refresh The list - not very efficient, but this is the best I could come up with...
                    If oFolder.Items.Count <> mocolContacts.Count Or Not mocolContacts.Contains(pstrEntryID) Then
                        mocolContacts = New Collection
                        'Report
                        RaiseEvent StatusLog(gstrGetFromCacheOutOfDate)
                        'Not a match then refresh it
                        'Go and loop it
                        For p = 1 To oFolder.Items.Count
                            mocolContacts.Add(oFolder.Items.Item(p), oFolder.Items.Item(p).EntryID)
                        Next
                    End If

                    'Return the passed entryID 
                    'If your looking in outlook, then this hard return should give exactly the same results as the reload

                    RaiseEvent StatusLog(gstrGetFromCacheEnd)
                    Return mocolContacts.Item(pstrEntryID)

                Case Is = Outlook.OlDefaultFolders.olFolderNotes

                    'Refresh The list - not very efficient, but this is the best I could come up with...
                    If oFolder.Items.Count <> mocolNotes.Count Or Not mocolNotes.Contains(pstrEntryID) Then
                        mocolNotes = New Collection
                        'Report
                        RaiseEvent StatusLog(gstrGetFromCacheOutOfDate)
                        'Not a match then refresh it
                        'Go and loop it
                        For p = 1 To oFolder.Items.Count
                            mocolNotes.Add(oFolder.Items.Item(p), oFolder.Items.Item(p).EntryID)
                        Next
                    End If

                    'Return the passed entryID 
                    'If your looking in outlook, then this hard return should give exactly the same results as the reload

                    RaiseEvent StatusLog(gstrGetFromCacheEnd)
                    Return mocolNotes.Item(pstrEntryID)

                Case Is = Outlook.OlDefaultFolders.olFolderTasks

                    'Refresh The list - not very efficient, but this is the best I could come up with...
                    If oFolder.Items.Count <> mocolTasks.Count Or Not mocolTasks.Contains(pstrEntryID) Then
                        mocolTasks = New Collection
                        'Report
                        RaiseEvent StatusLog(gstrGetFromCacheOutOfDate)
                        'Not a match then refresh it
                        'Go and loop it
                        For p = 1 To oFolder.Items.Count
                            mocolTasks.Add(oFolder.Items.Item(p), oFolder.Items.Item(p).EntryID)
                        Next
                    End If

                    'Return the passed entryID 
                    'If your looking in outlook, then this hard return should give exactly the same results as the reload

                    RaiseEvent StatusLog(gstrGetFromCacheEnd)
                    Return mocolTasks.Item(pstrEntryID)


            End Select
        Catch ex As COMException
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownFromCache/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        Catch ex As Exception
            RaiseWarning(0, "There was a critical error in Function/Source: GetUnknownFromCache/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Clears the cache incase needed
    ''' </summary>
    Friend Function ClearUnknownCache(ByVal pofolder As Outlook.OlDefaultFolders)
        ' After a clear, the next cached lookup rebuilds, because the count 0 differs from the
        ' folder's count. If the folder is empty the counts match, nothing is rebuilt, and the
        ' lookup fails with a reported error.
        Select Case pofolder
            Case Is = Outlook.OlDefaultFolders.olFolderCalendar
                mocolCalendar = New Collection
            Case Is = Outlook.OlDefaultFolders.olFolderContacts
                mocolContacts = New Collection
            Case Is = Outlook.OlDefaultFolders.olFolderNotes
                mocolNotes = New Collection
            Case Is = Outlook.OlDefaultFolders.olFolderTasks
                mocolTasks = New Collection
        End Select
    End Function

    ''' <summary>
    ''' Raise a critical event in parent
    ''' </summary>
    Friend Sub RaiseCriticalErr(ByVal pintErrID As Integer, ByVal pstrErrString As String)
        ' Visual Basic only lets the declaring class raise an event, so derived controls report
        ' errors through these wrappers.
        RaiseEvent CriticalErr(pintErrID, pstrErrString)
    End Sub

    ''' <summary>
    ''' Raise a warning err in the parent
    ''' </summary>
    Friend Sub RaiseWarning(ByVal pintErrID As Integer, ByVal pstrErrString As String)
        RaiseEvent WarningErr(pintErrID, pstrErrString)
    End Sub
End Class
