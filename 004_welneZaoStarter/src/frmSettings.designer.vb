Partial Class frmSettings
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents cmdLogBrowse As System.Windows.Forms.Button
    Public WithEvents txtLogPath As System.Windows.Forms.TextBox
    Public WithEvents lblLogPath As System.Windows.Forms.Label
    Public WithEvents fraNormalLog As System.Windows.Forms.GroupBox
    Public WithEvents cmdLogDelXML As System.Windows.Forms.Button
    Public WithEvents txtLogPathXML As System.Windows.Forms.TextBox
    Public WithEvents cmdXMLBrowse As System.Windows.Forms.Button
    Public WithEvents lblXMLWarning As System.Windows.Forms.Label
    Public WithEvents lblPathXML As System.Windows.Forms.Label
    Public WithEvents fraXMLLog As System.Windows.Forms.GroupBox
    Public WithEvents chkSaveLogXML As System.Windows.Forms.CheckBox
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents txtURI As System.Windows.Forms.TextBox
    Public WithEvents lblURL As System.Windows.Forms.Label
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents fraDeletion As System.Windows.Forms.GroupBox
    Public WithEvents optDelNever As System.Windows.Forms.RadioButton
    Public WithEvents optDelAllways As System.Windows.Forms.RadioButton
    Public WithEvents optDelAskUser As System.Windows.Forms.RadioButton
    Public WithEvents lblDeletion As System.Windows.Forms.Label
    Public WithEvents fraOverwrite As System.Windows.Forms.GroupBox
    Public WithEvents optOverwriteOutlook As System.Windows.Forms.RadioButton
    Public WithEvents optOverwriteeGW As System.Windows.Forms.RadioButton
    Public WithEvents optOverwriteAsk As System.Windows.Forms.RadioButton
    Public WithEvents Label7 As System.Windows.Forms.Label
#End Region 
End Class
