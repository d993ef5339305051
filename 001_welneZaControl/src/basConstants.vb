''' <summary>
''' Holds the fixed status-log and error texts that the calendar control passes to its StatusLog
''' event and its warning calls, most of them with an ID, count or function name appended.
''' </summary>
Friend Module basConstants

#Region "Localizable Statuslog strings"
	''' <summary>
	''' Texts ending in ": " get a value appended by the caller, e.g. an item ID of 42 gives
	''' "Sending item to eGroupware, ID is: 42".
	''' </summary>
	Public Const gstrSendItemToeGW As String = "Sending item to eGroupware, ID is: "
	Public Const gstrSendItemToeGWReturned As String = "Success.. Got item ID back, ID is: "
	Public Const gstrGetItemFromeGW As String = "Getting item from eGroupware with ID: "
	Public Const gstrGetItemFromeGWReturned As String = "Success.. Got item from eGroupware with ID: "
	Public Const gstrGetBasesFromeGW As String = "Getting ID, Modtimes etc. from eGroupware"
	Public Const gstrGetBasesFromeGWReturned As String = "Success.. Got ID, Modtimes etc. from eGroupware"
	Public Const gstrAssembleCollectionStart As String = "Starting to assemble eGroupware Item collection, items returned: "
	Public Const gstrAssembleCollectionEnd As String = "Assemble finished, total items assembled: "
	''' <summary>
	''' Logged when a search returns a string, or when the data to assemble is neither an array nor
	''' a struct.
	''' </summary>
	Public Const gstrNothingReturnedFromeGW As String = "Nothing seems to have been returned from eGroupware!!"
	Public Const gstrAssembleItemStart As String = "Starting to assemble eGroupware item now."
	Public Const gstrAssembleItemEnd As String = "Assemble finished, assembled item had ID: "
	Public Const gstrDeleteItemStart As String = "Starting to delete item from eGroupware, ID is: "
	''' <summary>
	''' Logged when a CancelDelete handler sets its cancel flag, so the server call is skipped.
	''' </summary>
	Public Const gstrDeleteItemCanceled As String = "User as canceled deletion of item from eGroupware with ID: "
	Public Const gstrDeleteItemEnd As String = "Success.. Item has been deleted from eGroupware, ID was: "
	Public Const gstrDeleteItemFailed As String = "Deletion failed... Sorry..."
	Public Const gstrDeleteItemNoStatus As String = "No status has been returned from server, I guess that the item was deleted."
	Public Const gstrTimeDiffDates As String = "Localtime and servertime is in two different dates. Please check your clock!"
	Public Const gstrErrNoRouteToHost As String = "(Host could not be reached! Is it online??)"
	''' <summary>
	''' SubmitItem logs this and returns the item with ID -1 without calling the server.
	''' </summary>
	Public Const gstrCalNoStartEndTimeOrTitle As String = "There was not supplied Start, Endtime or Title for the calendar appointment!"
	''' <summary>
	''' The calendar control appends "class/function" to this for the warning it raises before the
	''' critical error.
	''' </summary>
	Public Const gstrErrFunction As String = "Error in Source/function: "
#End Region

End Module
