' Stand-in for an eGroupware server's XML-RPC interface, for trying and testing the program.
' It keeps one account, its sessions and the addressbook, calendar and infolog entries in memory
' and answers the methods the welneZa controls call, from what it holds.
'
' egwserver URL [--user demo] [--password guest] [--domain default] [--version 1.2.007]
' URL must be an http URL on a loopback host, e.g. http://127.0.0.1:8080/egroupware/xmlrpc.php.
' Faults: 1 unknown method, 3 bad parameters, 9 no session (access denied), 10 no such entry.
Imports System.IO
Imports System.Net
Imports System.Text
Imports CookComputing.XmlRpc

Module egwserver

    ''' <summary>
    ''' The entries of one application, by id; ids count up from 1 per application.
    ''' </summary>
    Private Class Store
        Public Items As New SortedDictionary(Of Integer, XmlRpcStruct)
        Public NextID As Integer = 1
    End Class

    Private mstrUser As String = "demo"
    Private mstrPassword As String = "guest"
    Private mstrDomain As String = "default"
    Private mstrVersion As String = "1.2.007"

    ' sessionid -> kp3 of every live session
    Private mcolSessions As New Dictionary(Of String, String)
    Private mContacts As New Store
    Private mCalendar As New Store
    Private mInfoLog As New Store

    Private ReadOnly Methods() As String = {"system.login", "system.logout", "system.phpgw_api_version", "system.time", _
        "addressbook.boaddressbook.write", "addressbook.boaddressbook.read", "addressbook.boaddressbook.search", "addressbook.boaddressbook.delete", _
        "calendar.bocalendar.write", "calendar.bocalendar.read", "calendar.bocalendar.search", "calendar.bocalendar.delete", _
        "infolog.boinfolog.write", "infolog.boinfolog.read", "infolog.boinfolog.search", "infolog.boinfolog.delete"}

    Function Main(ByVal args() As String) As Integer
        Dim strUrl As String = Nothing
        Dim uriServe As Uri = Nothing
        Dim i As Integer

        For i = 0 To args.Length - 1
            If args(i).StartsWith("--") And i + 1 < args.Length Then
                Select Case args(i)
                    Case "--user" : mstrUser = args(i + 1)
                    Case "--password" : mstrPassword = args(i + 1)
                    Case "--domain" : mstrDomain = args(i + 1)
                    Case "--version" : mstrVersion = args(i + 1)
                    Case Else : Return Usage("unknown option " & args(i))
                End Select
                i += 1
            ElseIf strUrl Is Nothing And Not args(i).StartsWith("--") Then
                strUrl = args(i)
            Else
                Return Usage("unexpected argument " & args(i))
            End If
        Next

        If strUrl Is Nothing OrElse Not Uri.TryCreate(strUrl, UriKind.Absolute, uriServe) OrElse uriServe.Scheme <> "http" Then
            Return Usage("give an http URL")
        End If
        If Not uriServe.IsLoopback Then Return Usage("the host must be a loopback address")

        ' HttpListener listens on folders, so listen on the URL's folder and serve its exact path.
        Dim strPath As String = uriServe.AbsolutePath
        Dim listener As New HttpListener
        listener.Prefixes.Add(uriServe.GetLeftPart(UriPartial.Authority) & strPath.Substring(0, strPath.LastIndexOf("/"c) + 1))
        listener.Start()
        Console.WriteLine("egwserver listening on " & strUrl)

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Serve(ctx, strPath)
            Catch ex As Exception
                Console.Error.WriteLine("egwserver: " & ex.Message)
                ctx.Response.Abort()
            End Try
        Loop
    End Function

    Private Function Usage(ByVal strError As String) As Integer
        Console.Error.WriteLine("egwserver: " & strError)
        Console.Error.WriteLine("usage: egwserver http://127.0.0.1:PORT/egroupware/xmlrpc.php [--user demo] [--password guest] [--domain default] [--version 1.2.007]")
        Return 2
    End Function

    Private Sub Serve(ByVal ctx As HttpListenerContext, ByVal strPath As String)
        If ctx.Request.Url.AbsolutePath <> strPath Then
            ctx.Response.StatusCode = 404
        ElseIf ctx.Request.HttpMethod <> "POST" Then
            ctx.Response.StatusCode = 405
        Else
            Dim bytReply() As Byte = Answer(ctx.Request.InputStream, ctx.Request.Headers("Cookie"))
            ctx.Response.ContentType = "text/xml"
            ctx.Response.ContentLength64 = bytReply.Length
            ctx.Response.OutputStream.Write(bytReply, 0, bytReply.Length)
        End If
        ctx.Response.Close()
    End Sub

    Private Function Answer(ByVal stm As Stream, ByVal strCookie As String) As Byte()
        Try
            Dim strMethod As String = Nothing
            Dim args() As Object = XmlRpcSerializer.ReadRequest(stm, strMethod)
            Return XmlRpcSerializer.WriteResponse(CallMethod(strMethod, args, strCookie), Encoding.UTF8)
        Catch ex As XmlRpcFaultException
            Return XmlRpcSerializer.WriteFault(ex.FaultCode, ex.FaultString, Encoding.UTF8)
        Catch ex As Exception
            Return XmlRpcSerializer.WriteFault(3, "Incorrect parameters passed to method: " & ex.Message, Encoding.UTF8)
        End Try
    End Function

    Private Function CallMethod(ByVal strMethod As String, ByVal args() As Object, ByVal strCookie As String) As Object
        If Array.IndexOf(Methods, strMethod) < 0 Then Throw New XmlRpcFaultException(1, "Unknown method")
        If strMethod = "system.login" Then Return Login(args(0))
        If Not HasSession(strCookie) Then Throw New XmlRpcFaultException(9, "Access denied")

        Select Case strMethod
            Case "system.logout"
                mcolSessions.Remove(CStr(CType(args(0), XmlRpcStruct)("sessionid")))
                Return Reply("GOODBYE", "XOXO")
            Case "system.phpgw_api_version"
                Return mstrVersion
            Case "system.time"
                Dim dtNow As DateTime = DateTime.Now
                Dim intOffset As Integer = CInt(TimeZoneInfo.Local.GetUtcOffset(dtNow).TotalSeconds)
                Dim xmlTime As New XmlRpcStruct
                xmlTime("system") = dtNow
                xmlTime("system_tz_offset") = intOffset
                xmlTime("user") = dtNow
                xmlTime("user_tz_offset") = intOffset
                Return xmlTime

            Case "addressbook.boaddressbook.write"
                Return WriteItem(mContacts, args(0), "modtime", False)
            Case "addressbook.boaddressbook.read"
                Return New Object() {ReadItem(mContacts, CType(args(0), XmlRpcStruct)("id"))}
            Case "addressbook.boaddressbook.search"
                Return Search(mContacts, args(0), True, False)
            Case "addressbook.boaddressbook.delete"
                Return DeleteItem(mContacts, args(0))

            Case "calendar.bocalendar.write"
                Dim intID As Integer = WriteItem(mCalendar, args(0), "modified", False)
                ' The calendar gives its change time under both names; the syncs list modtime.
                mCalendar.Items(intID)("modtime") = mCalendar.Items(intID)("modified")
                Return intID
            Case "calendar.bocalendar.read"
                Return ReadItem(mCalendar, args(0))
            Case "calendar.bocalendar.search"
                Return Search(mCalendar, args(0), True, True)
            Case "calendar.bocalendar.delete"
                Return DeleteItem(mCalendar, args(0))

            Case "infolog.boinfolog.write"
                Return WriteItem(mInfoLog, args(0), "datemodified", True)
            Case "infolog.boinfolog.read"
                Return ReadItem(mInfoLog, args(0))
            Case "infolog.boinfolog.search"
                ' The infolog search takes no field list: it always gives whole entries.
                Return Search(mInfoLog, args(0), False, False)
            Case Else ' infolog.boinfolog.delete
                Return DeleteItem(mInfoLog, args(0))
        End Select
    End Function

    Private Function Reply(ByVal strKey As String, ByVal strValue As String) As XmlRpcStruct
        Dim xmlReply As New XmlRpcStruct
        xmlReply(strKey) = strValue
        Return xmlReply
    End Function

    Private Function Login(ByVal xmlLogin As XmlRpcStruct) As XmlRpcStruct
        If CStr(xmlLogin("username")) <> mstrUser Or CStr(xmlLogin("password")) <> mstrPassword Or CStr(xmlLogin("domain")) <> mstrDomain Then
            Return Reply("GOAWAY", "XOXO")
        End If
        Dim xmlReply As New XmlRpcStruct
        xmlReply("sessionid") = Guid.NewGuid().ToString("N")
        xmlReply("kp3") = Guid.NewGuid().ToString("N")
        mcolSessions(xmlReply("sessionid")) = xmlReply("kp3")
        Return xmlReply
    End Function

    ''' <summary>
    ''' True when the first sessionid= in the Cookie header names a live session: as in PHP, only
    ''' ";" parts the cookies and a repeated name keeps its first value.
    ''' </summary>
    Private Function HasSession(ByVal strCookie As String) As Boolean
        If strCookie Is Nothing Then Return False
        For Each strPart As String In strCookie.Split(";"c)
            strPart = strPart.Trim()
            If strPart.StartsWith("sessionid=") Then Return mcolSessions.ContainsKey(strPart.Substring(10))
        Next
        Return False
    End Function

    ''' <summary>
    ''' Ids may come as Integer or as numeric String; Nothing or "" is 0.
    ''' </summary>
    Private Function ToID(ByVal value As Object) As Integer
        Dim intID As Integer
        If value Is Nothing Then Return 0
        If TypeOf value Is Integer Then Return CInt(value)
        If TypeOf value Is String Then
            If CStr(value).Trim() = "" Then Return 0
            If Integer.TryParse(CStr(value).Trim(), intID) Then Return intID
        End If
        Throw New XmlRpcFaultException(3, "Incorrect parameters passed to method: bad id")
    End Function

    ''' <summary>
    ''' Id 0 creates an entry, an existing id replaces all its fields. For infolog a leading "info_"
    ''' is taken off every key. Returns the id.
    ''' </summary>
    Private Function WriteItem(ByVal store As Store, ByVal xmlData As XmlRpcStruct, ByVal strStamp As String, ByVal bolStripInfo As Boolean) As Integer
        Dim xmlItem As New XmlRpcStruct
        For Each de As DictionaryEntry In xmlData
            Dim strKey As String = CStr(de.Key)
            If bolStripInfo AndAlso strKey.StartsWith("info_") Then strKey = strKey.Substring(5)
            xmlItem(strKey) = de.Value
        Next

        Dim intID As Integer = ToID(xmlItem("id"))
        If intID = 0 Then
            intID = store.NextID
            store.NextID += 1
        ElseIf Not store.Items.ContainsKey(intID) Then
            Throw New XmlRpcFaultException(10, "Entry does not (longer) exist!")
        End If
        xmlItem("id") = intID
        xmlItem(strStamp) = DateTime.Now
        store.Items(intID) = xmlItem
        Return intID
    End Function

    Private Function ReadItem(ByVal store As Store, ByVal id As Object) As XmlRpcStruct
        Dim xmlItem As XmlRpcStruct = Nothing
        If Not store.Items.TryGetValue(ToID(id), xmlItem) Then Throw New XmlRpcFaultException(10, "Entry does not (longer) exist!")
        Return xmlItem
    End Function

    Private Function DeleteItem(ByVal store As Store, ByVal id As Object) As Boolean
        If Not store.Items.Remove(ToID(id)) Then Throw New XmlRpcFaultException(10, "Entry does not (longer) exist!")
        Return True
    End Function

    ''' <summary>
    ''' Every entry (for the calendar only those whose start lies between the query's start and
    ''' end). With "fields", where bolFields allows it, each entry holds only those members plus id.
    ''' </summary>
    Private Function Search(ByVal store As Store, ByVal xmlQuery As XmlRpcStruct, ByVal bolFields As Boolean, ByVal bolByStart As Boolean) As Object()
        Dim colFound As New ArrayList
        For Each xmlItem As XmlRpcStruct In store.Items.Values
            If bolByStart Then
                If Not TypeOf xmlItem("start") Is DateTime Then Continue For
                If TypeOf xmlQuery("start") Is DateTime AndAlso CDate(xmlItem("start")) < CDate(xmlQuery("start")) Then Continue For
                If TypeOf xmlQuery("end") Is DateTime AndAlso CDate(xmlItem("start")) > CDate(xmlQuery("end")) Then Continue For
            End If
            If Not bolFields OrElse xmlQuery("fields") Is Nothing Then
                colFound.Add(xmlItem)
            Else
                Dim xmlPart As New XmlRpcStruct
                For Each objField As Object In CType(xmlQuery("fields"), Array)
                    If xmlItem.ContainsKey(CStr(objField)) Then xmlPart(CStr(objField)) = xmlItem(CStr(objField))
                Next
                xmlPart("id") = xmlItem("id")
                colFound.Add(xmlPart)
            End If
        Next
        Return colFound.ToArray()
    End Function

End Module
