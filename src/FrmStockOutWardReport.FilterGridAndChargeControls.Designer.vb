Partial Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents ChkSelPurRate As System.Windows.Forms.CheckBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CboDivision As System.Windows.Forms.ComboBox
    Friend WithEvents CboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtBarTagNo As System.Windows.Forms.TextBox
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents TxtNode_Id As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents TxtFrTagNo As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer
End Class
