' Logs in and out through one welneZaSystemCtl instance, using values from gSettings and reading
' success from its IsloggedIn flag. The ResponseXML and RequestedXML events both pass their XML
' text to WriteXMLLog when SaveXMLLog is on.
Option Strict Off
Option Explicit On

Imports welneZa.Control

Public Class clsLogin
    ''' <summary>
    ''' Login and Logout share this instance, so the logged-in state carries over between them.
    ''' </summary>
    Private WithEvents welneZaSysCtl As New welneZaSystemCtl
    Public Function Login() As Boolean

        With gSettings
            Dim oInfo As welneZa.Control.welneZaSystemCtl.welneZaLoginInfo

            oInfo.username = .Username

            If .SavePassword Then
                oInfo.password = .Password
            Else
                ' Without a saved password, the user is asked on every login.
                oInfo.password = InputBox("Please enter password", _
                                        "eGroupware user password.")
            End If

            oInfo.domain = .Domain
            welneZaSysCtl.Login(oInfo, .URL)

            ' The result is read from the control's state after the call.
            Return welneZaSysCtl.IsloggedIn

        End With

    End Function

    Public Function Logout() As Boolean
        welneZaSysCtl.Logout()

        ' Logout succeeds only if the control no longer reports a login.
        If welneZaSysCtl.IsloggedIn = False Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub welneZaSysCtl_ResponseXML(ByVal pstrXML As String, _
                                     ByVal pstrID As String) _
                                     Handles welneZaSysCtl.ResponseXML

        If gSettings.SaveXMLLog = True Then _
        WriteXMLLog(pstrXML)
    End Sub

    Private Sub welneZaSysCtl_RequestedXML( _
                                    ByVal pstrXML As String, _
                                    ByVal pstrID As String) _
                                    Handles welneZaSysCtl.RequestedXML
        If gSettings.SaveXMLLog = True Then WriteXMLLog(pstrXML)
    End Sub
End Class
