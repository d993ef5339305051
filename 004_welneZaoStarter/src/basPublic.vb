Imports System.Net
Imports System.io

''' <summary>
''' Shared state and helpers for the whole program: sync objects, settings, logging, tray interop
''' and shell launching.
''' </summary>
Friend Module basPublic
#Region " Public variables "

    'Is sync running
    Public gbolSyncRunning As Boolean = False

    'Global outlook application
    Public goApp As Outlook.Application

    'The actual sync classes
    Public goCalendarSync As New clsCalendarSync
    ''' <summary>
    ''' One instance of each sync class is created when the module loads, and every caller shares
    ''' it.
    ''' </summary>
    Public goContactSync As New clsContactSync
    Public goNoteSync As New clsNoteSync
    Public goToDoSync As New clsToDoSync

    'Timestamp of last sync
    Public gdatContactLastSync As Date
    Public gdatCalendarLastSync As Date

    'Global eGroupware Time class so we doesn't need to create a new one eaxh time
    Public geGWTime As welneZa.Control.welneZaSystemCtl.welneZaTime

    'Calculated offset between local and server time
    Public gintServerOffset As Integer = 0

    'Required welneZa version
    Public gstrRequiredeGWVer As String = "1.2.007"

#End Region

#Region " Settings "

    'Settings functions
    Public gstrSettingsPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\settings.xml"
    ''' <summary>
    ''' Module fields are initialised in declaration order, so gstrSettingsPath must stay above this
    ''' line or Deserialize would get Nothing. A file that is not a settings file gives fresh settings.
    ''' </summary>
    Public gSettings As clsSettings = If(clsSettings.Deserialize(gstrSettingsPath), New clsSettings)

#End Region

