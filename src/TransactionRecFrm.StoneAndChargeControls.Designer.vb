Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents CmbStParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TxtPurit As System.Windows.Forms.TextBox
    Friend WithEvents CboStSize As System.Windows.Forms.ComboBox
    Friend WithEvents TxtStnTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiaTax As System.Windows.Forms.TextBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents TxtTaxPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TxtStTaxPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtStTax As System.Windows.Forms.TextBox
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents LstSt As System.Windows.Forms.ListView
    Friend WithEvents LstStone As System.Windows.Forms.ListView
    Friend WithEvents CboStSubcode As System.Windows.Forms.ComboBox
    Friend WithEvents TxtStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStPcs As System.Windows.Forms.TextBox
    Friend WithEvents CboPCW As System.Windows.Forms.ComboBox
End Class
