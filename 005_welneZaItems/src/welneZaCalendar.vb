' Calendar entry that adds a title, description, location, start and end times, an alarm flag with
' minutes, a priority and a recurrence rule to the shared base fields. ItemType always reports
' welneZaCalendar. The priority can be read two ways: as the CalendarPriority enum from 1 to 3, or
' through oPriority as an integer from 0 to 2.
Option Strict On
Option Explicit On
Public Class welneZaCalendar
	Inherits welneZaBase

	Enum CalendarPriority
		Low = 1
		Normal = 2
		High = 3
	End Enum

	Private mstreGWUID As String
	Private mstrTitle As String
	Private mstrDescription As String
	Private mstrLocation As String
	Private mdatStart As Date
	Private mdatEnd As Date
	Private mbolAlarm As Boolean
	Private mlngAlarm As Integer
	Private menuPriority As CalendarPriority
	''' <summary>
	''' Created with the entry, so Recurrence is never Nothing unless a caller assigns Nothing. A
	''' one-off entry keeps a rule whose DateType is None.
	''' </summary>
	Private meGWRecur As New welneZaRecurrence


#Region "Properties"
	Public Property Recurrence() As welneZaRecurrence
		Get
			Return meGWRecur
		End Get
		Set(ByVal Value As welneZaRecurrence)
			meGWRecur = Value
		End Set
	End Property

	''' <summary>
	''' Stored separately from the alarm flag. Neither setter checks or changes the other.
	''' </summary>
	Public Property MinBeforeAlarm() As Integer
		Get
			Return mlngAlarm
		End Get
		Set(ByVal hdata As Integer)
			mlngAlarm = hdata
		End Set
	End Property


	Public Property StartTime() As Date
		Get
			Return mdatStart
		End Get
		Set(ByVal hdata As Date)
			mdatStart = hdata
		End Set
	End Property
	Public Property EndTime() As Date
		Get
			Return mdatEnd
		End Get
		Set(ByVal hdata As Date)
			mdatEnd = hdata
		End Set
	End Property
	Public Property eGWUID() As String
		Get
			Return mstreGWUID
		End Get
		Set(ByVal hdata As String)
			mstreGWUID = hdata
		End Set
	End Property
	Public Property Title() As String
		Get
			Return mstrTitle
		End Get
		Set(ByVal hdata As String)
			mstrTitle = hdata
		End Set
	End Property
	Public Property Description() As String
		Get
			Return mstrDescription
		End Get
		Set(ByVal hdata As String)
			mstrDescription = hdata
		End Set
	End Property

	Public Property Location() As String
		Get
			Return mstrLocation
		End Get
		Set(ByVal hData As String)
			mstrLocation = hData
		End Set
	End Property

	Public Property alarm() As Boolean
		Get
			Return mbolAlarm
		End Get
		Set(ByVal hData As Boolean)
			mbolAlarm = hData
		End Set
	End Property

	''' <summary>
	''' A priority never set holds 0, which is not a CalendarPriority member. The getter reports it
	''' as Normal and also stores Normal, so the first read writes the field.
	''' </summary>
	Public Property welneZaPriority() As CalendarPriority
		Get
			If menuPriority = 0 Then
				menuPriority = CalendarPriority.Normal
			End If
			Return menuPriority
		End Get
		Set(ByVal hData As CalendarPriority)
			menuPriority = hData
		End Set
	End Property
	''' <summary>
	''' Scale one below welneZaPriority: Low 1 gives 0, Normal 2 gives 1, High 3 gives 2. It reads
	''' through welneZaPriority, so an unset priority reads as Normal, 1. Sets of 3 or more are ignored.
	''' </summary>
	Public Property oPriority() As Integer
		Get
			Return CInt(welneZaPriority) - 1
		End Get
		Set(ByVal hData As Integer)
			' Values 0, 1 and 2 map to Low, Normal and High. Negative values pass this check: -1
			' stores 0, which the getter then reads back as Normal.
			If hData < 3 Then
				menuPriority = CType(hData + 1, CalendarPriority)
			End If
		End Set
	End Property
#End Region

	Public Overrides ReadOnly Property ItemType() As welneZaBase.welneZaItemType
		Get
			Return welneZaItemType.welneZaCalendar
		End Get
	End Property

End Class
