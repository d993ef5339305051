' Maps contact records between welneZaContact objects and the XML-RPC structs exchanged through
' the inherited ContactSearch, ContactRead, ContactWrite and ContactDelete calls. Reads start from
' the server result: AssembleCollection walks the returned array, and AssembleItem copies the
' recognised struct keys onto a new welneZaContact. GetAllBase narrows each of these contacts to a
' welneZaBase that holds only the ID and the modification time. Writes go the other way: SetFields
' flattens a contact into a struct, and SubmitItem sends it and then stores the returned ID and a
' fresh timestamp on the caller's object. GetFields supplies the column list that GetItem
' requests. Progress is reported through the StatusLog event, and CancelDelete handlers can veto a
' deletion.
Imports welneZa.Items
Imports CookComputing.XmlRpc

''' <summary>
''' Contact-specific calls built on welneZaSystemCtl. No public method throws to its caller: each
''' one catches, raises a warning and a critical error, and then returns the default value of
''' its type.
''' </summary>
Public Class welneZaContactCtl
    Inherits welneZaSystemCtl


#Region "Public Enumerators"
    ''' <summary>
    ''' Each member's value is its whole-hour GMT offset plus 12, so the values run from 0 for
    ''' GMT-12 to 25 for GMT+13; the TimeZone setter converts a member back to hours.
    ''' </summary>
    Public Enum welneZaTimeZone
        GMT_Minus_1200 = 0
        GMT_Minus_1100 = 1
        GMT_Minus_1000 = 2
        GMT_Minus_0900 = 3
        GMT_Minus_0800 = 4
        GMT_Minus_0700 = 5
        GMT_Minus_0600 = 6
        GMT_Minus_0500 = 7
        GMT_Minus_0400 = 8
        GMT_Minus_0300 = 9
        GMT_Minus_0200 = 10
        GMT_Minus_0100 = 11
        GMT_Equal_0000 = 12
        GMT_Plus_0100 = 13
        GMT_Plus_0200 = 14
        GMT_Plus_0300 = 15
        GMT_Plus_0400 = 16
        GMT_Plus_0500 = 17
        GMT_Plus_0600 = 18
        GMT_Plus_0700 = 19
        GMT_Plus_0800 = 20
        GMT_Plus_0900 = 21
        GMT_Plus_1000 = 22
        GMT_Plus_1100 = 23
        GMT_Plus_1200 = 24
        GMT_Plus_1300 = 25
    End Enum
#End Region

#Region "Attribut Assignments"
    ''' <summary>
    ''' Holds a whole-hour offset from -12 to 13 and is written only by the TimeZone setter; as a
    ''' Double it stays 0 until that setter runs.
    ''' </summary>
    Private msrtTimeZone As Double
#End Region

#Region "Events"
    ''' <summary>
    ''' DelItem raises this before anything is sent. Both arguments are ByRef, so a handler can set
    ''' bolCancel to True to stop the delete, and a handler that changes plngID changes the ID that
    ''' DelItem then deletes.
    ''' </summary>
    Public Event CancelDelete(ByRef plngID As Integer, ByRef bolCancel As Boolean)
    ''' <summary>
    ''' Carries progress text built from the shared gstr message strings, often with an ID or a
    ''' count appended; handlers receive it ByRef.
    ''' </summary>
    Public Event StatusLog(ByRef strLog As String)
#End Region

