Option Strict Off
Option Explicit On
Partial Friend Class frmSettings
#Region "Windows Form Designer generated code "
	
#End Region 
End Class
