Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Provides Outlook task creation, retrival and deletion support
''' </summary>
''' <remarks>Inherits the oSharedCtl</remarks>
Public Class oToDoCtl
    Inherits oSharedCtl

    Public Sub New(ByVal Application As Outlook.Application)
        MyBase.New(Application)
    End Sub

    ''' <summary>
    ''' Returns a task item based on the passed entry id
    ''' </summary>
    Public Function GetItem(ByVal pstrEntryID As String, Optional ByVal pbolFromCache As Boolean = False) As Outlook.TaskItem
        If pbolFromCache Then
            ' CType on Nothing yields Nothing. An item of another type in the folder throws
            ' InvalidCastException here, outside the base class handlers.
            Return CType(GetUnknownFromCache(pstrEntryID, Outlook.OlDefaultFolders.olFolderTasks), Outlook.TaskItem)
        Else
            Return CType(GetUnknownItem(pstrEntryID, Outlook.OlDefaultFolders.olFolderTasks), Outlook.TaskItem)
        End If
    End Function

    ''' <summary>
    ''' Submittes a infolog item to Outlook, returns the Outlook task item
    ''' </summary>
    Public Function SubmitItem(ByVal peGWItem As welneZa.Items.welneZaInfoLog, Optional ByVal poEntryID As String = "") As Outlook.TaskItem
        Dim bolRetry As Boolean
        Dim oItem As Outlook.TaskItem = Nothing

        ' At most two passes. If the first Save leaves no EntryID, a second pass runs. With an
        ' empty poEntryID that pass saves the item made in the first pass again.
        Do
            'New item or an existing one?
            If poEntryID = "" Then
                If oItem Is Nothing Then oItem = CType(moApp.CreateItem(Outlook.OlItemType.olTaskItem), Outlook.TaskItem)
            Else
                ' poEntryID must name an existing task. If it is not found, GetItem returns
                ' Nothing, and the assignments below throw because this method has no handler of
                ' its own.
                oItem = GetItem(poEntryID, False)
            End If

            With oItem
                .ContactNames = peGWItem.Contact
                .Companies = peGWItem.InfoAdr
                .Body = peGWItem.Note
                .Subject = peGWItem.Subject
                .TotalWork = peGWItem.PlannedWork
                .ActualWork = peGWItem.ActualWork
                ' Runs on updates as well, so any reminder already set on an existing task is
                ' switched off.
                .ReminderSet = False
                If peGWItem.IsPrivate Then
                    .Sensitivity = Outlook.OlSensitivity.olPrivate
                Else
                    .Sensitivity = Outlook.OlSensitivity.olNormal
                End If

                'Priority
                Select Case peGWItem.Priority
                    ' Outlook importance has only three levels, so Urgent and High both map to
                    ' olImportanceHigh. A priority not listed here leaves Importance unchanged.
                    Case welneZa.Items.welneZaInfoLog.InfoLogPriority.Urgent
                        RaiseWarning(0, gstrToDoCantConvertUrgent)
                        oItem.Importance = Outlook.OlImportance.olImportanceHigh
                    Case welneZa.Items.welneZaInfoLog.InfoLogPriority.High
                        oItem.Importance = Outlook.OlImportance.olImportanceHigh
                    Case welneZa.Items.welneZaInfoLog.InfoLogPriority.Normal
                        oItem.Importance = Outlook.OlImportance.olImportanceNormal
                    Case welneZa.Items.welneZaInfoLog.InfoLogPriority.Low
                        oItem.Importance = Outlook.OlImportance.olImportanceLow
                End Select

                'Status
                Select Case peGWItem.Status
                    ' "ongoing" and "done" change only Status and keep the current
                    ' PercentComplete. A status string not listed leaves both unchanged.
                    Case "ongoing"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                    Case "done"
                        .Status = Outlook.OlTaskStatus.olTaskComplete
                    Case "0%"
                        .Status = Outlook.OlTaskStatus.olTaskNotStarted
                        oItem.PercentComplete = 0
                    Case "10%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 10
                    Case "20%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 20
                    Case "30%"
                        oItem.PercentComplete = 30
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                    Case "40%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 40
                    Case "50%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 50
                    Case "60%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 60
                    Case "70%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 70
                    Case "80%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 80
                    Case "90%"
                        .Status = Outlook.OlTaskStatus.olTaskInProgress
                        oItem.PercentComplete = 90
                    Case "100%"
                        .Status = Outlook.OlTaskStatus.olTaskComplete
                        .PercentComplete = 100
                End Select

                'Dates
                If Not (peGWItem.EndDate = Date.MinValue And peGWItem.StartDate = Date.MinValue) Then
                    ' Only a date that is set is written, so a task with one date gets that one.
                    If Not peGWItem.EndDate = Date.MinValue Then .DueDate = peGWItem.EndDate
                    If Not peGWItem.StartDate = Date.MinValue Then .StartDate = peGWItem.StartDate
                Else
                    .NoAging = True
                End If

                ' Outlook assigns the EntryID only on Save, so the check below must come after it.
                .Save()
            End With

            'No EntryID means saving failed, try once more
            If oItem.EntryID = "" And Not bolRetry Then
                bolRetry = True
            Else
                Exit Do
            End If
        Loop

        If bolRetry Then
            ' Both passes failed. The caller gets Nothing after CriticalErr has been raised.
            If oItem.EntryID = "" Then
                RaiseCriticalErr(0, gstrErrCreatingNewItemCritical)
                Exit Function
            End If
            RaiseWarning(0, "There was a error creating a new Outlook item, but we handled it and we should be okay now!")
        End If

        Return oItem
    End Function

    ''' <summary>
    ''' Deletes a task item from outlook (BE CAREFULL: NO TRASH!)
    ''' </summary>
    ''' <returns>True or False</returns>
    ''' <remarks>Passed parameter is a EntryID (string)</remarks>
    Public Function DelItem(ByVal pstrEntryId As String) As Boolean
        Return DelUnknownItem(pstrEntryId, Outlook.OlDefaultFolders.olFolderTasks)
    End Function

    ''' <summary>
    ''' Gets all the task base records from Outlook
    ''' </summary>
    Public Function GetoBases() As Collection
        Return GetUnknownoBases(Outlook.OlDefaultFolders.olFolderTasks)
    End Function

    ''' <summary>
    ''' Returns the store id of outlook (MAPI SPECIFIC)
    ''' </summary>
    Public Function GetStoreID() As String
        Return GetUnknownStoreID(Outlook.OlDefaultFolders.olFolderTasks)
    End Function

    ''' <summary>
    ''' Clears the cache if needed... handy in error situations or during development
    ''' </summary>
    Public Sub ClearCache()
        ClearUnknownCache(Outlook.OlDefaultFolders.olFolderTasks)
    End Sub
End Class
