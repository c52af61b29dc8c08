Partial Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStWt As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPurCost As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TxtBalPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtPlusPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtLotPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtPlusWt As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtLotWt As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CboLot As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
