' Shows the Outlook version reported by goApp and the application's product version, restores its
' saved place on load, and on close saves place and size before serializing the global settings to
' gstrSettingsPath. A shared default instance is created lazily through DefInstance and rebuilt
' once disposed. The constructor stores itself as that instance only while DefInstance is building
' it, or when this form's type declares the assembly entry point.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmAbout
    Inherits System.Windows.Forms.Form

    Private Shared m_vb6FormDefInstance As frmAbout
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        ' Only a construction that finds the slot empty can claim it; later instances leave the
        ' default unchanged.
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
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As frmAbout
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Set while constructing so the constructor stores the new form as the default
                ' instance.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAbout()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAbout)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        gSettings.GetPlace(Me)

        Me.txtInfo.Text = "Outlook Version: " & goApp.Version
        Me.lblVersion.Text = Application.ProductVersion
    End Sub

    Private Sub frmAbout_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Saved before serializing so the written settings hold this form's latest bounds.
        gSettings.SetPlaceAndSize(Me)
        clsSettings.Serialize(gstrSettingsPath, gSettings)
    End Sub

    Private Sub llblwww_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblwww.LinkClicked
        ShellExecute("http://www.synctool.example/", WIN_NORMAL)
    End Sub
End Class
