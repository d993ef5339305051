Imports welneZa.Items
Imports welneZa.Utils
Imports Xunit

Public Class UtilsTests
    ''' <summary>
    ''' The four outcomes the sync classes act on: a side counts as changed only when it is later
    ''' than the last sync.
    ''' </summary>
    <Fact> Public Sub WhichIsNewestDecidesBySyncTime()
        Dim lastSync As Date = #1/1/2026 10:00:00 AM#
        Dim u As New welneZaUtils
        Dim o As New welneZaBase, g As New welneZaBase
        o.LastModOutlook = lastSync.AddMinutes(5) : g.LastModeGW = lastSync.AddMinutes(-10)
        Assert.Equal(welneZaUtils.welneZaNewestItem.OutlookNewest, u.WhichIsNewest(o, g, lastSync))
        o.LastModOutlook = lastSync : g.LastModeGW = lastSync.AddMinutes(1)
        Assert.Equal(welneZaUtils.welneZaNewestItem.eGroupwareNewest, u.WhichIsNewest(o, g, lastSync))
        o.LastModOutlook = lastSync.AddMinutes(5) : g.LastModeGW = lastSync.AddMinutes(10)
        Assert.Equal(welneZaUtils.welneZaNewestItem.BothNewest, u.WhichIsNewest(o, g, lastSync))
        o.LastModOutlook = lastSync : g.LastModeGW = lastSync
        Assert.Equal(welneZaUtils.welneZaNewestItem.NoNewest, u.WhichIsNewest(o, g, lastSync))
    End Sub

    ''' <summary>
    ''' A sync database cut short in the middle, or holding an item type the serializer does not
    ''' know, is refused with an exception instead of being loaded as Nothing.
    ''' </summary>
    <Fact> Public Sub UnreadableSyncDatabaseIsRefused()
        Dim strPath As String = IO.Path.GetTempFileName()
        Dim strHead As String = "<?xml version=""1.0""?><ArrayOfWelneZaBase xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">"
        For Each strBody As String In {"<welneZaBase><eGWID>1</eGW", "<welneZaBase xsi:type=""welneZaContact""><eGWID>1</eGWID></welneZaBase></ArrayOfWelneZaBase>"}
            IO.File.WriteAllText(strPath, strHead & strBody)
            Assert.ThrowsAny(Of InvalidOperationException)(Function() welneZaBaseCol.Deserialize(strPath))
        Next
        IO.File.Delete(strPath)
    End Sub
End Class
