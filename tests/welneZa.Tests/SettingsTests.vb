Imports System.IO
Imports welneZa.oStarter
Imports Xunit

''' <summary>
''' The settings window as the user meets it: what it shows comes from gSettings, and Apply
''' writes the controls to the settings file.
''' </summary>
<Collection("egw")> Public Class SettingsTests
    Private ReadOnly mEnv As TestEnv

    Public Sub New(ByVal env As TestEnv)
        mEnv = env
    End Sub

    <Fact> Public Sub ApplyWritesTheControlsToTheSettingsFileAndReopeningShowsThem()
        mEnv.Reset()
        File.Delete(gstrSettingsPath)
        Dim f As frmSettings = frmSettings.DefInstance
        f.Show()
        Assert.Equal("127.0.0.1", f.txtHostname.Text)
        Assert.True(f.optDelAllways.Checked)
        Assert.False(f.cmdApply.Enabled)

        f.txtHostname.Text = "egw.example"
        f.numPort.Value = 8080
        f.txtUsername.Text = "anna"
        f.optDelNever.Checked = True
        f.optOverwriteOutlook.Checked = True
        f.trbLogLevel.Value = 1
        Assert.True(f.cmdApply.Enabled)
        f.cmdApply.PerformClick()
        Assert.False(f.cmdApply.Enabled)
        f.cmdCancel.PerformClick()
        Assert.True(f.IsDisposed)

        Dim s As clsSettings = clsSettings.Deserialize(gstrSettingsPath)
        Assert.Equal("egw.example", s.Hostname)
        Assert.Equal(8080, s.Port)
        Assert.Equal("anna", s.Username)
        Assert.True(s.DeleteNever)
        Assert.True(s.OverwriteOutlook)
        Assert.Equal(1, s.LogLevel)
        Assert.Equal("guest", s.Password)

        ' Reopened, the window shows the applied values; a change then cancelled is not saved.
        Dim lstrFile As String = File.ReadAllText(gstrSettingsPath)
        f = frmSettings.DefInstance
        f.Show()
        Assert.Equal("egw.example", f.txtHostname.Text)
        Assert.Equal(8080D, f.numPort.Value)
        Assert.True(f.optOverwriteOutlook.Checked)
        f.txtHostname.Text = "other.example"
        f.cmdCancel.PerformClick()
        Assert.Equal(lstrFile, File.ReadAllText(gstrSettingsPath))
    End Sub

    ''' <summary>
    ''' The guide's host page shows the saved port also when SSL is on, and closing it with the
    ''' port box emptied still saves the settings, with the port the box last held.
    ''' </summary>
    <Fact> Public Sub GuideHostPageKeepsTheSavedPortAndSavesWithAnEmptiedPortBox()
        mEnv.Reset()
        File.Delete(gstrSettingsPath)
        gSettings.UseSSL = True
        gSettings.Port = 8443
        Dim f As frmFirstTime2 = frmFirstTime2.DefInstance
        f.Show()
        Assert.Equal("8443", f.numPort.Text)
        ' Emptied in its text box, as the user does; the port box's own Text turns it back.
        f.numPort.Controls.OfType(Of Windows.Forms.TextBox)().Single().Text = ""
        f.Close()
        Dim s As clsSettings = clsSettings.Deserialize(gstrSettingsPath)
        Assert.Equal(8443, s.Port)
        Assert.True(s.UseSSL)
    End Sub

    ''' <summary>A file that is no settings file is let go, so the settings can be saved over it.</summary>
    <Fact> Public Sub AFileThatIsNoSettingsFileCanBeSavedOver()
        Dim lstrPath As String = Path.Combine(TestEnv.Dir, "notsettings.xml")
        File.WriteAllText(lstrPath, "<other/>")
        Assert.Null(clsSettings.Deserialize(lstrPath))
        clsSettings.Serialize(lstrPath, New clsSettings)
        Assert.Equal("demo", clsSettings.Deserialize(lstrPath).Username)
    End Sub

    ''' <summary>
    ''' The Utilities tab's contacts folder check passes over an item in the folder that is no
    ''' contact (Outlook's contact groups; the stand-in has none, so an appointment stands in).
    ''' </summary>
    <Fact> Public Sub UtilitiesContactsFolderCheckPassesOverItemsThatAreNoContacts()
        mEnv.Reset()
        File.WriteAllText(Path.Combine(TestEnv.Dir, "outlook.xml"), "<OutlookStandIn><Contacts>" &
            "<ContactItem><EntryID>C1</EntryID><LastModificationTime>2026-01-01T10:00:00</LastModificationTime><FullName>Anna</FullName></ContactItem>" &
            "<AppointmentItem><EntryID>G1</EntryID><LastModificationTime>2026-01-01T10:00:00</LastModificationTime><Subject>Team</Subject></AppointmentItem>" &
            "</Contacts></OutlookStandIn>")
        goApp = New Outlook.Application
        frmLog.DefInstance.txtLog.Text = ""
        Dim f As frmSettings = frmSettings.DefInstance
        f.Show()
        f.SSTab1.SelectedTab = f._SSTab1_TabPage4
        f.chkEnableUtils.Checked = True
        f.rdooContacts.Checked = True
        f.cmdCheckFolder.PerformClick()
        f.cmdCancel.PerformClick()
        Assert.Contains("Check is finished", frmLog.DefInstance.txtLog.Text)
    End Sub
End Class
