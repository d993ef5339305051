' Wraps a groupware server's XML-RPC interface: session login and logout, server time and version,
' and read, search, write and delete calls for calendar entries, address-book contacts and
' info-log entries. Login has to come first. It points the client at the given host, stores the
' returned sessionid and kp3 values, and puts them in a Cookie header that every later request
' carries. Each remote function is a thin Invoke wrapper that catches every exception, raises the
' error events and returns the default of its return type instead of throwing. The base class's
' request and response hooks come back out as RequestedXML and ResponseXML events, and
' GetServerTime turns system.time into GMT values and a local-minus-server offset.
Imports System.Net
Imports System.IO
Imports CookComputing.XmlRpc
Imports welneZa.Items
Imports System.Xml
Imports System.Text

''' <summary>
''' The attribute only supplies the starting Url of XmlRpcClientProtocol; Login overwrites Url with
''' the host it is given. Each remote function passes its own .NET method name as a string to
''' Invoke. Invoke finds that method by reflection and sends the name from its XmlRpcMethod
''' attribute, so renaming a function without changing that string breaks the call.
''' </summary>
<XmlRpcUrlAttribute("http://localhost:8080/egroupware/xmlrpc.php")> Public Class welneZaSystemCtl
    Inherits XmlRpcClientProtocol

    ''' <summary>
    ''' Raised first in most catch blocks, with code 0 and text naming the class and method, and
    ''' CriticalErr follows with the details; InfoLogRead's handlers skip this event.
    ''' </summary>
    Public Event WarningErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String)
    ''' <summary>
    ''' The id is the request's RequestID, so a listener can pair each RequestedXML with its
    ''' ResponseXML.
    ''' </summary>
    Public Event RequestedXML(ByVal pstrXML As String, ByVal pstrID As String)
    ''' <summary>
    ''' Carries the response body, indented when it parses as XML and raw when parsing fails, with
    ''' the RequestID that matches the earlier RequestedXML.
    ''' </summary>
    Public Event ResponseXML(ByVal pstrXML As String, ByVal pstrID As String)
    ''' <summary>
    ''' Carries the server's fault code and fault string for XML-RPC faults, otherwise 0 and the
    ''' exception message.
    ''' </summary>
    Public Event CriticalErr(ByVal pintErrorCode As Integer, ByVal pstrErrorString As String)
    ''' <summary>
    ''' Copied into XmlEncoding only by Login and Logout, so a new value set through the Encoding
    ''' property reaches the wire at the next of those two calls.
    ''' </summary>
    Private menuEncoding As Encoding = Encoding.UTF8
    ''' <summary>
    ''' When True, Login and Logout set an isoDate: simple HTTP header. Headers.Set replaces rather
    ''' than duplicates it, and nothing here removes it, so turning this off later leaves the header
    ''' in place.
    ''' </summary>
    Private mbolUseSimpleDate As Boolean = False

    Private mstrHost As String
    ''' <summary>
    ''' Filled by SeteGWCookie from the Login response; Logout reads kp3 and sessionid back from it
    ''' to name the session it closes.
    ''' </summary>
    Private meGWCookie As New welneZaAuthCookie
    ''' <summary>
    ''' Set True only after a Login whose response has no GOAWAY key, and cleared by GOAWAY or by a
    ''' Logout response holding GOODBYE. A Login that throws leaves the previous value as it was.
    ''' </summary>
    Private mbolIsLoggedIn As Boolean = False
    ''' <summary>
    ''' Held only for the ServerTimeOffset property; GetServerTime computes its own ServerOffset and
    ''' leaves this field untouched.
    ''' </summary>
    Private mintTimeOffset As Integer = 0

    ''' <summary>
    ''' Must run before the other remote calls, since it points Url at pstrHost and installs the
    ''' session cookie they carry. The result struct is scanned for sessionid and kp3, and a missing
    ''' key leaves that cookie part Nothing, which concatenates as empty text. On GOAWAY or a caught
    ''' exception the function returns Nothing, and only the exception path raises events.
    ''' </summary>
    <XmlRpcMethodAttribute("system.login")> _
    Public Function Login(ByVal pstrctLogin As welneZaLoginInfo, ByVal pstrHost As String) As XmlRpcStruct

        Dim xmlresult As XmlRpcStruct
        Dim xmlDict As DictionaryEntry
        Dim strKP3 As String
        Dim strSessionID As String

        Try
            mstrHost = pstrHost
            ' Overrides the attribute address for this call and every later call on this instance.
            Me.Url = mstrHost 'Appending the host path
            Me.XmlEncoding = menuEncoding

            If mbolUseSimpleDate Then
                Me.Headers.Set("isoDate", "simple") ' !!Important
            End If

            ' Sends pstrctLogin as a struct whose member names are its field names: username,
            ' password and domain.
            xmlresult = Me.Invoke("Login", New Object() {pstrctLogin})

            Dim enu As IDictionaryEnumerator = xmlresult.GetEnumerator()
            While (enu.MoveNext())
                xmlDict = enu.Current
                Select Case xmlDict.Key
                    Case "sessionid"
                        strSessionID = xmlDict.Value
                    Case "kp3"
                        strKP3 = xmlDict.Value
                    ' Returns Nothing before any cookie is built, so a Cookie header left by an
                    ' earlier Login stays in Headers.
                    Case "GOAWAY"
                        mbolIsLoggedIn = False
                        Exit Function
                End Select
            End While

            ' Domain and username come from the caller's login info, not from the response; only
            ' sessionid and kp3 are taken from the server.
            Me.SeteGWCookie(strSessionID, strKP3, pstrctLogin.domain, pstrctLogin.username)
            ' Headers.Add with a single string parses "Name: value", so the cookie text must keep
            ' its "Cookie: " prefix. The header stays on the client for every later call,
            ' including Logout, until the next Login replaces it.
            Me.Headers.Remove("Cookie")
            Me.Headers.Add(Me.GeteGWCookie)
            ' Set last, so an exception while building the header leaves the logged-in flag
            ' unchanged.
            mbolIsLoggedIn = True

            Return xmlresult


        Catch eWeb As Net.WebException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Login")
            RaiseEvent CriticalErr(0, eWeb.Message.ToString)

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Login")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As System.NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Login")
            RaiseEvent CriticalErr(0, eNullRef.ToString)

        Catch eXML As XmlException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Login")
            RaiseEvent CriticalErr(0, eXML.Message.ToString)

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Login")
            RaiseEvent CriticalErr(0, ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Sends a request only when IsloggedIn is True; otherwise it returns Nothing at once. A
    ''' response without a GOODBYE key is still returned, but the client stays marked as logged in.
    ''' </summary>
    <XmlRpcMethodAttribute("system.logout")> _
    Public Function Logout() As XmlRpcStruct
        Dim xmlresult As XmlRpcStruct
        Dim xmlDict As DictionaryEntry
        Dim welneZaAuth As New welneZaLogoutInfo

        ' Read before the Try, so these are the values saved by the last successful Login, or
        ' Nothing if none happened.
        welneZaAuth.kp3 = meGWCookie.kp3
        welneZaAuth.sessionid = meGWCookie.sessionid

        Try
            If mbolIsLoggedIn Then
                Me.XmlEncoding = menuEncoding

                If mbolUseSimpleDate Then
                    Me.Headers.Set("isoDate", "simple") ' !!Important
                End If

                ' Sent as a struct with members kp3 and sessionid, named after welneZaLogoutInfo's
                ' fields.
                xmlresult = Me.Invoke("Logout", New Object() {welneZaAuth})

                Dim enu As IDictionaryEnumerator = xmlresult.GetEnumerator()
                While (enu.MoveNext())
                    xmlDict = enu.Current

                    Select Case xmlDict.Key
                        Case "GOODBYE"
                            'Mark client as logged off!
                            mbolIsLoggedIn = False
                            Return (xmlresult)
                    End Select
                End While

                Return (xmlresult)

            End If

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Logout")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Logout")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/Logout")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Returns the server's version text, or Nothing after a caught failure.
    ''' </summary>
    <XmlRpcMethodAttribute("system.phpgw_api_version")> _
    Public Function welneZaVersion() As String
        Try
            Return Me.Invoke("welneZaVersion")

        Catch welneZa As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/SystemVersion")
            RaiseEvent CriticalErr(welneZa.FaultCode, welneZa.FaultString)

        Catch eNull As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/SystemVersion")
            RaiseEvent CriticalErr(0, eNull.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/SystemVersion")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Returns the raw time struct that GetServerTime parses; after a caught failure it returns
    ''' Nothing, which AssembleTime accepts.
    ''' </summary>
    <XmlRpcMethodAttribute("system.time")> _
    Public Function SystemTime() As XmlRpcStruct
        Try
            Return Me.Invoke("SystemTime")

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/SystemTime")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/SystemTime")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/SystemTime")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Reads one calendar entry by integer id; after a caught failure the events are raised and
    ''' Nothing is returned.
    ''' </summary>
    <XmlRpcMethodAttribute("calendar.bocalendar.read")> _
    Public Function CalendarRead(ByVal pinteGWID As Integer) As XmlRpcStruct
        Try
            Return Me.Invoke("CalendarRead", New Object() {pinteGWID})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarRead")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarRead")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarRead")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Passes the search struct through unchanged. Besides the shared handlers it reports
    ''' XmlException and XmlRpcIllFormedXmlException separately, the latter with its inner
    ''' exception's message.
    ''' </summary>
    <XmlRpcMethodAttribute("calendar.bocalendar.search")> _
    Public Function CalendarSearch(ByVal pxmlParms As XmlRpcStruct) As Object
        Try
            Return Me.Invoke("CalendarSearch", New Object() {pxmlParms})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarSearch")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarSearch")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch falseXML As XmlException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarSearch")
            RaiseEvent CriticalErr(0, falseXML.Message.ToString)

        Catch eIllFormed As XmlRpcIllFormedXmlException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarSearch")
            RaiseEvent CriticalErr(0, eIllFormed.InnerException.Message.ToString)

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarSearch")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Passes the entry struct through as the caller built it, and returns the server's reply
    ''' untyped as Object.
    ''' </summary>
    <XmlRpcMethodAttribute("calendar.bocalendar.write")> _
    Public Function CalendarWrite(ByVal xmlStruct As XmlRpcStruct) As Object
        Try
            Return Me.Invoke("CalendarWrite", New Object() {xmlStruct})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarWrite")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarWrite")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarWrite")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Deletes a calendar entry by integer id; the reply comes back as Object, or Nothing after a
    ''' caught failure.
    ''' </summary>
    <XmlRpcMethodAttribute("calendar.bocalendar.delete")> _
    Public Function CalendarDelete(ByVal pintID As Integer) As Object
        Try
            Return Me.Invoke("CalendarDelete", New Object() {pintID})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarDelete")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarDelete")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/CalendarDelete")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Follows the same pattern as CalendarSearch for the address book, but without the
    ''' XML-specific catch blocks, so XML errors reach the general Exception handler.
    ''' </summary>
    <XmlRpcMethodAttribute("addressbook.boaddressbook.search")> _
    Public Function ContactSearch(ByVal xmlStruct As XmlRpcStruct) As Object
        Try
            Return Me.Invoke("ContactSearch", New Object() {xmlStruct})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactSearch")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactSearch")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactSearch")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' The reply is converted to Array inside the Try. A reply that is not an array makes that
    ''' conversion throw, and the general handler reports it before Nothing is returned.
    ''' </summary>
    <XmlRpcMethodAttribute("addressbook.boaddressbook.read")> _
    Public Function ContactRead(ByVal xmlStruct As XmlRpcStruct) As Array
        Try
            Return Me.Invoke("ContactRead", New Object() {xmlStruct})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactRead")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactRead")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactRead")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Writes a contact from the caller's struct and returns the reply as Object.
    ''' </summary>
    <XmlRpcMethodAttribute("addressbook.boaddressbook.write")> _
    Public Function ContactWrite(ByVal xmlStruct As XmlRpcStruct) As Object
        Try
            Return Me.Invoke("ContactWrite", New Object() {xmlStruct})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactWrite")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactWrite")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactWrite")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    <XmlRpcMethodAttribute("addressbook.boaddressbook.delete")> _
    Public Function ContactDelete(ByVal pintID As Integer) As Object
        Try
            ' The id goes out as a string, unlike the integer ids sent by the calendar and
            ' info-log deletes: 42 is sent as "42".
            Return Me.Invoke("ContactDelete", New Object() {CStr(pintID)})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactDelete")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactDelete")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ContactDelete")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' As in ContactRead, the reply is cast to Array, so a reply that is not an array ends in the
    ''' general handler and Nothing.
    ''' </summary>
    <XmlRpcMethodAttribute("infolog.boinfolog.search")> _
    Public Function InfoLogSearch(ByVal xmlStruct As XmlRpcStruct) As Array
        Try
            Return Me.Invoke("InfoLogSearch", New Object() {xmlStruct})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogSearch")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogSearch")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogSearch")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Reads one info-log entry by integer id. Its handlers raise only CriticalErr, so a listener
    ''' that waits for WarningErr hears nothing from this method.
    ''' </summary>
    <XmlRpcMethodAttribute("infolog.boinfolog.read")> _
    Public Function InfoLogRead(ByVal pintID As Integer) As Object
        Try
            Return Me.Invoke("InfoLogRead", New Object() {pintID})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Writes an info-log entry from the caller's struct and returns the reply as Object.
    ''' </summary>
    <XmlRpcMethodAttribute("infolog.boinfolog.write")> _
    Public Function InfoLogWrite(ByVal xmlStruct As XmlRpcStruct) As Object
        Try
            Return Me.Invoke("InfoLogWrite", New Object() {xmlStruct})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogWrite")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogWrite")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogWrite")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' The reply is converted to Boolean. After a caught failure the function falls through and
    ''' returns False, the Boolean default, so False alone does not separate a refused delete from a
    ''' failed call.
    ''' </summary>
    <XmlRpcMethodAttribute("infolog.boinfolog.delete")> _
    Public Function InfoLogDelete(ByVal pintID As Integer) As Boolean
        Try
            Return Me.Invoke("InfoLogDelete", New Object() {pintID})

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogDelete")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogDelete")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogDelete")
            RaiseEvent CriticalErr(0, ex.Message.ToString)

        End Try

    End Function

    ''' <summary>
    ''' Calls SystemTime and turns its struct into a welneZaTime. SystemTime catches its own errors
    ''' and returns Nothing, and then AssembleTime fills only the local clocks; the handlers here
    ''' catch what AssembleTime itself throws.
    ''' </summary>
    Public Function GetServerTime() As welneZaTime
        Try
            Return AssembleTime(Me.SystemTime)

        Catch welneZaErr As XmlRpcFaultException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogDelete")
            RaiseEvent CriticalErr(welneZaErr.FaultCode, welneZaErr.FaultString)

        Catch eNullRef As NullReferenceException
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogDelete")
            RaiseEvent CriticalErr(0, eNullRef.Message.ToString & " (Host could not be reached! Is it online??)")

        Catch ex As Exception
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/InfoLogDelete")
            RaiseEvent CriticalErr(0, ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Stores the four parts that GeteGWCookie joins into the header; Login is its only caller.
    ''' </summary>
    Private Sub SeteGWCookie(ByVal pstrSessionID As String, ByVal pstrKP3 As String, ByVal pstrDomain As String, ByVal pstrUsername As String)
        meGWCookie.username = pstrUsername
        meGWCookie.domain = pstrDomain
        meGWCookie.kp3 = pstrKP3
        meGWCookie.sessionid = pstrSessionID
    End Sub

    Private Function GeteGWCookie() As String

        ' For username user1, domain default, sessionid s1 and kp3 k1 this yields Cookie:
        ' last_loginid=user1; last_domain=default; sessionid=s1; kp3=k1; domain=default.
        Return ("Cookie: last_loginid=" & meGWCookie.username & "; last_domain=" & meGWCookie.domain & "; sessionid=" & meGWCookie.sessionid & "; kp3=" & meGWCookie.kp3 & "; domain=" & meGWCookie.domain)
    End Function

    ''' <summary>
    ''' Lets other code in the assembly raise this instance's events, since a VB event can be raised
    ''' only from inside its declaring class.
    ''' </summary>
    Friend Sub RaiseWarning(ByVal pintErrID As Integer, ByVal pstrErrDescription As String)
        RaiseEvent WarningErr(pintErrID, pstrErrDescription)
    End Sub

    Friend Sub RaiseCriticalErr(ByVal pintErrID As Integer, ByVal pstrErrDescription As String)
        RaiseEvent CriticalErr(pintErrID, pstrErrDescription)
    End Sub

    ''' <summary>
    ''' Walks the system.time struct and keeps a value only when it has the expected type: DateTime
    ''' for system and user, Integer for the two offsets. Missing or wrongly typed entries leave the
    ''' field at its default, MinValue for dates and 0 for zones.
    ''' </summary>
    Private Function AssembleTime(ByVal pxmlData As XmlRpcStruct) As welneZaTime
        Dim xmlTime As New welneZaTime
        Dim xmlDict As DictionaryEntry
        Dim dtSS As TimeSpan
        Dim dtSL As TimeSpan

        If Not IsNothing(pxmlData) Then

            Dim enu As IDictionaryEnumerator = pxmlData.GetEnumerator()
            While (enu.MoveNext())
                xmlDict = enu.Current

                Select Case xmlDict.Key
                    Case "system"
                        If TypeOf xmlDict.Value Is DateTime Then
                            xmlTime.ServerTimeGMT = xmlDict.Value
                        End If

                    Case "system_tz_offset"
                        If TypeOf xmlDict.Value Is Integer Then
                            ' The offset arrives in seconds and is reduced to hours, so 7200 gives
                            ' 2. The division yields a Double and CInt rounds halves to even, so
                            ' 19800 gives 5.5 and then 6.
                            xmlTime.ServerTimeZone = CInt(xmlDict.Value / 60 / 60)
                        End If

                    Case "user"
                        If TypeOf xmlDict.Value Is DateTime Then
                            xmlTime.UserTimeGMT = xmlDict.Value
                        End If

                    Case "user_tz_offset"
                        If TypeOf xmlDict.Value Is Integer Then
                            xmlTime.UserTimeZone = CInt(xmlDict.Value / 60 / 60)
                        End If
                End Select

            End While

        End If

        ' The local clock is read only after the reply has arrived, so ServerOffset also includes
        ' the time the round trip took.
        xmlTime.LocalTimeGMT = Date.UtcNow
        xmlTime.LocalTime = Now

        'Calculate server/user time - FROM server!/user TO GMT
        xmlTime.ServerTimeGMT = xmlTime.ServerTimeGMT.AddHours(-xmlTime.ServerTimeZone)
        ' Works like the server line above: a user time of 12:00 with a 7200-second offset becomes
        ' zone 2 and 10:00 GMT. If the entry was missing, MinValue minus a positive zone throws
        ' ArgumentOutOfRangeException, which reaches GetServerTime's handlers.
        xmlTime.UserTimeGMT = xmlTime.UserTimeGMT.AddHours(-xmlTime.UserTimeZone)

        ' Date and time are compared, so clocks on either side of midnight keep their real
        ' distance. Local 10:05 GMT against server 10:00 GMT gives +5 minutes.
        dtSS = New TimeSpan(xmlTime.ServerTimeGMT.Ticks)
        dtSL = New TimeSpan(xmlTime.LocalTimeGMT.Ticks)

        ' Local GMT minus server GMT, so a negative result means the server clock is ahead of this
        ' machine.
        xmlTime.ServerOffset = dtSL.Subtract(dtSS)
        Return xmlTime

    End Function

    ''' <summary>
    ''' Nothing until the first Login; after that, the host string the last Login was given, whether
    ''' or not that Login succeeded.
    ''' </summary>
    Public ReadOnly Property Host() As String
        Get
            Return mstrHost
        End Get
    End Property

    ''' <summary>
    ''' Only stored here; see menuEncoding for when a new value takes effect.
    ''' </summary>
    Public Property Encoding() As System.Text.Encoding
        Get
            Return menuEncoding
        End Get
        Set(ByVal Value As System.Text.Encoding)
            menuEncoding = Value
        End Set
    End Property

    Public Property UseSimpleDate() As Boolean
        Get
            Return mbolUseSimpleDate
        End Get

        Set(ByVal Value As Boolean)
            mbolUseSimpleDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Reflects the same flag Logout checks before it sends anything.
    ''' </summary>
    Public ReadOnly Property IsloggedIn() As Boolean
        Get
            Return mbolIsLoggedIn
        End Get
    End Property

    ''' <summary>
    ''' welneZaAuthCookie is a structure, so callers get a copy. Changing that copy does not change the
    ''' cookie header, which was built once at Login.
    ''' </summary>
    Friend ReadOnly Property AuthCookie() As welneZaAuthCookie
        Get
            Return (meGWCookie)
        End Get
    End Property

    Public Property ServerTimeOffset() As Integer
        Get
            Return mintTimeOffset
        End Get
        Set(ByVal Value As Integer)
            mintTimeOffset = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent by Login as the request struct. The XML-RPC library maps each public field to a struct
    ''' member of the same name, so renaming a field changes what the server receives.
    ''' </summary>
    Public Structure welneZaLoginInfo
        Public username As String
        Public password As String
        Public domain As String
    End Structure

    ''' <summary>
    ''' Holds the session parts from the last Login; SeteGWCookie fills it, and GeteGWCookie and
    ''' Logout read it.
    ''' </summary>
    Friend Structure welneZaAuthCookie
        Friend kp3 As String
        Friend sessionid As String
        Friend domain As String
        Friend username As String
    End Structure

    ''' <summary>
    ''' ServerTimeZone and UserTimeZone hold whole hours. ServerOffset is local GMT minus server
    ''' GMT.
    ''' </summary>
    Public Structure welneZaTime
        Public ServerTimeGMT As DateTime
        Public UserTimeGMT As DateTime
        Public ServerTimeZone As Integer
        Public UserTimeZone As Integer
        Public LocalTimeGMT As DateTime
        Public LocalTime As DateTime
        Public ServerOffset As TimeSpan
    End Structure

    ''' <summary>
    ''' Logout's request body; its field names become the struct member names kp3 and sessionid.
    ''' </summary>
    Private Structure welneZaLogoutInfo
        Public kp3 As String
        Public sessionid As String
    End Structure

    ''' <summary>
    ''' Forwards each outgoing request body to RequestedXML with its RequestID. If reading fails,
    ''' RequestedXML is still raised with whatever strTMP holds, Nothing if nothing was read,
    ''' followed by the two error events.
    ''' </summary>
    Private Sub welneZaSystemCtl_RequestEvent(ByVal sender As Object, ByVal args As XmlRpcRequestEventArgs) Handles MyBase.RequestEvent
        Dim sr As StreamReader
        Dim strTMP As String

        Try
            sr = New StreamReader(args.RequestStream)
            strTMP = sr.ReadToEnd
            RaiseEvent RequestedXML(strTMP, args.RequestID.ToString)

        Catch ex As Exception
            RaiseEvent RequestedXML(strTMP, args.RequestID.ToString)
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/RequestEvent")
            RaiseEvent CriticalErr(0, ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads each response body, parses it and writes it back indented, then raises ResponseXML
    ''' with the RequestID. The body is read once into strTMP, so the catch blocks can still forward
    ''' the unformatted text when parsing fails.
    ''' </summary>
    Private Sub welneZaSystemCtl_ResponseEvent(ByVal sender As Object, ByVal args As XmlRpcResponseEventArgs) Handles MyBase.ResponseEvent
        Dim xmlDoc As New XmlDocument
        Dim xmlRdr As XmlReader
        Dim xmlWriter As XmlTextWriter
        Dim buffer As New StringBuilder
        Dim sr As StreamReader
        Dim strTMP As String

        'Add XML to documet
        Try
            sr = New StreamReader(args.ResponseStream)
            strTMP = sr.ReadToEnd
            xmlRdr = New XmlTextReader(New StringReader(strTMP))
            xmlDoc.Load(xmlRdr)

            'Format XML - linebreaks, tabs & spacing
            xmlWriter = New XmlTextWriter(New StringWriterWithEncoding(buffer, System.Text.Encoding.UTF8))
            ' The writer's Indentation is left at its default of 2, so each nesting level adds two
            ' spaces.
            xmlWriter.IndentChar = CChar(" ")
            xmlWriter.Formatting = Formatting.Indented
            xmlDoc.Save(xmlWriter)

            RaiseEvent ResponseXML(buffer.ToString(), args.RequestID.ToString)

        Catch eXML As XmlException
            RaiseEvent ResponseXML(strTMP, args.RequestID.ToString)
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ResponseEvent")
            RaiseEvent CriticalErr(0, eXML.Message)

        Catch ex As Exception
            RaiseEvent ResponseXML(strTMP, args.RequestID.ToString)
            RaiseEvent WarningErr(0, "Error in Source/function: welneZaSystemCtl/ResponseEvent")
            RaiseEvent CriticalErr(0, ex.Message)
        End Try

    End Sub

End Class
