Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Provides Outlook note retrival and submittion
''' </summary>
''' <remarks>Inherits the oSharedCtl</remarks>
Public Class oNoteCtl
    Inherits oSharedCtl

    Public Sub New(ByVal Application As Outlook.Application)
        MyBase.New(Application)
    End Sub

    ''' <summary>
    ''' Returns a Outlook Note based on the passed entryid
    ''' </summary>
    Public Function GetItem(ByVal pstrEntryID As String, Optional ByVal pbolFromCache As Boolean = False) As Outlook.NoteItem
        If pbolFromCache Then
            ' The cached path depends on the count-based rebuild in GetUnknownFromCache. Call
            ' ClearCache if stale results are suspected.
            Return CType(GetUnknownFromCache(pstrEntryID, Outlook.OlDefaultFolders.olFolderNotes), Outlook.NoteItem)
        Else
            Return CType(GetUnknownItem(pstrEntryID, Outlook.OlDefaultFolders.olFolderNotes), Outlook.NoteItem)
        End If
    End Function

    ''' <summary>
    ''' Adds a new Note to the Outlook database
    ''' </summary>
    Public Function SubmitItem(ByVal peGWItem As welneZa.Items.welneZaInfoLog, Optional ByVal poEntryID As String = "") As Outlook.NoteItem
        Dim oItem As Outlook.NoteItem
        'New item or an existing one?
        If poEntryID = "" Then
            oItem = CType(moApp.CreateItem(Outlook.OlItemType.olNoteItem), Outlook.NoteItem)
        Else
            ' As with tasks, an unknown poEntryID leaves oItem as Nothing and the With block
            ' throws.
            oItem = GetItem(poEntryID, False)
        End If

        With oItem
            ' Only the body is synchronised. An Outlook note derives its subject from the body
            ' text.
            .Body = peGWItem.Note
            ' Unlike the task version, there is no retry or check when the save leaves the EntryID
            ' empty.
            .Save()
        End With

        Return oItem
    End Function

    ''' <summary>
    ''' Deletes a note item from outlook (BE CAREFULL: NO TRASH!)
    ''' </summary>
    ''' <returns>True or False</returns>
    ''' <remarks>Passed parameter is a EntryID (string)</remarks>
    Public Function DelItem(ByVal pstrEntryId As String) As Boolean
        Return DelUnknownItem(pstrEntryId, Outlook.OlDefaultFolders.olFolderNotes)
    End Function

    ''' <summary>
    ''' Gets all the Note base records from Outlook
    ''' </summary>
    Public Function GetoBases() As Collection
        Return GetUnknownoBases(Outlook.OlDefaultFolders.olFolderNotes)
    End Function

    ''' <summary>
    ''' Returns the store id of outlook (MAPI SPECIFIC)
    ''' </summary>
    Public Function GetStoreID() As String
        Return GetUnknownStoreID(Outlook.OlDefaultFolders.olFolderNotes)
    End Function

    ''' <summary>
    ''' Clears the cache if needed... handy in error situations or during development
    ''' </summary>
    Public Sub ClearCache()
        ClearUnknownCache(Outlook.OlDefaultFolders.olFolderNotes)
    End Sub
End Class
