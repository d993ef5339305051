Imports welneZa.Control
Imports Microsoft.VisualBasic
Imports welneZa.Items
Imports welneZa.oStarter
Imports Xunit

''' <summary>
''' Being in the xUnit collection "egw" makes these tests run one at a time and share one TestEnv.
''' They need that because all of them use the same default Outlook folders, server account and sync
''' database file.
''' </summary>
<Collection("egw")> Public Class ContactSyncTests
    Private ReadOnly mEnv As TestEnv

    ''' <summary>
    ''' xUnit makes a new instance for each test, so calling Reset here gives every test in this
    ''' class a fresh start.
    ''' </summary>
    Public Sub New(ByVal env As TestEnv)
        mEnv = env
        env.Reset()
    End Sub

    ''' <summary>
    ''' Each call logs a new control in with the global settings; the tests that keep it log it out
    ''' themselves at the end.
    ''' </summary>
    Private Function Server() As welneZaContactCtl
        Dim ctl As New welneZaContactCtl
        ctl.Login(gSettings.welneZaLoginInfo, gSettings.URL)
        Return ctl
    End Function

    ''' <summary>
    ''' Returns the first contact in the default Contacts folder with that first name, or Nothing,
    ''' so first names within one test must differ.
    ''' </summary>
    Private Shared Function OutlookContact(ByVal pstrFirst As String) As Outlook.ContactItem
        For Each o As Outlook.ContactItem In OutlookContacts()
            If o.FirstName = pstrFirst Then Return o
        Next
        Return Nothing
    End Function

    Private Shared Function OutlookContacts() As Outlook.Items
        Return goApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts).Items
    End Function

    ''' <summary>
    ''' Lists the base records, then loads each full contact with GetItem to compare the given name,
    ''' one call per record. Returns Nothing when none matches, which the deletion check relies on.
    ''' </summary>
    Private Shared Function ServerContact(ByVal ctl As welneZaContactCtl, ByVal pstrGiven As String) As welneZaContact
        For Each b As welneZaBase In ctl.GetAllBase()
            Dim c = ctl.GetItem(b.eGWID)
            If c.NameGiven = pstrGiven Then Return c
        Next
        Return Nothing
    End Function

    Private Shared Sub AddOutlookContact(ByVal pstrFirst As String, ByVal pstrLast As String)
        Dim c As Outlook.ContactItem = goApp.CreateItem(Outlook.OlItemType.olContactItem)
        c.FirstName = pstrFirst
        c.LastName = pstrLast
        c.FullName = pstrFirst & " " & pstrLast
        c.Email1Address = LCase(pstrFirst) & "@home.example"
        c.BusinessTelephoneNumber = "555-" & pstrLast
        c.BusinessAddressCity = "Town of " & pstrLast
        c.Save()
    End Sub

    Private Shared Function ServerContact(ByVal pstrGiven As String, ByVal pstrFamily As String) As welneZaContact
        Dim c As New welneZaContact
        c.NameGiven = pstrGiven
        c.NameFamily = pstrFamily
        c.HomeEmail = LCase(pstrGiven) & "@home.example"
        c.OrgTel = "555-" & pstrFamily
        c.OrgAdrCity = "Town of " & pstrFamily
        Return c
    End Function

    ''' <summary>
    ''' Counts the records the last run left in the contact sync database under the roaming
    ''' application data folder.
    ''' </summary>
    Private Shared Function SyncedRecords() As Integer
        Return welneZaBaseCol.Deserialize(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\ContactSync.xml").Count
    End Function

    <Fact> Public Sub SyncAllJoinsBothSidesThenCarriesEditsAndDeletes()
        AddOutlookContact("Ann", "Lee")
        AddOutlookContact("Bob", "Ray")
        Dim ctl = Server()
        ctl.SubmitItem(ServerContact("Cid", "Moe"))
        Dim dan = ServerContact("Dan", "Poe")
        ctl.SubmitItem(dan)

        ' Two contacts exist only in Outlook and two only on the server, so a run that joins both
        ' sides leaves four on each and four records.
        goContactSync.SyncAll()

        Assert.False(gbolSyncRunning)
        Assert.Equal(4, OutlookContacts().Count)
        Dim onServer = ctl.GetAllBase()
        Assert.Equal(4, onServer.Count)
        Assert.Equal(4, SyncedRecords())
        Dim ann = ServerContact(ctl, "Ann")
        ' Ann went up, so LastName, Email1Address, BusinessTelephoneNumber and BusinessAddressCity
        ' must land in NameFamily, HomeEmail, OrgTel and OrgAdrCity; the Cid check reads the same
        ' mapping the other way.
        Assert.Equal("Lee ann@home.example 555-Lee Town of Lee", ann.NameFamily & " " & ann.HomeEmail & " " & ann.OrgTel & " " & ann.OrgAdrCity)
        Dim cid = OutlookContact("Cid")
        Assert.Equal("Moe cid@home.example 555-Moe Town of Moe", cid.LastName & " " & cid.Email1Address & " " & cid.BusinessTelephoneNumber & " " & cid.BusinessAddressCity)

        ' Second run: an edit on each side, a contact changed on both (Outlook wins, as set) and
        ' one deleted in Outlook (always delete).
        Threading.Thread.Sleep(1100)
        cid.Email1Address = "cid@new.example"
        cid.Save()
        dan.OrgTel = "555-0000"
        ctl.SubmitItem(dan)
        Dim bob = ServerContact(ctl, "Bob")
        bob.OrgTel = "555-server"
        ctl.SubmitItem(bob)
        OutlookContact("Bob").BusinessTelephoneNumber = "555-outlook"
        OutlookContact("Bob").Save()
        OutlookContact("Ann").Delete()

        goContactSync.SyncAll()

        ' Ann's Outlook deletion reaches the server and leaves the database, so both counts fall
        ' from four to three.
        Assert.Equal(3, ctl.GetAllBase().Count)
        Assert.Equal(3, SyncedRecords())
        Assert.Null(ServerContact(ctl, "Ann"))
        Assert.Equal("cid@new.example", ServerContact(ctl, "Cid").HomeEmail)
        Assert.Equal("555-0000", OutlookContact("Dan").BusinessTelephoneNumber)
        Assert.Equal("555-outlook", ServerContact(ctl, "Bob").OrgTel)

        ' Never delete: a contact deleted in Outlook stays on the server.
        gSettings.DeleteNever = True
        ' With DeleteNever set, removing Cid in Outlook must leave the server copy, still holding
        ' the e-mail edited in the second run.
        OutlookContact("Cid").Delete()
        goContactSync.SyncAll()
        Assert.Equal("cid@new.example", ServerContact(ctl, "Cid").HomeEmail)
        ctl.Logout()
    End Sub

    <Fact> Public Sub WrongPasswordStopsTheSync()
        frmLog.DefInstance.txtLog.Text = ""
        ' A wrong password makes login fail; the run must log that line, clear the running flag
        ' and write no records.
        gSettings.Password = "wrong"
        AddOutlookContact("Ann", "Lee")
        goContactSync.SyncAll()
        Assert.Contains("Login NOT sucessfull... Stopping here..", frmLog.DefInstance.txtLog.Text)
        Assert.False(gbolSyncRunning)
        Assert.Equal(0, SyncedRecords())
    End Sub

    <Fact> Public Sub ContactConversionBothWays()
        ' The item is never saved and only feeds the conversion; oContactCtl makes a new item from
        ' the result, hence the differing EntryIDs.
        Dim o As Outlook.ContactItem = goApp.CreateItem(Outlook.OlItemType.olContactItem)
        o.FirstName = "Ann" : o.MiddleName = "B" : o.LastName = "Lee" : o.Title = "Dr" : o.Suffix = "Jr"
        o.Email1Address = "ann@home.example" : o.Email2Address = "ann@work.example"
        o.HomeAddressStreet = "1 Home Road" : o.HomeAddressCity = "Hometown" : o.HomeAddressCountry = "Homeland"
        o.BusinessAddressStreet = "Floor 2" & vbCrLf & "3 Work Street" : o.CompanyName = "ACME" : o.JobTitle = "Boss"
        o.MobileTelephoneNumber = "555-1" : o.Body = "Met at the fair"

        Dim c = New welneZa.Utils.welneZaConvert(goApp).ConvertToeGW(o)
        ' NameFull joins Title, FirstName, MiddleName, LastName and Suffix with single spaces.
        Assert.Equal("Dr Ann B Lee Jr", c.NameFull)
        Assert.Equal("ann@home.example|ann@work.example", c.HomeEmail & "|" & c.OrgEmail)
        Assert.Equal("1 Home Road|Hometown|Homeland", c.HomeAdrStreet & "|" & c.HomeAdrCity & "|" & c.HomeAdrCountry)
        ' The business street has two lines; only the second is expected in OrgAdrStreet2, and
        ' Body is expected in OrgNote.
        Assert.Equal("3 Work Street|ACME|Boss|555-1", c.OrgAdrStreet2 & "|" & c.OrgName & "|" & c.OrgTitle & "|" & c.OrgTelCell)
        Assert.Equal("Met at the fair", c.OrgNote)

        Dim back = New oContactCtl(goApp).SubmitItem(c)
        Assert.NotEqual(o.EntryID, back.EntryID)
        ' CallByName reads each named property late bound on both items, so one loop checks all
        ' fourteen, including the two-line business street.
        For Each p In New String() {"FirstName", "MiddleName", "LastName", "Title", "Suffix", "Email1Address", "Email2Address", "HomeAddressStreet", "HomeAddressCity", "HomeAddressCountry", "BusinessAddressStreet", "CompanyName", "JobTitle", "MobileTelephoneNumber"}
            Assert.Equal(CallByName(o, p, CallType.Get), CallByName(back, p, CallType.Get))
        Next
    End Sub
    <Fact> Public Sub ContactsDeletedOnTheServerGoFromOutlookAndNewOnesGoUp()
        AddOutlookContact("Ann", "Lee")
        AddOutlookContact("Bob", "Ray")
        goContactSync.SyncAll()
        Dim ctl = Server()
        ' Deleting every server contact directly leaves the pairs known only to the sync database.
        ' The next run must then remove Ann and Bob from Outlook and send the unpaired Cid up.
        For Each b As welneZaBase In ctl.GetAllBase()
            ctl.DelItem(b.eGWID)
        Next
        AddOutlookContact("Cid", "Moe")
        frmLog.DefInstance.txtLog.Text = ""

        goContactSync.SyncAll()

        Assert.DoesNotContain("CRITICAL", frmLog.DefInstance.txtLog.Text)
        Assert.Equal(1, OutlookContacts().Count)
        Assert.Equal(1, ctl.GetAllBase().Count)
        Assert.Equal("Moe", ServerContact(ctl, "Cid").NameFamily)
        ctl.Logout()
    End Sub

    <Fact> Public Sub ContactReadAndSentBackKeepsItsNote()
        Dim ctl = Server()
        Dim xmlData As New CookComputing.XmlRpc.XmlRpcStruct
        ' The contact is written as a raw XML-RPC struct with id 0, and ContactWrite's return
        ' value is used as the new ID. Note and label both get text so the check can tell which
        ' one comes back as Note.
        xmlData.Add("id", 0) : xmlData.Add("n_given", "Eve") : xmlData.Add("note", "Real note") : xmlData.Add("label", "Label text")
        Dim c = ctl.GetItem(CInt(ctl.ContactWrite(xmlData)))
        ' The read item must carry a modification time, not the default Date.
        Assert.NotEqual(New Date, c.LastModeGW)
        ctl.SubmitItem(c)
        Assert.Equal("Real note", ctl.GetItem(c.eGWID).Note)
        ctl.Logout()
    End Sub

    ''' <summary>
    ''' A sync database cut short stops the sync; the file is left as it is and the running flag
    ''' is free again.
    ''' </summary>
    <Fact> Public Sub UnreadableDatabaseStopsTheSyncAndIsLeftAsItIs()
        AddOutlookContact("Ann", "Lee")
        goContactSync.SyncAll()
        Dim strPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\eGWOSync\ContactSync.xml"
        ' Keeping the first 200 characters cuts the XML short; Substring needs the file to be at
        ' least that long, which one synced contact is expected to give.
        Dim strCut = IO.File.ReadAllText(strPath).Substring(0, 200)
        IO.File.WriteAllText(strPath, strCut)
        frmLog.DefInstance.txtLog.Text = ""

        goContactSync.SyncAll()

        Assert.Contains("sync aborted", frmLog.DefInstance.txtLog.Text)
        ' The failed run must not rewrite or replace the damaged file.
        Assert.Equal(strCut, IO.File.ReadAllText(strPath))
        Assert.False(gbolSyncRunning)
    End Sub
End Class
