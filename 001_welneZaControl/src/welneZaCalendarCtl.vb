Imports CookComputing.XmlRpc
Imports welneZa.Items

''' <summary>
''' Calendar operations built on the XML-RPC calls inherited from welneZaSystemCtl. Each public method
''' catches its own exceptions, raises a warning and a critical error, and then returns Nothing
''' (False for DelItem).
''' </summary>
Public Class welneZaCalendarCtl : Inherits welneZaSystemCtl

	' An event for cancel deletion of item
	Public Event CancelDelete(ByRef pintID As Integer, ByRef bolCancel As Boolean)
	' An event for vizsalisation of what are happening
	Public Event StatusLog(ByRef strLog As String)

	''' <summary>
	''' Sends a new or changed appointment and writes the server's ID back into the passed item,
	''' which is also returned. An item without start, end or title is not sent and comes back with
	''' eGWID -1.
	''' </summary>
	Public Function SubmitItem(ByRef peGWItem As welneZaCalendar) As welneZaCalendar
		Dim xmlData As XmlRpcStruct = New XmlRpcStruct
		Dim intRet As Integer
		Dim objRet As Object
		Dim tmpErr As Exception

		Try
			'Firstly check if everything that is needed have been set into the calendar item
			With peGWItem
				' The midnight time converts to the default Date value, so an unset start or end
				' fails this check.
				If (.StartTime = CType("00:00:00", Date) Or .EndTime = CType("00:00:00", Date) Or .Title = "") Then
					RaiseEvent StatusLog(gstrCalNoStartEndTimeOrTitle)
					peGWItem.eGWID = -1	'Just to make no errors in site
					Return peGWItem
				End If

				' Fill up the XMLStruct that should be sendt to eGroupware
				xmlData.Add("id", .eGWID)
				' Event title
				If .Title <> "" Then xmlData.Add("title", .Title)
				' description
				If .Description <> "" Then xmlData.Add("description", .Description)
				'Location
				If .Location <> "" Then xmlData.Add("location", .Location)
				'Start date
				xmlData.Add("start", .StartTime)
				'End Date
				xmlData.Add("end", .EndTime)
				'priority only integral values
				xmlData.Add("priority", CType(.welneZaPriority, String))

				'Check if event is recurring
				If .Recurrence.IsRecurring Then
					'Yes it is.. fill up things about it
					'What type of recurring
					xmlData.Add("recur_type", CType(.Recurrence.DateType, String))
					' End date
					'Only append end time if it is not without end date!
					If Not .Recurrence.NoEndDate Then
						xmlData.Add("recur_enddate", .Recurrence.PatEndDate)
					End If
					' Intervalnuber
					xmlData.Add("recur_interval", CType(.Recurrence.Interval, String))
					' byday pattern
					xmlData.Add("recur_data", CType(.Recurrence.DayPattern, String))
				End If

			End With

			RaiseEvent StatusLog(gstrSendItemToeGW & CType(peGWItem.eGWID, String))

			' Now submit the event to eGroupware !
			objRet = CalendarWrite(xmlData)

			' Check that the return value only is an integal.
			' Some times it happends that it is not and it lookes like this:
			' conection.cpp:1713 ~database_postgres: disconnecting from database !!!

			If TypeOf (objRet) Is Integer Then
				' Is integer.. So everything should be ok !
				intRet = objRet
			ElseIf TypeOf (objRet) Is String And IsNumeric(objRet) Then
				'It is an string, but contained only number
				intRet = objRet
			Else
				'Wrong... What has happned ????
				Throw New Exception("eGroupware returned string, and could not be converted to integer!")
			End If

			' Reached only with an integer or numeric-string reply; anything else, such as a
			' server log line, throws above.
			peGWItem.eGWID = intRet	'Put ID of new event back into item event.
			' This is the local clock moved 50 ms back, not a server value; unlike AssembleItem,
			' no ServerTimeOffset is applied here.
			peGWItem.LastModeGW = Now.AddMilliseconds(-50)
			RaiseEvent StatusLog(gstrSendItemToeGWReturned & CType(intRet, String))

			Return peGWItem	'Return passed item with possible new ID back

		Catch tmpErr
			RaiseWarning(0, gstrErrFunction & "welneZaCalendarCtl/SubmitItem")
			RaiseCriticalErr(0, tmpErr.Message)
		End Try

	End Function


	Public Function GetItem(ByVal pintID As Integer) As welneZaCalendar
		Dim xmlData As XmlRpcStruct	' Use the new specific type contrary to the reply from welneZa
		Dim tmpErr As Exception

		Try

			RaiseEvent StatusLog(gstrGetItemFromeGW & CType(pintID, String))
			xmlData = CalendarRead(pintID)
			RaiseEvent StatusLog(gstrGetItemFromeGWReturned & CType(pintID, String))

			Return AssembleItem(xmlData)

		Catch tmpErr
			RaiseWarning(0, gstrErrFunction & "welneZaCalendarCtl/GetItem")
			RaiseCriticalErr(0, tmpErr.Message)
		End Try
	End Function


	' Get only bases (ID and Last change date) of all items
	Public Function GetAllBase(Optional ByVal parrFields As String() = Nothing) As Collection
		Dim xmlStruct As XmlRpcStruct = New XmlRpcStruct
		Dim ColAllBases As Collection = New Collection
		Dim tmpErr As Exception

		Try
			RaiseEvent StatusLog(gstrGetBasesFromeGW)

			'Define the dates used in search
			xmlStruct.Add("start", Now.AddYears(-10))
			' Together with start, this limits the search to ten years on either side of the local
			' clock, so appointments outside that window are not listed.
			xmlStruct.Add("end", Now.AddYears(10))
			If Not parrFields Is Nothing Then xmlStruct.Add("fields", parrFields)
			Dim varRetObj As Object = CalendarSearch(xmlStruct)

			' Check what the returning object is .. If it is a string, it should not (hopefully) be considered as an error,
			' but just as return of nothing!
			If TypeOf (varRetObj) Is String Then
				RaiseEvent StatusLog(gstrNothingReturnedFromeGW)
				Return ColAllBases
			End If

			RaiseEvent StatusLog(gstrGetBasesFromeGWReturned)
			' Each entry is reduced to an welneZaBase holding only ID and modification time, keyed by
			' the ID as a string.
			ColAllBases = AssembleCollection(varRetObj, True)
			Return ColAllBases		' All done !

		Catch tmpErr
			RaiseWarning(0, gstrErrFunction & "welneZaCalendarCtl/GetAllBase")
			RaiseCriticalErr(0, tmpErr.Message)
		End Try

	End Function


	''' <summary>
	''' Accepts either an array of structs or a struct whose values are structs; anything else gives
	''' an empty collection. A duplicate ID makes Collection.Add throw, which ends in the error path
	''' and returns Nothing.
	''' </summary>
	Private Function AssembleCollection(ByVal pxmlData As Object, Optional ByVal pAsBaseItem As Boolean = False) As Collection
		Dim ColRet As Collection = New Collection
		Dim EventBase As welneZaBase			' Tempory objects
		Dim [Event] As welneZaCalendar
		Dim i As Integer
		Dim xmlStruct As XmlRpcStruct
		Dim ua As DictionaryEntry
		Dim tmpErr As Exception

		Try
			' Assemble the collection by cycling thru all objects in returned struct array
			If (Not IsNothing(pxmlData)) And TypeOf (pxmlData) Is Array Then
				' Return data is array
				RaiseEvent StatusLog(gstrAssembleCollectionStart & pxmlData.Length)
				For i = 0 To pxmlData.Length - 1
					' Go item by item and assemble and add it to collection
					xmlStruct = pxmlData(i)
					[Event] = AssembleItem(xmlStruct)
					pxmlData(i) = xmlStruct
					If pAsBaseItem Then
						EventBase = New welneZaBase
						With EventBase
							.eGWID = [Event].eGWID
							.LastModeGW = [Event].LastModeGW
						End With
						ColRet.Add(EventBase, CType(EventBase.eGWID, String))
					Else
						ColRet.Add([Event], CType([Event].eGWID, String))
					End If
				Next
			ElseIf (Not IsNothing(pxmlData)) And TypeOf (pxmlData) Is XmlRpcStruct Then
				' Return data is XmlRpcstruct
				RaiseEvent StatusLog(gstrAssembleCollectionStart & pxmlData.Count)
				' Keys of the outer struct are ignored; only each value is assembled, and it must
				' be an XmlRpcStruct.
				For Each ua In pxmlData
					' Go item by item and assemble and add it to collection
					[Event] = AssembleItem(ua.Value)
					If pAsBaseItem Then
						EventBase = New welneZaBase
						With EventBase
							.eGWID = [Event].eGWID
							.LastModeGW = [Event].LastModeGW
						End With
						ColRet.Add(EventBase, CType(EventBase.eGWID, String))
					Else
						ColRet.Add([Event], CType([Event].eGWID, String))
					End If
				Next
			Else
				RaiseEvent StatusLog(gstrNothingReturnedFromeGW)
			End If

			RaiseEvent StatusLog(gstrAssembleCollectionEnd & ColRet.Count)
			Return ColRet

		Catch tmpErr
			RaiseWarning(0, gstrErrFunction & "welneZaCalendarCtl/AssembleCollection")
			RaiseCriticalErr(0, tmpErr.Message)
		End Try
	End Function


	''' <summary>
	''' Maps server fields onto a new welneZaCalendar; keys without a handler are skipped. A Nothing
	''' struct yields an item with default values only.
	''' </summary>
	Private Function AssembleItem(ByRef pxmlStruct As XmlRpcStruct) As welneZaCalendar
		Dim CalendaEvent As New welneZaCalendar
		Dim xmlEntry As DictionaryEntry
		Dim tmpErr As Exception

		Try
			RaiseEvent StatusLog(gstrAssembleItemStart)

			' Extract the data and put it into the object
			If Not IsNothing(pxmlStruct) Then
				For Each xmlEntry In pxmlStruct
					With CalendaEvent
						Select Case xmlEntry.Key
							Case "owner"
							'A bug (I think ?)
							Case "id"
								.eGWID = xmlEntry.Value
							Case "category"
								' We should do somehting, but not yet
							Case "title"
								.Title = xmlEntry.Value
							Case "description"
								.Description = xmlEntry.Value
							Case "uid"
								.eGWUID = xmlEntry.Value
							Case "location"
								.Location = xmlEntry.Value
							Case "reference"
								' Nothing to do @ the moment
							Case "start"
								.StartTime = xmlEntry.Value
							' If both modtime and modified are present, whichever comes later in
							' the struct wins.
							Case "modtime"		'modtime and modified give the same date anyway
								.LastModeGW = xmlEntry.Value
								' Server modification times are shifted by ServerTimeOffset
								' minutes.
								.LastModeGW = .LastModeGW.AddMinutes(ServerTimeOffset)
							Case "modified"
								.LastModeGW = xmlEntry.Value
								.LastModeGW = .LastModeGW.AddMinutes(ServerTimeOffset)
							Case "end"
								.EndTime = xmlEntry.Value
							Case "priority"
								.welneZaPriority = xmlEntry.Value
							Case "users_status"
								' Currently we do not handle this, so do nothing
							Case "participants"
								' Have to be made, but not implemented in eGroupware
							Case "status"
								' So far we don't use
							Case "alarm"
								' Do somehing yet !
							Case "rights"
								' To be implemented, but currently not in eGroupware
							Case "access"
								'Don't need it, but use welneZa.ACL to handle rights
							Case "recur_type"
								' Process recurring pattern later, now only set to recurring on if there is some
								If TypeOf xmlEntry.Value Is Integer Then
									' Integer values are taken as they are; a non-empty string is
									' converted on assignment, and an empty string leaves DateType
									' unchanged.
									.Recurrence.DateType = xmlEntry.Value
								ElseIf CType(xmlEntry.Value = "", Boolean) = False Then
									.Recurrence.DateType = xmlEntry.Value
								End If
							Case "recur_enddate"
								' A recur_enddate of any other type, such as an empty string, is
								' ignored.
								If TypeOf xmlEntry.Value Is Date Then
									.Recurrence.PatEndDate = xmlEntry.Value
								End If
							Case "recur_interval"
								' Empty values are skipped, so the item keeps its default
								' interval; an integer is taken as it is.
								If CStr(xmlEntry.Value) <> "" Then
									.Recurrence.Interval = xmlEntry.Value
								End If
							Case "recur_data"
								' Hmm PHP sends somethings with this, but the info is not used in eGroupware
								If CStr(xmlEntry.Value) <> "" Then
									.Recurrence.DayPattern = xmlEntry.Value
								End If
							Case "recur_exception"
								' Don't use by moment to process now

						End Select
					End With
				Next
			End If

			' Process recurring events now, if the event is not recurring, then the following lines will do nothing
			If CalendaEvent.Recurrence.IsRecurring Then
				' This is copied after the loop because start and end may come after the recur_
				' keys in the struct.
				With CalendaEvent.Recurrence
					' Populate the start a pattern and ended with time to the data in the event itself.
					.PatStartDate = CalendaEvent.StartTime
					.StartTime = CalendaEvent.StartTime
					.EndTime = CalendaEvent.EndTime
				End With
			End If

			RaiseEvent StatusLog(gstrAssembleItemEnd & CalendaEvent.eGWID)
			Return CalendaEvent

		Catch tmpErr
			RaiseWarning(0, gstrErrFunction & "welneZaCalendarCtl/AssembleItem")
			RaiseCriticalErr(0, tmpErr.Message)
		End Try
	End Function


	''' <summary>
	''' CancelDelete handlers are asked first; any handler that sets bolCancel to True stops the
	''' deletion, which then returns False. The ID is passed by reference, so a handler can change
	''' which ID gets deleted.
	''' </summary>
	Public Function DelItem(ByVal pinteGWID As Integer) As Boolean
		Dim bolCancel As Boolean
		Dim tmpErr As Exception

		Try
			RaiseEvent StatusLog(gstrDeleteItemStart & CType(pinteGWID, String))

			' Check via events that it is ok to delete target
			RaiseEvent CancelDelete(pinteGWID, bolCancel)
			If bolCancel Then
				'Cancel deletion
				RaiseEvent StatusLog(gstrDeleteItemCanceled & CType(pinteGWID, String))
				Return False
			End If

			' A False reply is reported as a failure; an exception goes to the error path and also
			' returns False.
			If CalendarDelete(pinteGWID) Then
				RaiseEvent StatusLog(gstrDeleteItemEnd & CType(pinteGWID, String))
				Return True
			Else
				RaiseEvent StatusLog(gstrDeleteItemFailed)
				Return False
			End If

		Catch tmpErr
			RaiseWarning(0, gstrErrFunction & "welneZaCalendarCtl/DelItem")
			RaiseCriticalErr(0, tmpErr.Message)
		End Try
	End Function
End Class
