''' <summary>
''' Holds the warning texts that the converters raise through WarningErr. They cover two cases: an
''' Outlook Nth-weekday recurrence that cannot be sent to the server, and a server MonthByDay rule
''' that cannot be written to Outlook.
''' </summary>
Module basConstants
    Public Const gstrToDoCantConvertUrgent As String = "Can't convert priority 'urgent' to Outlook setting it to high"
    Public Const gstrRecurCantConvertOutlookNthMonth As String = "Can't convert 'olRecursMonthNth' to eGroupware, recurrence will not be synced for this item"
    Public Const gstrRecurCantConvertOutlookNthYear As String = "Can't convert 'olRecursYearNth' to eGroupware, recurrence will not be synced for this item"
    Public Const gstrRecurCantConverteGWMonthlyByDay As String = "Can't convert 'MonthByDay' to Outlook, recurrence will not be synced for this item"
End Module
