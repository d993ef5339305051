Imports welneZa.Control
Imports Xunit

''' <summary>
''' The XML-RPC client as welneZaSystemCtl uses it, against the eGroupware stand-in.
''' </summary>
<Collection("egw")> Public Class XmlRpcTests
    Private ReadOnly mEnv As TestEnv

    Public Sub New(ByVal env As TestEnv)
        mEnv = env
        ' Resetting here gives every test in the class a fresh server on a new port, so no session
        ' or fault is left over from an earlier test.
        env.Reset()
    End Sub

    ''' <summary>
    ''' Only the password changes between tests. Username and domain stay fixed, so a wrong password
    ''' is the only cause of a failed login.
    ''' </summary>
    Private Shared Function LoginInfo(ByVal pstrPassword As String) As welneZaSystemCtl.welneZaLoginInfo
        Dim oInfo As welneZaSystemCtl.welneZaLoginInfo
        oInfo.username = "demo"
        oInfo.password = pstrPassword
        oInfo.domain = "default"
        Return oInfo
    End Function

    <Fact> Public Sub LoginVersionTimeAndLogoutGoOverTheWire()
        Dim ctl As New welneZaSystemCtl
        Dim requests As New List(Of String)
        Dim responses As New List(Of String)
        ' Each handler puts the call's id in front of the XML. The check at the end relies on that
        ' id filling the first 36 characters of both entries.
        AddHandler ctl.RequestedXML, Sub(x, id) requests.Add(id & x)
        AddHandler ctl.ResponseXML, Sub(x, id) responses.Add(id & x)

        Dim reply = ctl.Login(LoginInfo("guest"), mEnv.Url)
        Assert.True(ctl.IsloggedIn)
        Assert.NotEmpty(CStr(reply("sessionid")))
        Assert.Equal("1.2.007", ctl.welneZaVersion())
        Dim t = ctl.GetServerTime()
        Assert.InRange(Math.Abs(t.ServerOffset.TotalSeconds), 0, 5)
        Assert.True(ctl.Logout().ContainsKey("GOODBYE"))
        Assert.False(ctl.IsloggedIn)

        ' The four calls (login, version, time and logout) each send one request. Index 3 is
        ' therefore the logout, and its response must carry the same id.
        Assert.Equal(4, requests.Count)
        Assert.Contains("<methodName>system.login</methodName>", requests(0))
        Assert.Contains("sessionid", responses(0))
        Assert.Equal(requests(3).Substring(0, 36), responses(3).Substring(0, 36))
    End Sub

    <Fact> Public Sub WrongPasswordAndFaultsAreReported()
        Dim ctl As New welneZaSystemCtl
        Dim errors As New List(Of Integer)
        AddHandler ctl.CriticalErr, Sub(code, text) errors.Add(code)

        ' A refused login returns Nothing without raising CriticalErr. That is why the list holds
        ' only the version call's fault code.
        Assert.Null(ctl.Login(LoginInfo("wrong"), mEnv.Url))
        Assert.False(ctl.IsloggedIn)
        ' Without a session the server answers with a fault, which the control reports.
        Assert.Null(ctl.welneZaVersion())
        Assert.Equal(New Integer() {9}, errors.ToArray())

        ctl.Login(LoginInfo("guest"), mEnv.Url)
        Assert.Null(ctl.CalendarRead(4711))
        Assert.Equal(10, errors(1))
        ctl.Logout()
    End Sub

    <Fact> Public Sub ServerNotRunningRaisesCriticalErr()
        Dim ctl As New welneZaSystemCtl
        Dim errors As New List(Of String)
        AddHandler ctl.CriticalErr, Sub(code, text) errors.Add(text)
        ' Nothing listens on port 1, so the connection fails. That one failure must raise exactly
        ' one CriticalErr, and no session may remain.
        Assert.Null(ctl.Login(LoginInfo("guest"), "http://127.0.0.1:1/egroupware/xmlrpc.php"))
        Assert.Single(errors)
        Assert.False(ctl.IsloggedIn)
    End Sub

    ''' <summary>
    ''' After a logout, a second login must replace the stored session. Otherwise the version call
    ''' would go out with the old one.
    ''' </summary>
    <Fact> Public Sub SecondLoginOnTheSameClientUsesTheNewSession()
        Dim ctl As New welneZaSystemCtl
        ctl.Login(LoginInfo("guest"), mEnv.Url)
        ctl.Logout()
        ctl.Login(LoginInfo("guest"), mEnv.Url)
        Assert.Equal("1.2.007", ctl.welneZaVersion())
        ctl.Logout()
    End Sub

    <Fact> Public Sub ServerClockBeforeMidnightGmtGivesItsRealOffset()
        ' A server answering system.time with 23:55 GMT of the day before.
        Dim dtServer As Date = Date.UtcNow.Date.AddMinutes(-5)
        ' Binding to port 0 finds a free port. It is released right away so the HttpListener can
        ' take it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim strUrl As String = "http://127.0.0.1:" & CType(l.LocalEndpoint, Net.IPEndPoint).Port & "/"
        l.Stop()
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add(strUrl)
        listener.Start()
        Dim xmlTime As New CookComputing.XmlRpc.XmlRpcStruct
        xmlTime("system") = dtServer : xmlTime("system_tz_offset") = 0
        ' The task answers exactly one request, the time call, and then ends.
        Threading.Tasks.Task.Run(Sub()
                                     Dim ctx = listener.GetContext()
                                     Dim bytReply() As Byte = CookComputing.XmlRpc.XmlRpcSerializer.WriteResponse(xmlTime, Text.Encoding.UTF8)
                                     ctx.Response.OutputStream.Write(bytReply, 0, bytReply.Length)
                                     ctx.Response.Close()
                                 End Sub)
        Dim ctl As New welneZaSystemCtl
        ctl.Url = strUrl
        Dim t = ctl.GetServerTime()
        listener.Stop()
        ' Today's UTC midnight minus 5 minutes gives 23:55 of the day before. At 12:00 UTC the
        ' offset must come out near 12h05m, within 5 seconds, and not wrap to a negative value.
        Assert.InRange((Date.UtcNow - dtServer - t.ServerOffset).TotalSeconds, 0, 5)
    End Sub
End Class
