Option Strict On
Option Explicit On
Imports Microsoft.VisualBasic
''' <summary>
''' Contact record with name, work and home fields. The work street is held as one CRLF-separated
''' string and is also exposed as three single lines.
''' </summary>
Public Class welneZaContact
	Inherits welneZaBase
#Region "Properties"

	''' <summary>
	''' Backs LID; like every field here it starts as Nothing, and VB compares and concatenates
	''' Nothing as if it were an empty string.
	''' </summary>
	Private mstrLID As String
	''' <summary>
	''' Backs the eGWTID property, whose name differs from the field's, so search by the property
	''' name when tracing uses.
	''' </summary>
	Private mstrTID As String
	Private mstrNameGiven As String
	Private mstrNameFamily As String
	Private mstrNameMiddle As String
	Private mstrNamePrefix As String
	Private mstrNameSuffix As String
	Private mstrNote As String
	Private mstrOrgURL As String
	Private mstrOrgName As String
	Private mstrOrgTitle As String
	''' <summary>
	''' Single store behind both OrgAdrStreetFull and the OrgAdrStreet1 to 3 accessors, holding
	''' lines joined by CRLF.
	''' </summary>
	Private mstrOrgAdrStreetFull As String
	Private mstrOrgAdrCity As String
	Private mstrOrgAdrState As String
	Private mstrOrgAdrZip As String
	Private mstrOrgAdrCountry As String
	Private mstrOrgType As String
	Private mstrOrgNote As String
	Private mstrOrgTel As String
	Private mstrOrgTelFax As String
	Private mstrOrgTelMsg As String
	Private mstrOrgTelCell As String
	Private mstrOrgTelPager As String
	Private mstrOrgTelCar As String
	Private mstrOrgTelISDN As String
	Private mstrOrgTelVideo As String
	Private mstrOrgEmail As String
	Private mstrOrgEmailType As String
	Private mstrOrgDepartment As String
	''' <summary>
	''' A plain single string with no per-line accessors, unlike the work street held in
	''' mstrOrgAdrStreetFull.
	''' </summary>
	Private mstrHomeAdrStreet As String
	Private mstrHomeAdrCity As String
	Private mstrHomeAdrState As String
	Private mstrHomeAdrZip As String
	Private mstrHomeType As String
	Private mstrHomeTel As String
	Private mstrHomeEmail As String
	Private mstrHomeEmailType As String
	Private mstrHomeAdrCountry As String
	Private mstrHomeTelOther As String
	''' <summary>
	''' Defaults to False, so a contact counts as not private until IsPrivate is set.
	''' </summary>
	Private mbolIsPrivate As Boolean

	Public Property LID() As String
		Get
			Return mstrLID
		End Get
		Set(ByVal hdata As String)
			mstrLID = hdata
		End Set
	End Property

	Public Property eGWTID() As String
		Get
			Return mstrTID
		End Get
		Set(ByVal hdata As String)
			mstrTID = hdata
		End Set
	End Property

	''' <summary>
	''' Joins the non-empty parts with single spaces in prefix, given, middle, family, suffix order,
	''' e.g. given "Ann" and family "Lee" give "Ann Lee". With no parts it returns "".
	''' </summary>
	Public ReadOnly Property NameFull() As String
		Get
			' Starts as Nothing; appending to it behaves like appending to an empty string, so the
			' first part added after a missing prefix brings a leading space.
			Dim strResult As String
			' The prefix is assigned with no separator because it is always first, and every later
			' part puts a space before itself. A Nothing field compares equal to "", so it is
			' skipped. With no prefix, given "Ann" and family "Lee" build " Ann" and then " Ann
			' Lee".
			If mstrNamePrefix <> "" Then strResult = mstrNamePrefix
			If mstrNameGiven <> "" Then strResult = strResult & " " & mstrNameGiven
			If mstrNameMiddle <> "" Then strResult = strResult & " " & mstrNameMiddle
			If mstrNameFamily <> "" Then strResult = strResult & " " & mstrNameFamily
			If mstrNameSuffix <> "" Then strResult = strResult & " " & mstrNameSuffix
			' LTrim removes only the leading space left by a missing prefix; spaces inside a part
			' are kept, so such a part can leave double spaces in the result.
			Return LTrim(strResult)
		End Get
	End Property

	Public Property HomeAdrZip() As String
		Get
			Return mstrHomeAdrZip
		End Get
		Set(ByVal hdata As String)
			mstrHomeAdrZip = hdata
		End Set
	End Property

	Public Property NameFamily() As String
		Get
			Return mstrNameFamily
		End Get
		Set(ByVal hdata As String)
			mstrNameFamily = hdata
		End Set
	End Property

	Public Property NameMiddle() As String
		Get
			Return mstrNameMiddle
		End Get
		Set(ByVal hdata As String)
			mstrNameMiddle = hdata
		End Set
	End Property

	Public Property NamePrefix() As String
		Get
			Return mstrNamePrefix
		End Get
		Set(ByVal hdata As String)
			mstrNamePrefix = hdata
		End Set
	End Property

	Public Property NameSuffix() As String
		Get
			Return mstrNameSuffix
		End Get
		Set(ByVal hdata As String)
			mstrNameSuffix = hdata
		End Set
	End Property

	Public Property Note() As String
		Get
			Return mstrNote
		End Get
		Set(ByVal hdata As String)
			mstrNote = hdata
		End Set
	End Property


	Public Property HomeAdrCountry() As String
		Get
			Return mstrHomeAdrCountry
		End Get
		Set(ByVal Value As String)
			mstrHomeAdrCountry = Value
		End Set
	End Property

	Public Property OrgURL() As String
		Get
			Return mstrOrgURL
		End Get
		Set(ByVal Value As String)
			mstrOrgURL = Value
		End Set
	End Property

	Public Property OrgName() As String
		Get
			Return mstrOrgName
		End Get
		Set(ByVal Value As String)
			mstrOrgName = Value
		End Set
	End Property

	Public Property OrgTitle() As String
		Get
			Return mstrOrgTitle
		End Get
		Set(ByVal Value As String)
			mstrOrgTitle = Value
		End Set
	End Property

	''' <summary>
	''' Raw multi-line form. Set directly, it keeps every line, while the OrgAdrStreet1 to 3 setters
	''' keep only the first three.
	''' </summary>
	Public Property OrgAdrStreetFull() As String
		Get
			Return mstrOrgAdrStreetFull
		End Get
		Set(ByVal Value As String)
			' Stored exactly as given with no change to line endings, so text joined with lone LFs
			' reads back through OrgAdrStreet1 as one whole line.
			mstrOrgAdrStreetFull = Value
		End Set
	End Property

	''' <summary>
	''' pintLine is 1-based; a number past the last line, or below 1, returns Nothing.
	''' </summary>
	Private Function GetStreetLine(ByRef pintLine As Short) As String
		' Splits on the two-character CRLF only, so a lone LF stays inside a line.
		Dim paryAdr() As String = Strings.Split(mstrOrgAdrStreetFull, vbCrLf, , CompareMethod.Text)
		Dim pintLoop As Int16
		Dim pstrAdr As String

		' Scans instead of indexing, so an out-of-range line number gives Nothing rather than an
		' exception.
		For pintLoop = 0 To CShort(UBound(paryAdr))
			If pintLoop + 1 = pintLine Then
				pstrAdr = paryAdr(pintLoop)
				Exit For
			End If
		Next
		' pstrAdr stays Nothing when no index matched; the street setters concatenate that as an
		' empty string.
		Return pstrAdr

	End Function

	''' <summary>
	''' XmlSerializer skips these three, so loading a saved contact keeps every line of
	''' OrgAdrStreetFull.
	''' </summary>
	<System.Xml.Serialization.XmlIgnore()> Public Property OrgAdrStreet1() As String
		Get
			' The literal 1 is passed to a ByRef parameter, so GetStreetLine receives a temporary
			' and nothing of the caller can change.
			Return GetStreetLine(1)
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrStreetFull = Value & vbCrLf & GetStreetLine(2) & vbCrLf & GetStreetLine(3)
		End Set
	End Property

	<System.Xml.Serialization.XmlIgnore()> Public Property OrgAdrStreet2() As String
		Get
			Return GetStreetLine(2)
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrStreetFull = GetStreetLine(1) & vbCrLf & Value & vbCrLf & GetStreetLine(3)
		End Set
	End Property

	<System.Xml.Serialization.XmlIgnore()> Public Property OrgAdrStreet3() As String
		Get
			Return GetStreetLine(3)
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrStreetFull = GetStreetLine(1) & vbCrLf & GetStreetLine(2) & vbCrLf & Value
		End Set
	End Property


	Public Property OrgAdrCity() As String
		Get
			Return mstrOrgAdrCity
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrCity = Value
		End Set
	End Property

	Public Property OrgAdrState() As String
		Get
			Return mstrOrgAdrState
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrState = Value
		End Set
	End Property

	Public Property OrgAdrZip() As String
		Get
			Return mstrOrgAdrZip
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrZip = Value
		End Set
	End Property

	Public Property OrgAdrCountry() As String
		Get
			Return mstrOrgAdrCountry
		End Get
		Set(ByVal Value As String)
			mstrOrgAdrCountry = Value
		End Set
	End Property
	Public Property OrgType() As String
		Get
			Return mstrOrgType
		End Get
		Set(ByVal Value As String)
			mstrOrgType = Value
		End Set
	End Property
	Public Property OrgNote() As String
		Get
			Return mstrOrgNote
		End Get
		Set(ByVal Value As String)
			mstrOrgNote = Value
		End Set
	End Property
	Public Property OrgTel() As String
		Get
			Return mstrOrgTel
		End Get
		Set(ByVal Value As String)
			mstrOrgTel = Value
		End Set
	End Property

	Public Property OrgTelFax() As String
		Get
			Return mstrOrgTelFax
		End Get
		Set(ByVal Value As String)
			mstrOrgTelFax = Value
		End Set
	End Property

	Public Property OrgTelMsg() As String
		Get
			Return mstrOrgTelMsg
		End Get
		Set(ByVal Value As String)
			mstrOrgTelMsg = Value
		End Set
	End Property

	Public Property OrgTelCell() As String
		Get
			Return mstrOrgTelCell
		End Get
		Set(ByVal Value As String)
			mstrOrgTelCell = Value
		End Set
	End Property

	Public Property OrgTelPager() As String
		Get
			Return mstrOrgTelPager
		End Get
		Set(ByVal Value As String)
			mstrOrgTelPager = Value
		End Set
	End Property

	Public Property OrgTelCar() As String
		Get
			Return mstrOrgTelCar
		End Get
		Set(ByVal Value As String)
			mstrOrgTelCar = Value
		End Set
	End Property

	Public Property OrgTelISDN() As String
		Get
			Return mstrOrgTelISDN
		End Get
		Set(ByVal Value As String)
			mstrOrgTelISDN = Value
		End Set
	End Property

	Public Property OrgTelVideo() As String
		Get
			Return mstrOrgTelVideo
		End Get
		Set(ByVal Value As String)
			mstrOrgTelVideo = Value
		End Set
	End Property
	Public Property OrgEmail() As String
		Get
			Return mstrOrgEmail
		End Get
		Set(ByVal Value As String)
			mstrOrgEmail = Value
		End Set
	End Property
	Public Property OrgEmailType() As String
		Get
			Return mstrOrgEmailType
		End Get
		Set(ByVal Value As String)
			mstrOrgEmailType = Value
		End Set
	End Property

	Public Property HomeAdrStreet() As String
		Get
			Return mstrHomeAdrStreet
		End Get
		Set(ByVal Value As String)
			mstrHomeAdrStreet = Value
		End Set
	End Property

	Public Property HomeAdrCity() As String
		Get
			Return mstrHomeAdrCity
		End Get
		Set(ByVal Value As String)
			mstrHomeAdrCity = Value
		End Set
	End Property

	Public Property HomeAdrState() As String
		Get
			Return mstrHomeAdrState
		End Get
		Set(ByVal Value As String)
			mstrHomeAdrState = Value
		End Set
	End Property

	Public Property HomeType() As String
		Get
			Return mstrHomeType
		End Get
		Set(ByVal Value As String)
			mstrHomeType = Value
		End Set
	End Property

	Public Property HomeTel() As String
		Get
			Return mstrHomeTel
		End Get
		Set(ByVal Value As String)
			mstrHomeTel = Value
		End Set
	End Property

	Public Property HomeEmail() As String
		Get
			Return mstrHomeEmail
		End Get
		Set(ByVal Value As String)
			mstrHomeEmail = Value
		End Set
	End Property

	Public Property HomeEmailType() As String
		Get
			Return mstrHomeEmailType
		End Get
		Set(ByVal Value As String)
			mstrHomeEmailType = Value
		End Set
	End Property

	Public Property NameGiven() As String
		Get
			Return mstrNameGiven
		End Get
		Set(ByVal Value As String)
			mstrNameGiven = Value
		End Set
	End Property

	Public Property HomeTelOther() As String
		Get
			Return mstrHomeTelOther
		End Get
		Set(ByVal Value As String)
			mstrHomeTelOther = Value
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

	Public Property OrgDepartment() As String
		Get
			Return mstrOrgDepartment
		End Get
		Set(ByVal Value As String)
			mstrOrgDepartment = Value
		End Set
	End Property

	''' <summary>
	''' Fixed kind for contacts; BaseType does not affect it.
	''' </summary>
	Public Overrides ReadOnly Property ItemType() As welneZaBase.welneZaItemType
		Get
			Return welneZaItemType.welneZaContact
		End Get
	End Property
#End Region
End Class
