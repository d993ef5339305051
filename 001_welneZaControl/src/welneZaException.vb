''' <summary>
''' Class welneZaException
''' </summary>
''' <remarks>
''' Is thrown if one of the controls encounters an error.
''' </remarks>
Public Class welneZaException
    Inherits System.ApplicationException
    Dim mintErrorCode As Integer = 0
    Dim mstrErrorString As String = ""
    Dim mbolCritical As Boolean
    ''' <summary>
    ''' The base exception gets no message here, so its Message stays the framework default; callers
    ''' should read ErrorMessage or ErrorString instead.
    ''' </summary>
    Public Sub New(ByVal pintErrorCode As Integer, ByVal pbolCritical As Boolean)
        mintErrorCode = pintErrorCode
        mbolCritical = pbolCritical
    End Sub
    Public ReadOnly Property ErrorCode() As Integer
        Get
            Return mintErrorCode
        End Get
    End Property
    Public ReadOnly Property ErrorString() As String
        Get
            ' Looked up from the code on every read rather than stored, so it always matches
            ' ErrorCode.
            Return GetErrMsg(mintErrorCode)
        End Get
    End Property
    Public ReadOnly Property ErrorMessage() As String
        Get
            ' For code 5 this yields "5 - Didn't receive 200 OK from remote server."
            Return mintErrorCode & " - " & ErrorString
        End Get
    End Property

    Public ReadOnly Property IsCritical() As Boolean
        Get
            Return mbolCritical
        End Get
    End Property

    Private Function GetErrMsg(ByVal pintErrCode As Integer) As String
        ' Only codes 1 to 10, 1001 and 9999 have their own texts; any other code, including 0,
        ' falls to "Unknown error".
        Select Case pintErrCode
            Case 1
                Return "Unknown method"
            Case 2
                Return "Invalid return payload: enabling debugging to examine incoming payload"
            Case 3
                Return "Incorrect parameters passed to method"
            Case 4
                Return "Can't introspect: method unknown"
            Case 5
                Return "Didn't receive 200 OK from remote server."
            Case 6
                Return "No data received from server."
            Case 7
                Return "No SSL support compiled in."
            Case 8
                Return "CURL error"
            Case 9
                Return "Access(denied)"
            Case 10
                Return "Entry does not (longer) exist!"
            Case 1001
                ' Unlike the other cases, this text comes from a shared string value, not a
                ' literal.
                Return gstrCalNoStartEndTimeOrTitle
            Case 9999
                Return "xmlrpc service is not enabled in the eGroupWare system configuration"
            Case Else
                Return "Unknown error"
        End Select
    End Function
End Class
