' Holds the shared status, warning and error texts that the Outlook control classes use when they
' report progress or failures. A text ending in a colon and a space is a prefix: the caller
' appends a value such as an EntryID, a count or a function name, as SubmitItem does with
' gstrErrFunction.
Option Strict On
Module basPublic

#Region "Item status Messages"
   ''' <summary>
   ''' These cover the start, user cancel, success and failure of a delete; the start, end and
   ''' failed texts expect the EntryID to be appended.
   ''' </summary>
   Public Const gstrDelItemStart As String = "Deleting item from Outlook with EntryID: "
   Public Const gstrDelItemCancel As String = "User canceled, delete aborted."
   Public Const gstrDelItemEnd As String = "Success... Item was deleted, EntryID was: "
   Public Const gstrDelItemFailed As String = "Failed deleting item with EntryID: "
   Public Const gstrGetItemStart As String = "Getting Outlook item with EntryID: "
Public Const gstrGetItemEnd As String = "Success... Item was found."
Public Const gstrGetItemFailed As String = "Failed, Item was NOT found!"
#End Region

#Region "oBase Status Messages"
   Public Const gstrGetBasesStart As String = "Getting Outlook item bases now"
   Public Const gstrGetBasesEnd As String = "Got all Outlook base items, total count is: "
#End Region

#Region "StoreID status Messages"
   Public Const gstrGetStoreIDStart As String = "Getting Outlook Store ID for store: "
   Public Const gstrGetStoreIDEnd As String = "Got store ID, it is: "
#End Region

#Region "Cache get related Strings"
   Public Const gstrGetFromCacheStart As String = "Getting Outlook item from cache EntryID is: "
   Public Const gstrGetFromCacheOutOfDate As String = "Cache is out of date, updating it now."
   Public Const gstrGetFromCacheEnd As String = "Returning Outlook item from cache"
#End Region

#Region "Error strings"
''' <summary>
''' The contact SubmitItem uses this text when its retry produced an EntryID, and
''' gstrErrCreatingNewItemCritical when the retry still produced none.
''' </summary>
Public Const gstrErrCreatingNewItem As String = "There was a error creating a new Outlook item, " & _
    "but we handled it and we should be okay now!"
Public Const gstrErrCreatingNewItemCritical As String = "There was a error creating a new Outlook item, a secound try didnt help. Sorry :-)"
Public Const gstrErrFunction As String = "There was a critical error in Function/Source: "
#End Region

#Region "Warning strings"
   Public Const gstrToDoCantConvertUrgent As String = "Can't convert priority 'urgent' to Outlook setting it to high"
#End Region

End Module
