' Stand-in for the one member of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility)
' that the program calls; that library is not to be had under Mono.
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility
    Public Module VB6
        Public Enum FormShowConstants
            Modal = 1
        End Enum

        ''' <summary>
        ''' Shows the form as a modal dialog over its owner.
        ''' </summary>
        Public Sub ShowForm(ByVal Form As Form, ByVal Modal As FormShowConstants, ByVal OwnerForm As Form)
            Form.ShowDialog(OwnerForm)
        End Sub
    End Module
End Namespace
