Imports System.IO
Imports System.Windows.Forms
Imports welneZa.oStarter
Imports Xunit

<Collection("egw")> Public Class StartTests
    Public Sub New(ByVal env As TestEnv)
        env.Reset()
    End Sub

    ''' <summary>
    ''' Sub Main with no first-time setup done and the log shown at start: while its message loop
    ''' runs, Outlook, the main window, the guide's first page and the log are up; closing the main
    ''' window ends it.
    ''' </summary>
    <Fact> Public Sub MainJoinsOutlookGuideLogAndMainWindow()
        goApp = Nothing
        gSettings.NotFirstTime = False
        gSettings.StartupShowLog = True
        Dim seen As String = Nothing
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               seen = (TypeOf goApp Is Outlook.Application) & " " & frmMain.DefInstance.Visible & " " & frmFirstTime1.DefInstance.Visible & " " & frmLog.DefInstance.Visible
                               frmMain.DefInstance.Close()
                           End Sub
        t.Start()
        basPublic.Main()
        frmFirstTime1.DefInstance.Close()
        frmLog.DefInstance.Hide()
        Assert.Equal("True True True True", seen)
    End Sub

    <Fact> Public Sub AddToLogKeepsMessagesUpToTheLevelSet()
        Dim lstrFile As String = Path.Combine(TestEnv.Dir, "log.txt")
        gSettings.LogLevel = LogLevel.Warning
        gSettings.SaveLog = True
        gSettings.LogPath = lstrFile
        frmLog.DefInstance.txtLog.Text = ""
        AddToLog("info line", LogLevel.Info)
        AddToLog("warning line", LogLevel.Warning)
        AddToLog("critical line", LogLevel.Critical)
        Dim lstrShown As String = frmLog.DefInstance.txtLog.Text
        Assert.DoesNotContain("info line", lstrShown)
        Assert.True(lstrShown.IndexOf("critical line") < lstrShown.IndexOf("warning line"))
        Dim lstrSaved As String = File.ReadAllText(lstrFile)
        Assert.DoesNotContain("info line", lstrSaved)
        Assert.Contains("[WARNING!]: warning line", lstrSaved)
    End Sub
End Class
