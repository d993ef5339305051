' A form that lets the user test login and logout through clsLogin, go back to frmFirstTime3, or
' finish by setting gSettings.NotFirstTime. A shared default instance is built lazily by
' DefInstance. The constructor registers itself as that instance while DefInstance is building it,
' or when this type holds the entry point. Both navigation buttons also close frmSettings' default
' instance.
Friend Partial Class frmFirstTime4
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        ' Only the first instance becomes the default; later instances leave it as it is.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmFirstTime4
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmFirstTime4
        Get
            ' A shown form that has been closed is disposed, so a fresh instance is created rather
            ' than returning a dead one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' This flag makes the constructor register the new object directly, skipping the
                ' entry-point check.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmFirstTime4
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmFirstTime4)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private Sub cmdNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNext.Click

        basPublic.gSettings.NotFirstTime = True

        Me.Close()
        frmSettings.DefInstance.Close()

    End Sub
    Private Sub cmdPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrev.Click
        With frmFirstTime3.DefInstance
            ' The previous page opens at this form's position, so it appears to replace it in
            ' place.
            .Top = Me.Top
            .Left = Me.Left
            .Show()
        End With

        frmSettings.DefInstance.Close()
        Me.Close()
    End Sub

    Private Sub cmdTestLogin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTestLogin.Click
        Dim oLogin As New clsLogin

        Me.lblTestLogin.Text = "Logging in.. "
        Me.lblTestLogout.Text = "No logout test done yet"

        If oLogin.Login() = True Then
            Me.lblTestLogin.Text = Me.lblTestLogin.Text & "Success!"
            Me.lblTestLogout.Text = "Logging out.. "

            ' Logout is attempted only after a successful login; a failed login leaves the logout
            ' label at "No logout test done yet".
            If oLogin.Logout() = True Then
                Me.lblTestLogout.Text = Me.lblTestLogout.Text & "Success!"
            Else
                Me.lblTestLogout.Text = Me.lblTestLogout.Text & "Failed!"
            End If

        Else
            Me.lblTestLogin.Text = Me.lblTestLogin.Text & "Failed!"
        End If

    End Sub

End Class
