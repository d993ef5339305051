Imports welneZa.Items
Imports welneZa.Utils
Imports Xunit

Public Class UtilsTests
    ''' <summary>
    ''' The four outcomes the sync classes act on: a side counts as changed only when it is later
    ''' than the last sync.
    ''' </summary>
    <Fact> Public Sub WitchIsNewestDecidesBySyncTime()
        Dim lastSync As Date = #1/1/2026 10:00:00 AM#
        Dim u As New welneZaUtils
        Dim o As New welneZaBase, g As New welneZaBase
        o.LastModOutlook = lastSync.AddMinutes(5) : g.LastModeGW = lastSync.AddMinutes(-10)
        Assert.Equal(welneZaUtils.welneZaNewestItem.OutlookNewest, u.WitchIsNewest(o, g, lastSync))
        o.LastModOutlook = lastSync : g.LastModeGW = lastSync.AddMinutes(1)
        Assert.Equal(welneZaUtils.welneZaNewestItem.eGroupwareNewest, u.WitchIsNewest(o, g, lastSync))
        o.LastModOutlook = lastSync.AddMinutes(5) : g.LastModeGW = lastSync.AddMinutes(10)
        Assert.Equal(welneZaUtils.welneZaNewestItem.BothNewest, u.WitchIsNewest(o, g, lastSync))
        o.LastModOutlook = lastSync : g.LastModeGW = lastSync
        Assert.Equal(welneZaUtils.welneZaNewestItem.NoNewest, u.WitchIsNewest(o, g, lastSync))
    End Sub
End Class
