' Describes how a calendar entry repeats. It holds a RecurType kind, an interval, a day pattern,
' pattern start and end dates, times, and a list of exception dates. IsRecurring depends only on
' DateType, and NoEndDate only on whether the end date still holds the 1899 zero date. Setting
' PatStartDate also fills MonthOfYear and DayOfMonth, which have no setters of their own.
Option Strict On
Option Explicit On
Imports Microsoft.VisualBasic
Public Class welneZaRecurrence
	Public Enum RecurType
		None = 0
		Daily = 1
		Weekly = 2
		MonthlyByDate = 3
		MonthlyByDay = 4
		Yearly = 5
	End Enum

	Private mintDayPattern As Integer
	''' <summary>
	''' A 1-based Microsoft.VisualBasic Collection of boxed dates. Adding the same date twice keeps
	''' both entries.
	''' </summary>
	Private mcolExceptions As Collection = New Collection
	Private mintInterval As Integer
	Private mdatPatEndDate As Date = #12/30/1899#
	Private menuDateType As RecurType = RecurType.None
	Private mdatPatDateStart As Date

	Private mintDayOfMonth As Integer
	Private mintMonthOfYear As Integer
	Private mdatStartTime As Date
	Private mdatEndTime As Date

	Public Property StartTime() As Date
		Get
			Return mdatStartTime
		End Get
		Set(ByVal Value As Date)
			mdatStartTime = Value
		End Set
	End Property

	Public Property EndTime() As Date
		Get
			Return mdatEndTime
		End Get
		Set(ByVal Value As Date)
			mdatEndTime = Value
		End Set
	End Property

	Public ReadOnly Property IsRecurring() As Boolean
		Get
			' Any DateType other than None counts as recurring, including values outside the enum.
			If Me.menuDateType = RecurType.None Then
				Return False
			Else
				Return True
			End If
		End Get
	End Property

	Public ReadOnly Property NoEndDate() As Boolean
		Get
			' 12/30/1899 is the zero date of OLE Automation dates and marks an open-ended pattern;
			' a new rule starts with it.
			If mdatPatEndDate = #12/30/1899# Then Return True
			Return False
		End Get
	End Property

	''' <summary>
	''' MonthOfYear and DayOfMonth change only through PatStartDate. For example, a start date of 15
	''' March gives 3 and 15.
	''' </summary>
	Public ReadOnly Property MonthOfYear() As Integer
		Get
			Return mintMonthOfYear
		End Get
	End Property

	Public ReadOnly Property DayOfMonth() As Integer
		Get
			Return mintDayOfMonth
		End Get
	End Property

	Public Property PatStartDate() As Date
		Get
			Return mdatPatDateStart
		End Get
		Set(ByVal Value As Date)
			mdatPatDateStart = Value
			mintMonthOfYear = Value.Month
			mintDayOfMonth = Value.Day
		End Set
	End Property

	Public Property DayPattern() As Integer
		Get
			Return mintDayPattern
		End Get
		Set(ByVal Value As Integer)
			mintDayPattern = Value
		End Set
	End Property

	Public Property Interval() As Integer
		Get
			Return mintInterval
		End Get
		Set(ByVal Value As Integer)
			mintInterval = Value
		End Set
	End Property
	Public Property PatEndDate() As Date
		Get
			Return mdatPatEndDate
		End Get
		Set(ByVal Value As Date)
			mdatPatEndDate = Value
		End Set
	End Property

	Public Property DateType() As RecurType
		Get
			Return menuDateType
		End Get
		Set(ByVal Value As RecurType)
			menuDateType = Value
		End Set
	End Property

	Public Sub AddExceptionDate(ByVal pdatDate As Date)
		mcolExceptions.Add(pdatDate)
	End Sub

	Public Sub DelExceptionDate(ByVal pdatDate As Date)
		Dim pintLoop As Integer
		' Walks from the end because each Remove shifts later items down one index. A forward loop
		' would skip the item after a removal and run past Count.
		For pintLoop = mcolExceptions.Count To 1 Step -1
			' Compares full Date values, time included, so 1 May 09:00 does not remove 1 May
			' 00:00. Every matching duplicate is removed.
			If pdatDate = CDate(mcolExceptions.Item(pintLoop)) Then
				mcolExceptions.Remove(pintLoop)
			End If
		Next
	End Sub

	''' <summary>
	''' Returns the rule's own collection, so changes made through it alter the exceptions held
	''' here.
	''' </summary>
	Public Function GetExceptionDates() As Collection
		Return mcolExceptions
	End Function

End Class
