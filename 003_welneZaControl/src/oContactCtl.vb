' Maps welneZa contact items onto Outlook contacts in the default contacts folder. It also gives
' fetch, delete, cache and store lookups, and each of these passes olFolderContacts to the
' routines inherited from oSharedCtl. SubmitItem creates or fetches a contact, copies the name,
' home and business fields onto it and saves. When a save leaves the contact without an EntryID,
' SubmitItem runs the whole fetch-and-map pass one more time before it reports success or a
' critical error.
Option Strict On
Imports System.Runtime.InteropServices
Public Class oContactCtl
    Inherits oSharedCtl

    'Constructor (initializes moApp)
    Public Sub New(ByVal Application As Outlook.Application)
        MyBase.New(Application)
    End Sub

    ''' <summary>
    ''' This works like the calendar version, using the cache lookup or the direct lookup, but the
    ''' result is cast to ContactItem.
    ''' </summary>
    Public Function GetItem(ByVal pstrEntryID As String, Optional ByVal pbolFromCache As Boolean = False) As Outlook.ContactItem
        If pbolFromCache Then
            Return CType(GetUnknownFromCache(pstrEntryID, Outlook.OlDefaultFolders.olFolderContacts), Outlook.ContactItem)
        Else
            Return CType(GetUnknownItem(pstrEntryID, Outlook.OlDefaultFolders.olFolderContacts), Outlook.ContactItem)
        End If
    End Function

    Public Function SubmitItem(ByVal peGWItem As welneZa.Items.welneZaContact, _
        Optional ByVal poEntryID As String = "") As Outlook.ContactItem
        'Declarations
        Dim moRet As Outlook.ContactItem
        Dim mItem As Outlook.ContactItem = Nothing
        ' This flag is set once the first pass ends without an EntryID, and it limits the GoTo
        ' Retry loop to one extra pass.
        Dim mbolRetry As Boolean = False

        Try

' Jump target for the single retry. The fetch, or the Save of the contact already made, and the
' field mapping run again.
Retry:
            'we have a EntryID, and we try to get that Item, else we create a new one
            If poEntryID = "" Then
                ' The Nothing check keeps a retry from creating a second contact. The new item is
                ' saved before its fields are mapped, so it can get an EntryID first.
                If mItem Is Nothing Then mItem = CType(moApp.CreateItem(Outlook.OlItemType.olContactItem), Outlook.ContactItem)
                mItem.Save()
            Else
                mItem = GetItem(poEntryID)
            End If

            With mItem
                'map private flag
                If peGWItem.IsPrivate Then
                    .Sensitivity = Outlook.OlSensitivity.olPrivate
                Else
                    .Sensitivity = Outlook.OlSensitivity.olNormal
                End If
				.HomeAddressCity = peGWItem.HomeAdrCity
				.HomeAddressState = peGWItem.HomeAdrState
				.HomeAddressStreet = peGWItem.HomeAdrStreet
				.HomeAddressPostalCode = peGWItem.HomeAdrZip
				.HomeAddressCountry = peGWItem.HomeAdrCountry
				' Home email goes to the Email1 slot and organisation email to the Email2 slot,
				' each with its own address type.
				.Email1Address = peGWItem.HomeEmail
				.Email1AddressType = peGWItem.HomeEmailType
				.HomeTelephoneNumber = peGWItem.HomeTel
				.FullName = peGWItem.NameFull
				.FirstName = peGWItem.NameGiven
				.MiddleName = peGWItem.NameMiddle
				.LastName = peGWItem.NameFamily
				.Title = peGWItem.NamePrefix
				.Suffix = peGWItem.NameSuffix
				.Body = peGWItem.Note
				.BusinessAddressCity = peGWItem.OrgAdrCity
				.BusinessAddressCountry = peGWItem.OrgAdrCountry
				.BusinessAddressState = peGWItem.OrgAdrState
				.BusinessAddressStreet = peGWItem.OrgAdrStreetFull
				.BusinessAddressPostalCode = peGWItem.OrgAdrZip
				.Email2Address = peGWItem.OrgEmail
				.Email2AddressType = peGWItem.OrgEmailType
				.CompanyName = peGWItem.OrgName
				.BusinessTelephoneNumber = peGWItem.OrgTel
				.CarTelephoneNumber = peGWItem.OrgTelCar
				.MobileTelephoneNumber = peGWItem.OrgTelCell
				.BusinessFaxNumber = peGWItem.OrgTelFax
				.ISDNNumber = peGWItem.OrgTelISDN
				.PagerNumber = peGWItem.OrgTelPager
				.WebPage = peGWItem.OrgURL
				.OtherTelephoneNumber = peGWItem.HomeTelOther
				.JobTitle = peGWItem.OrgTitle
				.Department = peGWItem.OrgDepartment
				.Save()
			End With
			' For example, a new contact saved with an empty EntryID sets mbolRetry and jumps
			' back. The second pass saves the same object again, and if it now has an EntryID,
			' control falls through to the warning below.
			If (mItem.EntryID = "" And mbolRetry = False) Then
				mbolRetry = True
				GoTo Retry
			End If
			If mbolRetry Then
				' A second empty EntryID ends with a critical error and returns Nothing, because
				' moRet has not been assigned yet.
				If mItem.EntryID = "" Then
					RaiseCriticalErr(0, gstrErrCreatingNewItemCritical)
					Return moRet
				Else
					RaiseWarning(0, gstrErrCreatingNewItem)
				End If
            End If

            moRet = mItem
        Catch ex As System.Runtime.InteropServices.COMException
            RaiseWarning(0, gstrErrFunction & "Submit Item/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)

        Catch ex As Exception
            RaiseWarning(0, gstrErrFunction & "Submit Item/System.Runtime.InteropServices.COMException")
            RaiseCriticalErr(0, ex.Message.ToString)

        Finally

        End Try
		Return moRet
	End Function

	Public Function DelItem(ByVal pstrEntryId As String) As Boolean
		Return DelUnknownItem(pstrEntryId, Outlook.OlDefaultFolders.olFolderContacts)
    End Function

    Public Function GetoBases() As Collection
        Return MyBase.GetUnknownoBases(Outlook.OlDefaultFolders.olFolderContacts)
    End Function
    Public Function GetStoreID() As String
        Return GetUnknownStoreID(Outlook.OlDefaultFolders.olFolderContacts)
    End Function
    Public Sub ClearCache()
        ClearUnknownCache(Outlook.OlDefaultFolders.olFolderContacts)
    End Sub

End Class
