' Stand-in for the Outlook object model (Microsoft.Office.Interop.Outlook): Outlook is the host
' program the project reads and writes through, and there is no Outlook and no COM here. It has
' only the members the project calls. The calendar, contacts, notes and tasks folders are kept
' in one XML file: the file named by the environment variable OUTLOOK_STANDIN_FILE, else
' outlook.xml in <ApplicationData>/eGWOSync. Each Application reads it when it is created and
' writes its own copy of the folders at every Save and Delete.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderCalendar = 9
        olFolderContacts = 10
        olFolderNotes = 12
        olFolderTasks = 13
    End Enum

    Public Enum OlItemType
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
        olNoteItem = 5
    End Enum

    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    Public Enum OlSensitivity
        olNormal = 0
        olPrivate = 2
    End Enum

    Public Enum OlTaskStatus
        olTaskNotStarted = 0
        olTaskInProgress = 1
        olTaskComplete = 2
        olTaskDeferred = 4
    End Enum

    Public Enum OlRecurrenceType
        olRecursDaily = 0
        olRecursWeekly = 1
        olRecursMonthly = 2
        olRecursMonthNth = 3
        olRecursYearly = 5
        olRecursYearNth = 6
    End Enum

    ''' <summary>
    ''' The Outlook session: its four default folders are this object's own copy of the XML file.
    ''' New Application and CreateObject("Outlook.Application") both give one.
    ''' </summary>
    <System.Runtime.InteropServices.ProgId("Outlook.Application")>
    Public Class Application
        ' The folder elements of the file, in the order they are written.
        Private Shared ReadOnly FolderNames As New Dictionary(Of OlDefaultFolders, String) From {
            {OlDefaultFolders.olFolderCalendar, "Calendar"},
            {OlDefaultFolders.olFolderContacts, "Contacts"},
            {OlDefaultFolders.olFolderNotes, "Notes"},
            {OlDefaultFolders.olFolderTasks, "Tasks"}}
        Private ReadOnly mFolders As New Dictionary(Of OlDefaultFolders, MAPIFolder)
        Private ReadOnly mNameSpace As [NameSpace]

        Public Sub New()
            For Each lFolder As OlDefaultFolders In FolderNames.Keys
                mFolders(lFolder) = New MAPIFolder()
            Next
            mNameSpace = New [NameSpace](Me)
            Load()
        End Sub

        Public ReadOnly Property Version() As String
            Get
                Return "11.0.0.0"
            End Get
        End Property

        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            If Not String.Equals(Type, "MAPI", StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("Only the MAPI namespace exists.", "Type")
            End If
            Return mNameSpace
        End Function

        ''' <summary>A new, unsaved item; its first Save puts it in its default folder.</summary>
        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Return MakeItem(ItemType)
        End Function

        Friend Function Folder(ByVal FolderType As OlDefaultFolders) As MAPIFolder
            Return mFolders(FolderType)
        End Function

        Private Function MakeItem(ByVal ItemType As OlItemType) As OutlookItem
            Select Case ItemType
                Case OlItemType.olAppointmentItem
                    Return New AppointmentItem(Me)
                Case OlItemType.olContactItem
                    Return New ContactItem(Me)
                Case OlItemType.olTaskItem
                    Return New TaskItem(Me)
                Case OlItemType.olNoteItem
                    Return New NoteItem(Me)
            End Select
            Throw New ArgumentException("No such item type: " & ItemType.ToString(), "ItemType")
        End Function

        Friend Sub SaveItem(ByVal Item As OutlookItem)
            ' Outlook keeps no null strings: a property set to Nothing reads "" after the Save.
            For Each lProp As PropertyInfo In StoredProperties(Item)
                If lProp.PropertyType Is GetType(String) AndAlso lProp.GetValue(Item, Nothing) Is Nothing Then
                    lProp.SetValue(Item, "", Nothing)
                End If
            Next
            If Item.mEntryID = "" Then
                Item.mEntryID = NewEntryID()
                mFolders(Item.DefaultFolder).List.Add(Item)
            End If
            Item.mLastModificationTime = Now
            Write()
        End Sub

        Friend Sub DeleteItem(ByVal Item As OutlookItem)
            For Each lFolder As MAPIFolder In mFolders.Values
                If lFolder.List.Remove(Item) Then
                    Write()
                    Return
                End If
            Next
        End Sub

        ''' <summary>
        ''' 48 upper-case hex digits, as a PST item's EntryID has: four zero bytes, then 20 bytes
        ''' that no other item gets.
        ''' </summary>
        Private Shared Function NewEntryID() As String
            Return ("00000000" & Guid.NewGuid().ToString("N") & Guid.NewGuid().ToString("N").Substring(0, 8)).ToUpperInvariant()
        End Function

#Region "The XML file"
        ' <OutlookStandIn>
        '   <Calendar> <AppointmentItem> <EntryID/> <LastModificationTime/> <Subject/> ...
        '       <RecurrencePattern> <RecurrenceType/> <Interval/> ... </RecurrencePattern>
        '   </AppointmentItem> </Calendar>
        '   <Contacts> <ContactItem>...</ContactItem> </Contacts>
        '   <Notes> <NoteItem>...</NoteItem> </Notes>
        '   <Tasks> <TaskItem>...</TaskItem> </Tasks>
        ' </OutlookStandIn>
        ' An item element holds one element per read-write property, named after it. Dates are
        ' written in the round-trip format "o", enums by name (a number is read too). Elements that
        ' are missing on reading keep the item's defaults; unknown ones are skipped.

        Friend Shared Function FilePath() As String
            Dim lPath As String = Environment.GetEnvironmentVariable("OUTLOOK_STANDIN_FILE")
            If String.IsNullOrEmpty(lPath) Then
                lPath = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "eGWOSync"), "outlook.xml")
            End If
            Return lPath
        End Function

        Private Sub Load()
            Dim lPath As String = FilePath()
            If Not File.Exists(lPath) Then Return
            Dim lRoot As XElement = XElement.Load(lPath, LoadOptions.PreserveWhitespace)
            For Each lFolder As KeyValuePair(Of OlDefaultFolders, String) In FolderNames
                For Each lElement As XElement In lRoot.Elements(lFolder.Value).Elements()
                    Dim lItem As OutlookItem = MakeItem(CType([Enum].Parse(GetType(OlItemType), "ol" & lElement.Name.LocalName), OlItemType))
                    lItem.mEntryID = lElement.Element("EntryID").Value
                    lItem.mLastModificationTime = CDate(FromText(lElement.Element("LastModificationTime").Value, GetType(Date)))
                    ReadProperties(lItem, lElement)
                    Dim lPattern As XElement = lElement.Element("RecurrencePattern")
                    If lPattern IsNot Nothing Then
                        ReadProperties(DirectCast(lItem, AppointmentItem).GetRecurrencePattern(), lPattern)
                    End If
                    mFolders(lFolder.Key).List.Add(lItem)
                Next
            Next
        End Sub

        Private Sub Write()
            Dim lRoot As New XElement("OutlookStandIn")
            For Each lFolder As KeyValuePair(Of OlDefaultFolders, String) In FolderNames
                Dim lFolderElement As New XElement(lFolder.Value)
                For Each lItem As OutlookItem In mFolders(lFolder.Key).List
                    Dim lElement As New XElement(lItem.GetType().Name,
                        Field("EntryID", lItem.EntryID),
                        Field("LastModificationTime", lItem.LastModificationTime))
                    For Each lProp As PropertyInfo In StoredProperties(lItem)
                        lElement.Add(Field(lProp.Name, lProp.GetValue(lItem, Nothing)))
                    Next
                    Dim lAppointment As AppointmentItem = TryCast(lItem, AppointmentItem)
                    If lAppointment IsNot Nothing AndAlso lAppointment.Pattern IsNot Nothing Then
                        lElement.Add(lAppointment.Pattern.ToXml())
                    End If
                    lFolderElement.Add(lElement)
                Next
                lRoot.Add(lFolderElement)
            Next
            Dim lPath As String = FilePath()
            Dim lDir As String = Path.GetDirectoryName(Path.GetFullPath(lPath))
            Directory.CreateDirectory(lDir)
            ' Entitize keeps a body's CR LF line ends as they are.
            Dim lSettings As New XmlWriterSettings With {.Indent = True, .NewLineHandling = NewLineHandling.Entitize}
            Using lWriter As XmlWriter = XmlWriter.Create(lPath, lSettings)
                lRoot.Save(lWriter)
            End Using
        End Sub

        ''' <summary>An item's stored properties: all its public read-write ones.</summary>
        Private Shared Function StoredProperties(ByVal Item As Object) As List(Of PropertyInfo)
            Dim lList As New List(Of PropertyInfo)
            For Each lProp As PropertyInfo In Item.GetType().GetProperties()
                If lProp.CanRead AndAlso lProp.CanWrite Then lList.Add(lProp)
            Next
            Return lList
        End Function

        Private Shared Sub ReadProperties(ByVal Target As Object, ByVal Element As XElement)
            For Each lChild As XElement In Element.Elements()
                Dim lProp As PropertyInfo = Target.GetType().GetProperty(lChild.Name.LocalName)
                If lProp IsNot Nothing AndAlso lProp.CanWrite Then
                    lProp.SetValue(Target, FromText(lChild.Value, lProp.PropertyType), Nothing)
                End If
            Next
        End Sub

        Friend Shared Function Field(ByVal Name As String, ByVal Value As Object) As XElement
            If TypeOf Value Is Date Then
                Return New XElement(Name, CDate(Value).ToString("o", CultureInfo.InvariantCulture))
            End If
            Return New XElement(Name, Convert.ToString(Value, CultureInfo.InvariantCulture))
        End Function

        Private Shared Function FromText(ByVal Text As String, ByVal ValueType As Type) As Object
            If ValueType Is GetType(Date) Then
                Return Date.Parse(Text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)
            ElseIf ValueType.IsEnum Then
                Return [Enum].Parse(ValueType, Text)
            End If
            Return Convert.ChangeType(Text, ValueType, CultureInfo.InvariantCulture)
        End Function
#End Region
    End Class

    Public Class [NameSpace]
        Private ReadOnly mApp As Application

        Friend Sub New(ByVal App As Application)
            mApp = App
        End Sub

        Public Function GetDefaultFolder(ByVal FolderType As OlDefaultFolders) As MAPIFolder
            Return mApp.Folder(FolderType)
        End Function
    End Class

    Public Class MAPIFolder
        ' One made-up personal-folders (PST) store; every folder is in it.
        Private Const PstStoreID As String =
            "0000000038A1BB1005E5101AA1BB08002B2A56C200006D737073742E646C6C00000000004E495441F9BFB801" &
            "00AA0037D96E0000000043003A005C0044006F00630075006D0065006E0074007300200061006E0064002000" &
            "530065007400740069006E00670073005C0055007300650072005C004C006F00630061006C00200053006500" &
            "7400740069006E00670073005C004100700070006C00690063006100740069006F006E002000440061007400" &
            "61005C004D006900630072006F0073006F00660074005C004F00750074006C006F006F006B005C004F007500" &
            "74006C006F006F006B002E007000730074000000"
        Friend ReadOnly List As New List(Of OutlookItem)
        Private ReadOnly mItems As Items

        Friend Sub New()
            mItems = New Items(List)
        End Sub

        Public ReadOnly Property Items() As Items
            Get
                Return mItems
            End Get
        End Property

        Public ReadOnly Property StoreID() As String
            Get
                Return PstStoreID
            End Get
        End Property
    End Class

    ''' <summary>A folder's items, indexed from 1; the same item objects every time.</summary>
    Public Class Items
        Implements IEnumerable
        Private ReadOnly mList As List(Of OutlookItem)

        Friend Sub New(ByVal List As List(Of OutlookItem))
            mList = List
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Function Item(ByVal Index As Object) As Object
            Return mList(CInt(Index) - 1)
        End Function

        ''' <summary>Walks a copy, so an item may be deleted during For Each.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>What every item has besides its own properties.</summary>
    Public MustInherit Class OutlookItem
        Friend ReadOnly App As Application
        Friend ReadOnly DefaultFolder As OlDefaultFolders
        Friend mEntryID As String = ""
        ' Outlook's "none" date until the first Save.
        Friend mLastModificationTime As Date = #1/1/4501#

        Friend Sub New(ByVal App As Application, ByVal DefaultFolder As OlDefaultFolders)
            Me.App = App
            Me.DefaultFolder = DefaultFolder
        End Sub

        Public ReadOnly Property EntryID() As String
            Get
                Return mEntryID
            End Get
        End Property

        Public ReadOnly Property LastModificationTime() As Date
            Get
                Return mLastModificationTime
            End Get
        End Property

        Public Sub Save()
            App.SaveItem(Me)
        End Sub

        Public Sub Delete()
            App.DeleteItem(Me)
        End Sub
    End Class

    Public Class AppointmentItem
        Inherits OutlookItem
        Friend Pattern As RecurrencePattern

        Friend Sub New(ByVal App As Application)
            MyBase.New(App, OlDefaultFolders.olFolderCalendar)
            ' Like Outlook: a new appointment starts at the next half hour and lasts 30 minutes.
            Start = Today.AddMinutes(30 * Math.Ceiling(Now.TimeOfDay.TotalMinutes / 30))
            [End] = Start.AddMinutes(30)
        End Sub

        Public Property Subject() As String = ""
        Public Property Body() As String = ""
        Public Property Location() As String = ""
        Public Property Start() As Date
        Public Property [End]() As Date
        Public Property Importance() As OlImportance = OlImportance.olImportanceNormal
        Public Property ReminderSet() As Boolean = True
        Public Property ReminderMinutesBeforeStart() As Integer = 15

        ''' <summary>True once the pattern's RecurrenceType has been set.</summary>
        Public ReadOnly Property IsRecurring() As Boolean
            Get
                Return Pattern IsNot Nothing AndAlso Pattern.TypeSet
            End Get
        End Property

        ''' <summary>The item's one pattern, made on the first call.</summary>
        Public Function GetRecurrencePattern() As RecurrencePattern
            If Pattern Is Nothing Then Pattern = New RecurrencePattern(Me)
            Return Pattern
        End Function

        ''' <summary>Makes the appointment a single one again.</summary>
        Public Sub ClearRecurrencePattern()
            Pattern = Nothing
        End Sub
    End Class

    Public Class RecurrencePattern
        Private ReadOnly mAppointment As AppointmentItem
        Private mType As OlRecurrenceType?
        Private mPatternStart As Date?
        Private mPatternEnd As Date?

        Friend Sub New(ByVal Appointment As AppointmentItem)
            mAppointment = Appointment
        End Sub

        Friend ReadOnly Property TypeSet() As Boolean
            Get
                Return mType.HasValue
            End Get
        End Property

        ''' <summary>Weekly until set, as in Outlook; setting it makes the appointment recurring.</summary>
        Public Property RecurrenceType() As OlRecurrenceType
            Get
                Return If(mType, OlRecurrenceType.olRecursWeekly)
            End Get
            Set(ByVal Value As OlRecurrenceType)
                mType = Value
            End Set
        End Property

        Public Property Interval() As Integer = 1
        ''' <summary>OlDaysOfWeek bits: Sunday 1, Monday 2, ... Saturday 64.</summary>
        Public Property DayOfWeekMask() As Integer
        Public Property DayOfMonth() As Integer
        Public Property MonthOfYear() As Integer

        ''' <summary>The appointment's Start date until set.</summary>
        Public Property PatternStartDate() As Date
            Get
                Return If(mPatternStart, mAppointment.Start.Date)
            End Get
            Set(ByVal Value As Date)
                mPatternStart = Value
            End Set
        End Property

        ''' <summary>#12/31/4500# while there is no end date, as in Outlook.</summary>
        Public Property PatternEndDate() As Date
            Get
                Return If(mPatternEnd, #12/31/4500#)
            End Get
            Set(ByVal Value As Date)
                mPatternEnd = Value
            End Set
        End Property

        ''' <summary>True until PatternEndDate is set; setting it True drops the end date.</summary>
        Public Property NoEndDate() As Boolean
            Get
                Return Not mPatternEnd.HasValue
            End Get
            Set(ByVal Value As Boolean)
                If Value Then mPatternEnd = Nothing
            End Set
        End Property

        ''' <summary>The appointment's Start: setting it sets the Start to the whole Date given.</summary>
        Public Property StartTime() As Date
            Get
                Return mAppointment.Start
            End Get
            Set(ByVal Value As Date)
                mAppointment.Start = Value
            End Set
        End Property

        ''' <summary>The appointment's End: setting it sets the End to the whole Date given.</summary>
        Public Property EndTime() As Date
            Get
                Return mAppointment.End
            End Get
            Set(ByVal Value As Date)
                mAppointment.End = Value
            End Set
        End Property

        Public ReadOnly Property Parent() As Object
            Get
                Return mAppointment
            End Get
        End Property

        ''' <summary>The values set on the pattern; StartTime and EndTime are the appointment's.</summary>
        Friend Function ToXml() As XElement
            Dim lElement As New XElement("RecurrencePattern")
            If mType.HasValue Then lElement.Add(Application.Field("RecurrenceType", mType.Value))
            lElement.Add(Application.Field("Interval", Interval),
                         Application.Field("DayOfWeekMask", DayOfWeekMask),
                         Application.Field("DayOfMonth", DayOfMonth),
                         Application.Field("MonthOfYear", MonthOfYear))
            If mPatternStart.HasValue Then lElement.Add(Application.Field("PatternStartDate", mPatternStart.Value))
            If mPatternEnd.HasValue Then lElement.Add(Application.Field("PatternEndDate", mPatternEnd.Value))
            Return lElement
        End Function
    End Class

    Public Class ContactItem
        Inherits OutlookItem

        Friend Sub New(ByVal App As Application)
            MyBase.New(App, OlDefaultFolders.olFolderContacts)
        End Sub

        ' FullName is kept as set; Outlook would compute it from the parts.
        Public Property FullName() As String = ""
        Public Property Title() As String = ""
        Public Property FirstName() As String = ""
        Public Property MiddleName() As String = ""
        Public Property LastName() As String = ""
        Public Property Suffix() As String = ""
        Public Property CompanyName() As String = ""
        Public Property Department() As String = ""
        Public Property JobTitle() As String = ""
        Public Property Email1Address() As String = ""
        Public Property Email1AddressType() As String = ""
        Public Property Email2Address() As String = ""
        Public Property Email2AddressType() As String = ""
        Public Property HomeAddressStreet() As String = ""
        Public Property HomeAddressCity() As String = ""
        Public Property HomeAddressState() As String = ""
        Public Property HomeAddressPostalCode() As String = ""
        Public Property HomeAddressCountry() As String = ""
        Public Property BusinessAddressStreet() As String = ""
        Public Property BusinessAddressCity() As String = ""
        Public Property BusinessAddressState() As String = ""
        Public Property BusinessAddressPostalCode() As String = ""
        Public Property BusinessAddressCountry() As String = ""
        Public Property HomeTelephoneNumber() As String = ""
        Public Property OtherTelephoneNumber() As String = ""
        Public Property BusinessTelephoneNumber() As String = ""
        Public Property BusinessFaxNumber() As String = ""
        Public Property MobileTelephoneNumber() As String = ""
        Public Property CarTelephoneNumber() As String = ""
        Public Property ISDNNumber() As String = ""
        Public Property PagerNumber() As String = ""
        Public Property WebPage() As String = ""
        Public Property Body() As String = ""
        Public Property Sensitivity() As OlSensitivity = OlSensitivity.olNormal
    End Class

    Public Class TaskItem
        Inherits OutlookItem

        Friend Sub New(ByVal App As Application)
            MyBase.New(App, OlDefaultFolders.olFolderTasks)
        End Sub

        Public Property Subject() As String = ""
        Public Property Body() As String = ""
        Public Property ContactNames() As String = ""
        Public Property Companies() As String = ""
        ' #1/1/4501# is Outlook's "none".
        Public Property StartDate() As Date = #1/1/4501#
        Public Property DueDate() As Date = #1/1/4501#
        Public Property Status() As OlTaskStatus = OlTaskStatus.olTaskNotStarted
        Public Property PercentComplete() As Integer
        Public Property Importance() As OlImportance = OlImportance.olImportanceNormal
        Public Property Sensitivity() As OlSensitivity = OlSensitivity.olNormal
        Public Property TotalWork() As Integer
        Public Property ActualWork() As Integer
        Public Property ReminderSet() As Boolean
        Public Property NoAging() As Boolean
    End Class

    Public Class NoteItem
        Inherits OutlookItem

        Friend Sub New(ByVal App As Application)
            MyBase.New(App, OlDefaultFolders.olFolderNotes)
        End Sub

        Public Property Body() As String = ""

        ''' <summary>The first line of the Body, as in Outlook.</summary>
        Public ReadOnly Property Subject() As String
            Get
                If Body Is Nothing Then Return ""
                Return Body.Split(New Char() {ChrW(13), ChrW(10)})(0)
            End Get
        End Property
    End Class

End Namespace
