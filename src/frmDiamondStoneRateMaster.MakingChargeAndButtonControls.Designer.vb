Partial Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtToWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtFrWt As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents ListTagType As System.Windows.Forms.ListView
    Friend WithEvents ChkStockUpDate As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents LstProductGroup As System.Windows.Forms.ListView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents CmdPlus As System.Windows.Forms.Button
    Friend WithEvents CboHMPlus As System.Windows.Forms.ComboBox
    Friend WithEvents TxtHMPlus As System.Windows.Forms.TextBox
    Friend WithEvents CboMCPlus As System.Windows.Forms.ComboBox
    Friend WithEvents TxtMCPlus As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPlus As System.Windows.Forms.TextBox
    Friend WithEvents CboWasPlus As System.Windows.Forms.ComboBox
End Class
