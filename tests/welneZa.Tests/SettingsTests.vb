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
End Class
