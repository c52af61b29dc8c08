Partial Class FrmSales
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtVoucherNo As System.Windows.Forms.TextBox
    Friend WithEvents Label216 As System.Windows.Forms.Label
    Friend WithEvents LblSavExist As System.Windows.Forms.Label
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdNewAddress As System.Windows.Forms.Button
    Friend WithEvents CboChequeBank As System.Windows.Forms.ComboBox
    Friend WithEvents Label217 As System.Windows.Forms.Label
    Friend WithEvents SKPrint2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TxtCrStaff As System.Windows.Forms.TextBox
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkEstimateFill As System.Windows.Forms.CheckBox
    Friend WithEvents CboPRemarks As System.Windows.Forms.ComboBox
    Friend WithEvents CboOccupation As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRefStaff As System.Windows.Forms.TextBox
    Friend WithEvents MsfCustomerDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfTagedShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label218 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents SKSalPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents MsfC As System.Windows.Forms.DataGridView
    Friend WithEvents MsfP As System.Windows.Forms.DataGridView
    Friend WithEvents MsfS As System.Windows.Forms.DataGridView
    Friend WithEvents MsfChit As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtChitDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label219 As System.Windows.Forms.Label
    Friend WithEvents MsfChitWas As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents Label220 As System.Windows.Forms.Label
    Friend WithEvents CboCategoryCus As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents LstPurStone As System.Windows.Forms.ListView
    Friend WithEvents FrameDenomination As System.Windows.Forms.Panel
    Friend WithEvents TxtTot2000 As System.Windows.Forms.TextBox
    Friend WithEvents Label221 As System.Windows.Forms.Label
    Friend WithEvents TxtQty2000 As System.Windows.Forms.TextBox
    Friend WithEvents Txt2000 As System.Windows.Forms.TextBox
    Friend WithEvents Label222 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCoins As System.Windows.Forms.TextBox
End Class
