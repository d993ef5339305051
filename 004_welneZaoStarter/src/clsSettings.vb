' Holds the starter's user settings (server address, login, logging, conflict modes and remembered
' window positions) and saves them to and loads them from an XML file through XmlSerializer. Only
' public read/write properties reach the file, so the private fields persist through their
' properties, while the read-only URL and welneZaLoginInfo are computed on each read. Serialize
' writes an instance, creating the target directory first. Deserialize reads one back, or gives
' defaults when no file exists. SetPlaceAndSize records a form's bounds under its Name, which
' GetPlace and GetSize later copy back onto a form with the same Name.
Imports System.IO

<Serializable()> Public Class clsSettings

    Private mbolShowLog As Boolean = False
    Private mbolNotFirstTime As Boolean = False
    ''' <summary>
    ''' Delete mode shared by DeleteAskUser (1, the default), DeleteAllways (2) and DeleteNever (3);
    ''' only one of those properties reads True at a time.
    ''' </summary>
    Private mbytDelete As Byte = 1
    Private mbytOverwrite As Byte = 1
    Private mstrUsername As String = "demo"
    Private mstrPassword As String = "guest"
    Private mstrDomain As String = "default"
    Private mbolSavePassword As Boolean = False
    Private mintPort As Int32 = 80
    Private mstrURI As String = "/egroupware/xmlrpc.php"
    Private mstrHostname As String = "www.egroupware.org"
    Private mbolSaveLog As Boolean = False
    Private mbolSaveXMLLog As Boolean = False
    Private mstrLogFile As String = "c:\egwosync.log"
    Private mstrXMLLogFile As String = "c:\egwosyncxml.log"
    ''' <summary>
    ''' Remembered form bounds, matched by Form.Name; persisted through FrmPlaceSizeCol.
    ''' </summary>
    Private mcolForms As New clsFormPlaceAndSizeCol
    Private meGWLoginInfo As New welneZa.Control.welneZaSystemCtl.welneZaLoginInfo
    ''' <summary>
    ''' Stored as a plain Int32 so it round-trips through XML; starts at the Info member of
    ''' basPublic.LogLevel.
    ''' </summary>
    Private mintLogLevel As Int32 = basPublic.LogLevel.Info
    Private mbolCheckTime As Boolean = False
    Private mbolSaveDB As Boolean = False
    Private mbolCheckeGWOSyncVer As Boolean = True
    Private mbolCheckeGWVer As Boolean = True
    Private mbolUseSSL As Boolean = False
    Private mbolUseServerTimeOffset As Boolean = True

    ''' <summary>
    ''' The directory of filename is created when absent, then the whole instance is written,
    ''' replacing any existing file. An InvalidOperationException from the serializer is rethrown as
    ''' a general Exception carrying a fixed message, so its original detail is dropped.
    ''' </summary>
    Public Shared Sub Serialize(ByVal filename As String, ByVal item As clsSettings)
        Try
            If Not (System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(filename))) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(filename))
            End If
            Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(clsSettings))
            Dim objTextWriter As New StreamWriter(filename)
            serializer.Serialize(objTextWriter, item)
            objTextWriter.Close()
        Catch ex As InvalidOperationException
            Throw New System.Exception("Check class cItem, all derrived classes must be listed with " & _
                       "the [ XmlInclude(GetType(derrivedClass)) ] attribute!")
        End Try
    End Sub

    ''' <summary>
    ''' A missing file yields a new instance with the field defaults above. If the XML root does not
    ''' match clsSettings, CanDeserialize is False and the function ends without a value, returning
    ''' Nothing. An InvalidOperationException is shown in a message box and also leads to Nothing.
    ''' Any other exception is shown and then rethrown.
    ''' </summary>
    Public Shared Function Deserialize(ByVal filename As String) As clsSettings
        Try
            If File.Exists(filename) Then
                Using fs As New FileStream(filename, FileMode.Open)
                    Dim Serializer As New System.Xml.Serialization.XmlSerializer(GetType(clsSettings))
                    Dim xmlReader As Xml.XmlReader = New Xml.XmlTextReader(fs)
                    If Serializer.CanDeserialize(xmlReader) Then
                        Dim item As clsSettings = CType(Serializer.Deserialize(xmlReader), clsSettings)
                        fs.Close()
                        Return item
                    End If
                End Using
            Else
                Return New clsSettings
            End If
        Catch ex As InvalidOperationException
            MsgBox(ex.ToString)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only the first entry whose Name equals the form's Name is used, and only Top and Left are
    ''' copied. A form with no entry keeps its current position. The same form object is returned.
    ''' </summary>
    Public Function GetPlace(ByRef pfrmForm As System.Windows.Forms.Form) As System.Windows.Forms.Form
        Dim oCur As clsFormPlaceAndSize
        For Each oCur In mcolForms
            If oCur.Name = pfrmForm.Name Then
                pfrmForm.Top = oCur.Top
                pfrmForm.Left = oCur.Left
                GetPlace = pfrmForm
                Exit Function
            End If
        Next
        GetPlace = pfrmForm
        Exit Function
    End Function

    ''' <summary>
    ''' Unlike GetPlace, the loop does not stop at a match, so when the collection holds several
    ''' entries with one Name, the last one sets Width and Height.
    ''' </summary>
    Public Function GetSize(ByRef pfrmForm As System.Windows.Forms.Form) As System.Windows.Forms.Form
        Dim oCur As clsFormPlaceAndSize
        For Each oCur In mcolForms
            If oCur.Name = pfrmForm.Name Then
                pfrmForm.Width = oCur.Width
                pfrmForm.Height = oCur.Height
            End If
        Next
        GetSize = pfrmForm
    End Function

    ''' <summary>
    ''' Updates the first entry with the form's Name in place, or appends a new entry, so calls
    ''' through this method alone never create two entries with the same Name. Maximized and
    ''' Minimized are not set here and keep their defaults.
    ''' </summary>
    Public Sub SetPlaceAndSize(ByVal pfrmForm As System.Windows.Forms.Form)
        Dim oCur As clsFormPlaceAndSize
        For Each oCur In mcolForms
            If oCur.Name = pfrmForm.Name Then
                With pfrmForm
                    oCur.Name = .Name
                    oCur.Width = .Width
                    oCur.Height = .Height
                    oCur.Top = .Top
                    oCur.Left = .Left
                End With
                Exit Sub
            End If
        Next
        oCur = New clsFormPlaceAndSize
        With pfrmForm
            oCur.Name = .Name
            oCur.Width = .Width
            oCur.Height = .Height
            oCur.Top = .Top
            oCur.Left = .Left
        End With
        mcolForms.Add(oCur)
    End Sub

    Public Property StartupShowLog() As Boolean
        Get
            Return mbolShowLog
        End Get
        Set(ByVal Value As Boolean)
            mbolShowLog = Value
        End Set
    End Property

    Public Property NotFirstTime() As Boolean
        Get
            Return mbolNotFirstTime
        End Get
        Set(ByVal Value As Boolean)
            mbolNotFirstTime = Value
        End Set
    End Property
    Public Property CheckForNewVersion() As Boolean
        Get
            Return mbolCheckeGWOSyncVer
        End Get
        Set(ByVal Value As Boolean)
            mbolCheckeGWOSyncVer = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting any of DeleteAllways, DeleteAskUser or DeleteNever to True switches mbytDelete to
    ''' that property's mode. Setting one to False changes nothing. For example, DeleteNever = True
    ''' stores 3, and a later DeleteAskUser = False leaves 3 in place.
    ''' </summary>
    Public Property DeleteAllways() As Boolean
        Get
            If mbytDelete = 2 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then mbytDelete = 2
        End Set
    End Property
    Public Property DeleteAskUser() As Boolean
        Get
            If mbytDelete = 1 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then mbytDelete = 1
        End Set
    End Property
    Public Property DeleteNever() As Boolean
        Get
            If mbytDelete = 3 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then mbytDelete = 3
        End Set
    End Property

    ''' <summary>
    ''' OverwriteOutlook, OverwriteAskUser and OverwriteeGW use the same scheme on their own
    ''' byte: 1 means ask, 2 means Outlook, 3 means welneZa. A False assignment never clears the
    ''' mode.
    ''' </summary>
    Public Property OverwriteOutlook() As Boolean
        Get
            If mbytOverwrite = 2 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then mbytOverwrite = 2
        End Set
    End Property
    Public Property OverwriteAskUser() As Boolean
        Get
            If mbytOverwrite = 1 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then mbytOverwrite = 1
        End Set
    End Property
    Public Property OverwriteeGW() As Boolean
        Get
            If mbytOverwrite = 3 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then mbytOverwrite = 3
        End Set
    End Property

    Public Property CheckServerTime() As Boolean
        Get
            Return mbolCheckTime
        End Get
        Set(ByVal Value As Boolean)
            mbolCheckTime = Value
        End Set
    End Property

    Public Property SaveDB() As Boolean
        Get
            Return mbolSaveDB
        End Get
        Set(ByVal Value As Boolean)
            mbolSaveDB = Value
        End Set
    End Property

    Public Property Username() As String
        Get
            Return mstrUsername
        End Get
        Set(ByVal Value As String)
            mstrUsername = Value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return mstrPassword
        End Get
        Set(ByVal Value As String)
            mstrPassword = Value
        End Set
    End Property
    Public Property SavePassword() As Boolean
        Get
            Return mbolSavePassword
        End Get
        Set(ByVal Value As Boolean)
            mbolSavePassword = Value
        End Set
    End Property

    Public Property Domain() As String
        Get
            Return mstrDomain
        End Get
        Set(ByVal Value As String)
            mstrDomain = Value
        End Set
    End Property

    Public Property UseSSL() As Boolean
        Get
            Return mbolUseSSL
        End Get
        Set(ByVal Value As Boolean)
            mbolUseSSL = Value
        End Set
    End Property

    Public ReadOnly Property URL() As String
        Get
            Dim protocol As String
            If LCase(Left(mstrHostname, 7)) = "http://" Then
                protocol = mstrHostname
            Else
                If LCase(Left(mstrHostname, 8)) <> "https://" Then
                    If mbolUseSSL Then
                        protocol = "https://" & mstrHostname
                    Else
                        protocol = "http://" & mstrHostname
                    End If
                Else
                    protocol = mstrHostname
                End If
            End If
            Dim uri As String
            If Left(mstrURI, 1) <> "/" Then
                uri = "/" & mstrURI
            Else
                uri = mstrURI
            End If
            Return protocol & ":" & mintPort & uri
        End Get
    End Property
    ''' <summary>
    ''' Raw value as entered; URL adds the leading slash, not this property.
    ''' </summary>
    Public Property URI() As String
        Get
            Return mstrURI
        End Get
        Set(ByVal Value As String)
            mstrURI = Value
        End Set
    End Property
    Public Property Hostname() As String
        Get
            Return mstrHostname
        End Get
        Set(ByVal Value As String)
            mstrHostname = Value
        End Set
    End Property
    Public Property Port() As Int32
        Get
            Return mintPort
        End Get
        Set(ByVal Value As Int32)
            mintPort = Value
        End Set
    End Property

    Public Property LogLevel() As Int32
        Get
            Return mintLogLevel
        End Get
        Set(ByVal Value As Int32)
            mintLogLevel = Value
        End Set
    End Property

    Public Property SaveLog() As Boolean
        Get
            Return mbolSaveLog
        End Get
        Set(ByVal Value As Boolean)
            mbolSaveLog = Value
        End Set
    End Property
    Public Property LogPath() As String
        Get
            Return mstrLogFile
        End Get
        Set(ByVal Value As String)
            mstrLogFile = Value
        End Set
    End Property

    Public Property SaveXMLLog() As Boolean
        Get
            Return mbolSaveXMLLog
        End Get
        Set(ByVal Value As Boolean)
            mbolSaveXMLLog = Value
        End Set
    End Property
    Public Property XMLLogPath() As String
        Get
            Return mstrXMLLogFile
        End Get
        Set(ByVal Value As String)
            mstrXMLLogFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the live collection, not a copy, so callers and the serializer work on the same list
    ''' that GetPlace, GetSize and SetPlaceAndSize use.
    ''' </summary>
    Public Property FrmPlaceSizeCol() As clsFormPlaceAndSizeCol
        Get
            Return mcolForms
        End Get
        Set(ByVal Value As clsFormPlaceAndSizeCol)
            mcolForms = Value
        End Set
    End Property

    Public Property CheckeGWVersion() As Boolean
        Get
            Return mbolCheckeGWVer
        End Get
        Set(ByVal Value As Boolean)
            mbolCheckeGWVer = Value
        End Set
    End Property
    ''' <summary>
    ''' Always reports the running application's version. The setter discards its value, so a
    ''' version stored in the file is ignored on load.
    ''' </summary>
    Public Property AppVersion() As String
        Get
            Return Application.ProductVersion
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>
    ''' Each read builds a new login record from the stored username, password and domain. When
    ''' SavePassword is False, the stored password is replaced by an InputBox prompt on every read,
    ''' so a cancelled prompt gives an empty password. Because this property is read-only, nothing
    ''' from it goes to the settings file.
    ''' </summary>
    Public ReadOnly Property welneZaLoginInfo() As welneZa.Control.welneZaSystemCtl.welneZaLoginInfo
        Get
            Dim oInfo As welneZa.Control.welneZaSystemCtl.welneZaLoginInfo
            With oInfo
                .username = mstrUsername
                .password = mstrPassword
                .domain = mstrDomain
                If Not mbolSavePassword Then
                    .password = InputBox("Enter Password", "eGWOSync")
                End If
            End With
            Return oInfo
        End Get
    End Property
    Public Property UseServerTimeOffset() As Boolean
        Get
            Return mbolUseServerTimeOffset
        End Get
        Set(ByVal Value As Boolean)
            mbolUseServerTimeOffset = Value
        End Set
    End Property

End Class

''' <summary>
''' One remembered window. Name is the lookup key matched against Form.Name, and Top, Left, Width
''' and Height are in the form's own pixel units.
''' </summary>
<Serializable()> Public Class clsFormPlaceAndSize
    Public Top As Int32
    Public Left As Int32
    Public Width As Int32
    Public Height As Int32
    Public Name As String
    Public Maximized As Boolean
    Public Minimized As Boolean
End Class

''' <summary>
''' Typed wrapper over CollectionBase, so the settings file holds clsFormPlaceAndSize entries, and
''' Item casts each stored object back to that type.
''' </summary>
<Serializable()> Public Class clsFormPlaceAndSizeCol
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Stores the entry without checking for an existing Name; SetPlaceAndSize checks for
    ''' duplicates before calling this.
    ''' </summary>
    Public Overridable Function Add(ByVal Value As clsFormPlaceAndSize) As Int32
        List.Add(Value)
    End Function

    ''' <summary>
    ''' Index is zero-based and passes straight to the underlying list, so out-of-range values raise
    ''' that list's exception.
    ''' </summary>
    Default Public Overridable Property Item(ByVal Index As Int32) As clsFormPlaceAndSize
        Get
            Return CType(List.Item(Index), clsFormPlaceAndSize)
        End Get
        Set(ByVal Value As clsFormPlaceAndSize)
            List.Item(Index) = Value
        End Set
    End Property

End Class
