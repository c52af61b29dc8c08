Partial Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label217 As System.Windows.Forms.Label
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents SKSalPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents MsfC As System.Windows.Forms.DataGridView
    Friend WithEvents MsfP As System.Windows.Forms.DataGridView
    Friend WithEvents MsfS As System.Windows.Forms.DataGridView
    Friend WithEvents Label218 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents MsfChit As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtChitDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label219 As System.Windows.Forms.Label
    Friend WithEvents MsfChitWas As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents FrameDenomination As System.Windows.Forms.Panel
    Friend WithEvents TxtQty As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot2000 As System.Windows.Forms.TextBox
    Friend WithEvents Label221 As System.Windows.Forms.Label
    Friend WithEvents TxtQty2000 As System.Windows.Forms.TextBox
    Friend WithEvents Txt2000 As System.Windows.Forms.TextBox
    Friend WithEvents Label222 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCoins As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot20 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot50 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot100 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot500 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTot1000 As System.Windows.Forms.TextBox
    Friend WithEvents Label223 As System.Windows.Forms.Label
    Friend WithEvents Label224 As System.Windows.Forms.Label
    Friend WithEvents Label225 As System.Windows.Forms.Label
    Friend WithEvents Label226 As System.Windows.Forms.Label
    Friend WithEvents Label227 As System.Windows.Forms.Label
    Friend WithEvents Label228 As System.Windows.Forms.Label
    Friend WithEvents Label229 As System.Windows.Forms.Label
    Friend WithEvents Label230 As System.Windows.Forms.Label
    Friend WithEvents TxtTotQty As System.Windows.Forms.TextBox
End Class
