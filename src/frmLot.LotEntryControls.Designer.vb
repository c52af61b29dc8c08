Partial Class frmLot
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtStCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiaCt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents CmdSave As System.Windows.Forms.Button
    Public WithEvents CmdView As System.Windows.Forms.Button
    Public WithEvents CmdAdd As System.Windows.Forms.Button
    Public WithEvents CmdEdit As System.Windows.Forms.Button
    Public WithEvents CmdDelete As System.Windows.Forms.Button
    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents cmdMain As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtDiaAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CboDesiner As System.Windows.Forms.ComboBox
    Friend WithEvents TxtLotNo As System.Windows.Forms.TextBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboPCounter As System.Windows.Forms.ComboBox
    Friend WithEvents DtpLotDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrossWt As System.Windows.Forms.TextBox
End Class