#Region " Public Properties"
    ''' <summary>
    ''' Write-only: the chosen zone becomes an hour offset equal to the member value minus 12, so
    ''' GMT_Plus_0500 (17) stores 5 and GMT_Minus_0300 (9) stores -3. A value outside the enum
    ''' matches no Case and leaves the previous offset in place.
    ''' </summary>
    Public WriteOnly Property TimeZone() As welneZaTimeZone
        Set(ByVal Value As welneZaTimeZone)
            Select Case Value
                Case welneZaTimeZone.GMT_Minus_1200
                    msrtTimeZone = -12
                Case welneZaTimeZone.GMT_Minus_1100
                    msrtTimeZone = -11
                Case welneZaTimeZone.GMT_Minus_1000
                    msrtTimeZone = -10
                Case welneZaTimeZone.GMT_Minus_0900
                    msrtTimeZone = -9
                Case welneZaTimeZone.GMT_Minus_0800
                    msrtTimeZone = -8
                Case welneZaTimeZone.GMT_Minus_0700
                    msrtTimeZone = -7
                Case welneZaTimeZone.GMT_Minus_0600
                    msrtTimeZone = -6
                Case welneZaTimeZone.GMT_Minus_0500
                    msrtTimeZone = -5
                Case welneZaTimeZone.GMT_Minus_0400
                    msrtTimeZone = -4
                Case welneZaTimeZone.GMT_Minus_0300
                    msrtTimeZone = -3
                Case welneZaTimeZone.GMT_Minus_0200
                    msrtTimeZone = -2
                Case welneZaTimeZone.GMT_Minus_0100
                    msrtTimeZone = -1
                Case welneZaTimeZone.GMT_Equal_0000


                    msrtTimeZone = 0
                Case welneZaTimeZone.GMT_Plus_0100
                    msrtTimeZone = 1
                Case welneZaTimeZone.GMT_Plus_0200
                    msrtTimeZone = 2
                Case welneZaTimeZone.GMT_Plus_0300
                    msrtTimeZone = 3
                Case welneZaTimeZone.GMT_Plus_0400
                    msrtTimeZone = 4
                Case welneZaTimeZone.GMT_Plus_0500
                    msrtTimeZone = 5
                Case welneZaTimeZone.GMT_Plus_0600
                    msrtTimeZone = 6
                Case welneZaTimeZone.GMT_Plus_0700
                    msrtTimeZone = 7
                Case welneZaTimeZone.GMT_Plus_0800
                    msrtTimeZone = 8
                Case welneZaTimeZone.GMT_Plus_0900
                    msrtTimeZone = 9
                Case welneZaTimeZone.GMT_Plus_1000
                    msrtTimeZone = 10
                Case welneZaTimeZone.GMT_Plus_1100
                    msrtTimeZone = 11
                Case welneZaTimeZone.GMT_Plus_1200
                    msrtTimeZone = 12
                Case welneZaTimeZone.GMT_Plus_1300
                    msrtTimeZone = 13
            End Select
        End Set
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns welneZaBase items keyed by the ID string. When parrFields is Nothing, no "fields"
    ''' entry is sent and the server picks the columns. On any exception the caught error is
    ''' reported and the function returns Nothing.
    ''' </summary>
    Public Function GetAllBase(Optional ByVal parrFields() As String = Nothing) As Collection
        Dim welneZaStruct As New XmlRpcStruct

        Dim Result As Object

        Try
            If parrFields Is Nothing = False Then
                welneZaStruct.Add("fields", parrFields)
            End If

            RaiseEvent StatusLog(gstrGetBasesFromeGW)


            Result = ContactSearch(welneZaStruct)

            ' A String result is taken to mean the search found nothing, so the caller gets an
            ' empty Collection; Nothing is returned only on the error path.
            If TypeOf Result Is String Then
                RaiseEvent StatusLog(gstrNothingReturnedFromeGW)

                GetAllBase = New Collection
                Exit Function
            End If

            RaiseEvent StatusLog(gstrGetBasesFromeGWReturned)


            'The call returns a hashtable, only the hashtable values can be read in a FOR NEXT loop. As the key value has to be accessed for the ID fields it is easier to change the results into an array.
            'This can only work provided the FULL TYPE NAME!! is passed. If only System.Array is passed then no values can be returned!!''
            GetAllBase = AssembleCollection(CType(Result, System.Array), True)

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/GetAllBases")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds one contact by walking the struct entries and matching each key. Keys with an empty
    ''' Case, such as owner, cat_id, rights or tz, and keys with no Case at all, such as uid, are
    ''' passed over, so those properties keep their defaults. On an exception it reports and returns
    ''' Nothing, and callers that then read its eGWID fail inside their own Try blocks.
    ''' </summary>
    Private Function AssembleItem(ByVal pxmlStruct As XmlRpcStruct) As welneZaContact
        Dim welneZaItem As New welneZaContact
        Dim actObjectEntry As DictionaryEntry

        Try
            RaiseEvent StatusLog(gstrAssembleItemStart)

            For Each actObjectEntry In pxmlStruct
                With welneZaItem
                    Select Case actObjectEntry.Key
                        Case "id"
                            ' CInt throws on a non-numeric id, and that abandons the whole item.
                            .eGWID = CInt(actObjectEntry.Value)
                        Case "lid"
                            .LID = CStr(actObjectEntry.Value)
                        Case "tid"
                            .eGWTID = CStr(actObjectEntry.Value)
                        Case "owner"
                        Case "access"
                            ' Any access value other than private clears IsPrivate; when the key
                            ' is absent, IsPrivate keeps its default.
                            If actObjectEntry.Value = "private" Then
                                .IsPrivate = True
                            Else
                                .IsPrivate = False
                            End If
                        Case "cat_id"
                        Case "modtime"
                            ' The server time is shifted by ServerTimeOffset minutes. For
                            ' example, with an offset of 60, a modtime of 10:00 becomes 11:00
                            ' in LastModeGW.
                            .LastModeGW = CDate(actObjectEntry.Value)
                            .LastModeGW = .LastModeGW.AddMinutes(ServerTimeOffset)
                        Case "rights"
                        Case "fn"
                        Case "n_given"
                            .NameGiven = CStr(actObjectEntry.Value)
                        Case "n_family"
                            .NameFamily = CStr(actObjectEntry.Value)
                        Case "n_middle"
                            .NameMiddle = CStr(actObjectEntry.Value)
                        Case "n_prefix"
                            .NamePrefix = CStr(actObjectEntry.Value)
                        Case "n_suffix"
                            .NameSuffix = CStr(actObjectEntry.Value)
                        Case "n_sound"
                        Case "b_day"
                        Case "note"
                            ' OrgNote is what SetFields sends back as the note.
                            .Note = CStr(actObjectEntry.Value)
                            .OrgNote = .Note
                        Case "tz"
                        Case "geo"
                        Case "url"
                            .OrgURL = CStr(actObjectEntry.Value)
                        Case "pubkey"
                        Case "org_name"
                            .OrgName = CStr(actObjectEntry.Value)
                        Case "org_unit"
                            .OrgDepartment = CStr(actObjectEntry.Value)
                        Case "title"
                            .OrgTitle = CStr(actObjectEntry.Value)
                        Case "adr_one_street"
                            .OrgAdrStreet1 = CStr(actObjectEntry.Value)
                        Case "adr_one_locality"
                            .OrgAdrCity = CStr(actObjectEntry.Value)
                        Case "adr_one_region"
                            .OrgAdrState = CStr(actObjectEntry.Value)
                        Case "adr_one_postalcode"
                            .OrgAdrZip = CStr(actObjectEntry.Value)
                        Case "adr_one_type"
                            .OrgType = CStr(actObjectEntry.Value)
                        Case "adr_one_countryname"
                            .OrgAdrCountry = CStr(actObjectEntry.Value)
                        Case "label"
                        Case "adr_two_street"
                            .HomeAdrStreet = CStr(actObjectEntry.Value)
                        Case "adr_two_locality"
                            .HomeAdrCity = CStr(actObjectEntry.Value)
                        Case "adr_two_region"
                            .HomeAdrState = CStr(actObjectEntry.Value)
                        Case "adr_two_postalcode"
                            .HomeAdrZip = CStr(actObjectEntry.Value)
                        Case "adr_two_countryname"
                            .HomeAdrCountry = CStr(actObjectEntry.Value)
                        Case "adr_two_type"
                            .HomeType = CStr(actObjectEntry.Value)
                        Case "tel_work"
                            .OrgTel = CStr(actObjectEntry.Value)
                        Case "tel_home"
                            .HomeTel = CStr(actObjectEntry.Value)
                        Case "tel_voice"
                        Case "tel_fax"
                            .OrgTelFax = CStr(actObjectEntry.Value)
                        Case "tel_msg"
                            .OrgTelMsg = CStr(actObjectEntry.Value)
                        Case "tel_cell"
                            .OrgTelCell = CStr(actObjectEntry.Value)
                        Case "tel_pager"
                            .OrgTelPager = CStr(actObjectEntry.Value)
                        Case "tel_bbs"
                        Case "tel_modem"
                        Case "tel_car"
                            .OrgTelCar = CStr(actObjectEntry.Value)
                        Case "tel_isdn"
                            .OrgTelISDN = CStr(actObjectEntry.Value)
                        Case "tel_video"
                            .OrgTelVideo = CStr(actObjectEntry.Value)
                        Case "tel_prefer"
                        Case "email"
                            .OrgEmail = CStr(actObjectEntry.Value)
                        Case "email_type"
                            .OrgEmailType = CStr(actObjectEntry.Value)
                        Case "email_home"
                            .HomeEmail = CStr(actObjectEntry.Value)
                        Case "email_home_type"
                            .HomeEmailType = CStr(actObjectEntry.Value)
                        Case "address2"
                            .OrgAdrStreet2 = CStr(actObjectEntry.Value)
                        Case "address3"
                            .OrgAdrStreet3 = CStr(actObjectEntry.Value)
                        Case "ophone"
                            .HomeTelOther = CStr(actObjectEntry.Value)
                    End Select

                End With
            Next

            ' The logged ID is the one just read, or the Integer default 0 when the struct carried
            ' no id key.
            RaiseEvent StatusLog(gstrAssembleItemEnd & CStr(welneZaItem.eGWID))

            AssembleItem = welneZaItem

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/AssembleCollection")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Turns each array element into a contact through AssembleItem and adds it to a Collection
    ''' keyed by the ID as a string. A Nothing array gives an empty Collection. Any failure makes
    ''' the whole call return Nothing, including a duplicate ID key rejected by Collection.Add or an
    ''' element that is not an XmlRpcStruct.
    ''' </summary>
    Private Function AssembleCollection(ByVal pxmlArray As System.Array, Optional ByVal pAsBaseItem As Boolean = False) As Collection
        Dim colContacts As New Collection
        Dim itmContact As welneZaContact
        Dim itmBase As welneZaBase
        Dim intCounter As Integer

        Try
            If Not IsNothing(pxmlArray) Then

                RaiseEvent StatusLog(gstrAssembleCollectionStart & CStr(pxmlArray.Length))


                For intCounter = 0 To pxmlArray.Length - 1

                    itmContact = AssembleItem(CType(pxmlArray(intCounter), XmlRpcStruct))


                    ' Base items keep only eGWID and LastModeGW, so their LastModeGW already
                    ' includes the ServerTimeOffset shift that AssembleItem applied.
                    If pAsBaseItem = True Then
                        itmBase = New welneZaBase
                        With itmBase
                            .eGWID = itmContact.eGWID
                            .LastModeGW = itmContact.LastModeGW
                        End With

                        ' Keys are the string form of the ID, so 42 is stored under the key 42 as
                        ' text, and callers must look items up with CStr of the ID.
                        colContacts.Add(itmBase, CStr(itmBase.eGWID))
                    Else
                        colContacts.Add(itmContact, CStr(itmContact.eGWID))
                    End If

                Next
            Else

                RaiseEvent StatusLog(gstrNothingReturnedFromeGW)
            End If

            ' The logged count is the Collection size, which is 0 when the array was Nothing.
            RaiseEvent StatusLog(gstrAssembleCollectionEnd & CStr(colContacts.Count()))

            AssembleCollection = colContacts

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/AssembleCollection")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sends the contact through SetFields and ContactWrite and reads the reply by its type. False
    ''' returns Nothing without touching the item. An Integer or String is taken as the server's ID
    ''' and stored in eGWID. True, or any other type, keeps the existing ID. Because the parameter
    ''' is ByRef, the caller's own object is updated and also returned.
    ''' </summary>
    Public Function SubmitItem(ByRef peGWItem As welneZaContact) As welneZaContact
        Dim objResult As Object

        Try
            RaiseEvent StatusLog(gstrSendItemToeGW & CStr(peGWItem.eGWID))

            objResult = ContactWrite(SetFields(peGWItem))

            If TypeOf objResult Is Boolean Then
                If CType(objResult, Boolean) = True Then
                    RaiseEvent StatusLog(gstrSendItemToeGWReturned & CStr(peGWItem.eGWID))
                Else
                    SubmitItem = Nothing
                    Exit Function
                End If
            ElseIf TypeOf objResult Is Integer Or _
                TypeOf objResult Is String Then

                RaiseEvent StatusLog(gstrSendItemToeGWReturned & objResult.ToString())
                ' A String reply such as 57 is converted with CInt; a non-numeric String throws
                ' here, so the error is reported and the function returns Nothing.
                peGWItem.eGWID = CInt(objResult)
            End If

            With peGWItem
                ' The stamp comes from the local clock, not from the server, and is set 50 ms
                ' back, so it is earlier than any Now taken after the call returns.
                .LastModeGW = Now.AddMilliseconds(-50)
            End With

            SubmitItem = peGWItem

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/SubmitItem")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Asks ContactRead for one ID with the full GetFields column list and builds a contact from
    ''' element 0 of the returned array. An empty or Nothing result throws when element 0 is read,
    ''' so the function reports and returns Nothing.
    ''' </summary>
    Public Function GetItem(ByVal pinteGWID As Integer) As welneZaContact
        Dim welneZaStruct As New XmlRpcStruct
        Dim objResult As System.Array

        Try
            welneZaStruct.Add("id", CStr(pinteGWID))
            welneZaStruct.Add("fields", GetFields())

            RaiseEvent StatusLog(gstrGetItemFromeGW & CStr(pinteGWID))

            objResult = ContactRead(welneZaStruct)

            RaiseEvent StatusLog(gstrGetItemFromeGWReturned & CStr(pinteGWID))

            GetItem = AssembleItem(CType(objResult(0), XmlRpcStruct))

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/GetItem")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the delete succeeded or the server gave no Boolean status. Returns False
    ''' when a CancelDelete handler vetoed it, in which case no request is sent, or when the server
    ''' replied False.
    ''' </summary>
    Public Function DelItem(ByVal pinteGWID As Integer) As Boolean
        Dim objResult As Object
        Dim blnCancel As Boolean

        Try
            RaiseEvent StatusLog(gstrDeleteItemStart & CStr(pinteGWID))

            ' blnCancel starts False, so the delete goes ahead unless a handler sets it; with no
            ' handlers attached, RaiseEvent does nothing.
            RaiseEvent CancelDelete(pinteGWID, blnCancel)

            If blnCancel = True Then
                RaiseEvent StatusLog(gstrDeleteItemCanceled & CStr(pinteGWID))
                DelItem = False
                Exit Function
            End If

            objResult = ContactDelete(pinteGWID)

            If TypeOf objResult Is Boolean Then
                If CType(objResult, Boolean) = True Then
                    RaiseEvent StatusLog(gstrDeleteItemEnd & CStr(pinteGWID))

                    DelItem = True
                Else
                    RaiseEvent StatusLog(gstrDeleteItemFailed)
                    DelItem = False
                End If
            Else
                ' A reply that is not a Boolean is logged as having no status and is still counted
                ' as a success.
                RaiseEvent StatusLog(gstrDeleteItemNoStatus)
                DelItem = True
            End If

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/DelItem")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns the 44 column names, indexes 0 to 43, that GetItem requests; AssembleItem then
    ''' decides which returned keys reach the contact. Every slot is filled, so adding a name means
    ''' raising the array bound as well as assigning the new index.
    ''' </summary>
    Private Function GetFields() As System.Array
        Dim strFields(43) As String

        Try
            'The first two fields must be an organisation name and an unit/abteilung
            'This is a bug in eGroupware!!! If these fields are not set then this will be added to the display_name of the contact after insertion

            strFields(0) = "org_name"
            strFields(1) = "org_unit"
            strFields(2) = "title"

            'Names and for home address
            strFields(3) = "n_prefix"
            strFields(4) = "n_given"
            strFields(5) = "n_middle"
            strFields(6) = "n_family"
            strFields(7) = "n_suffix"
            strFields(8) = "Label"

            strFields(9) = "adr_one_street"
            strFields(10) = "adr_one_locality"
            strFields(11) = "adr_one_region"
            strFields(12) = "adr_one_postalcode"
            strFields(13) = "adr_one_countryname"
            strFields(14) = "adr_one_type"

            strFields(15) = "adr_two_street"
            strFields(16) = "adr_two_locality"
            strFields(17) = "adr_two_region"
            strFields(18) = "adr_two_postalcode"
            strFields(19) = "adr_two_countryname"
            strFields(20) = "adr_two_type"

            'Phone data
            strFields(21) = "tel_work"
            strFields(22) = "tel_home"
            strFields(23) = "tel_voice"

            strFields(24) = "tel_msg"
            strFields(25) = "tel_fax"
            strFields(26) = "tel_pager"
            strFields(27) = "tel_cell"
            strFields(28) = "tel_modem"

            strFields(29) = "tel_isdn"
            strFields(30) = "tel_car"
            strFields(31) = "tel_prefer"

            'Email
            strFields(32) = "email"
            strFields(33) = "email_type"
            strFields(34) = "email_home"
            strFields(35) = "email_home_type"

            strFields(36) = "address2"
            strFields(37) = "address3"

            strFields(38) = "ophone"
            strFields(39) = "url"
            strFields(40) = "note"

            'InternalFields returned
            strFields(41) = "id"
            strFields(42) = "uid"
            ' modtime is the value AssembleItem shifts by ServerTimeOffset and stores as
            ' LastModeGW.
            strFields(43) = "modtime"

            GetFields = strFields

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/GetFields")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Flattens a contact into the struct that ContactWrite receives. id is always present, and
    ''' every other key is added only when its property is non-empty. In Visual Basic a Nothing
    ''' string compares equal to the empty string, so unset properties are left out as well, and the
    ''' server gets no value for them rather than a blank one.
    ''' </summary>
    Private Function SetFields(ByVal peGWItem As welneZaContact) As XmlRpcStruct
        Dim welneZaStruct As New XmlRpcStruct

        Try
            With peGWItem
                'The ID of the eGroupware item
                welneZaStruct.Add("id", .eGWID)
                ' The extra key is # followed by StoreIDShort and carries EntryID; it is added
                ' only when both are non-empty, so a StoreIDShort of ABC would give the key #ABC.
                If Not .StoreIDShort = "" And Not .EntryID = "" Then
                    welneZaStruct.Add("#" & .StoreIDShort, .EntryID)
                End If

                ' fn is written from NameFull, but AssembleItem ignores fn when reading back; the
                ' name parts travel in their own keys.
                If Not .NameFull = "" Then welneZaStruct.Add("fn", .NameFull)
                If Not .OrgName = "" Then welneZaStruct.Add("org_name", .OrgName)
                If Not .OrgDepartment = "" Then welneZaStruct.Add("org_unit", .OrgDepartment)
                If Not .OrgTitle = "" Then welneZaStruct.Add("title", .OrgTitle)

                'Names and for home address
                If Not .NamePrefix = "" Then welneZaStruct.Add("n_prefix", .NamePrefix)
                If Not .NameGiven = "" Then welneZaStruct.Add("n_given", .NameGiven)
                If Not .NameMiddle = "" Then welneZaStruct.Add("n_middle", .NameMiddle)
                If Not .NameFamily = "" Then welneZaStruct.Add("n_family", .NameFamily)
                If Not .NameSuffix = "" Then welneZaStruct.Add("n_suffix", .NameSuffix)

                'Organisationsadresse
                If Not .OrgAdrStreet1 = "" Then welneZaStruct.Add("adr_one_street", .OrgAdrStreet1)
                If Not .OrgAdrCity = "" Then welneZaStruct.Add("adr_one_locality", .OrgAdrCity)
                If Not .OrgAdrState = "" Then welneZaStruct.Add("adr_one_region", .OrgAdrState)
                If Not .OrgAdrZip = "" Then welneZaStruct.Add("adr_one_postalcode", .OrgAdrZip)
                If Not .OrgAdrCountry = "" Then welneZaStruct.Add("adr_one_countryname", .OrgAdrCountry)

                'Private Address
                If Not .HomeAdrStreet = "" Then welneZaStruct.Add("adr_two_street", .HomeAdrStreet)
                ' address2 and address3 carry OrgAdrStreet2 and OrgAdrStreet3, which matches how
                ' AssembleItem reads them back, even though they sit among the home address keys
                ' here.
                If Not .OrgAdrStreet2 = "" Then welneZaStruct.Add("address2", .OrgAdrStreet2)
                If Not .OrgAdrStreet3 = "" Then welneZaStruct.Add("address3", .OrgAdrStreet3)
                If Not .HomeAdrCity = "" Then welneZaStruct.Add("adr_two_locality", .HomeAdrCity)
                If Not .HomeAdrState = "" Then welneZaStruct.Add("adr_two_region", .HomeAdrState)
                If Not .HomeAdrZip = "" Then welneZaStruct.Add("adr_two_postalcode", .HomeAdrZip)
                If Not .HomeAdrCountry = "" Then welneZaStruct.Add("adr_two_countryname", .HomeAdrCountry)

                'Phone data
                If Not .OrgTel = "" Then welneZaStruct.Add("tel_work", .OrgTel)
                If Not .HomeTel = "" Then welneZaStruct.Add("tel_home", .HomeTel)
                If Not .OrgTelMsg = "" Then welneZaStruct.Add("tel_msg", .OrgTelMsg)
                If Not .OrgTelFax = "" Then welneZaStruct.Add("tel_fax", .OrgTelFax)
                If Not .OrgTelPager = "" Then welneZaStruct.Add("tel_pager", .OrgTelPager)
                If Not .OrgTelCell = "" Then welneZaStruct.Add("tel_cell", .OrgTelCell)
                If Not .OrgTelISDN = "" Then welneZaStruct.Add("tel_isdn", .OrgTelISDN)
                If Not .OrgTelCar = "" Then welneZaStruct.Add("tel_car", .OrgTelCar)
                If Not .OrgTelVideo = "" Then welneZaStruct.Add("tel_video", .OrgTelVideo)

                'Email addresses
                If Not .OrgEmail = "" Then welneZaStruct.Add("email", .OrgEmail)
                If Not .OrgEmailType = "" Then welneZaStruct.Add("email_type", .OrgEmailType)
                If Not .HomeEmail = "" Then welneZaStruct.Add("email_home", .HomeEmail)
                If Not .HomeEmailType = "" Then welneZaStruct.Add("email_home_type", .HomeEmailType)

                If Not .HomeTelOther = "" Then welneZaStruct.Add("ophone", .HomeTelOther)

                If Not .OrgURL = "" Then welneZaStruct.Add("url", .OrgURL)
                If Not .OrgNote = "" Then welneZaStruct.Add("note", .OrgNote)

            End With

            ' If any step above throws, the partly built struct is dropped and Nothing is
            ' returned, and SubmitItem then passes Nothing on to ContactWrite.
            SetFields = welneZaStruct

        Catch exp As Exception
            RaiseWarning(0, "Error in Source/function: welneZaContactCtl/SetFields")
            RaiseCriticalErr(0, exp.Message)
        End Try
    End Function

#End Region

End Class
