Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents CboHm As System.Windows.Forms.ComboBox
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtThreadWt As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotWastage As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TxtTotTax As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtWastage As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotAm As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtTax As System.Windows.Forms.TextBox
    Friend WithEvents ChkAdjustWt As System.Windows.Forms.CheckBox
    Friend WithEvents LstAdd As System.Windows.Forms.ListView
    Friend WithEvents TxtDummy As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtTotPieces As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotOthers As System.Windows.Forms.TextBox
    Friend WithEvents txtTotMc As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotPureWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtPurity As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
End Class
