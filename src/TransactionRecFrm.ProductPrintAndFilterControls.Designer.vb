Partial Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtOthers As System.Windows.Forms.TextBox
    Friend WithEvents TxtMc As System.Windows.Forms.TextBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtPureWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtPieces As System.Windows.Forms.TextBox
    Friend WithEvents CmbSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents CmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Public WithEvents cmdReport As System.Windows.Forms.Button
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtAlloy As System.Windows.Forms.TextBox
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents ChkLazerPrint As System.Windows.Forms.CheckBox
    Friend WithEvents MsfSales As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MSFView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboMetalType As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents ChkVendorProduct As System.Windows.Forms.CheckBox
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents TxtTagNo As TextBox
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents ChkLot As System.Windows.Forms.CheckBox
End Class
