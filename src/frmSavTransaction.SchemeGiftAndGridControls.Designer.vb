Partial Class frmSavTransaction
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Public WithEvents CmdHandImPort As System.Windows.Forms.Button
    Public WithEvents CmdHandExport As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CboScheme As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotIns As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents TxtNo_Ins As System.Windows.Forms.TextBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LblAvgRate As System.Windows.Forms.Label
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents cusflx As System.Windows.Forms.ListView
    Friend WithEvents TxtAmountPrint As System.Windows.Forms.TextBox
    Friend WithEvents ChkDiffView As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkGift As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents CboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents CboRecdType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMaturityDates As System.Windows.Forms.Label
    Friend WithEvents lblgiftIssueDates As System.Windows.Forms.Label
    Friend WithEvents DtpServDate As System.Windows.Forms.DateTimePicker
    Public WithEvents CmdGiftIssue As System.Windows.Forms.Button
    Friend WithEvents TxtCrOpeBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents FrameCollection As System.Windows.Forms.Panel
#End Region
End Class
