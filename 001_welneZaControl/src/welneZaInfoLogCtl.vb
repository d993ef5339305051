Imports welneZa.Items
''' <summary>
''' Control class for eGroupWare infolog
''' </summary>
''' <remarks>
''' Class to handle eGroupWare infolog entries.
''' </remarks>
Public Class welneZaInfoLogCtl
    Inherits welneZaSystemCtl


    Public Event StatusLog(ByRef strLog As String)
    ''' <summary>
    ''' Event raised before an entry is marked for deletion on the welneZa server
    ''' </summary>
    ''' <param name="pinteGWID">ID of the entry to delete</param>
    ''' <param name="pbolCancel">Set to true if you want to cancel the operation</param>
    Public Event CancelDelete(ByRef pinteGWID As Integer, ByRef pbolCancel As Boolean)
    ''' <summary>
    ''' Retrieves all infolog entries of the given type of the currently logged in user
    ''' </summary>
    ''' <returns>Collection of welneZa.Items.welneZaBase items</returns>
    Public Function GetAllBase(ByVal peGWType As welneZa.Items.welneZaBase.welneZaItemType, Optional ByVal pstrFields() As String = Nothing) As Collection
        Dim xmlPara As New CookComputing.XmlRpc.XmlRpcStruct
        Dim colReturn As New Collection
        Try
            ' Fields are only sent when given; otherwise the search parameter struct stays empty.
            If Not IsNothing(pstrFields) Then
                xmlPara.Add("fields", pstrFields)
            End If
            ' Both types run the same search; the type filter is applied in AssembleCollection.
            ' Any other type returns an empty collection.
            Select Case peGWType
                Case welneZaBase.welneZaItemType.welneZaNote
                    colReturn = AssembleCollection(InfoLogSearch(xmlPara), welneZaBase.welneZaItemType.welneZaNote, True)

                Case welneZaBase.welneZaItemType.welneZaToDo
                    colReturn = AssembleCollection(InfoLogSearch(xmlPara), welneZaBase.welneZaItemType.welneZaToDo, True)

            End Select
            Return colReturn
        Catch ex As Exception
            ' If the error handlers return, the function ends without a Return and the caller gets
            ' Nothing.
            RaiseWarning(0, "Error in Source/function: welneZaInfoLogCtl/GetAllBase")
            RaiseCriticalErr(0, ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Puts the entries of a xmlrpc response into a collection of welneZa.Items.welneZaInfoLog items
    ''' </summary>
    ''' <param name="pxmlResponse">The xmlResponse Array issued by the welneZa Webserver</param>
    ''' <returns>Collection of the welneZa.Items.welneZaInfoLog items or nothing</returns>
    ''' <remarks>
    ''' adds only entries of the requested type to the collection
    ''' ID: info_id
    ''' Role: info_type
    ''' LastModified: info_datemodified (reformat) + servertimeoffset!
    ''' Desc: info_des
    ''' </remarks>
    Private Function AssembleCollection(ByVal pxmlResponse As Array, ByVal peGWItemType As welneZa.Items.welneZaBase.welneZaItemType, Optional ByVal pbolReturnAsBase As Boolean = False) As Collection
        Dim colReturn As New Collection
        Try
            Dim welneZaInfoLog As welneZaInfoLog
            Dim intIndex As Integer
            Dim egwbTemp As welneZaBase
            For intIndex = 0 To pxmlResponse.Length - 1
                welneZaInfoLog = Nothing
                ' AssembleItem returns Nothing for phone entries and for entries it failed to
                ' read; those are skipped here.
                welneZaInfoLog = AssembleItem(pxmlResponse(intIndex))
                If Not IsNothing(welneZaInfoLog) Then
                    ' The search returns entries of every type, so entries of other types are
                    ' dropped here.
                    If welneZaInfoLog.ItemType = peGWItemType Then
                        If pbolReturnAsBase Then
                            ' The base copy carries only the ID and the modification time.
                            egwbTemp = New welneZaBase
                            With egwbTemp
                                .eGWID = welneZaInfoLog.eGWID
                                .LastModeGW = welneZaInfoLog.LastModeGW
                            End With
                            ' The collection is keyed by eGWID. A duplicate ID throws, and the
                            ' catch below then discards the whole result.
                            colReturn.Add(egwbTemp, welneZaInfoLog.eGWID)
                        Else
                            colReturn.Add(welneZaInfoLog, welneZaInfoLog.eGWID)
                        End If
                    End If

                End If

            Next
            Return colReturn
        Catch ex As Exception
            RaiseWarning(0, "Error in Source/function: welneZaInfoLogCtl/AssembleCollection")
            RaiseCriticalErr(0, ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Puts one entry of a xmlrpcSearch response into an welneZa.Items.welneZaInfoLog object
    ''' </summary>
    ''' <param name="pxmlStruct">The xmlrpc Struct returned by the xmlrpc webserver of eGroupware</param>
    ''' <returns>A welneZa.Items.welneZaInfoLog object or nothing if it failed</returns>
    ''' <remarks>
    ''' phone entries are skipped and return nothing
    ''' </remarks>
    Private Function AssembleItem(ByVal pxmlStruct As CookComputing.XmlRpc.XmlRpcStruct) As welneZaInfoLog
        Dim welneZaInfoLog As New welneZaInfoLog

        Try
            Dim de As DictionaryEntry
            ' Keys with empty cases and keys not listed are read but not stored on the item.
            For Each de In pxmlStruct
                With welneZaInfoLog
                    Select Case de.Key

                        Case "id"
                            .eGWID = de.Value
                        Case "rights"
                        Case "from"
                            .Contact = de.Value
                        Case "addr"
                            .InfoAdr = de.Value
                        Case "subject"
                            .Subject = de.Value
                        Case "des"
                            .Note = de.Value
                        Case "owner"
                        Case "responsible"
                        Case "access"
                            ' Any value other than "private", including a missing one, leaves the
                            ' entry public.
                            If de.Value = "private" Then
                                .IsPrivate = True
                            Else
                                .IsPrivate = False
                            End If
                        Case "cat"
                        Case "datemodified"
                            .LastModeGW = de.Value
                            ' Converts the server time by ServerTimeOffset minutes; an offset of
                            ' 60 turns 10:00 into 11:00. It must follow the assignment above.
                            .LastModeGW = .LastModeGW.AddMinutes(Me.ServerTimeOffset)
                        Case "startdate"
                            .StartDate = de.Value
                        Case "enddate"
                            .EndDate = de.Value
                        Case "id_parent"
                        Case "planned_time"
                            .PlannedWork = de.Value
                        Case "used_time"
                            .ActualWork = de.Value
                        Case "status"
                            .Status = de.Value

                        Case "confirm"
                        Case "modifier"
                        Case "lnik_id"

                        Case "priority"
                            ' The value is cast straight to the enum, so a number with no named
                            ' member is still stored.
                            .Priority = CType(de.Value, welneZa.Items.welneZaInfoLog.InfoLogPriority)
                        Case "type"
                            ' A type other than note, task or phone leaves the item type
                            ' unchanged. A phone entry discards every field already read.
                            Select Case de.Value
                                Case "note"
                                    .SetAsNote()
                                Case "task"
                                    .SetAsToDo()
                                Case "phone"
                                    Return Nothing
                            End Select


                    End Select
                End With
            Next

            Return welneZaInfoLog
        Catch ex As Exception
            RaiseWarning(0, "Error in Source/function: welneZaInfoLogCtl/AssembleItem")
            RaiseCriticalErr(0, ex.Message)
        End Try

    End Function

    Public Function SubmitItem(ByVal peGWItem As welneZaInfoLog) As welneZaInfoLog
        Dim xmlResponse As Object
        Dim xmlPara As New CookComputing.XmlRpc.XmlRpcStruct


        Try
            Select Case peGWItem.ItemType
                Case welneZa.Items.welneZaBase.welneZaItemType.welneZaNote
                    With peGWItem
                        xmlPara.Add("info_id", .eGWID)
                        xmlPara.Add("type", "note")

                        ' Memo fields are sent even when empty, unlike the task fields below.
                        xmlPara.Add("subject", .Subject)
                        xmlPara.Add("des", .Note)
                    End With


                Case welneZa.Items.welneZaBase.welneZaItemType.welneZaToDo
                    With peGWItem
                        xmlPara.Add("info_id", .eGWID)
                        xmlPara.Add("type", "task")

                        ' Empty task fields are left out of the request rather than sent as empty
                        ' strings.
                        If .Contact <> "" Then xmlPara.Add("from", .Contact)
                        If .InfoAdr <> "" Then xmlPara.Add("addr", .InfoAdr)
                        If .Subject <> "" Then xmlPara.Add("subject", .Subject)
                        If .Note <> "" Then xmlPara.Add("des", .Note)
                        ' Access is always sent, as either private or public.
                        If .IsPrivate Then
                            xmlPara.Add("access", "private")
                        Else
                            xmlPara.Add("access", "public")
                        End If

                        xmlPara.Add("startdate", .StartDate)
                        xmlPara.Add("enddate", .EndDate)

                        xmlPara.Add("planned_time", .PlannedWork.ToString)
                        xmlPara.Add("used_time", .ActualWork.ToString)
                        If .Status <> "" Then xmlPara.Add("status", .Status)

                        ' The priority goes out as the enum's number in text form, for example
                        ' "2".
                        xmlPara.Add("priority", CInt(.Priority).ToString)
                    End With
            End Select




            ' True means success with no ID returned, so the existing eGWID is kept. An Integer or
            ' numeric string is a new ID. False or any other response returns Nothing.
            xmlResponse = Me.InfoLogWrite(xmlPara)
            If TypeOf (xmlResponse) Is Boolean Then
                If CType(xmlResponse, Boolean) Then
                    'there is no id number for a succesful update returned...
                Else
                    Return Nothing
                End If
            ElseIf TypeOf (xmlResponse) Is Integer Then
                peGWItem.eGWID = CType(xmlResponse, Integer)
            ElseIf (TypeOf (xmlResponse) Is String) And IsNumeric(xmlResponse) Then
                peGWItem.eGWID = CType(xmlResponse, Integer)
            Else
                Return Nothing
            End If
            'the time needs to be corrected because the time update for an itemp two hours in the past won't work on a connected server
            'when a connected server is available again.
            'unfortunately the write xmlrpc import functions does not accept a modification date
            ' Uses the local clock, not the server offset applied in AssembleItem.
            peGWItem.LastModeGW = Now.AddMilliseconds(-200)
            ' Read after the Now above, so LastSync is always at least 200 ms later than LastModeGW.
            peGWItem.LastSync = Now
            Return peGWItem

        Catch ex As Exception
            RaiseWarning(0, "Error in Source/function: welneZaInfoLogCtl/SubmitItem")
            RaiseCriticalErr(0, ex.Message)
        End Try

    End Function


    Public Function DelItem(ByVal pinteGWID As Integer) As Boolean
        Dim bolCancel As Boolean

        Try
            ' bolCancel starts False, so with no handler the deletion goes ahead. Both arguments
            ' are ByRef, so a handler that changes the ID changes which entry is deleted.
            RaiseEvent CancelDelete(pinteGWID, bolCancel)
            If bolCancel Then Return False

            Return InfoLogDelete(pinteGWID)
        Catch ex As Exception
            RaiseWarning(0, "Error in Source/function: welneZaInfoLogCtl/DelItem")
            RaiseCriticalErr(0, ex.Message)
        End Try

    End Function

    Public Function GetItem(ByVal pinteGWID As Integer, Optional ByVal pstrFields() As String = Nothing) As welneZaInfoLog
        Dim xmlResponse As Object

        Try

            xmlResponse = Me.InfoLogRead(pinteGWID)
            ' A string response is treated as an error. Any type other than string or struct
            ' returns Nothing without a warning.
            If TypeOf (xmlResponse) Is String Then
                ' Thrown into the catch below so it is reported like any other failure.
                Throw New System.Exception("returned string... BAD!")
            ElseIf TypeOf (xmlResponse) Is CookComputing.XmlRpc.XmlRpcStruct Then
                Return AssembleItem(CType(xmlResponse, CookComputing.XmlRpc.XmlRpcStruct))
            End If
        Catch ex As Exception
            RaiseWarning(0, "Error in Source/function: welneZaInfoLogCtl/GetItem")
            RaiseCriticalErr(0, ex.Message)
        End Try
    End Function

End Class
