''' <summary>
''' Holds the fixed English texts for the sync program's log and message boxes, so each message is
''' defined once and callers combine it with run-time values. Texts ending in a colon and space, or
''' in "ID: ", are prefixes: the caller appends an ID, a count or an error message. Texts ending in
''' a question mark are yes/no prompts, each paired with a title constant next to it.
''' CheckForNewVersion in basPublic shows gstrNewVer in a Yes/No box titled gstrNewVerTitle, and
''' logs gstrNewVerFailed plus the web exception's message as a warning.
''' </summary>
Friend Module basConstants
    'Login messages
    Public Const gstrLoginStart As String = "Logging in..."
    Public Const gstrLoginSuccess As String = "Login sucessfull..."
    Public Const gstrLoginNotSuccess As String = "Login NOT sucessfull... Stopping here.."
    Public Const gstrLogOutStart As String = "Logging out..."
    Public Const gstrLogOutSuccess As String = "Logged out..."
    Public Const gstrLogOutFailed As String = "Logging out failed..."
    ''' <summary>
    ''' Text for the condition that the gbolSyncRunning flag in basPublic records: a sync is already
    ''' in progress.
    ''' </summary>
    Public Const gstrSyncAlreadyRunning As String = "Another sync is already running, you will have to wait until it has finished!"
    Public Const gstrSyncSuccess As String = "Sync completed successfull... :-)"
    Public Const gstrUserCanceled As String = "User has canceled the sync, stopping..."
    Public Const gstrSyncAborted As String = "Sync was aborted!"
    ''' <summary>
    ''' Pairs with gstrRequiredeGWVer in basPublic, which holds the lowest server version accepted;
    ''' gstrVereGW below is a prefix for the server's reported version.
    ''' </summary>
    Public Const gstrVereGWTooOld As String = "Sorry but your eGroupware install is simply too old to use with this version of eGWOSync, please upgrade it!"
    Public Const gstrVereGW As String = "Running on eGroupware version: "
    ''' <summary>
    ''' Ends in a question because CheckForNewVersion shows it in a Yes/No box and opens the
    ''' download site through ShellExecute only when the answer is Yes.
    ''' </summary>
    Public Const gstrNewVer As String = "There is a new version of eGWOSync available, download it from www.syncsite.example. Go there now?"
    Public Const gstrNewVerTitle As String = "New version available"
    ''' <summary>
    ''' CheckForNewVersion appends the WebException message and logs it at Warning (2), so it
    ''' reaches the log only when gSettings.LogLevel is 2 or higher, for example Warning, Info or
    ''' Debug, and not at Critical (1) or None (0).
    ''' </summary>
    Public Const gstrNewVerFailed As String = "Checking for new version failed with message: "
    Public Const gstrNewVerNoneAvailable As String = "No new version of eGWOSync is available at this time!"
    Public Const gstrNewVerNoneAvailableTitle As String = "No new version available"

    'Server time check messages
    Public Const gstrTimeCheck As String = "Checking the server time..."
    ''' <summary>
    ''' Prefix followed by a number of minutes; gstrTimeServer and gstrTimeLocal are prefixes for
    ''' the two GMT times that were compared.
    ''' </summary>
    Public Const gstrTimeOutOfSync As String = "The local and server time is out of sync by minutes: "
    Public Const gstrTimeServer As String = "Time on remote server was (GMT): "
    Public Const gstrTimeLocal As String = "Time on local machine was (GMT): "

    'Sync status Global Messages
    Public Const gstrBaseDelDeadItem As String = "Deleting above item from Sync database"
    Public Const gstrBaseItemNotFound As String = "The base item was not found! Item not updated!"

    Public Const gstrBaseGetFromeGW As String = "Getting items ID's, and dates from eGroupware, this could be a while"
    Public Const gstrBaseGetFromOutlook As String = "Getting EntryID's from Outlook"

    Public Const gstrBaseDelDeadItemID As String = "Removeing dead item from Sync database with ID: "
    Public Const gstrBaseSaveCollection As String = "Saving new Sync database now... "
    ''' <summary>
    ''' Like gstrItemFromeGWHasID0, this describes an item with ID 0 being skipped, not the whole
    ''' sync stopping.
    ''' </summary>
    Public Const gstrBaseErrorIDIs0 As String = "Loaded item from sync database has ID 0, that should not happen. Item is ignored!"

    'Delete item issues
    Public Const gstrDelItemOutlook As String = "Deleting item from Outlook with EntryID: "
    Public Const gstrDelItemeGW As String = "Deleting item from eGroupware with ID: "

    'Add item issues
    Public Const gstrAddItemToeGW As String = "Adding item to eGroupware with ID: "
    Public Const gstrAddItemToOutlook As String = "Adding item to Outlook with ID: "

    'Updated issues
    Public Const gstrCheckForUpdates As String = "Checking for current items updates now..."
    Public Const gstrUpdateeGW As String = "Updating eGroupware item, with ID: "
    Public Const gstrUpdateOutlook As String = "Updating Outlook item, with ID: "
    Public Const gstrNoUpdate As String = "No update necessary for item with ID: "
    ''' <summary>
    ''' Text for the conflict where both sides changed since the last sync; gstrUpdateNone is the
    ''' text for when the user then chooses neither side.
    ''' </summary>
    Public Const gstrUpdateBoth As String = "Both items has been updated since last sync, user has to decide what to do. ID: "

    Public Const gstrCheckNewItemeGW As String = "Checking for new eGroupware items"
    Public Const gstrCheckNewItemOutlook As String = "Cheking for new Outlook items"


    'Errors/warnings/notices/decisions
    Public Const gstrDeleteError As String = "Item was not deleted, did you cancel it?"
    Public Const gstrUpdateNone As String = "User as decided not to update anything, leaving eGroupware and Outlook out of sync!"
    ''' <summary>
    ''' Points the user to the Debug log level, 4 in LogLevel, which is the only setting at which
    ''' AddToLog writes Debug entries; the three lines after it are prefixes that name where the
    ''' error came from.
    ''' </summary>
    Public Const gstrCriticalErr As String = "A Critical error has happend, sync aborted! Turn up log level to debug for more information."
    Public Const gstrCriticalErrFromeGW As String = "Error returned from eGWOSync engine. Code/Message: "
    Public Const gstrCriticalErrFromOutlook As String = "Error returned from Outlook engine. Code/Message: "
    Public Const gstrCriticalErrDebug As String = "Error happend: "

    Public Const gstrGettingPreviousSyncItems As String = "Getting previous sync items from database"
    Public Const gstrAddedSyncedItem As String = "Added previous synced item with ID: "
    Public Const gstrItemFromeGWHasID0 As String = "ID returned from eGroupware as 0. That should not happen, item is ignored!"

    Public Const gstrNoEntryID As String = "There was no ID for the just updated item.. This is _bad_ and should not happen. If it does please try and launch Outlook, if it does not help report it to support@syncsite.example"


    ''' <summary>
    ''' Counterparts of the gstrCriticalErrFrom prefixes, for warnings from the same two sources.
    ''' </summary>
    Public Const gstrWarningFromOutlook As String = "Warning returned from Outlook. Code/Message: "
    Public Const gstrWarningFromeGW As String = "Warning Returned from eGWOSync eGroupware engine. Code/Message: "

    Public Const gstrNothingReturned As String = "Nothing returned from eGWOSync/eGroupware communication engine, this is bad. Ignoring item!"


    'Special Calendar Sync messages
    Public Const gstrCalStartSync As String = "Starting Calendar Sync Now!"
    Public Const gstrCalNoeGWItemsFound As String = "No eGroupware items was found, wonder if it's a empty calendar?"
    Public Const gstrCalNoOutlookItemsFound As String = "No Outlook items was found, wonder if it's a empty calendar?"
    ''' <summary>
    ''' Names the three fields an Outlook calendar item must have before it is added to eGroupware:
    ''' title, start date and end date.
    ''' </summary>
    Public Const gstrCaloItemNotAdded As String = "Outlook item was not added to eGroupware, missing title, start or end date."

    'Special Contact Sync messages
    Public Const gstrContactStartSync As String = "Starting Contact Sync Now!"
    Public Const gstrContactNoeGWItemsFound As String = "No eGroupware items was found, wonder if it's a empty Contact book?"
    Public Const gstrContactNoOutlookItemsFound As String = "No Outlook items was found, wonder if it's a empty Contact book?"

    'settings Messages
    Public Const gstrSettingsDBCheckOK As String = "DB check O.K."
    ''' <summary>
    ''' Prefix followed by the number of corrupt entries that were deleted.
    ''' </summary>
    Public Const gstrSettingsDBCheckFixed As String = "Corrupt entries deleted: "
    Public Const gstrSettingsDBCheckNotFixed As String = "Corrupt entries not fixed"

    'check Data base Messages
    Public Const gstrUtilsDBCheckFix As String = "There was found dublicates/errors in your database, delete them?"
    Public Const gstrUtilsDBCheckFixTitle As String = "Errors found"

    'check Outlook Doublets
    Public Const gstrUtilsoCheckCheckingItem As String = "Checking doublets for item with ID: "
    Public Const gstrUtilsoCheckDoubletsFound As String = "Doublets found! Schedule for deletion. It had ID: "

    Public Const gstrUtilsoCheckFix As String = "There was found dublicates in your Outlook folder, delete them?"
    Public Const gstrUtilsoCheckFixTitle As String = "Doublets found"
    Public Const gstrUtilsoCheckDeleting As String = "Now deleting item with ID: "
    ''' <summary>
    ''' One start text for each Outlook folder checked (calendar, contacts, notes and to-do), with
    ''' gstrUtilsoCheckDone as the closing text.
    ''' </summary>
    Public Const gstrUtilsoCheckStartingCal As String = "Starting check of Calendar folder"
    Public Const gstrUtilsoCheckStartingCon As String = "Starting check of Contacts folder"
    Public Const gstrUtilsoCheckStartingNote As String = "Starting check of Notes folder"
    Public Const gstrUtilsoCheckStartingToDo As String = "Starting check of Todo's folder"
    Public Const gstrUtilsoCheckDone As String = "Check is finished"

End Module