#Region " Log "

    'Log functions
    Enum LogLevel
        ''' <summary>
        ''' A higher value is more verbose. A message is kept when the configured level is at least
        ''' its own level, so Debug keeps everything and None keeps nothing.
        ''' </summary>
        Debug = 4
        Info = 3
        Warning = 2
        Critical = 1
        None = 0
    End Enum

    ''' <summary>
    ''' The newest entry goes at the top of the log window, but it is appended to the end of the
    ''' file, so the two read in opposite orders.
    ''' </summary>
    Public Sub AddToLog(ByVal pstrString As String, ByVal penuLogLevel As LogLevel)
        'Go in to log file
        Dim lstrOut As String
        Select Case penuLogLevel
            Case LogLevel.Debug
                lstrOut = Now.ToShortDateString & " " & Now.ToLongTimeString & " [DEBUG]: "
            Case LogLevel.Info
                lstrOut = Now.ToShortDateString & " " & Now.ToLongTimeString & " [INFO]: "
            Case LogLevel.Warning
                lstrOut = Now.ToShortDateString & " " & Now.ToLongTimeString & " [WARNING!]: "
            Case LogLevel.Critical
                lstrOut = Now.ToShortDateString & " " & Now.ToLongTimeString & " [CRITICAL!!]: "
            Case LogLevel.None
                ' A message sent at level None is never shown or written.
                Exit Sub
        End Select

        'Only go in log if enabled
        If gSettings.LogLevel >= penuLogLevel Then
            'Write the message to form
            frmLog.DefInstance.txtLog.Text = lstrOut & pstrString & vbCrLf & frmLog.DefInstance.txtLog.Text
            If gSettings.SaveLog Then
                ' WriteLine puts quotation marks around strings, so each file line is quoted. File
                ' number 1 is closed before returning so the next call can reuse it.
                FileOpen(1, gSettings.LogPath, OpenMode.Append)
                WriteLine(1, lstrOut & pstrString)
                FileClose(1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' This writes no matter what LogLevel or SaveLog are set to.
    ''' </summary>
    Public Sub WriteXMLLog(ByVal pstrLog As String)
        'Get exactly what to send and write to log
        FileOpen(1, gSettings.XMLLogPath, OpenMode.Append)
        WriteLine(1, Now.ToShortDateString & "@" & Now.ToLongTimeString & ": ")
        WriteLine(1, pstrLog)
        WriteLine(1, "")
        FileClose(1)

    End Sub

#End Region

#Region " MAPI Calls "

    Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer


    'Tray Icon Stuff
    Declare Function Shell_NotifyIcon Lib "shell32" Alias "Shell_NotifyIconA" _
    (ByVal dwMessage As Integer, ByRef pnid As NOTIFYICONDATA) As Boolean

    'Tray notification stuff
    Public Structure NOTIFYICONDATA
        ''' <summary>
        ''' szTip is marshalled as a fixed inline buffer of 64 characters, so longer tooltips are
        ''' cut off.
        ''' </summary>
        Dim cbSize As Integer
        Dim hWnd As Integer
        Dim uId As Integer
        Dim uFlags As Integer
        Dim uCallBackMessage As Integer
        Dim hIcon As Integer
        <VBFixedString(64), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=64)> _
        Dim szTip As String
    End Structure

    Private Declare Function apiShellExecute Lib "Shell32.dll" _
      Alias "ShellExecuteA" (ByVal hWnd As Integer, _
      ByVal lpOperation As String, _
      ByVal lpFile As String, _
      ByVal lpParameters As String, _
      ByVal lpDirectory As String, _
      ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' NIM values choose the Shell_NotifyIcon action, and NIF flags in uFlags say which fields of
    ''' the structure to read.
    ''' </summary>
    Public Const NIM_ADD As Short = &H0
    Public Const NIM_MODIFY As Short = &H1
    Public Const NIM_DELETE As Short = &H2
    Public Const NIF_MESSAGE As Short = &H1
    Public Const NIF_ICON As Short = &H2
    Public Const NIF_TIP As Short = &H4
    Public Const WM_MOUSEMOVE As Short = &H200
    Public Const WM_LBUTTONDOWN As Short = &H201 'Button down
    Public Const WM_LBUTTONUP As Short = &H202    'Button up
    Public Const WM_LBUTTONDBLCLK As Short = &H203 'Double-click
    Public Const WM_RBUTTONDOWN As Short = &H204 'Button down
    Public Const WM_RBUTTONUP As Short = &H205   'Button up
    Public Const WM_RBUTTONDBLCLK As Short = &H206 'Double-click

    Public nid As NOTIFYICONDATA
#End Region

#Region " Console "

    ''' <summary>
    ''' The four syncs run one after another in this order, each starting after the one before
    ''' returns.
    ''' </summary>
    Public Sub SyncAll()
        SyncCalendar()
        SyncContact()
        SyncNotes()
        SyncToDo()
    End Sub

    Public Sub SyncCalendar()
        goCalendarSync.SyncAll()
    End Sub

    Public Sub SyncContact()
        goContactSync.SyncAll()
    End Sub

    Public Sub SyncNotes()
        goNoteSync.SyncAll()
    End Sub

    Public Sub SyncToDo()
        goToDoSync.SyncAll()
    End Sub

    ''' <summary>
    ''' Start of the program: Outlook first, then the first-time guide, the version check and the
    ''' log window as the settings say, and the main window until it closes.
    ''' </summary>
    Public Sub Main()
        goApp = CreateObject("Outlook.Application")
        frmMain.DefInstance.Show()
        If Not gSettings.NotFirstTime Then frmFirstTime1.DefInstance.Show()
        If gSettings.CheckForNewVersion Then CheckForNewVersion()
        If gSettings.StartupShowLog Then frmLog.DefInstance.Show()
        Application.Run(frmMain.DefInstance)
    End Sub

    ''' <summary>
    ''' Only the calendar and contact syncs are told to cancel here.
    ''' </summary>
    Public Sub CancelSyncNow()
        goCalendarSync.CancelSync = True
        goContactSync.CancelSync = True
    End Sub

#End Region

#Region " Utils "

    ''' <summary>
    ''' ShellExecuteA reports success with a value above 32, so 32 is used as the threshold rather
    ''' than as an error code.
    ''' </summary>
    Private Const ERROR_SUCCESS As Short = 32&
    Private Const ERROR_NO_ASSOC As Short = 31&
    Private Const ERROR_OUT_OF_MEM As Short = 0&
    Private Const ERROR_FILE_NOT_FOUND As Short = 2&
    Private Const ERROR_PATH_NOT_FOUND As Short = 3&
    Private Const ERROR_BAD_FORMAT As Short = 11&
    Public Const WIN_NORMAL As Short = 1
    Public Const WIN_MAX As Short = 3
    Public Const WIN_MIN As Short = 2

    ''' <summary>
    ''' Returns the code, then a comma and a message if there is one. For example, success gives
    ''' "-1" and a missing file gives "2, Error: File not found.  Couldn't Execute!".
    ''' </summary>
    Public Function ShellExecute(ByRef stFile As String, ByRef lShowHow As Integer) As Object
        Dim ldblDesktop As Double
        Dim lintRet As Integer
        Dim lstrMsg As String
        Dim lobjTaskID As Object

        'Let Windows open the file with its associated program
        lintRet = apiShellExecute(ldblDesktop, vbNullString, stFile, vbNullString, vbNullString, lShowHow)

        If lintRet > ERROR_SUCCESS Then
            lstrMsg = vbNullString
            lintRet = -1
        Else
            Select Case lintRet
                Case ERROR_NO_ASSOC
                    'No program associated, let the user pick one
                    lobjTaskID = Shell("rundll32.exe shell32.dll,OpenAs_RunDLL " & stFile, AppWinStyle.NormalFocus)
                    ' True converts to -1, so opening the Open With dialog reports the same -1 as
                    ' success, and a failed start gives 0.
                    lintRet = (lobjTaskID <> 0)
                Case ERROR_OUT_OF_MEM
                    lstrMsg = "Error: Out of Memory/Resources. Couldn't Execute!"
                Case ERROR_FILE_NOT_FOUND
                    lstrMsg = "Error: File not found.  Couldn't Execute!"
                Case ERROR_PATH_NOT_FOUND
                    lstrMsg = "Error: Path not found. Couldn't Execute!"
                Case ERROR_BAD_FORMAT
                    lstrMsg = "Error:  Bad File Format. Couldn't Execute!"
            End Select
        End If

        Return lintRet & IIf(lstrMsg = "", vbNullString, ", " & lstrMsg)
    End Function

    ''' <summary>
    ''' Returns True only when a newer version is listed, whether or not the user chooses to open
    ''' the site.
    ''' </summary>
    Public Function CheckForNewVersion() As Boolean
        Dim lstrURL As String = "http://egwosync.syncsite.example/egwosyncver.txt"

        'Try To build the WebClient
        Dim c As New System.Net.WebClient
        Dim s As System.IO.Stream
        Dim sr As System.IO.StreamReader
        Dim lstrRemoteVer As String

        Try
            c.Headers.Add("User-Agent", "eGWOSync_v" & Application.ProductVersion)
            s = c.OpenRead(lstrURL)
            sr = New System.IO.StreamReader(s)
            lstrRemoteVer = sr.ReadLine

            'First line is a header, the version follows on the next line
            If lstrRemoteVer = "Current version:" Then
                lstrRemoteVer = sr.ReadLine

                If New Version(Application.ProductVersion) < New Version(lstrRemoteVer) Then
                    'New version avilable
                    If MsgBox(gstrNewVer, MsgBoxStyle.Information Or MsgBoxStyle.YesNo, gstrNewVerTitle) = MsgBoxResult.Yes Then
                        ShellExecute("http://egwosync.syncsite.example", WIN_NORMAL)
                    End If
                    Return True
                End If
            End If
            Return False

        Catch exp As WebException
            AddToLog(gstrNewVerFailed & exp.Message, LogLevel.Warning)
            Return False
        Finally
            If s IsNot Nothing Then s.Close()
            c.Dispose()
        End Try
    End Function
#End Region

End Module
