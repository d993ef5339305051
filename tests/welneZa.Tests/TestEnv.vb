Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports welneZa.oStarter
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the eGroupware stand-in server from stubs/ on a free loopback port for the tests that
''' talk to it, and points the program's settings, sync databases and the Outlook stand-in at a
''' temporary folder before the program's module is first touched.
''' </summary>
Public Class TestEnv
    Implements IDisposable

    Public Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "welneZaTests" & Process.GetCurrentProcess().Id)
    Private mServer As Process
    Public Port As Integer

    Shared Sub New()
        Directory.CreateDirectory(Path.Combine(Dir, "config", "eGWOSync"))
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Dir, "config"))
        Environment.SetEnvironmentVariable("OUTLOOK_STANDIN_FILE", Path.Combine(Dir, "outlook.xml"))
    End Sub

    Public ReadOnly Property Url() As String
        Get
            Return "http://127.0.0.1:" & Port & "/egroupware/xmlrpc.php"
        End Get
    End Property

    ''' <summary>
    ''' A new, empty server; fresh settings for it (no dialog: password saved, no version check),
    ''' an empty Outlook stand-in and no sync databases. pstrServerArgs goes to the server after its URL.
    ''' </summary>
    Public Sub Reset(Optional ByVal pstrServerArgs As String = "")
        If mServer IsNot Nothing Then Dispose()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "egwserver.exe") & """ " & Url & " " & pstrServerArgs)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        mServer = Process.Start(psi)
        mServer.StandardOutput.ReadLine() ' "egwserver listening on ..."

        File.Delete(Path.Combine(Dir, "outlook.xml"))
        For Each f As String In Directory.GetFiles(Dir, "*Sync.xml", SearchOption.AllDirectories)
            File.Delete(f)
        Next
        gSettings = New clsSettings
        With gSettings
            .Hostname = "127.0.0.1"
            .Port = Port
            .SavePassword = True
            .CheckForNewVersion = False
            .DeleteAllways = True
            .OverwriteeGW = True
        End With
        goApp = New Outlook.Application
        gbolSyncRunning = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mServer.Kill()
        mServer.WaitForExit()
    End Sub
End Class

<CollectionDefinition("egw")> Public Class EgwCollection
    Implements ICollectionFixture(Of TestEnv)
End Class
