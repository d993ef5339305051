Option Strict On
Option Explicit On

''' <summary>
''' One class for both to-dos and notes; SetAsNote and SetAsToDo switch the kind ItemType reports.
''' </summary>
Public Class welneZaInfoLog
	Inherits welneZaBase

	''' <summary>
	''' The Priority setter stores any InfoLogPriority value as given, including integers cast from
	''' outside 0 to 3, since it checks no range.
	''' </summary>
	Enum InfoLogPriority
		Low = 0
		Normal = 1
		High = 2
		Urgent = 3
	End Enum

	''' <summary>
	''' Holds plain text, not a welneZaContact reference, so no contact object is linked from here.
	''' </summary>
	Private mstrContact As String
	Private mstrInfoAdr As String
	Private mstrSubject As String
	Private mstrNote As String
	Private mstrResponsible As String
	Private mbolIsPrivate As Boolean
	''' <summary>
	''' Both dates keep Date's default value until set, and nothing in this class relates EndDate to
	''' StartDate.
	''' </summary>
	Private mdatStartDate As Date
	Private mdatEndDate As Date
	''' <summary>
	''' Free text; no value is checked here or tied to Priority or the dates.
	''' </summary>
	Private mstrStatus As String
	''' <summary>
	''' Set to Normal because the enum's zero value is Low.
	''' </summary>
	Private menuPriority As InfoLogPriority = InfoLogPriority.Normal
	''' <summary>
	''' Both work figures default to 0 and accept any Integer, negatives included.
	''' </summary>
	Private mintPlannedWork As Integer
	Private mintActualWork As Integer
	''' <summary>
	''' Separate from the base class's private field of the same name. ItemType reads this one, so
	''' BaseType has no effect on it.
	''' </summary>
	Private menuType As welneZaItemType = welneZaItemType.welneZaToDo

#Region "Properties"
	Public Property PlannedWork() As Integer
		Get
			Return mintPlannedWork
		End Get
		Set(ByVal Value As Integer)
			mintPlannedWork = Value
		End Set
	End Property

	Public Property ActualWork() As Integer
		Get
			Return mintActualWork
		End Get
		Set(ByVal Value As Integer)
			mintActualWork = Value
		End Set
	End Property

	Public Property IsPrivate() As Boolean
		Get
			Return mbolIsPrivate
		End Get
		Set(ByVal Value As Boolean)
			mbolIsPrivate = Value
		End Set
	End Property
	Public Overrides ReadOnly Property ItemType() As welneZaBase.welneZaItemType
		Get
			Return menuType
		End Get
	End Property

	Public Property Priority() As InfoLogPriority
		Get
			Return menuPriority
		End Get
		Set(ByVal hData As InfoLogPriority)
			menuPriority = hData
		End Set
	End Property

	Public Property Status() As String
		Get
			Return mstrStatus
		End Get
		Set(ByVal hData As String)
			mstrStatus = hData
		End Set
	End Property
	Public Property Contact() As String
		Get
			Return mstrContact
		End Get
		Set(ByVal hData As String)
			mstrContact = hData
		End Set
	End Property
	Public Property InfoAdr() As String
		Get
			Return mstrInfoAdr
		End Get
		Set(ByVal hData As String)
			mstrInfoAdr = hData
		End Set
	End Property
	Public Property Subject() As String
		Get
			Return mstrSubject
		End Get
		Set(ByVal hData As String)
			mstrSubject = hData
		End Set
	End Property
	Public Property Note() As String
		Get
			Return mstrNote
		End Get
		Set(ByVal hData As String)
			mstrNote = hData
		End Set
	End Property
	Public Property Responsible() As String
		Get
			Return mstrResponsible
		End Get
		Set(ByVal hData As String)
			mstrResponsible = hData
		End Set
	End Property

	Public Property StartDate() As Date
		Get
			Return mdatStartDate
		End Get
		Set(ByVal hData As Date)
			mdatStartDate = hData
		End Set
	End Property

	Public Property EndDate() As Date
		Get
			Return mdatEndDate
		End Get
		Set(ByVal hData As Date)
			mdatEndDate = hData
		End Set
	End Property
#End Region

	''' <summary>
	''' Calling it more than once has no further effect; only the reported kind changes, and every
	''' other field keeps its value.
	''' </summary>
	Public Sub SetAsNote()
		menuType = welneZaItemType.welneZaNote
	End Sub

	''' <summary>
	''' Restores the kind a new instance starts with, leaving all other fields untouched.
	''' </summary>
	Public Sub SetAsToDo()
		menuType = welneZaItemType.welneZaToDo
	End Sub


End Class
