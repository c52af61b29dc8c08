Partial Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtStAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtPurCost As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCper As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtMCpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMper As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMfix As System.Windows.Forms.TextBox
    Friend WithEvents TxtHMpcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasgm As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPer As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasFix As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasPcs As System.Windows.Forms.TextBox
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents CboStSubcode As System.Windows.Forms.ComboBox
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents CboHm As System.Windows.Forms.ComboBox
    Friend WithEvents CboMC As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboStSize As System.Windows.Forms.ComboBox
    Friend WithEvents CboStTagType As System.Windows.Forms.ComboBox
End Class
