Partial Class FrmSales
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents TxtQtyCoin As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty20 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty50 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty100 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty500 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty1000 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Txt1 As System.Windows.Forms.TextBox
End Class
