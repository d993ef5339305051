' Stand-in for XML-RPC.NET (CookComputing.XmlRpc), written for this project. It holds only the
' members the project calls (the client base class, struct, attributes, event args and
' exceptions), plus XmlRpcSerializer, which both the client and the egwserver stand-in use.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Xml

Namespace CookComputing.XmlRpc

    ''' <summary>
    ''' An XML-RPC struct: member names are the keys.
    ''' </summary>
    Public Class XmlRpcStruct
        Inherits Hashtable
    End Class

    ''' <summary>
    ''' The URL a client class calls until its Url property is set.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class, Inherited:=True)> _
    Public Class XmlRpcUrlAttribute
        Inherits Attribute
        Friend ReadOnly Url As String

        Public Sub New(ByVal url As String)
            Me.Url = url
        End Sub
    End Class

    ''' <summary>
    ''' The remote method name sent for the .NET method it is put on.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Method)> _
    Public Class XmlRpcMethodAttribute
        Inherits Attribute
        Friend ReadOnly Method As String

        Public Sub New(ByVal method As String)
            Me.Method = method
        End Sub
    End Class

    Public Class XmlRpcFaultException
        Inherits Exception
        Private mintFaultCode As Integer
        Private mstrFaultString As String

        Public Sub New(ByVal faultCode As Integer, ByVal faultString As String)
            MyBase.New("Server returned a fault exception: [" & faultString & "]")
            mintFaultCode = faultCode
            mstrFaultString = faultString
        End Sub

        Public ReadOnly Property FaultCode() As Integer
            Get
                Return mintFaultCode
            End Get
        End Property

        Public ReadOnly Property FaultString() As String
            Get
                Return mstrFaultString
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Thrown when a message is not well-formed XML; the parser's exception is the inner one.
    ''' </summary>
    Public Class XmlRpcIllFormedXmlException
        Inherits Exception

        Friend Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class XmlRpcRequestEventArgs
        Inherits EventArgs
        Private mguidID As Guid
        Private mstmRequest As Stream

        Friend Sub New(ByVal id As Guid, ByVal stm As Stream)
            mguidID = id
            mstmRequest = stm
        End Sub

        Public ReadOnly Property RequestID() As Guid
            Get
                Return mguidID
            End Get
        End Property

        Public ReadOnly Property RequestStream() As Stream
            Get
                Return mstmRequest
            End Get
        End Property
    End Class

    Public Class XmlRpcResponseEventArgs
        Inherits EventArgs
        Private mguidID As Guid
        Private mstmResponse As Stream

        Friend Sub New(ByVal id As Guid, ByVal stm As Stream)
            mguidID = id
            mstmResponse = stm
        End Sub

        Public ReadOnly Property RequestID() As Guid
            Get
                Return mguidID
            End Get
        End Property

        Public ReadOnly Property ResponseStream() As Stream
            Get
                Return mstmResponse
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base class of a client: Invoke sends a methodCall over HTTP POST and returns the reply.
    ''' </summary>
    Public Class XmlRpcClientProtocol
        Private mstrUrl As String
        Private menuXmlEncoding As Encoding = Encoding.UTF8
        Private mcolHeaders As New WebHeaderCollection

        Public Event RequestEvent(ByVal sender As Object, ByVal args As XmlRpcRequestEventArgs)
        Public Event ResponseEvent(ByVal sender As Object, ByVal args As XmlRpcResponseEventArgs)

        Public Sub New()
            Dim attr As XmlRpcUrlAttribute = Attribute.GetCustomAttribute(Me.GetType(), GetType(XmlRpcUrlAttribute), True)
            If Not attr Is Nothing Then mstrUrl = attr.Url
        End Sub

        Public Property Url() As String
            Get
                Return mstrUrl
            End Get
            Set(ByVal Value As String)
                mstrUrl = Value
            End Set
        End Property

        ''' <summary>
        ''' The encoding the request is written in.
        ''' </summary>
        Public Property XmlEncoding() As Encoding
            Get
                Return menuXmlEncoding
            End Get
            Set(ByVal Value As Encoding)
                menuXmlEncoding = Value
            End Set
        End Property

        ''' <summary>
        ''' Sent with every call.
        ''' </summary>
        Public ReadOnly Property Headers() As WebHeaderCollection
            Get
                Return mcolHeaders
            End Get
        End Property

        ''' <summary>
        ''' methodName names a public method of this object's class; its XmlRpcMethod attribute
        ''' gives the remote name. A fault reply throws XmlRpcFaultException; HTTP and network
        ''' errors stay WebExceptions.
        ''' </summary>
        Public Function Invoke(ByVal methodName As String, ByVal ParamArray args() As Object) As Object
            Dim mi As MethodInfo = Me.GetType().GetMethod(methodName, BindingFlags.Public Or BindingFlags.Instance)
            If mi Is Nothing Then Throw New MissingMethodException(Me.GetType().FullName, methodName)
            Dim attr As XmlRpcMethodAttribute = Attribute.GetCustomAttribute(mi, GetType(XmlRpcMethodAttribute))
            If attr Is Nothing Then Throw New ArgumentException("Method " & methodName & " has no XmlRpcMethod attribute.")

            Dim enc As Encoding = menuXmlEncoding
            If enc Is Nothing Then enc = Encoding.UTF8
            Dim id As Guid = Guid.NewGuid()
            Dim bytRequest() As Byte = XmlRpcSerializer.WriteRequest(attr.Method, args, enc)
            RaiseEvent RequestEvent(Me, New XmlRpcRequestEventArgs(id, New MemoryStream(bytRequest, False)))

            Dim req As HttpWebRequest = CType(WebRequest.Create(mstrUrl), HttpWebRequest)
            req.Method = "POST"
            req.ContentType = "text/xml"
            req.ContentLength = bytRequest.Length
            For Each strKey As String In mcolHeaders.AllKeys
                req.Headers.Add(strKey, mcolHeaders.Get(strKey))
            Next
            Using stm As Stream = req.GetRequestStream()
                stm.Write(bytRequest, 0, bytRequest.Length)
            End Using

            Dim bytResponse() As Byte
            Using resp As WebResponse = req.GetResponse()
                Using stm As Stream = resp.GetResponseStream()
                    Dim ms As New MemoryStream
                    stm.CopyTo(ms)
                    bytResponse = ms.ToArray()
                End Using
            End Using
            RaiseEvent ResponseEvent(Me, New XmlRpcResponseEventArgs(id, New MemoryStream(bytResponse, False)))

            Return XmlRpcSerializer.ReadResponse(New MemoryStream(bytResponse, False))
        End Function
    End Class

    ''' <summary>
    ''' Writes and reads XML-RPC messages. Values: String, Integer (i4/int), Boolean, Double,
    ''' DateTime (dateTime.iso8601, yyyyMMddTHH:mm:ss, local time as is), arrays (read back as
    ''' Object()), dictionaries and a Structure's public fields (read back as XmlRpcStruct).
    ''' Nothing is written as an empty string.
    ''' </summary>
    Public Class XmlRpcSerializer

        Private Const DateFormat As String = "yyyyMMdd'T'HH':'mm':'ss"
        Private Shared ReadDateFormats() As String = {DateFormat, "yyyy'-'MM'-'dd'T'HH':'mm':'ss", "yyyyMMdd'T'HHmmss"}

        Public Shared Function WriteRequest(ByVal methodName As String, ByVal args() As Object, ByVal enc As Encoding) As Byte()
            Dim sw As New StringWriter(CultureInfo.InvariantCulture)
            Dim xw As New XmlTextWriter(sw)
            xw.WriteStartElement("methodCall")
            xw.WriteElementString("methodName", methodName)
            xw.WriteStartElement("params")
            If Not args Is Nothing Then
                For Each arg As Object In args
                    xw.WriteStartElement("param")
                    WriteValue(xw, arg)
                    xw.WriteEndElement()
                Next
            End If
            xw.WriteEndElement()
            xw.WriteEndElement()
            Return ToBytes(sw, enc)
        End Function

        Public Shared Function WriteResponse(ByVal value As Object, ByVal enc As Encoding) As Byte()
            Dim sw As New StringWriter(CultureInfo.InvariantCulture)
            Dim xw As New XmlTextWriter(sw)
            xw.WriteStartElement("methodResponse")
            xw.WriteStartElement("params")
            xw.WriteStartElement("param")
            WriteValue(xw, value)
            xw.WriteEndElement()
            xw.WriteEndElement()
            xw.WriteEndElement()
            Return ToBytes(sw, enc)
        End Function

        Public Shared Function WriteFault(ByVal faultCode As Integer, ByVal faultString As String, ByVal enc As Encoding) As Byte()
            Dim sw As New StringWriter(CultureInfo.InvariantCulture)
            Dim xw As New XmlTextWriter(sw)
            Dim fault As New XmlRpcStruct
            fault("faultCode") = faultCode
            fault("faultString") = faultString
            xw.WriteStartElement("methodResponse")
            xw.WriteStartElement("fault")
            WriteValue(xw, fault)
            xw.WriteEndElement()
            xw.WriteEndElement()
            Return ToBytes(sw, enc)
        End Function

        ''' <summary>
        ''' Reads a methodCall: returns its arguments and sets methodName.
        ''' </summary>
        Public Shared Function ReadRequest(ByVal stm As Stream, ByRef methodName As String) As Object()
            Dim root As XmlElement = Load(stm, "methodCall")
            Dim colArgs As New ArrayList
            methodName = Nothing
            For Each el As XmlElement In Elements(root)
                Select Case el.Name
                    Case "methodName"
                        methodName = el.InnerText.Trim()
                    Case "params"
                        For Each param As XmlElement In Elements(el)
                            colArgs.Add(ReadValue(FirstElement(param, "value")))
                        Next
                End Select
            Next
            If methodName Is Nothing Then Throw New Exception("The methodCall has no methodName.")
            Return colArgs.ToArray()
        End Function

        ''' <summary>
        ''' Reads a methodResponse and returns its value; a fault throws XmlRpcFaultException.
        ''' </summary>
        Public Shared Function ReadResponse(ByVal stm As Stream) As Object
            Dim root As XmlElement = Load(stm, "methodResponse")
            Dim el As XmlElement = FirstElement(root, Nothing)
            If el Is Nothing Then Return Nothing
            If el.Name = "fault" Then
                Dim fault As XmlRpcStruct = TryCast(ReadValue(FirstElement(el, "value")), XmlRpcStruct)
                If fault Is Nothing Then Throw New Exception("The fault response holds no struct.")
                Dim intCode As Integer = 0
                If IsNumeric(fault("faultCode")) Then intCode = CInt(fault("faultCode"))
                Throw New XmlRpcFaultException(intCode, CStr(fault("faultString")))
            End If
            Dim param As XmlElement = FirstElement(el, "param")
            If param Is Nothing Then Return Nothing
            Return ReadValue(FirstElement(param, "value"))
        End Function

        Private Shared Function ToBytes(ByVal sw As StringWriter, ByVal enc As Encoding) As Byte()
            Return enc.GetBytes("<?xml version=""1.0"" encoding=""" & enc.WebName & """?>" & sw.ToString())
        End Function

        Private Shared Sub WriteValue(ByVal xw As XmlTextWriter, ByVal value As Object)
            xw.WriteStartElement("value")
            If value Is Nothing Then
                ' Nothing goes out as an empty string element here, unlike XML-RPC.NET, which
                ' refuses a null parameter with an exception, so a call that passes Nothing gets
                ' through in this stub and fails against the real library.
                xw.WriteElementString("string", "")
            ElseIf TypeOf value Is String Then
                xw.WriteElementString("string", CStr(value))
            ElseIf TypeOf value Is Integer Then
                xw.WriteElementString("i4", CInt(value).ToString(CultureInfo.InvariantCulture))
            ElseIf TypeOf value Is Boolean Then
                xw.WriteElementString("boolean", If(CBool(value), "1", "0"))
            ElseIf TypeOf value Is Double Then
                xw.WriteElementString("double", CDbl(value).ToString("R", CultureInfo.InvariantCulture))
            ElseIf TypeOf value Is DateTime Then
                xw.WriteElementString("dateTime.iso8601", CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture))
            ElseIf TypeOf value Is IDictionary Then
                xw.WriteStartElement("struct")
                For Each de As DictionaryEntry In CType(value, IDictionary)
                    WriteMember(xw, CStr(de.Key), de.Value)
                Next
                xw.WriteEndElement()
            ElseIf TypeOf value Is Array Then
                xw.WriteStartElement("array")
                xw.WriteStartElement("data")
                For Each item As Object In CType(value, Array)
                    WriteValue(xw, item)
                Next
                xw.WriteEndElement()
                xw.WriteEndElement()
            ElseIf value.GetType().IsValueType And Not value.GetType().IsPrimitive And Not value.GetType().IsEnum Then
                ' A Structure, which may be a Private nested one: its public fields are the members.
                xw.WriteStartElement("struct")
                For Each fi As FieldInfo In value.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    WriteMember(xw, fi.Name, fi.GetValue(value))
                Next
                xw.WriteEndElement()
            Else
                Throw New ArgumentException("XML-RPC cannot send a value of type " & value.GetType().FullName & ".")
            End If
            xw.WriteEndElement()
        End Sub

        Private Shared Sub WriteMember(ByVal xw As XmlTextWriter, ByVal name As String, ByVal value As Object)
            xw.WriteStartElement("member")
            xw.WriteElementString("name", name)
            WriteValue(xw, value)
            xw.WriteEndElement()
        End Sub

        Private Shared Function Load(ByVal stm As Stream, ByVal rootName As String) As XmlElement
            Dim doc As New XmlDocument
            doc.PreserveWhitespace = True
            Try
                doc.Load(stm)
            Catch ex As XmlException
                Throw New XmlRpcIllFormedXmlException("The message is not well-formed XML: " & ex.Message, ex)
            End Try
            If doc.DocumentElement Is Nothing OrElse doc.DocumentElement.Name <> rootName Then
                Throw New Exception("The message is not an XML-RPC " & rootName & ".")
            End If
            Return doc.DocumentElement
        End Function

        Private Shared Function Elements(ByVal parent As XmlElement) As ArrayList
            Dim colRet As New ArrayList
            For Each node As XmlNode In parent.ChildNodes
                If TypeOf node Is XmlElement Then colRet.Add(node)
            Next
            Return colRet
        End Function

        ''' <summary>
        ''' The first child element, or the first one with the given name when name is not Nothing.
        ''' </summary>
        Private Shared Function FirstElement(ByVal parent As XmlElement, ByVal name As String) As XmlElement
            For Each el As XmlElement In Elements(parent)
                If name Is Nothing OrElse el.Name = name Then Return el
            Next
            Return Nothing
        End Function

        Private Shared Function ReadValue(ByVal valueElement As XmlElement) As Object
            If valueElement Is Nothing Then Throw New Exception("A value element is missing.")
            Dim el As XmlElement = FirstElement(valueElement, Nothing)
            ' A value without a type element is a string.
            If el Is Nothing Then Return valueElement.InnerText
            Select Case el.Name
                Case "string"
                    Return el.InnerText
                Case "i4", "int"
                    Return Integer.Parse(el.InnerText.Trim(), CultureInfo.InvariantCulture)
                Case "boolean"
                    Return el.InnerText.Trim() = "1"
                Case "double"
                    Return Double.Parse(el.InnerText.Trim(), CultureInfo.InvariantCulture)
                Case "dateTime.iso8601"
                    Return DateTime.ParseExact(el.InnerText.Trim(), ReadDateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None)
                Case "array"
                    Dim colItems As New ArrayList
                    Dim data As XmlElement = FirstElement(el, "data")
                    If Not data Is Nothing Then
                        For Each item As XmlElement In Elements(data)
                            colItems.Add(ReadValue(item))
                        Next
                    End If
                    Return colItems.ToArray()
                Case "struct"
                    Dim xmlStruct As New XmlRpcStruct
                    For Each member As XmlElement In Elements(el)
                        xmlStruct(FirstElement(member, "name").InnerText) = ReadValue(FirstElement(member, "value"))
                    Next
                    Return xmlStruct
                Case Else
                    Throw New Exception("Unknown XML-RPC type: " & el.Name)
            End Select
        End Function
    End Class

End Namespace
