' Holds the fields every synced item shares: two identifiers, a store id, modification times for
' both sides, the last sync time, a new-item flag and a kind tag. Derived item classes add their
' own data and override ItemType to report a fixed kind, while BaseType stays a plain settable
' field. StoreIDShort is not stored; each read rebuilds it from StoreID.
Option Explicit On 
Option Strict On

Imports System
<Serializable()> Public Class welneZaBase
	Private minteGWID As Integer = 0
	Private mstrEntryID As String = ""
	Private mdateGWModTime As Date
	Private mdatOModTime As Date
	Private mdatLastSync As Date
	Private mstrStoreID As String
	Private mstrStoreIDShort As String
	Private mbolNewItem As Boolean = False
	''' <summary>
	''' Changed only through BaseType. The base ItemType returns it, but overriding subclasses
	''' ignore it, so it stays welneZaBase unless a caller sets it.
	''' </summary>
	Private menuType As welneZaItemType = welneZaItemType.welneZaBase

	Public Enum welneZaItemType
		welneZaNote = 0
		welneZaToDo = 1
		welneZaCalendar = 2
		welneZaContact = 3
		welneZaBase = 4
	End Enum

	''' <summary>
	''' This read-write property is the kind that XmlSerializer writes. The read-only ItemType and
	''' StoreIDShort are skipped when saving.
	''' </summary>
	Public Property BaseType() As welneZaItemType
		Get
			Return menuType
		End Get
		Set(ByVal hData As welneZaItemType)
			menuType = hData
		End Set
	End Property

	''' <summary>
	''' Subclasses override this with their own kind; here it returns BaseType, which starts as
	''' welneZaBase.
	''' </summary>
	Public Overridable ReadOnly Property ItemType() As welneZaItemType
		Get
			Return menuType
		End Get
	End Property


	Public Property NewItem() As Boolean
		Get
			Return mbolNewItem
		End Get
		Set(ByVal hData As Boolean)
			mbolNewItem = hData
		End Set
	End Property

	''' <summary>
	''' Joins the first 20 characters, 9 characters starting at position 150, and the last 10
	''' characters. A 200-character id gives 39 characters: 1–20, 150–158 and 191–200. For an id
	''' under 150 characters the middle part is empty, and under 30 characters the first and last
	''' parts overlap.
	''' </summary>
	Private Function GetStoreIDShort(ByVal pstrStoreID As String) As String
		Dim pstrLast, pstrMiddle As String
		Dim pstrFirst As String = Strings.Left(pstrStoreID, 20)

		pstrMiddle = Strings.Mid(pstrStoreID, 150, 9)

		pstrLast = Strings.Right(pstrStoreID, 10)

		Return pstrFirst & pstrMiddle & pstrLast
	End Function

	Public Property StoreID() As String
		Get
			Return mstrStoreID
		End Get
		Set(ByVal hData As String)
			mstrStoreID = hData
		End Set
	End Property

	Public ReadOnly Property StoreIDShort() As String
		Get
			Return GetStoreIDShort(mstrStoreID)
		End Get


	End Property


	Public Property eGWID() As Integer
		Get
			Return minteGWID
		End Get
		Set(ByVal hdata As Integer)
			minteGWID = hdata
		End Set
	End Property

	Public Property EntryID() As String
		Get
			Return mstrEntryID
		End Get
		Set(ByVal hdata As String)
			mstrEntryID = hdata
		End Set
	End Property
	Public Property LastModeGW() As Date
		Get
			Return mdateGWModTime
		End Get
		Set(ByVal hdata As Date)
			mdateGWModTime = hdata
		End Set
	End Property
	Public Property LastModOutlook() As Date
		Get
			Return mdatOModTime
		End Get
		Set(ByVal hdata As Date)
			mdatOModTime = hdata
		End Set
	End Property

	Public Property LastSync() As Date
		Get
			Return mdatLastSync
		End Get
		Set(ByVal hdata As Date)
			mdatLastSync = hdata
		End Set
	End Property

End Class
