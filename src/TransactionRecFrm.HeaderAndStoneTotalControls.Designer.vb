Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtTotStWtGm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtTot As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWtCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWtCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents TxtTSalDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents CboPBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOPWt As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtBullion As System.Windows.Forms.TextBox
    Friend WithEvents TxtBillNo As System.Windows.Forms.TextBox
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LblDateTime As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LblUserName As System.Windows.Forms.Label
    Friend WithEvents CboMC As System.Windows.Forms.ComboBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
End Class
